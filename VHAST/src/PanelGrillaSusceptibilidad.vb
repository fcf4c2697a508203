Public Class PanelGrillaSusceptibilidad

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub Redimensionar()
        ' Width follows the host panel, less 25; call again whenever Main.PanelActual is resized.
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    Public Sub FillPDFForm(ByVal showPDFtype As Boolean, ByVal tipoCoordenada As String, ByVal suscep As Susceptibility)
        PanelGrillaParcial1.FillPDFForm(showPDFtype, tipoCoordenada, suscep)
    End Sub
End Class
