''' <summary>
''' Error-report dialog: on load it plays the system Hand sound and centres itself, and its buttons
''' then close Main and itself, just close it, save TextBoxError's text to an .err file under a
''' header with the version and time, or pass that header and text to the EMail form shown modally.
''' </summary>
Public Class ReporteError
    Dim Fecha As Date

    Private Sub ReporteError_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Fecha = Date.Now
        Dim test As System.Media.SystemSound = System.Media.SystemSounds.Hand
        test.Play()

        Me.CenterToScreen()

    End Sub

    Private Sub ButtonCloseSMA_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCloseSMA.Click
        Main.Close()
        Me.Close()
    End Sub

    Private Sub ButtonContinuar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonContinuar.Click
        Me.Close()
    End Sub

    Private Sub ButtonGuardar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGuardar.Click
        Dim SaveFileDialog1 As SaveFileDialog

        SaveFileDialog1 = New SaveFileDialog
        SaveFileDialog1.Filter = My.Resources.ReportFileFilter + " (*.err)|*.err"
        SaveFileDialog1.RestoreDirectory = True ' TRUE para que recuerde al folder que fue la última vez 

        If (SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then

            Dim FileNum As Integer = FreeFile()
            ' OpenMode.Output creates the file or overwrites an existing one, and the header lines
            ' end with line breaks while Print writes the report text with no trailing one.
            FileOpen(FileNum, SaveFileDialog1.FileName, OpenMode.Output)
            PrintLine(FileNum, My.Resources.ErrorReportHeader + " v" + My.Application.Info.Version.ToString)
            PrintLine(FileNum, My.Resources.ErrorReportDate + ": " + Now.ToString)
            PrintLine(FileNum, "")
            Print(FileNum, TextBoxError.Text)

            ' Called with no arguments, FileClose closes every file opened through FileOpen,
            ' including this one.
            FileClose()
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        EMail.Asunto.Text = My.Resources.ErrorReportHeader + " v" + My.Application.Info.Version.ToString
        EMail.Mensaje.Text = TextBoxError.Text
        EMail.ShowDialog()
    End Sub
End Class
