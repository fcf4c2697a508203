' At startup, reads a saved language tag and applies it as both the formatting culture and the UI
' culture.
Namespace My

Partial Friend Class MyApplication

    Private Sub Inicio(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Dim Actual As System.Threading.Thread = System.Threading.Thread.CurrentThread
        Dim CultureActual As System.Globalization.CultureInfo = Actual.CurrentCulture
        Dim UICultureActual As System.Globalization.CultureInfo = Actual.CurrentUICulture

        ' If no LENGUAJE value is saved, the current culture's own tag, such as en-US, is
        ' returned, so the two calls below leave the cultures as they were.
        Dim Lenguaje As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag)
        My.Application.ChangeCulture(Lenguaje)
        My.Application.ChangeUICulture(Lenguaje)
    End Sub
End Class

End Namespace
