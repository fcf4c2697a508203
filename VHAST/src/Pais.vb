''' <summary>
''' Loads every volcano from Vol.xml in the application folder when the object is built, and keeps
''' them all in listaVolcanes. getListaVolcanes then filters that list by PaisActual, which starts
''' as "Nicaragua". AddVolcan adds to the unfiltered list.
''' </summary>
Public Class Pais
    Private _paisActual As String
    Private _nombre As String
    Public listaVolcanes As System.Collections.Generic.List(Of Volcan)
    Public ReadOnly Property Nombre As String
        Get
            Return _nombre
        End Get
    End Property

    Public Sub New()
        listaVolcanes = New System.Collections.Generic.List(Of Volcan)
        Dim doc As New System.Xml.XmlDocument
        Try
            doc.Load(My.Application.Info.DirectoryPath & "\Vol.xml")
            ' This is set only after Load succeeds, so if the file fails to load, PaisActual stays
            ' Nothing.
            _paisActual = "Nicaragua" 'Valor por defecto
            Dim volcanes = doc.GetElementsByTagName("Volcan")
            For Each volcanNode As System.Xml.XmlElement In volcanes
                ' The child elements are read by position (0 to 8), not by name, so each Volcan
                ' element must keep that order. The eighth child is joined to the img folder.
                Dim volcan As New Volcan(volcanNode.ChildNodes(0).InnerText, volcanNode.ChildNodes(1).InnerText, volcanNode.ChildNodes(2).InnerText, volcanNode.ChildNodes(3).InnerText, volcanNode.ChildNodes(4).InnerText, volcanNode.ChildNodes(5).InnerText, volcanNode.ChildNodes(6).InnerText, IO.Path.Combine(My.Application.Info.DirectoryPath, "img", volcanNode.ChildNodes(7).InnerText), volcanNode.ChildNodes(8).InnerText)
                listaVolcanes.Add(volcan)
            Next
        Catch ex As Exception
            ' Any failure stops loading, but volcanoes already added stay in the list.
            MsgBox(My.Resources.GeneralError & " " & ex.Message, MsgBoxStyle.Critical, "VHAST")
        End Try
    End Sub

    ''' <summary>
    ''' Obtiene todos los volcanes existentes en el País Actual
    ''' </summary>
    Public Function getListaVolcanes() As System.Collections.Generic.List(Of Volcan)
        ' This builds a new list, so callers can change it without touching listaVolcanes.
        Dim listaRet As New System.Collections.Generic.List(Of Volcan)
        For Each volcan As Volcan In listaVolcanes
            If (volcan.Pais = _paisActual) Then
                listaRet.Add(volcan)
            End If
        Next
        Return listaRet
    End Function

    Public Property PaisActual() As String
        Get
            Return _paisActual
        End Get
        Set(ByVal value As String)
            _paisActual = value
        End Set
    End Property

    Public Sub AddVolcan(ByVal nuvolcan As Volcan)
        listaVolcanes.Add(nuvolcan)
    End Sub
End Class
