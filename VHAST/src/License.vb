''' <summary>
''' Centers the window on load, shows VHASTLicense.rtf from the application's folder, and closes
''' when the button is clicked.
''' </summary>
Public Class License

    Private Sub License_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToScreen()

        RichTextBox1.LoadFile(My.Application.Info.DirectoryPath + "\VHASTLicense.rtf")
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Close()
    End Sub
End Class
