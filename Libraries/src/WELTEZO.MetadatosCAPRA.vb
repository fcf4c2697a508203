Namespace WELTEZO.MetadatosCAPRA

    ''' <summary>Descriptive metadata of a hazard product: title, abstract, contact, keywords, access and geographic bounds.</summary>
    Public Class MetaDatosCAPRA
        ''' <summary>
        ''' Campos and SetCampo find these public fields by reflection and by name, so each one is a
        ''' metadata entry of the .ame file; a renamed field loses its stored value on reading,
        ''' since SetCampo ignores names it does not find.
        ''' </summary>
        Public Title As String
        Public Abstract As String
        Public IndividualName As String
        Public Organization As String
        Public PositionName As String
        Public Address As String
        Public Phone As String
        Public Fax As String
        Public City As String
        Public Country As String
        Public Email As String
        Public AdministrativeArea As String
        Public ZipCode As String
        Public KeyWord As String
        Public Language As String
        Public AccessConstrains As String
        Public UseConstrains As String
        ''' <summary>
        ''' The bounds round-trip as invariant text: 12.5 is written as "12.5" under any culture and
        ''' parsed back with the same rules.
        ''' </summary>
        Public NorthBound As Double
        Public SouthBound As Double
        Public WestBound As Double
        Public EastBound As Double
        Public Url As String

        ''' <summary>Shows the fields in a window; unless soloLectura, the values edited there are kept on OK.</summary>
        Public Sub Display(soloLectura As Boolean)
            ' Show is modeless, so Display returns at once and the fields change only later, when
            ' OK is clicked.
            Dim f As New Form With {.Text = Title, .Size = New Size(560, 640), .StartPosition = FormStartPosition.CenterScreen}
            Dim tabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
            tabla.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            tabla.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            ' Boxes are kept by field name so the OK handler can map each edit back to its own
            ' field.
            Dim cajas As New Dictionary(Of String, TextBox)
            For Each c As KeyValuePair(Of String, String) In Campos()
                cajas(c.Key) = New TextBox With {.Text = c.Value, .ReadOnly = soloLectura, .Dock = DockStyle.Fill,
                                                 .Multiline = c.Key = "Abstract", .Height = If(c.Key = "Abstract", 120, 20), .ScrollBars = ScrollBars.Vertical}
                tabla.Controls.Add(New Label With {.Text = c.Key, .AutoSize = True})
                tabla.Controls.Add(cajas(c.Key))
            Next
            Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
            ' Each box is written back through SetCampo; text in a bound box that does not parse
            ' as an invariant number throws before f.Close, leaving the window open.
            AddHandler ok.Click, Sub()
                                     If Not soloLectura Then
                                         For Each c As KeyValuePair(Of String, TextBox) In cajas
                                             SetCampo(c.Key, c.Value.Text)
                                         Next
                                     End If
                                     f.Close()
                                 End Sub
            f.Controls.Add(tabla)
            f.Controls.Add(ok)
            f.AcceptButton = ok
            f.Show()
        End Sub

        ''' <summary>Every field by name, its value as invariant text.</summary>
        Friend Function Campos() As List(Of KeyValuePair(Of String, String))
            ' A field left Nothing comes out as an empty string, so WriteAME can pass every value
            ' to BinaryWriter.Write.
            Return GetType(MetaDatosCAPRA).GetFields().Select(Function(c) New KeyValuePair(Of String, String)(c.Name, Convert.ToString(c.GetValue(Me), Globalization.CultureInfo.InvariantCulture))).ToList()
        End Function

        Friend Sub SetCampo(nombre As String, valor As String)
            Dim c As Reflection.FieldInfo = GetType(MetaDatosCAPRA).GetField(nombre)
            ' Convert.ChangeType turns the text into the field's own type, String or Double here.
            If c IsNot Nothing Then c.SetValue(Me, Convert.ChangeType(valor, c.FieldType, Globalization.CultureInfo.InvariantCulture))
        End Sub
    End Class

End Namespace
