''' <summary>
''' About box: title, version, copyright and description from the assembly information, the
''' disclaimer text and an OK button.
''' </summary>
Public Class AboutBox1
    Inherits Form

    Public Sub New()
        Dim info = My.Application.Info
        Dim LabelInfo As New Label With {.Dock = DockStyle.Top, .Height = 80, .Padding = New Padding(8),
            .Text = info.Title & vbCrLf & My.Resources.Version & " " & info.Version.ToString & vbCrLf & info.Copyright & vbCrLf & info.Description}
        Dim TextBoxDisclaimer As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True,
            .ScrollBars = ScrollBars.Vertical, .Text = My.Resources.Disclaimer}
        Dim ButtonOK As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}
        ' Docked controls are laid out in reverse of their collection order, so the Fill text box
        ' goes first to get only the space left by the top label and the bottom button.
        Controls.AddRange(New Control() {TextBoxDisclaimer, LabelInfo, ButtonOK})
        ' Pressing Enter clicks OK, whose DialogResult closes the dialog.
        AcceptButton = ButtonOK
        Text = info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 260)
    End Sub
End Class
