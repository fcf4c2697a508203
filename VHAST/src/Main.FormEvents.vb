' Handles the main window's form events and toolbar clicks. Loading shows a splash screen, runs
' the start-up routines and opens the first .vpr project named on the command line. Closing can
' save the project to a .vpr file and clears the temporary folder. The close buttons collapse the
' panes around the map view. Each handler sets helpindex to record the current step for help.
Imports SELDATIX.SELDATIXView
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Xml.Serialization

Imports VHAST.modTypes

Imports WELTEZO.GuardarAbrir

Imports Crisis.GeneralClasses

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'seldatix con el plano de fondo
    Private Sub seldatixConPLANO_ChangeMouse(ByVal X As Single, ByVal Y As Single, ByVal Modif As Short) Handles SELDATIXView1.ChangeMouse
        ' Each mouse move refreshes the export panel's visible limits before the status bar shows
        ' the map coordinates.
        Me.panelExportSurfer.EstablecerLimitesVizualizacion()
        ToolStripLabelLong.Text = "LON(°): " & Format(X, "0.0000")
        ToolStripLabelLat.Text = "LAT(°): " & Format(Y, "0.0000")
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim res As DialogResult

        'desplegando mensaje si es que hay datos bajo estudio 
        If ProjectHasData Then
            ' Yes saves before closing, No closes without saving, and Cancel keeps the form open.
            ' With no project data, No is assumed and no prompt is shown.
            res = MessageBox.Show(My.Resources.CloseWarning, "VHAST", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        Else
            res = Windows.Forms.DialogResult.No
        End If

        If res = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        'guardando en archivo
        If res = Windows.Forms.DialogResult.Yes Then
            ' A project without a file path needs a save dialog first. One with a path is saved
            ' straight to that path.
            If IsNothing(CurrentProject) Then
                Dim sfd As New SaveFileDialog
                Try
                    sfd.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                    sfd.RestoreDirectory = True

                    ' If the dialog is dismissed, no save happens and the form stays open.
                    If (sfd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                        GuardarProyecto(sfd.FileName, False)
                        ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' A failed save cancels the close, so unsaved work is not lost.
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
                    e.Cancel = True
                    Exit Sub
                End Try
            Else
                Try
                    GuardarProyecto(CurrentProject, False)
                    ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                Catch ex As Exception
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
                    e.Cancel = True
                    Exit Sub
                End Try
            End If
        End If

        'borrando archivo temporal 
        Try

            ' Files left in the temporary folder are deleted on every close that is not cancelled.
            ' Any exception here is caught and ignored, so the form still closes.
            If Directory.Exists("C:\VTemp") Then
                Dim files() As String = Directory.GetFiles(Path.GetFullPath("C:\VTemp"))
                Dim i As Integer
                For i = 0 To UBound(files)
                    File.Delete(files(i))
                Next
            End If

        Catch ex As Exception

        End Try


    End Sub


    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SplashScreen1.Show()
        Application.DoEvents()
        ' Ticks are 100 ns units, so dividing by 10,000,000 gives seconds. Both readings are
        ' rounded, so this busy loop keeps the splash visible for roughly 4.5 to 5.5 seconds.
        Dim t1 As Double = Math.Round(DateTime.Now.Ticks / 10000000)
        While Math.Round(DateTime.Now.Ticks / 10000000) - t1 < 5
        End While
        SplashScreen1.Close()
        Application.DoEvents()

        Start()

        Me.WindowState = FormWindowState.Maximized
        Me.CenterToScreen()

        Me.ToolStripButtonTasaVEI.Enabled = False
        Me.ToolStripButtonEjecutar.Enabled = False

        Me.ToolStripLabelTipoAnalisis.Enabled = False
        Me.ToolStripLabelTipoProducto.Enabled = False

        Me.MaximizeBox = True
        Me.ToolStripLabelVentosas.Enabled = False

        Me.PanelActual.BackColor = Color.White
        Try
            ' The map view is moved into the upper volcano pane. If the add fails, the error is
            ' ignored and the docking below still runs.
            Me.SplitContainerVol.Panel1.Controls.Add(Me.SELDATIXView1)

        Catch ex As Exception
        End Try

        Me.SELDATIXView1.Dock = DockStyle.Fill

        setTreenodes()
        setTreeIcons(0)
        setSplittersSize()

        Dim args As String()
        Dim arg1 As String
        Dim i As Integer
        args = System.Environment.GetCommandLineArgs()

        ' Quotes are stripped from each argument. Only an existing file whose extension is exactly
        ' ".vpr" is opened, and only the first such argument.
        For i = 0 To UBound(args)
            arg1 = args(i).Replace("""", "")

            If File.Exists(arg1) AndAlso System.IO.Path.GetExtension(arg1) = ".vpr" Then
                AbrirProyecto(arg1)
                Exit For
            End If
        Next

        ' Any language other than es-MX checks the English menu item.
        If Language = "es-MX" Then
            EspañolToolStripMenuItem.Checked = True
            InglésToolStripMenuItem.Checked = False
        Else
            EspañolToolStripMenuItem.Checked = False
            InglésToolStripMenuItem.Checked = True
        End If

        helpindex = 1
    End Sub

    Private Sub ToolStripButtonCerrarArbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCerrarArbol.Click
        ' A SplitContainer cannot collapse both panels at once. If the other panel is already
        ' hidden, the whole tools side of the main splitter is collapsed instead.
        If SplitContainerTools.Panel2Collapsed Then
            SplitContainerMain.Panel1Collapsed = True
        Else
            SplitContainerTools.Panel1Collapsed = True
        End If
    End Sub

    Private Sub ToolStripButtonCerrarProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCerrarProps.Click
        ' This mirrors the tree close button: if the tree panel is already collapsed, the whole
        ' tools side is hidden.
        If SplitContainerTools.Panel1Collapsed Then
            SplitContainerMain.Panel1Collapsed = True
        Else
            SplitContainerTools.Panel2Collapsed = True
        End If
    End Sub

    Private Sub ToolStripButtonCerrarVolcanes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonCerrarVolcanes.Click
        SplitContainerVol.Panel2Collapsed = True
    End Sub

    Private Sub ToolStripButtonAbreTopo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonAbreTopo.Click
        Call cargarTopografia()
        ' Loading topography moves the help context to step 2.
        helpindex = 2
    End Sub


End Class
