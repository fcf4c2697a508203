' Resets the main form to a blank project, exports or zips a project together with its topography
' and AME output files, writes hazard-map grids from the loaded AME output, and handles menu and
' toolbar items for the map view. NuevoProyecto clears every input panel, the map view's grids and
' layers, the tree captions and the AME name array, and finally sets CurrentProject to Nothing.
' The export and zip routines both read the same shared state: CurrentProject, the topography path
' in panelTopografia and the outAmeName array. BuildHazardMaps acts on choices made in
' DialogHazardMaps, which ShowHazadMapsTool docks into the side panel. Status-label text is
' mirrored into RunDetails while that window collects messages.
Imports WELTEZO.FileTypes
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Environment
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.LibreriaGraficos.Clases
Imports Crisis.LibreriaGraficos.Enumerations
Imports Crisis.Topography
Imports System.Math
Imports WELTEZO.SiteEffects
Imports WELTEZO.HazardGrid
Imports WELTEZO.RandomSeed
Imports SELDATIX

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Sub NuevoProyecto()
        ' Analysis type goes back to 0 and the current panel is emptied before the individual
        ' panel fields are cleared.
        TipoAnalisis = 0
        PanelActual.Controls.Clear()

        'Limpiar paneles control...
        panelTopografia.TextFileTopo.Text = ""
        panelTopografia.TextBoxXhi.Text = ""
        panelTopografia.TextBoxXlo.Text = ""
        panelTopografia.TextBoxYhi.Text = ""
        panelTopografia.TextBoxYlo.Text = ""
        panelTopografia.TextBoxZhi.Text = ""
        panelTopografia.TextBoxZlo.Text = ""
        'vientos control...
        panelUnicaVentosa.TextBoxVentX.Text = ""
        panelUnicaVentosa.TextBoxVentY.Text = ""

        'vientos control...
        panelUnicaVentosa.CheckBoxGrilla.Checked = False

        'multivientos control...
        panelMultiplesVentosas.DataGridViewVents.Rows.Clear()
        cleanVentosas()
        'Entrada..
        borrarSusceptibilidad()

        panelTasaVei.DataGridViewTasaLava.Rows.Clear()
        panelTasaVei.DataGridViewTasaPiro.Rows.Clear()
        panelTasaVei.DataGridViewTasaTefra.Rows.Clear()

        panelFlujosLava.TextBoxhc.Text = ""
        panelFlujosLava.TextBoxintensidadLava.Text = ""
        panelFlujosLava.TextBoxIteraciones.Text = ""
        panelFlujosLava.DataGridViewIntensidad.Rows.Clear()
        panelFlujosLava.GraphIntensidad.Visible = False

        panelFlujosPiro.TextBoxalpha.Text = ""
        panelFlujosPiro.TextBoxintensidadPiro.Text = ""
        panelFlujosPiro.TextBoxIteraciones.Text = ""
        panelFlujosPiro.DataGridViewIntensidad.Rows.Clear()
        panelFlujosPiro.GraphIntensidad.Visible = False


        ' cenizasdispersion
        'le borra la informacion a los datos del final de la cenizas
        panelCenizas.VientoProb.DataGridViewWind.Rows.Clear()
        panelCenizas.VientoProb.DataGridViewWind.Rows.Add(5)
        panelCenizas.VientoProb = New VientoConfig
        panelCenizas.TextBoxHcTeprha.Text = ""
        panelCenizas.TextBoxIteraciones.Text = ""
        panelCenizas.TextBoxke.Text = ""
        panelCenizas.TextBoxmPhi.Text = ""
        panelCenizas.TextBoxNz.Text = ""
        panelCenizas.TextBoxShapeFactor.Text = ""
        panelCenizas.TextBoxsPhi.Text = ""
        panelCenizas.TextBoxSX.Text = ""
        panelCenizas.TextBoxSY.Text = ""
        panelCenizas.TextBoxVentX.Text = ""
        panelCenizas.TextBoxVentY.Text = ""
        panelCenizas.TextBoxVTotal.Text = ""
        panelCenizas.TextBoxFhiInf.Text = ""
        panelCenizas.TextBoxPhiSup.Text = ""
        panelCenizas.TextBoxR.Text = ""
        panelCenizas.DataGridViewIntensidad.Rows.Clear()
        panelCenizas.GraphIntensidad.Visible = False

        ' Grids and layers are both removed before Redibujar, so the redraw shows an empty map.
        SELDATIXView.Grillas.Clear()
        SELDATIXView.Capas.Clear()
        SELDATIXView.Redibujar()

        'dejar por defecto las cosas de los arboles
        TreeView1.Nodes(0).Text = My.Resources.NodeTextTopography
        TreeView1.Nodes(1).Text = My.Resources.NodeTextAnalysis
        EnvironmentStartCondition()

        ' ReDim gives three slots, indices 0 to 2, all Nothing, so the export and zip loops find
        ' no AME outputs until new ones are assigned.
        ReDim outAmeName(2)
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Main))
        ToolStripComboBoxAME.Items.Clear()
        ' The combo box gets back the three localized default captions stored in the form's
        ' resource file.
        ToolStripComboBoxAME.Items.AddRange(New Object() {resources.GetString("ToolStripComboBoxAME.Items"), resources.GetString("ToolStripComboBoxAME.Items1"), resources.GetString("ToolStripComboBoxAME.Items2")})
        panelTopografia.HasTopo = False
        ' Export and zip read CurrentProject, so after a reset they have no project path to work
        ' with.
        CurrentProject = Nothing

    End Sub


    ''' <summary>
    ''' Appends ext only when it does not already occur somewhere in the name, ignoring case; for
    ''' example "Site.GRD" with ".grd" comes back unchanged, "site" becomes "site.grd", and
    ''' "a.grd.bak" is also left unchanged because the match may be anywhere.
    ''' </summary>
    Private Function ponerext(ByVal archivo As String, ByVal ext As String) As String
        If InStr(archivo, ext, CompareMethod.Text) <> 0 Then
            Return archivo
        Else
            Return archivo & ext
        End If
    End Function

#Region "CAPRA relative"
    ''' <summary>
    ''' Returns the first line of CPRApp.dat in the application folder; a blank first line gives
    ''' "NotApp", and an empty file leaves the result as Nothing. FileOpen raises an error if the
    ''' file is missing.
    ''' </summary>
    Private Function getCAPRAPath() As String
        Dim tmpFile As Integer = FreeFile()
        FileOpen(tmpFile, My.Application.Info.DirectoryPath & "\" & "CPRApp.dat", OpenMode.Input)
        If Not (EOF(tmpFile)) Then
            getCAPRAPath = LineInput(tmpFile)
            If getCAPRAPath = "" Then getCAPRAPath = "NotApp"
        End If
        ' FileClose with no arguments closes every file opened through FileOpen, not only tmpFile.
        FileClose()
    End Function
    ''' <summary>
    ''' OpenMode.Output truncates CPRApp.dat, so the file holds just nuPath, and the next
    ''' getCAPRAPath call returns it.
    ''' </summary>
    Private Sub replaceOpenCPRApp(ByVal nuPath As String)
        Dim tmpFile As Integer = FreeFile()
        FileOpen(tmpFile, My.Application.Info.DirectoryPath & "\" & "CPRApp.dat", OpenMode.Output)
        PrintLine(tmpFile, nuPath)
        FileClose()
    End Sub
#End Region

    Sub Refinado(ByVal pond As Integer)
        Dim x As Integer
        ' x is still 0 here, so this compares NumDATX with 0; CInt turns True into -1 and False
        ' into 0, so Refinado becomes -1 only when NumDATX is 0.
        x = CInt(x = SELDATIXView.Grillas(0).NumDATX)
        SELDATIXView.Grillas(0).Refinado = x
        SELDATIXView.Grillas(0).Ponderado = pond
        ' Only the first grid is changed, and the properties are set before the palette redraw and
        ' Recalcular so that the recalculation uses them.
        SELDATIXView.Grillas(0).RefVista = -1
        SELDATIXView.Grillas(0).Paleta.RedibPaleta()
        SELDATIXView.Grillas(0).Recalcular()
    End Sub

    Private Sub ExportarProyectoADir()
        Dim fb As New FolderBrowserDialog
        Try
            fb.Description = My.Resources.FolderBrowserText
            If fb.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The project is saved under its current file name in the chosen folder. The
                ' topography and AME outputs are then copied next to it; the current project stays.
                Dim Actual As String = CurrentProject
                GuardarProyecto(fb.SelectedPath & "\" & Path.GetFileName(CurrentProject), True)
                Metadata.WriteMetadataToXML()
                CurrentProject = Actual
                If File.Exists(panelTopografia.TextFileTopo.Text) Then File.Copy(panelTopografia.TextFileTopo.Text, _
                    fb.SelectedPath & "\" & Path.GetFileName(panelTopografia.TextFileTopo.Text))
                Dim i As Integer
                ' Unassigned slots are Nothing, and File.Exists returns False for them, so only
                ' outputs that exist on disk are copied.
                For i = 0 To UBound(outAmeName)
                    ' File.Copy does not overwrite here, so an existing file of the same name in
                    ' the target folder raises an error, which the Catch block reports with the
                    ' error status.
                    If File.Exists(outAmeName(i)) Then File.Copy(outAmeName(i), fb.SelectedPath & "\" & Path.GetFileName(outAmeName(i)))
                Next
                ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
            End If
        Catch ex As Exception
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
        End Try
    End Sub

    ''' <summary>
    ''' Help index 10 is selected, and the side panel that setSplittersSize collapses is opened with
    ''' the hazard-map dialog in it.
    ''' </summary>
    Private Sub ShowHazadMapsTool()
        helpindex = 10
        PanelVol.Controls.Clear()
        PanelVol.Controls.Add(DialogHazardMaps)
        ToolStripLabelVol.Text = My.Resources.HazardMapsExport
        SplitContainerVol.Panel2Collapsed = False
    End Sub

    Sub BuildHazardMaps()
        Try

            ' Nothing is written unless the dialog was closed with OK.
            If DialogHazardMaps.DialogResult = Windows.Forms.DialogResult.OK Then
                If DialogHazardMaps.SingleScenario Then
                    Dim MallaTrabajo As New Clases.MallaCalculo
                    Dim GridHead As New GridHeader
                    Dim CurrentEscenario As New EscenarioNormal

                    GridHead = outAme.GetBoundsXYZ(1, 1)
                    MallaTrabajo.LlenaMalla(Enumerations.TipoSitios.SantaElena, GridHead.Xlo, GridHead.Ylo, _
                                            GridHead.Nx, GridHead.Ny, GridHead.Dx, GridHead.Dy)

                    EnableEnvironment(False)
                    CurrentEscenario = outAme.CurrentScenario
                    ' The current scenario's grid (1,1) is written next to the AME file as
                    ' "<name>_ESC <n>.grd", where n is the current scenario number.
                    CurrentEscenario.mvarGrids(1, 1).WriteGRNToFile(Path.GetDirectoryName(outAme.FileName) & "\" & _
                                          Path.GetFileNameWithoutExtension(outAme.FileName) & "_ESC " & outAme.CurrentScenarioNUmber & ".grd")

                Else
                    Dim MallaTrabajo As New Clases.MallaCalculo
                    Dim GridHead As New GridHeader
                    GridHead = outAme.GetBoundsXYZ(1, 1)
                    MallaTrabajo.LlenaMalla(Enumerations.TipoSitios.SantaElena, GridHead.Xlo, GridHead.Ylo, _
                                            GridHead.Nx, GridHead.Ny, GridHead.Dx, GridHead.Dy)
                    Dim n As Integer
                    ' The array is sized one larger than the number of checked items so the rates
                    ' can sit at indices 1 to Count; index 0 stays 0.
                    Dim rate(DialogHazardMaps.CheckedListBoxTret.CheckedItems.Count) As Double

                    EnableEnvironment(False)
                    For n = 1 To DialogHazardMaps.CheckedListBoxTret.CheckedItems.Count
                        ' CDbl parses each checked item with the current culture, so a checked
                        ' "0.01" gives rate(1) = 0.01, and text that is not a number raises an
                        ' error that the Catch block reports.
                        rate(n) = CDbl(DialogHazardMaps.CheckedListBoxTret.CheckedItems(n - 1).ToString)
                    Next

                    outGRD = outAme.ComputeHazardMaps(MallaTrabajo, 1, rate, DialogHazardMaps.Nint, _
                                                      GridHead.Zlo, GridHead.Zhi)

                    ' Grid n is paired with rate n, so with rates 0.01 and 0.1 the files end in
                    ' "_0.01.grd" and "_0.1.grd".
                    For n = 1 To UBound(outGRD)
                        outGRD(n).WriteGRNToFile(Path.GetDirectoryName(outAme.FileName) & "\" & _
                                              Path.GetFileNameWithoutExtension(outAme.FileName) & "_" & rate(n).ToString & ".grd")
                    Next
                End If
                ToolStripStatusLabel2.Text = My.Resources.GridExportCorrect

            End If
            ' This runs after either branch and also when the dialog result was not OK.
            EnableEnvironment(True)
        Catch ex As Exception
            showError(ex)
        End Try
    End Sub

    Private Sub setSplittersSize()
        ' The left panel is AnchoPaneles wide, and the second splitter is placed so that its right
        ' panel is that wide as well.
        SplitContainerMain.SplitterDistance = AnchoPaneles
        SplitContainerVol.SplitterDistance = SplitContainerVol.Width - AnchoPaneles
        ' Int truncates the third, so a height of 600 gives 200 and 601 gives 200 as well.
        SplitContainerTools.SplitterDistance = Int(SplitContainerTools.Height / 3)
        ' The right panel starts hidden until ShowHazadMapsTool opens it.
        SplitContainerVol.Panel2Collapsed = True
    End Sub

    Private Sub CargarTopografíaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarTopografíaToolStripMenuItem.Click
        cargarTopografia()
        helpindex = 2
    End Sub

    Private Sub ComprimirProyectoAZIPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComprimirProyectoAZIPToolStripMenuItem.Click
        Dim allFiles(1) As String
        allFiles(0) = panelTopografia.TextFileTopo.Text
        allFiles(1) = CurrentProject
        Dim l As Integer
        ' An output that is Nothing leaves its slot empty whenever a later output is present, for
        ' example a missing output 0 with output 1 set leaves slot 2 as Nothing.
        For l = 0 To UBound(outAmeName)
            If Not IsNothing(outAmeName(l)) Then
                ' Output l always lands in slot l + 2. The array only grows as far as the last
                ' output that is present.
                ReDim Preserve allFiles(l + 2)
                allFiles(l + 2) = outAmeName(l)
            End If
        Next
        ' The susceptibility grid saved beside the project goes in too.
        If weltezo.TipoVentosa = 3 Then
            ReDim Preserve allFiles(UBound(allFiles) + 1)
            ' ponerext adds ".grd" to the whole project path, so "site.prj" gives "site.prj.grd".
            allFiles(UBound(allFiles)) = ponerext(CurrentProject, ".grd")
        End If
        FileZipper.SetFiles(allFiles)
        FileZipper.ShowDialog()
    End Sub

    Private Sub ProyectosRecientesToolStripMenuItem_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ProyectosRecientesToolStripMenuItem.DropDownItemClicked
        ' The clicked entry's position among the drop-down items is the index passed on, so that
        ' order must match the order RecentProjects uses.
        RecentProjects.OpenRecentProject(Me.ProyectosRecientesToolStripMenuItem.DropDownItems.IndexOf(e.ClickedItem))
    End Sub

    Private Sub AdministradorDeProyectosRecientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdministradorDeProyectosRecientesToolStripMenuItem.Click
        RecentProjects.ShowDialog()
    End Sub

    Private Sub ModoDeVisualizaciónNormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModoDeVisualizaciónNormalToolStripMenuItem.Click
        SELDATIXView1.Herramienta = -1
    End Sub

    Private Sub DeshacerAcciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeshacerAcciónToolStripMenuItem.Click
        SELDATIXView1.Deshacer()
    End Sub

    Private Sub RepetirAcciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepetirAcciónToolStripMenuItem.Click
        SELDATIXView1.ReaHacer()
    End Sub

    Private Sub MedirDistanciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MedirDistanciaToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.MedirDistancia
    End Sub

    Private Sub ToolStripButtonCopyMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCopyMap.Click
        ' Copies the map view's current image to the clipboard.
        Clipboard.SetImage(SELDATIXView1.Imagen)
    End Sub

    Private Sub SoporteTécnicoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoporteTécnicoToolStripMenuItem.Click
        System.Diagnostics.Process.Start(My.Resources.TechSupportMailHeader)
    End Sub

    Private Sub ActualizarMapaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarMapaToolStripMenuItem.Click
        UpdateMap()
    End Sub

    Private Sub VerMetadatosDeArchivoAMEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerMetadatosDeArchivoAMEToolStripMenuItem.Click
        outAme.DisplayMetadata()
    End Sub

    Private Sub NormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalToolStripMenuItem.Click
        CompactView = False
    End Sub

    Private Sub CompactoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompactoToolStripMenuItem.Click
        CompactView = True
    End Sub

    Private Sub ToolStripStatusLabel2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel2.TextChanged
        ' Messages are copied only while RunDetails has GetMessages set; otherwise status changes
        ' are shown only on the status bar.
        If RunDetails.GetMessages Then
            RunDetails.ListBoxMsg.Items.Add(ToolStripStatusLabel2.Text)
            ' Selecting the newest item scrolls the list to it.
            RunDetails.ListBoxMsg.SelectedItem = RunDetails.ListBoxMsg.Items(RunDetails.ListBoxMsg.Items.Count - 1)
            ' Maximum and Minimum are copied before Value so the new value falls inside the range,
            ' since a ProgressBar rejects a Value outside it.
            RunDetails.ProgressBar1.Maximum = ToolStripProgressBar1.Maximum
            RunDetails.ProgressBar1.Minimum = ToolStripProgressBar1.Minimum
            RunDetails.ProgressBar1.Step = ToolStripProgressBar1.Step
            RunDetails.ProgressBar1.Value = ToolStripProgressBar1.Value
            ' DoEvents lets both windows repaint while a long run keeps the UI thread busy.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only if it is attached to an event with AddHandler.
    ''' </summary>
    Private Sub ToolStripButtonViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RunDetails.Show()
    End Sub

End Class
