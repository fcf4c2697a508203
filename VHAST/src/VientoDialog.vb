''' <summary>
''' Dialog that hosts the wind editor of the ash panel (Main.panelCenizas.VientoProb). The editor
''' sets the dialog size for its fixed/variable modes and closes it with its save button.
''' </summary>
Public Class VientoDialog
    Inherits Form

    Public Sub New()
        Text = My.Resources.WindVelocity
        FormBorderStyle = FormBorderStyle.Sizable
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(420, 200)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        ' NuevoProyecto replaces VientoProb, so the current editor is attached each time the
        ' dialog opens.
        Dim editor As VientoConfig = Main.panelCenizas.VientoProb
        If Visible AndAlso Not Controls.Contains(editor) Then
            Controls.Clear()
            editor.Dock = DockStyle.Fill
            Controls.Add(editor)
        End If
        MyBase.OnVisibleChanged(e)
    End Sub
End Class
