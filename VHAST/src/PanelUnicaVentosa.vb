''' <summary>
''' Collects one vent's X and Y coordinates, validates them as numbers and lets the user switch
''' between single-vent mode and a partial susceptibility grid. It writes the chosen mode into
''' Main's TipoVentosa and toolbar text. PDF filling is passed on to the embedded grid panel.
''' </summary>
Public Class PanelUnicaVentosa

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub Redimensionar()
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    ''' <summary>
    ''' Grid mode (type 3) is set only when both coordinates are numeric and
    ''' Main.VerificarUnicaVentosa accepts them; unchecking always returns to type 1 and hides the
    ''' grid.
    ''' </summary>
    Private Sub CheckBoxGrilla_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGrilla.CheckedChanged
        If CheckBoxGrilla.Checked Then
            If verificarTexto() Then
                If Main.VerificarUnicaVentosa(CDbl(Me.TextBoxVentX.Text), CDbl(Me.TextBoxVentY.Text)) Then
                    PanelGrillaParcial1.Visible = True
                    Main.TipoVentosa = 3
                    Main.ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid
                End If
            End If
        Else
            Main.TipoVentosa = 1
            Main.ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent
            PanelGrillaParcial1.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' When either box is not numeric, vent keeps its previous x and y, and the error has already
    ''' been shown by verificarTexto.
    ''' </summary>
    Public Sub darVentosa(ByRef vent As Crisis.Geometry.PointType)

        If verificarTexto() = True Then
            vent.x = CDbl(TextBoxVentX.Text)
            vent.y = CDbl(TextBoxVentY.Text)

        End If

    End Sub

    Public Sub FillPDFForm(ByVal showPDFtype As Boolean, ByVal tipoCoordenada As String, ByVal suscep As Susceptibility)


        Me.PanelGrillaParcial1.FillPDFForm(showPDFtype, tipoCoordenada, suscep)
    End Sub

    Private Sub PanelUnicaVentosa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PanelGrillaParcial1.nuevaGrilla()
    End Sub

    ''' <summary>
    ''' Callers run this before CDbl so non-numeric text is reported through Main.showError instead
    ''' of raising a conversion error.
    ''' </summary>
    Private Function verificarTexto() As Boolean
        If Not (IsNumeric(TextBoxVentX.Text) AndAlso IsNumeric(TextBoxVentY.Text)) Then
            Dim ex As New Exception(My.Resources.InvalidTextMessage)
            Main.showError(ex)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Clears the view's active tool and sets the single-vent flag, clearing the multiple-vent one.
    ''' </summary>
    Private Sub ButtonUbicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUbicar.Click
        Main.SELDATIXView1.Herramienta = SELDATIX.SELDATIXView.Comandos.Ninguno
        Main.addSingleVent = True
        Main.addMultipleVent = False
    End Sub
End Class
