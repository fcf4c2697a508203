''' <summary>
''' Compresses the project files handed over by SetFiles into one .zip chosen by the user. Missing
''' files and empty entries are skipped and reported.
''' </summary>
Public Class FileZipper
    Inherits Form

    ''' <summary>
    ''' Starts empty, so zipping before SetFiles produces an archive with no entries.
    ''' </summary>
    Private Files As String() = {}
    Private ReadOnly ListBoxFiles As New ListBox With {.Dock = DockStyle.Fill, .HorizontalScrollbar = True}
    Private ReadOnly LabelStatus As New Label With {.Dock = DockStyle.Bottom, .Height = 24}
    Private WithEvents ButtonZip As New Button With {.Dock = DockStyle.Bottom, .Text = "ZIP...", .Image = My.Resources.Comprimir, .ImageAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
        Controls.AddRange(New Control() {ListBoxFiles, ButtonZip, LabelStatus})
        Text = "ZIP"
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(460, 220)
    End Sub

    Public Sub SetFiles(ByVal archivos As String())
        ' The whole array is kept, including null or empty entries. These are only hidden from the
        ' list, and are reported when zipping.
        Files = archivos
        ListBoxFiles.Items.Clear()
        For Each f In archivos
            If Not String.IsNullOrEmpty(f) Then ListBoxFiles.Items.Add(f)
        Next
        LabelStatus.Text = ""
    End Sub

    Private Sub ButtonZip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonZip.Click
        Dim dlg As New SaveFileDialog With {.Filter = My.Resources.ZipFilter, .DefaultExt = "zip"}
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        LabelStatus.Text = My.Resources.Compressing
        ' Lets the status label repaint before compression holds the UI thread.
        Application.DoEvents()
        ' Create mode opens the file as a new file and fails if it exists, so a file the user
        ' agreed to overwrite is deleted first.
        If IO.File.Exists(dlg.FileName) Then IO.File.Delete(dlg.FileName)
        Dim errores As New List(Of String)
        Using zip = IO.Compression.ZipFile.Open(dlg.FileName, IO.Compression.ZipArchiveMode.Create)
            For Each f In Files
                ' A missing or empty entry is recorded and skipped, and the remaining files are
                ' still archived.
                If String.IsNullOrEmpty(f) OrElse Not IO.File.Exists(f) Then
                    errores.Add(f)
                Else
                    ' Each entry is stored under the bare file name, without its folder path.
                    IO.Compression.ZipFileExtensions.CreateEntryFromFile(zip, f, IO.Path.GetFileName(f))
                End If
            Next
        End Using
        If errores.Count = 0 Then
            LabelStatus.Text = My.Resources.ZipSuccessful
        Else
            LabelStatus.Text = My.Resources.ZipWithErrors
            MsgBox(My.Resources.ZipWithErrors & vbCrLf & String.Join(vbCrLf, errores), MsgBoxStyle.Exclamation)
        End If
    End Sub
End Class
