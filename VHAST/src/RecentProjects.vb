''' <summary>
''' Recent projects, newest first, kept in RecentProjects.dat beside the exe (one path a line).
''' The list fills Main's Archivo > Proyectos recientes menu in the same order; the dialog opens
''' or removes entries.
''' </summary>
Public Class RecentProjects
    Inherits Form

    ''' <summary>
    ''' SaveList trims the list to this many entries by dropping those at the end, which are the
    ''' oldest.
    ''' </summary>
    Private Const MaxProjects As Integer = 10
    Private ReadOnly ListFile As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "RecentProjects.dat")
    Private Projects As New List(Of String)
    Private WithEvents ListBoxProjects As New ListBox With {.Dock = DockStyle.Fill, .HorizontalScrollbar = True}
    Private WithEvents ButtonOpen As New Button With {.Text = "Open", .AutoSize = True}
    Private WithEvents ButtonRemove As New Button With {.Text = My.Resources.RecenProjectRemove, .AutoSize = True}
    Private WithEvents ButtonRemoveAll As New Button With {.Text = My.Resources.RecentProjectsRemoveAll, .AutoSize = True}

    Public Sub New()
        Dim botones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Dim ButtonClose As New Button With {.Text = "OK", .AutoSize = True, .DialogResult = DialogResult.OK}
        botones.Controls.AddRange(New Control() {ButtonOpen, ButtonRemove, ButtonRemoveAll, ButtonClose})
        Controls.AddRange(New Control() {ListBoxProjects, botones})
        Text = "Recent projects"
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 260)
        ' Blank lines are dropped on load, but the list is not trimmed or deduplicated here. A
        ' file with more than MaxProjects lines shows every entry until the next save.
        If IO.File.Exists(ListFile) Then Projects = IO.File.ReadAllLines(ListFile).Where(Function(l) l <> "").ToList
    End Sub

    ''' <summary>
    ''' Shows the stored list in the dialog and in Main's recent-projects menu.
    ''' </summary>
    Public Sub ListRecentProjects()
        ListBoxProjects.Items.Clear()
        ListBoxProjects.Items.AddRange(Projects.ToArray)
        ' The menu gets one item per path, in the same order as Projects and the list box, so an
        ' item's index equals its index in Projects.
        With Main.ProyectosRecientesToolStripMenuItem
            .DropDownItems.Clear()
            For Each p In Projects
                .DropDownItems.Add(p)
            Next
            ' An empty list leaves the menu disabled rather than showing an empty submenu.
            .Enabled = Projects.Count > 0
        End With
    End Sub

    Public Sub AddRecentProject(ByVal archivo As String)
        ' Normalizing to a full path and comparing without case lets a relative and an absolute
        ' form of the same file match. Re-adding an entry moves it to the top: {A, B, C} plus B
        ' gives {B, A, C}.
        archivo = IO.Path.GetFullPath(archivo)
        Projects.RemoveAll(Function(p) String.Equals(p, archivo, StringComparison.OrdinalIgnoreCase))
        Projects.Insert(0, archivo)
        SaveList()
    End Sub

    Public Sub OpenRecentProject(ByVal index As Integer)
        ' An index outside the list is ignored.
        If index < 0 OrElse index >= Projects.Count Then Exit Sub
        Dim archivo As String = Projects(index)
        If IO.File.Exists(archivo) Then
            Try
                ' If opening throws, the error is reported and the entry stays in the list.
                Main.AbrirProyecto(archivo)
            Catch ex As Exception
                Main.showError(ex)
                Main.ToolStripStatusLabel2.Text = My.Resources.StatusErrorOpen
            End Try
        Else
            ' A file that no longer exists is reported and its entry is removed and saved.
            MsgBox(My.Resources.VPRProjectMissing & vbCrLf & archivo, MsgBoxStyle.Exclamation)
            Projects.RemoveAt(index)
            SaveList()
        End If
    End Sub

    Private Sub SaveList()
        ' With 11 entries, RemoveRange(10, 1) drops only the oldest one.
        If Projects.Count > MaxProjects Then Projects.RemoveRange(MaxProjects, Projects.Count - MaxProjects)
        IO.File.WriteAllLines(ListFile, Projects)
        ' Each change ends here, so the file, the list box and Main's menu stay in step.
        ListRecentProjects()
    End Sub

    Private Sub ButtonOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOpen.Click, ListBoxProjects.DoubleClick
        ' The list box index is used directly as an index into Projects, since both are filled in
        ' the same order.
        Dim index As Integer = ListBoxProjects.SelectedIndex
        If index < 0 Then Exit Sub
        ' The index is read before Close, and the dialog closes before the project loads.
        Close()
        OpenRecentProject(index)
    End Sub

    Private Sub ButtonRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemove.Click
        If ListBoxProjects.SelectedIndex < 0 Then Exit Sub
        Projects.RemoveAt(ListBoxProjects.SelectedIndex)
        SaveList()
    End Sub

    Private Sub ButtonRemoveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRemoveAll.Click
        ' The empty list is written back, which clears the file and disables Main's menu.
        Projects.Clear()
        SaveList()
    End Sub
End Class
