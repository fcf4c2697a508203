''' <summary>VHAST's project, volcano, tool, help and support jobs, and the input dialogs, run from its main form (My.Forms.Main, started once).</summary>
Public Class SupportTests
    Implements IDisposable

    Private Const Flags As Reflection.BindingFlags = CType(60, Reflection.BindingFlags) ' public, non-public, instance, shared
    Private Const Volcan As String = "Masaya", Pais As String = "Nicaragua"
    ''' <summary>
    ''' Folder of the application assembly; the samples, Vol.xml, VPVA and RecentProjects.dat the
    ''' tests read live here, and tests that change those files put them back in Finally blocks.
    ''' </summary>
    Private Shared ReadOnly App As String = IO.Path.GetDirectoryName(GetType(VHAST.Main).Assembly.Location)
    Private Shared ReadOnly Muestra As String = P(App, "Samples", Volcan & ".vpr")
    ''' <summary>
    ''' Shared by every test in the class, so the main form's state carries from one test to the
    ''' next; tests that need a known project call AbrirMuestra first.
    ''' </summary>
    Private Shared _m As Object
    ''' <summary>
    ''' A new temporary folder for each test, since xUnit builds a fresh class instance per test;
    ''' Dispose removes it.
    ''' </summary>
    Private ReadOnly Dir As String = IO.Directory.CreateDirectory(P(IO.Path.GetTempPath(), "vhast" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, also inside the message loop of a modal dialog,
    ''' which is how Contestar answers windows that block the test's own call.
    ''' </summary>
    Private WithEvents Reloj As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Pending answers, taken in the order the modal windows appear.
    ''' </summary>
    Private ReadOnly Pasos As New Queue(Of Object)
    ''' <summary>
    ''' Forms already given an answer, so a window still closing, or still running an Action step,
    ''' does not take the next answer too.
    ''' </summary>
    Private ReadOnly Hechos As New HashSet(Of Form)
    ''' <summary>
    ''' Set by a failing Action step; a later failure replaces an earlier one.
    ''' </summary>
    Private Fallo As Exception

    ''' <summary>
    ''' Deriving from Assert lets its shared assertion methods be called through the short name, as
    ''' A.Equal or A.True.
    ''' </summary>
    Private Class A
        Inherits Xunit.Assert
    End Class

    ''' <summary>
    ''' Runs after each test: the timer stops first so no queued answer reaches another test's
    ''' windows, the folder is deleted with any error ignored, and a dialog-step failure is rethrown
    ''' last so cleanup is done before the test fails.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Stop()
        Try : IO.Directory.Delete(Dir, True) : Catch : End Try
        If Fallo IsNot Nothing Then Throw New Exception("A dialog step failed", Fallo)
    End Sub

    ''' <summary>The main form, shown once (Main_Load runs the start).</summary>
    Private Shared ReadOnly Property M As Object
        Get
            ' Recreated when a test has disposed the form, for example by closing it.
            If _m Is Nothing OrElse _m.IsDisposed Then
                _m = Forma("Main")
                ' Show raises Load, which runs the program's start; DoEvents lets messages posted
                ' during that start run before the first test uses the form.
                _m.Show()
                Application.DoEvents()
            End If
            Return _m
        End Get
    End Property

    ''' <summary>A form's default instance (My.Forms); G reads a member path, public or not.</summary>
    Private Shared Function Forma(nombre As String) As Object
        ' My.MyProject is not public, so its Forms property is read by reflection; G then reads
        ' the property named nombre on it, whose getter returns that form's default instance,
        ' creating it when none exists.
        Return G(GetType(VHAST.Main).Assembly.GetType("VHAST.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing), nombre)
    End Function

    Private Shared Function G(o As Object, ruta As String) As Object
        ' For "panelVolcanes.ComboBoxPais" the first pass reads the panel off the main form and
        ' the second the combo off that panel.
        For Each n In ruta.Split("."c)
            Dim t As Type = o.GetType()
            ' A private member declared on a base class is not returned by GetProperty or GetField
            ' on the derived type, so the loop climbs BaseType until some type declares the name;
            ' a name found nowhere runs t past Object to Nothing and throws
            ' NullReferenceException.
            Do While t.GetProperty(n, Flags) Is Nothing AndAlso t.GetField(n, Flags) Is Nothing
                t = t.BaseType
            Loop
            Dim p = t.GetProperty(n, Flags)
            ' A property wins over a field of the same name.
            o = If(p IsNot Nothing, p.GetValue(o), t.GetField(n, Flags).GetValue(o))
        Next
        Return o
    End Function

    Private Shared Function P(ParamArray partes() As String) As String
        Return IO.Path.Combine(partes)
    End Function

    Private Shared Function Llama(o As Object, metodo As String, ParamArray args() As Object) As Object
        ' The method is found by name alone, so an overloaded name makes GetMethod throw
        ' AmbiguousMatchException; an exception thrown by the method arrives wrapped in
        ' TargetInvocationException.
        Return o.GetType().GetMethod(metodo, Flags).Invoke(o, args)
    End Function

    Private Shared Sub Clic(o As Object, ruta As String)
        ' Late-bound, so buttons and ToolStrip items both work. PerformClick runs the handler
        ' synchronously, so any modal window it opens needs its answers queued by Responder
        ' beforehand; DoEvents then runs what the handler posted.
        G(o, ruta).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Texto(nombre As String) As String
        ' Returned in the thread's current UI culture, so the assertions compare against whatever
        ' language the program has switched to.
        Return New Resources.ResourceManager("VHAST.Resources", GetType(VHAST.Main).Assembly).GetString(nombre)
    End Function

    ''' <summary>Answers the next modal windows: a DialogResult closes one, a String is the path picked in a file or
    ''' folder dialog, an Action(Of Form) works the form (a nested dialog it opens must be posted).</summary>
    Private Sub Responder(ParamArray respuestas() As Object)
        For Each x In respuestas : Pasos.Enqueue(x) : Next
        ' Dropping hidden forms lets a window object that is shown again, such as a reused dialog,
        ' take a fresh answer.
        Hechos.RemoveWhere(Function(x) Not x.Visible)
        ' Starting a running timer changes nothing, so answers queued from inside a step simply
        ' join the queue.
        Reloj.Start()
    End Sub

    Private Sub Contestar(sender As Object, e As EventArgs) Handles Reloj.Tick
        Hechos.RemoveWhere(Function(x) Not x.Visible)
        ' OpenForms keeps the order forms were opened, so the last visible modal one is the
        ' innermost dialog and a nested dialog is answered before its opener.
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        ' With no modal window, an already answered one or an empty queue the tick does nothing,
        ' and the timer keeps ticking so later answers still find their windows.
        If f Is Nothing OrElse Hechos.Contains(f) OrElse Pasos.Count = 0 Then Return
        ' Marked before the answer is applied, because closing takes further ticks and an Action
        ' may run a while.
        Hechos.Add(f)
        Dim paso As Object = Pasos.Dequeue()
        If TypeOf paso Is String Then
            ' A String step takes the modal window for the form behind a file or folder dialog,
            ' reached through its private owner field.
            Dim d As Object = f.GetType().GetField("owner", Flags).GetValue(f)
            If TypeOf d Is FileDialog Then
                ' Typing the path in the dialog's own name box and pressing its button lets the
                ' dialog accept the file the way a user's pick would, through its own checks.
                G(d, "fileNameComboBox").Text = paso
                G(d, "openSaveButton").PerformClick()
            Else
                ' For a folder dialog the private selectedPath is set directly and the window
                ' closed with OK, so the caller reads that path from SelectedPath.
                GetType(FolderBrowserDialog).GetField("selectedPath", Flags).SetValue(d, paso)
                f.DialogResult = DialogResult.OK
            End If
        ElseIf TypeOf paso Is DialogResult Then
            ' Setting DialogResult on a modal form closes it, and ShowDialog returns that value.
            f.DialogResult = CType(paso, DialogResult)
        Else
            ' A failing step closes its window, and the test fails on Dispose.
            f.BeginInvoke(New MethodInvoker(Sub()
                    ' Posted to the form's message queue, so this tick returns before the step
                    ' works the form, and the step runs from the form's own message loop.
                    Try
                        CType(paso, Action(Of Form))(f)
                    Catch ex As Exception
                        Fallo = ex
                        f.Close()
                    End Try
                End Sub))
        End If
    End Sub

    Private Shared Sub AbrirMuestra()
        ' Reopening the bundled sample puts the shared main form on a known project before a test
        ' changes it.
        M.AbrirProyecto(Muestra)
        Application.DoEvents()
    End Sub

    ''' <summary>The volcano pane shown, on the sample's volcano.</summary>
    Private Shared Function Volcanes() As Object
        Clic(M, "VolcanesActivosToolStripMenuItem1")
        ' The country is set before the volcano is chosen by value in the list.
        G(M, "panelVolcanes.ComboBoxPais").Text = Pais
        G(M, "panelVolcanes.ListVolcanes").SelectedValue = Volcan
        Application.DoEvents()
        Return M.panelVolcanes
    End Function

    Private Function Guardado(nombre As String) As String
        Dim f As String = P(Dir, nombre)
        ' Afterwards the saved file is the current project, which later CurrentProject checks and
        ' SaveProject calls rely on.
        M.GuardarProyecto(f, False)
        Return f
    End Function

    <Xunit.Fact>
    Public Sub NewProjectLeavesNothingOfThePreviousOne()
        AbrirMuestra()
        ' A lava result name in the temporary folder, backed by no file, makes the project count
        ' as holding data, so the new-project command asks whether to save.
        M.outAmeName(0) = P(Dir, "lava.ame")
        G(M, "ToolStripComboBoxAME").Items(0) = "Lava: lava.ame"
        A.True(M.ProjectHasData)
        ' Choosing to save, then cancelling the save dialog, keeps the project.
        Responder(DialogResult.Yes, DialogResult.Cancel)
        Clic(M, "ToolStripButtonNew")
        A.True(M.ProjectHasData)
        ' No discards the project without a file dialog, so one answer is enough.
        Responder(DialogResult.No)
        Clic(M, "NuevoProyectoToolStripMenuItem")
        A.False(M.ProjectHasData)
        A.Null(M.CurrentProject)
        A.Null(M.outAmeName(0))
        A.Equal("Lava: Empty", G(M, "ToolStripComboBoxAME").Items(0))
        A.Equal(0, G(M, "panelTasaVei.DataGridViewTasaTefra").Rows.Count)
    End Sub

    <Xunit.Fact>
    Public Sub SavedProjectReopensWithTheSameInputs()
        AbrirMuestra()
        G(M, "panelCenizas.TextBoxR").Text = "2.5"
        G(M, "panelFlujosPiro.ComboBoxSalida").SelectedIndex = 1
        G(M, "panelFlujosLava.TextBoxN").Text = "16"
        ' The vent type is switched and the single-vent boxes emptied; two vents are put in the
        ' model and the multiple-vents grid refreshed from it, so the saved file carries both.
        M.TipoVentosa = 2
        G(M, "panelUnicaVentosa.TextBoxVentX").Text = ""
        G(M, "panelUnicaVentosa.TextBoxVentY").Text = ""
        M.weltezo.vent = {New Crisis.Geometry.PointType(-86.17, 11.98, 0), New Crisis.Geometry.PointType(-86.15, 11.99, 0)}
        Llama(G(M, "panelMultiplesVentosas"), "ActualizarDataGridVentosas", M.weltezo.darVentosas())
        Dim uno As String = P(Dir, "uno.vpr")
        ' The Save As dialog takes uno as its path.
        Responder(uno)
        Clic(M, "GuardarComoToolStripMenuItem")
        A.Equal(uno, M.CurrentProject)
        ' Opening first asks about the current project, answered No, and then its file dialog
        ' takes uno.
        Responder(DialogResult.No, uno)
        Clic(M, "AbrirToolStripMenuItem")
        A.Equal("2.5", G(M, "panelCenizas.TextBoxR").Text)
        A.Equal(1, G(M, "panelFlujosPiro.ComboBoxSalida").SelectedIndex)
        A.Equal("16", G(M, "panelFlujosLava.TextBoxN").Text)
        Dim v() As Crisis.Geometry.PointType = M.weltezo.darVentosas()
        A.Equal({-86.17, -86.15}, v.Select(Function(p) p.x))
        ' Saving the reopened project as dos.vpr must give uno.vpr's exact text once its own name
        ' is swapped back, so a save and open round trip changes nothing.
        A.Equal(IO.File.ReadAllText(uno), IO.File.ReadAllText(Guardado("dos.vpr")).Replace("dos.vpr", "uno.vpr"))
    End Sub

    <Xunit.Fact>
    Public Sub ProjectWithFullPathsReopensWithItsTopographyAndResult()
        AbrirMuestra()
        ' The grid and the result path sit in a datos subfolder, not beside the project file, so
        ' the project must keep full paths to find them again.
        Dim topo As String = P(IO.Directory.CreateDirectory(P(Dir, "datos")).FullName, "cono.grd"), ame As String = P(Dir, "datos", "lava.ame")
        IO.File.Copy(P(App, "Samples", Volcan & ".grd"), topo)
        Responder(topo)
        ' The topography command's file dialog takes topo.
        Clic(M, "CargarTopografíaToolStripMenuItem")
        M.outAmeName(0) = ame
        ' Saved as lleno.vpr in the parent folder and opened straight back.
        M.AbrirProyecto(Guardado("lleno.vpr"))
        A.Equal(topo, M.weltezo.darTopografia().FileName)
        A.Equal(ame, M.outAmeName(0))
    End Sub

    <Xunit.Fact>
    Public Sub ProjectNamedOnTheCommandLineOpensAtTheStart()
        Dim lista As String = P(App, "RecentProjects.dat")
        ' The shared recent list is backed up because the second process rewrites it; a list that
        ' did not exist is put back as an empty file.
        Dim antes() As String = If(IO.File.Exists(lista), IO.File.ReadAllLines(lista), {})
        Dim f As String = P(Dir, "linea.vpr")
        IO.File.Copy(Muestra, f)
        ' The grid is copied beside the project copy, as the sample keeps it.
        IO.File.Copy(P(App, "Samples", Volcan & ".grd"), P(Dir, Volcan & ".grd"))
        ' A C: and VTemp folder tree is made inside Dir, the working directory given to the new
        ' process.
        IO.Directory.CreateDirectory(P(Dir, "C:", "VTemp"))
        ' The project path goes as the single argument, quoted against spaces; a separate VHAST
        ' process runs the command-line start without touching this process's main form.
        Dim vhast As Process = Process.Start(New ProcessStartInfo("mono", """" & P(App, "VHAST.exe") & """ """ & f & """") With {.UseShellExecute = False, .WorkingDirectory = Dir})
        Try
            Dim fin As Date = Now.AddSeconds(60)
            ' Polls every 200 ms, for up to 60 s, until the new process has put f at the top of
            ' the recent list or has exited.
            Do Until (IO.File.Exists(lista) AndAlso IO.File.ReadAllLines(lista).FirstOrDefault() = f) OrElse vhast.HasExited OrElse Now > fin
                Threading.Thread.Sleep(200)
            Loop
            A.Equal(f, IO.File.ReadAllLines(lista).FirstOrDefault())
        Finally
            ' The second instance is killed and awaited before the list is restored, so it cannot
            ' rewrite the list afterwards.
            If Not vhast.HasExited Then vhast.Kill()
            vhast.WaitForExit()
            IO.File.WriteAllLines(lista, antes)
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub LegacyTextProjectOpens()
        Dim f As String = P(Dir, "viejo.vpr")
        IO.File.Copy(P(App, "Samples", Volcan & ".grd"), P(Dir, "topo.grd"))
        ' A project in the older line-based format, bracketed section names followed by their
        ' values, naming its grid bare and copied beside it; the asserts below read -86.161 from
        ' the [Ventosa] section and 12 from [Tephra].
        IO.File.WriteAllLines(f, {"[VHAST]", "topo.grd", "1", "[Ventosa]", "1,0", "-86.161,11.984", "3",
            "[Lava]", "5", "10", "[PDC]", "15,No", "600", "[Tephra]", "12", "50,0.5,1,1000000,1,2,0,0",
            "0,5,90", "1000,10,90", "2000,15,90", "3000,20,90", "4000,25,90", "Empty", "Empty", "Empty"})
        M.AbrirProyecto(f)
        A.False(M.ProjectIsXml)
        A.Equal(f, M.CurrentProject)
        A.Equal("-86.161", G(M, "panelUnicaVentosa.TextBoxVentX").Text)
        A.Equal("12", G(M, "panelCenizas.TextBoxHcTeprha").Text)
        A.True(G(M, "CaidaDeCenizasToolStripMenuItem").Checked)
        ' Its metadata asks to save it first: Yes saves it as XML.
        Dim x As String = P(Dir, "nuevo.vpr")
        Responder(DialogResult.Yes, x)
        ' The save dialog that follows takes x, which then becomes the current project.
        M.Metadata.GetMetadata()
        A.Equal(x, M.CurrentProject)
        A.StartsWith("<", IO.File.ReadAllText(x))
    End Sub

    <Xunit.Fact>
    Public Sub ExportCopiesTheProjectAndKeepsTheCurrentOne()
        AbrirMuestra()
        Dim f As String = Guardado("exp.vpr")
        Dim destino As String = IO.Directory.CreateDirectory(P(Dir, "copia")).FullName
        ' The folder dialog takes destino.
        Responder(destino)
        Clic(M, "ExportarProyectoADirectorioToolStripMenuItem")
        ' Exporting leaves the project in use at the file saved in Dir.
        A.Equal(f, M.CurrentProject)
        A.True(IO.File.Exists(P(destino, Volcan & ".grd")))
        ' The copied project names its grid without a folder, so the copy opens from destino.
        A.Contains("<TopoGrid>" & Volcan & ".grd<", IO.File.ReadAllText(P(destino, "exp.vpr")))
    End Sub

    <Xunit.Fact>
    Public Sub ZipHoldsTheProjectFiles()
        AbrirMuestra()
        Guardado("zip.vpr")
        Dim zip As String = P(Dir, "p.zip")
        ' The zip window's button opens the save dialog that takes zip, the next queued answer;
        ' that click is posted again so it runs after this step returns, and the window is closed
        ' once it does.
        Responder(New Action(Of Form)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                G(f, "ButtonZip").PerformClick()
                f.Close()
            End Sub))), zip)
        Clic(M, "ComprimirProyectoAZIPToolStripMenuItem")
        Using z = IO.Compression.ZipFile.OpenRead(zip)
            ' Entry names sorted: the grid and the saved project, and nothing more.
            A.Equal({Volcan & ".grd", "zip.vpr"}, z.Entries.Select(Function(x) x.Name).OrderBy(Function(x) x))
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub RecentProjectsAreKeptAndOpenByIndex()
        AbrirMuestra()
        Dim f As String = Guardado("reciente.vpr")
        ' Opening the sample again moves it above reciente.vpr, so entry 0 of the recent menu is
        ' the sample.
        AbrirMuestra()
        A.Equal(IO.Path.GetFullPath(Muestra), G(M, "ProyectosRecientesToolStripMenuItem").DropDownItems(0).Text)
        ' A new RecentProjects instance reads the stored list, which shows the order was written
        ' to disk too.
        Dim siguiente As Object = Activator.CreateInstance(GetType(VHAST.Main).Assembly.GetType("VHAST.RecentProjects"))
        A.Equal({IO.Path.GetFullPath(Muestra), f}, CType(G(siguiente, "Projects"), List(Of String)).Take(2))
        ' Index 1, counting from 0, is reciente.vpr.
        siguiente.OpenRecentProject(1)
        A.Equal(f, M.CurrentProject)
        ' The manager dialog removes the selected entry (the project just opened) from the list and the menu.
        Responder(New Action(Of Form)(Sub(d)
                G(d, "ListBoxProjects").SelectedIndex = 0
                G(d, "ButtonRemove").PerformClick()
                d.Close()
            End Sub))
        Clic(M, "AdministradorDeProyectosRecientesToolStripMenuItem")
        ' Opening reciente.vpr put it on top, so entry 0 in the manager was reciente.vpr; once it
        ' is removed the sample is first again, on disk and in the menu.
        A.Equal(IO.Path.GetFullPath(Muestra), IO.File.ReadAllLines(P(App, "RecentProjects.dat"))(0))
        A.Equal(IO.Path.GetFullPath(Muestra), G(M, "ProyectosRecientesToolStripMenuItem").DropDownItems(0).Text)
    End Sub

    <Xunit.Fact>
    Public Sub RecentProjectWhoseGridIsGoneIsReported()
        Dim f As String = P(Dir, "movido.vpr")
        IO.File.Copy(Muestra, f)
        IO.File.Copy(P(App, "Samples", Volcan & ".grd"), P(Dir, Volcan & ".grd"))
        ' Opening the copy puts it at entry 0 of the recent menu; deleting its grid afterwards
        ' makes the reopen from that entry fail.
        M.AbrirProyecto(f)
        IO.File.Delete(P(Dir, Volcan & ".grd"))
        G(M, "ProyectosRecientesToolStripMenuItem").DropDownItems(0).PerformClick()
        A.Equal(Texto("StatusErrorOpen"), G(M, "ToolStripStatusLabel2").Text)
        A.True(G(Forma("ReporteError"), "TextBoxError").Text.Contains(Volcan & ".grd"))
        ' Closed so its form does not stay open for later tests, which read the same default
        ' instance.
        Forma("ReporteError").Close()
    End Sub

    <Xunit.Fact>
    Public Sub MetadataEditedIsWrittenOnSave()
        AbrirMuestra()
        Dim f As String = Guardado("meta.vpr")
        ' The editor is worked through its fields and closed with its own button; the title stays
        ' in memory until SaveProject writes the current project, meta.vpr.
        Responder(New Action(Of Form)(Sub(ed)
                G(ed, "TextBoxTitle").Text = "Hazard of " & Volcan
                G(ed, "ButtonCerrar").PerformClick()
            End Sub))
        Clic(M, "MetadatosDeProyectoToolStripMenuItem")
        M.SaveProject()
        A.Contains("<ProjectTitle>Hazard of " & Volcan & "</ProjectTitle>", IO.File.ReadAllText(f))
    End Sub

    <Xunit.Fact>
    Public Sub ReferenceShapeWithItsTableIsAddedRemovedAndTheMapZooms()
        AbrirMuestra()
        ' Capas is shared, so the count is taken relative to the layers already loaded.
        Dim n As Integer = SELDATIX.SELDATIXView.Capas.Count
        ' ref.dbf beside it: Mono has no OleDb to read it.
        Responder(P(AppContext.BaseDirectory, "data", "support", "ref.shp"))
        Clic(M, "CargarShapeDeReferenciaToolStripMenuItem")
        A.Equal(n + 1, SELDATIX.SELDATIXView.Capas.Count)
        ' Removing the reference shape brings the count back and disables its own menu item.
        Clic(M, "EliminarShapeDeReferenciaToolStripMenuItem")
        A.Equal(n, SELDATIX.SELDATIXView.Capas.Count)
        A.False(G(M, "EliminarShapeDeReferenciaToolStripMenuItem").Enabled)
        ' The map extent is read late-bound; zooming in must shrink the width, compared as Single
        ' like the stored value.
        Dim mapa As Object = G(M, "SELDATIXView1"), ancho As Single = mapa.MaxX - mapa.MinX
        Clic(M, "ToolStripButtonAcercar")
        A.True(CSng(mapa.MaxX - mapa.MinX) < ancho)
    End Sub

    <Xunit.Fact>
    Public Sub ExitSavesAndCleansTheWorkFolder()
        AbrirMuestra()
        Dim f As String = Guardado("salir.vpr")
        G(M, "panelCenizas.TextBoxR").Text = "7"
        ' A leftover file is planted in the C:\VTemp work folder that closing the program must
        ' clear.
        IO.Directory.CreateDirectory(IO.Path.GetFullPath("C:\VTemp"))
        IO.File.WriteAllText("C:\VTemp\resto.tmp", "x")
        ' The closing handler is called directly with a UserClosing argument, so the shared form
        ' stays open; Cancel on the question it asks sets Cancel on the argument.
        Dim cierre As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Responder(DialogResult.Cancel)
        Llama(M, "Main_FormClosing", M, cierre)
        A.True(cierre.Cancel)
        ' A new argument is needed, as the first one still has Cancel set; Yes then saves radius 7
        ' into salir.vpr.
        cierre = New FormClosingEventArgs(CloseReason.UserClosing, False)
        Responder(DialogResult.Yes)
        Llama(M, "Main_FormClosing", M, cierre)
        A.False(cierre.Cancel)
        A.Contains("<ColumnRadius>7</ColumnRadius>", IO.File.ReadAllText(f))
        A.False(IO.File.Exists("C:\VTemp\resto.tmp"))
    End Sub

    <Xunit.Fact>
    Public Sub VolcanoPaneBrowsesCopiesAndOpensTheSample()
        Dim pv As Object = Volcanes()
        A.True(G(pv, "ButtonUpLoadVolcano").Enabled)
        A.True(G(pv, "ButtonGE").Enabled)
        Clic(pv, "ButtonCopiarProps")
        A.Contains(Volcan & " - " & Pais, Clipboard.GetText())
        ' Loading the volcano opens its sample project from the Samples folder.
        Clic(pv, "ButtonUpLoadVolcano")
        A.Equal(Muestra, IO.Path.GetFullPath(M.CurrentProject))
        ' The volcano's KMZ is a zip whose doc.kml names it.
        Using kmz = IO.Compression.ZipFile.OpenRead(P(App, "kmz", Volcan & ".kmz"))
            A.Contains("<name>" & Volcan & "</name>", New IO.StreamReader(kmz.GetEntry("doc.kml").Open()).ReadToEnd())
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub MissingSampleIsReported()
        Dim pv As Object = Volcanes()
        ' The sample is renamed away and put back in Finally, so later tests find it even if the
        ' click throws.
        IO.File.Move(Muestra, Muestra & ".x")
        Try
            Clic(pv, "ButtonUpLoadVolcano")
        Finally
            IO.File.Move(Muestra & ".x", Muestra)
        End Try
        Dim reporte As Object = Forma("ReporteError")
        ' The report text starts with the resource message directly followed by the volcano name.
        A.StartsWith(Texto("VPRSampleNotFound") & Volcan, G(reporte, "TextBoxError").Text)
        reporte.Close()
    End Sub

    <Xunit.Fact>
    Public Sub VolcanoIsAddedEditedAndDeleted()
        ' Vol.xml and VPVA are read whole first and written back in Finally, as adding and
        ' deleting a volcano change them; the 8×8 PNG serves as the new volcano's photo.
        Dim vol As String = P(App, "Vol.xml"), vpva As String = P(App, "VPVA")
        Dim antes As String = IO.File.ReadAllText(vol), paises As String = IO.File.ReadAllText(vpva)
        Dim foto As String = P(Dir, "nuevo.png")
        Using b As New Bitmap(8, 8) : b.Save(foto) : End Using
        Dim pv As Object = Volcanes()
        Try
            Dim n As Integer = Xml.Linq.XDocument.Load(vol).Descendants("Volcan").Count
            ' The add dialog gets a country not yet in its list; its accept handler is invoked
            ' directly and the dialog closed with OK.
            Responder(New Action(Of Form)(Sub(d)
                G(d, "ComboBoxPais").Items.Add("Testlandia")
                G(d, "ComboBoxPais").Text = "Testlandia"
                G(d, "TextBoxNombre").Text = "Nuevo"
                G(d, "TextBoxMaxVEI").Text = "3"
                G(d, "TextBoxRuta").Text = foto
                Llama(d, "ButtonAceptar_Click", d, EventArgs.Empty)
                d.DialogResult = DialogResult.OK
            End Sub))
            Clic(pv, "ButtonAddVol")
            Dim doc = Xml.Linq.XDocument.Load(vol)
            A.Equal(n + 1, doc.Descendants("Volcan").Count)
            ' The first volcano is unchanged, so the new one was added without rewriting it.
            A.Equal(Xml.Linq.XDocument.Parse(antes).Descendants("Volcan").First.ToString, doc.Descendants("Volcan").First.ToString)
            A.Contains("Testlandia", IO.File.ReadAllLines(vpva))
            ' Closed from the title bar, the dialog adds nothing (no second photo copy, no error report).
            Responder(New Action(Of Form)(Sub(d) d.Close()), DialogResult.Abort)
            Clic(pv, "ButtonAddVol")
            ' Abort was queued to catch any further modal window; one answer left shows none
            ' appeared, and clearing it keeps it from answering a later window.
            A.Equal(1, Pasos.Count)
            Pasos.Clear()
            A.Equal(n + 1, Xml.Linq.XDocument.Load(vol).Descendants("Volcan").Count)
            G(pv, "TextBoxDesc").Text = "Added by a test"
            ' The description edited in the pane is written to Vol.xml once the save question gets
            ' Yes.
            Responder(DialogResult.Yes)
            Clic(pv, "ButtonEditarProps")
            A.Contains("Added by a test", IO.File.ReadAllText(vol))
            ' Deleting, confirmed with Yes, removes the volcano and the photo copied into img.
            Responder(DialogResult.Yes)
            Clic(pv, "ButtonDelVol")
            A.Equal(n, Xml.Linq.XDocument.Load(vol).Descendants("Volcan").Count)
            A.False(IO.File.Exists(P(App, "img", "nuevo.png")))
        Finally
            ' Files restored in any case, and the pane's country list refreshed so the test
            ' country does not linger in the shared main form.
            IO.File.WriteAllText(vol, antes) : IO.File.WriteAllText(vpva, paises)
            IO.File.Delete(P(App, "img", "nuevo.png"))
            pv.UpdateCountryList()
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub UpdateSavesTheProjectWithBareNames()
        AbrirMuestra()
        Dim f As String = Guardado("act.vpr")
        Clic(Volcanes(), "ButtonActualizar")
        A.Contains("<TopoGrid>" & Volcan & ".grd</TopoGrid>", IO.File.ReadAllText(f))
    End Sub

    <Xunit.Fact>
    Public Sub CapraGisIsAskedForAndLaunched()
        Dim dat As String = P(App, "CPRApp.dat"), log As String = P(App, "CapraGis.log")
        Dim exe As String = P(App, "CapraGis.exe")
        ' The stored program path names no existing file, so the command asks for the program
        ' (Yes) and its file dialog takes exe; deleting an absent log does not throw, so only a
        ' log from this launch can appear.
        IO.File.WriteAllText(dat, P(Dir, "nada.exe") & vbCrLf)
        IO.File.Delete(log)
        Responder(DialogResult.Yes, exe)
        Clic(M, "EjecutarCAPRAGISToolStripMenuItem")
        A.Equal(exe, IO.File.ReadAllLines(dat)(0))
        Dim fin As Date = Now.AddSeconds(20)
        ' Polls up to 20 s, as the program starts in its own process.
        Do Until IO.File.Exists(log) OrElse Now > fin : Threading.Thread.Sleep(100) : Loop
        A.Contains("CAPRA-GIS stand-in started", IO.File.ReadAllText(log))
    End Sub

    <Xunit.Fact>
    Public Sub CompactModeAndPanesShowAndHide()
        ' Compact mode collapses the main split's second panel, and Normal brings it back.
        Clic(M, "CompactoToolStripMenuItem")
        A.True(G(M, "SplitContainerMain").Panel2Collapsed)
        Clic(M, "NormalToolStripMenuItem")
        A.False(G(M, "SplitContainerMain").Panel2Collapsed)
        ' Closing both the tree and the properties collapses the first panel; the tree's menu item
        ' reopens it.
        Clic(M, "ToolStripButtonCerrarArbol")
        Clic(M, "ToolStripButtonCerrarProps")
        A.True(G(M, "SplitContainerMain").Panel1Collapsed)
        Clic(M, "ÁrbolDeConfiguraciónToolStripMenuItem")
        A.False(G(M, "SplitContainerMain").Panel1Collapsed)
        ' The panel menu item reopens the tools split's second panel.
        Clic(M, "PánelToolStripMenuItem")
        A.False(G(M, "SplitContainerTools").Panel2Collapsed)
    End Sub

    <Xunit.Fact>
    Public Sub TreeShowsThePanelOfTheNode()
        AbrirMuestra()
        Dim arbol As TreeView = G(M, "TreeView1")
        ' Setting SelectedNode raises the tree's selection events as a click would.
        arbol.SelectedNode = arbol.Nodes(1)
        A.Same(G(M, "ContextMenuStripTipo"), arbol.ContextMenuStrip)
        A.Equal(7, M.helpindex)
        arbol.SelectedNode = arbol.Nodes(0)
        A.Same(M.panelTopografia, G(M, "PanelActual").Controls(0))
    End Sub

    <Xunit.Fact>
    Public Sub LavaPanelStartsWithTheAngleOfItsDirectionsAndKeepsTheDeterministicCount()
        Dim nuevo As New VHAST.PanelFlujosLava
        ' A fresh panel's angle is 360 divided by its direction count, rounded to one decimal in
        ' the current culture; 16 directions would read 22.5.
        A.Equal(Math.Round(360 / CDbl(G(nuevo, "TextBoxN").Text), 1).ToString(), G(nuevo, "TextBoxAlpha").Text)
        AbrirMuestra()
        G(M, "panelFlujosLava.TextBoxIteracionesDet").Text = "20"
        ' Showing the lava panel again from the menu must not reset the deterministic iteration
        ' count.
        Clic(M, "FlujosDeLavaToolStripMenuItem")
        A.Equal("20", G(M, "panelFlujosLava.TextBoxIteracionesDet").Text)
        A.Contains("<DetLavaSimulations>20</DetLavaSimulations>", IO.File.ReadAllText(Guardado("lava.vpr")))
    End Sub

    <Xunit.Fact>
    Public Sub HelpAndAboutOpen()
        A.True(IO.File.Exists(P(App, "help", "VHAST.chm")))
        ' The help command runs with page index 12; the test asserts only that the help file
        ' exists.
        M.helpindex = 12
        Clic(M, "AyudaToolStripMenuItem1")
        Dim titulo As String = Nothing, datos As String = Nothing
        ' The about box is read and closed inside the step; its one Label holds the product line
        ' and the version.
        Responder(New Action(Of Form)(Sub(f)
                titulo = f.Text
                datos = f.Controls.OfType(Of Label)().Single().Text
                f.Close()
            End Sub))
        Clic(M, "AcercaDeWELTEZOVolcánToolStripMenuItem")
        A.Equal("VHAST", titulo)
        ' The about title is the first word of the main window's caption.
        A.Equal(titulo, M.Text.ToString.Split(" "c)(0))
        A.EndsWith("Volcanic hazard simulation tool", datos)
        ' The version shown is the one a project saved by this VHAST carries: the sample and the template
        ' open without the previous-version warning.
        For Each vpr In {Muestra, P(App, "BlankProject.vpr")}
            Dim x As New Xml.XmlDocument
            x.Load(vpr)
            ' Each file's stored version must appear in the about text as its own line, after the
            ' localized Version word.
            Dim version As String = x.GetElementsByTagName("VHASTVersion")(0).InnerText
            A.NotEqual("0.0.0.0", version)
            A.Contains(vbCrLf & Texto("Version") & " " & version & vbCrLf, datos)
        Next
    End Sub

    <Xunit.Fact>
    Public Sub LanguageChoiceIsStoredAndMarked()
        ' The stored language and both thread cultures are saved first, as switching language
        ' changes them, and restored in Finally for the tests that follow.
        Dim antes As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", "")
        Dim hilo As Threading.Thread = Threading.Thread.CurrentThread
        Dim cultura As Globalization.CultureInfo = hilo.CurrentCulture, culturaUI As Globalization.CultureInfo = hilo.CurrentUICulture
        Try
            ' The language switch asks a question, answered No; the choice is still stored and
            ' checked in the menu.
            Responder(DialogResult.No)
            Clic(M, "EspañolToolStripMenuItem")
            A.Equal("es-MX", GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", ""))
            A.True(G(M, "EspañolToolStripMenuItem").Checked)
            ' At the next start the main window and the messages are Spanish.
            A.Equal({"&Archivo", "Topografía", "Flujos de lava"}, Iniciado())
            Responder(DialogResult.No)
            Clic(M, "InglésToolStripMenuItem")
            A.Equal("en-US", M.Language)
            A.True(G(M, "InglésToolStripMenuItem").Checked)
            A.Equal({"&File", "Topography", "Lava flows"}, Iniciado())
        Finally
            SaveSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", antes)
            hilo.CurrentCulture = cultura
            hilo.CurrentUICulture = culturaUI
        End Try
    End Sub

    ''' <summary>The program's start (MyApplication's Startup handler) under the stored language, then its main
    ''' window made anew (and let go, with its map's handlers): the File menu, the tree caption of the topography
    ''' and the lava product key. The texts compared with the items of the PDC panel's combos, which keep their
    ''' neutral texts, still meet them.</summary>
    Private Shared Function Iniciado() As String()
        ' Inicio on the application object gets Nothing as sender and as event arguments.
        Llama(GetType(VHAST.Main).Assembly.GetType("VHAST.My.MyProject").GetProperty("Application", Flags).GetValue(Nothing), "Inicio", Nothing, Nothing)
        Using piro As New VHAST.PanelFlujosPiro
            ' A PDC panel built after that start shows its choices in the new language, matching
            ' the resource strings.
            A.Equal(Texto("Yes"), G(piro, "ComboBoxA").Items(0))
            A.Contains(Texto("DynamicPressure"), CType(G(piro, "ComboBoxSalida"), ComboBox).Items.Cast(Of String))
        End Using
        Principal = Nothing
        Dim archivo As String = G(Principal, "ArchivoToolStripMenuItem").Text
        Libera()
        Return {archivo, Texto("NodeTextTopography"), Texto("LavaFlow")}
    End Function

    <Xunit.Fact>
    Public Sub SecondSurferExportWritesTheSecondChoice()
        AbrirMuestra()
        Dim surfer As Object = G(M, "panelExportSurfer")
        ' A surface cropped to the view, then the whole grid; the .bat's Shell can't run here.
        For Each entera In {False, True}
            G(surfer, "CheckBoxLimites").Checked = entera
            ' SurferMap's exceptions arrive wrapped by Llama and are caught, so the loop goes on
            ' to the second setting.
            Try : Llama(surfer, "SurferMap", P(Dir, "mapa.srf")) : Catch ex As Reflection.TargetInvocationException : End Try
        Next
        ' The whole-grid pass, run last, leaves the work folder's topography copy byte for byte
        ' equal to the sample grid.
        A.Equal(IO.File.ReadAllBytes(P(App, "Samples", Volcan & ".grd")), IO.File.ReadAllBytes("C:/VTemp/3DSurfaceTopo.grd"))
    End Sub

    <Xunit.Fact>
    Public Sub OpenedTopographyIsTheMapLayerInView()
        AbrirMuestra()
        ' The layer is read from the C:\VTemp copy, and the map zooms to it.
        Dim capa As SELDATIX.SELDATIXView.Grilla = SELDATIX.SELDATIXView.Grillas(0)
        ' The layer bounds, rounded to three decimals, match the sample grid's extent.
        A.Equal({-86.261, -86.061, 11.884, 12.084}, {capa.LMinX, capa.LMaxX, capa.LMinY, capa.LMaxY}.Select(Function(v) Math.Round(CDbl(v), 3)))
        Dim mapa As Object = G(M, "SELDATIXView1")
        ' The map view must enclose the layer, with 0.001 of slack on each Y side.
        A.True(mapa.MinX <= capa.LMinX AndAlso mapa.MaxX >= capa.LMaxX AndAlso mapa.MinY <= capa.LMinY + 0.001 AndAlso mapa.MaxY >= capa.LMaxY - 0.001)
    End Sub

    <Xunit.Fact>
    Public Sub SingleVentIsPickedOnceOnTheMap()
        AbrirMuestra()
        Clic(M, "UnicaVentosaToolStripMenuItem")
        ' ButtonUbicar arms a single pick: of the two right-clicks sent through the map's handler,
        ' the vent keeps the first.
        Clic(G(M, "panelUnicaVentosa"), "ButtonUbicar")
        Llama(M, "SeldatixView1_ClickMouse", -86.15F, 11.99F, MouseButtons.Right)
        Llama(M, "SeldatixView1_ClickMouse", -86.2F, 12.0F, MouseButtons.Right)
        Dim punto As Crisis.Geometry.PointType = Crisis.Geometry.PointType.PuntoNulo()
        ' darVentosa fills punto, which starts as the null point.
        G(M, "panelUnicaVentosa").darVentosa(punto)
        A.Equal({-86.15, 11.99}, {Math.Round(punto.x, 4), Math.Round(punto.y, 4)})
    End Sub

    <Xunit.Fact>
    Public Sub MultipleVentsComeFromAFileAndFromMapPicks()
        AbrirMuestra()
        Clic(M, "MultiplesVentosasToolStripMenuItem")
        Dim panel As Object = G(M, "panelMultiplesVentosas")
        Dim dat As String = P(Dir, "ventosas.dat")
        ' The vent file gives a count on its first line, then one x,y pair per line.
        IO.File.WriteAllLines(dat, {"2", "-86.17,11.98", "-86.15,11.99"})
        Responder(dat)
        Clic(panel, "ButtonVents")
        A.Equal(2, G(panel, "DataGridViewVents").Rows.Count)
        ' Right-clicks on the map, as SELDATIX raises them, add vents while the pick box is checked.
        G(panel, "CheckBoxSelVents").Checked = True
        ' The right-click adds a vent; the left-click is ignored, so three vents remain.
        Llama(M, "SeldatixView1_ClickMouse", -86.16F, 11.985F, MouseButtons.Right)
        Llama(M, "SeldatixView1_ClickMouse", -86.1F, 11.9F, MouseButtons.Left)
        A.Equal({-86.17, -86.15, -86.16}, CType(M.weltezo.darVentosas(), Crisis.Geometry.PointType()).Select(Function(v) Math.Round(v.x, 4)))
        A.Equal(3, G(panel, "DataGridViewVents").Rows.Count)
        ' A coordinate typed over a row's moves that vent.
        G(panel, "DataGridViewVents").Item(0, 0).Value = -86.18
        ' Setting Value in code raises no CellEndEdit, so the handler is called directly as
        ' finishing an edit would.
        Llama(panel, "DataGridViewVents_CellEndEdit", G(panel, "DataGridViewVents"), New DataGridViewCellEventArgs(0, 0))
        A.Equal({-86.18, -86.15, -86.16}, CType(M.weltezo.darVentosas(), Crisis.Geometry.PointType()).Select(Function(v) Math.Round(v.x, 4)))
        ' Cleared, the list takes new picks from the start.
        Clic(panel, "ButtonLimpiar")
        Llama(M, "SeldatixView1_ClickMouse", -86.2F, 12.0F, MouseButtons.Right)
        ' Picking is switched off so later map clicks in other tests add no vents.
        G(panel, "CheckBoxSelVents").Checked = False
        A.Equal({-86.2}, CType(M.weltezo.darVentosas(), Crisis.Geometry.PointType()).Select(Function(v) Math.Round(v.x, 4)))
    End Sub

    ''' <summary>When the next run starts, cancela is done and the question to cancel is answered Yes.</summary>
    Private Sub CancelaAlEmpezar(cancela As Action)
        Dim estado As ToolStripItem = G(M, "ToolStripStatusLabel2")
        ' Declared first so the lambda can refer to itself and unhook after its one use.
        Dim cancelar As EventHandler = Nothing
        cancelar = Sub()
                       ' Reacts only to the running-hazard message, read in the current language.
                       If estado.Text <> Texto("RunningHazard") Then Return
                       RemoveHandler estado.TextChanged, cancelar
                       ' Posted so the cancel happens after this status change returns, from the
                       ' message loop; Yes is queued before cancela so the cancel question finds
                       ' its answer.
                       M.BeginInvoke(New MethodInvoker(Sub()
                                                           Responder(DialogResult.Yes)
                                                           cancela()
                                                       End Sub))
                   End Sub
        ' Must be hooked before the run starts.
        AddHandler estado.TextChanged, cancelar
    End Sub

    <Xunit.Fact>
    Public Sub CancelledRunWritesNothingAndTheNextRunCompletes()
        AbrirMuestra()
        Clic(M, "FlujosDeLavaToolStripMenuItem")
        G(M, "panelFlujosLava.TextBoxIteracionesDet").Text = "20"
        Dim cancelado As String = P(Dir, "cancelado.ame"), completo As String = P(Dir, "completo.ame")
        ' When the run starts, its details window's cancel button is pressed.
        CancelaAlEmpezar(Sub() G(Forma("RunDetails"), "ButtonCancel").PerformClick())
        ' This path goes to the save dialog shown before the run; the Yes is queued later, when
        ' the run starts.
        Responder(cancelado)
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        A.False(IO.File.Exists(cancelado))
        ' A cancelled run leaves no result file, reports the cancel and re-enables the menu.
        A.Equal(Texto("ProcessCancelledByUser"), G(M, "ToolStripStatusLabel2").Text)
        A.True(G(M, "MenuStrip1").Enabled)
        Responder(completo)
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        A.Equal(completo, M.outAmeName(0))
        Dim ame As New WELTEZO.HazardGrid.AMENormal
        ' The completed run's file opens and holds one scenario.
        A.True(ame.OpenRead(completo))
        A.Equal(1, ame.NumScenarios)
        ame.Close()
    End Sub

    <Xunit.Fact>
    Public Sub RunWindowClosesAfterACancelledAndAfterAFailedRun()
        AbrirMuestra()
        Clic(M, "FlujosDeLavaToolStripMenuItem")
        ' True while a RunDetails window is still shown.
        Dim abierta = Function() Application.OpenForms.OfType(Of VHAST.RunDetails)().Any(Function(f) f.Visible)
        ' A run cancelled from the status bar's button.
        Dim estado As ToolStripItem = G(M, "ToolStripStatusLabel2")
        ' Cancelled this time from the status bar's button, not the details window.
        CancelaAlEmpezar(Sub() Clic(M, "ToolStripButtonCancelRun"))
        Responder(P(Dir, "cancelado.ame"))
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        A.Equal(Texto("ProcessCancelledByUser"), estado.Text)
        A.False(abierta())
        A.Equal(FormWindowState.Normal, M.WindowState)
        ' A chosen name that cannot be written (too long for a file name) is reported, and neither registered nor opened.
        Dim largo As String = P(Dir, New String("a"c, 300) & ".ame")
        Responder(largo)
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        A.Equal(Texto("AMESaveError"), estado.Text)
        ' The unwritable name is not stored as the lava result.
        A.NotEqual(largo, M.outAmeName(0))
        A.False(abierta())
        Forma("ReporteError").Hide()
        ' An empty flow thickness ends the run in an error message; the window then closes without asking to cancel.
        G(M, "panelFlujosLava.TextBoxhc").Text = ""
        ' Three answers: the path, OK for the error message, No for a cancel question; one left
        ' over shows no cancel question appeared, and it is cleared.
        Responder(P(Dir, "error.ame"), DialogResult.OK, DialogResult.No)
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        A.Equal(1, Pasos.Count)
        Pasos.Clear()
        A.Equal(Texto("RunError"), estado.Text)
        A.False(abierta())
        A.Equal(FormWindowState.Normal, M.WindowState)
    End Sub

    <Xunit.Fact>
    Public Sub SampleRunsItsDeterministicPyroclasticAndAshProducts()
        AbrirMuestra()
        Dim g As WELTEZO.FileTypes.ModGRN = Nothing
        ' Each pair holds a menu item and its product's index, which names the result file and its
        ' slot in outAmeName.
        For Each producto As String() In {({"FlujosPiroclasticosToolStripMenuItem", "1"}), ({"CaidaDeCenizasToolStripMenuItem", "2"})}
            Dim ame As String = P(Dir, producto(1) & ".ame")
            ' An error message would take the OK.
            Responder(ame, DialogResult.OK)
            Clic(M, producto(0))
            Clic(M, "CalcularAmenazaToolStripMenuItem")
            ' The OK is left over when no error message appeared; clearing keeps it from answering
            ' a later window.
            A.Equal(1, Pasos.Count)
            Pasos.Clear()
            A.Equal(ame, M.outAmeName(CInt(producto(1))))
            Dim r As New WELTEZO.HazardGrid.AMENormal
            A.True(r.OpenRead(ame))
            r.ReadScenario(1)
            ' Grid (1,1) of scenario 1 stays in g after the reader closes, so the ash grid is the
            ' one left when the loop ends.
            g = r.CurrentScenario.mvarGrids(1, 1)
            r.Close()
            ' Reached at the vent, not over the whole grid (the ash's far upwind edge is ~0).
            A.True(g.GetZValue(New Crisis.Geometry.PointType(-86.161, 11.984, 0), WELTEZO.FileTypes.TipoInterpolacion.Bilineal) > 0)
            A.Contains(0.0, Enumerable.Range(1, g.Nx).Select(Function(i) Math.Round(g.GetZ(i, 1), 6)))
        Next
        ' The ash's thickest node (g, the last grid read) lies downwind of the vent (the wind blows north), off the grid's edges.
        Dim mayor As Integer() = (From i In Enumerable.Range(1, g.Nx) From j In Enumerable.Range(1, g.Ny) Order By g.GetZ(i, j) Descending Select {i, j}).First()
        ' Indices count from 1; the thickest node must lie at least two nodes in from the west,
        ' east and north edges, and at y index 22 or more.
        A.InRange(mayor(0), 2, g.Nx - 2)
        A.InRange(mayor(1), 22, g.Ny - 2)
    End Sub

    <Xunit.Fact>
    Public Sub AshShapeFactorAndGrainSizesAreChosenOnTheirPlots()
        Dim cenizas As Object = M.panelCenizas
        ' Starting at 1 makes the copy-back of 3 visible.
        G(cenizas, "TextBoxShapeFactor").Text = "1"
        Dim perfil As ZedGraph.IPointList = Nothing, volumen As ZedGraph.IPointList = Nothing
        Responder(New Action(Of Form)(Sub(d)
                G(d, "TextBoxA").Text = "3"
                G(d, "ComboBoxPhi").SelectedIndex = 2
                ' The first curve's points are captured while the dialog is open, for the checks
                ' after it closes.
                perfil = G(d, "ZedGraphControlA").GraphPane.CurveList(0).Points
                G(d, "OK_Button").PerformClick()
            End Sub))
        Clic(cenizas, "ButtonA")
        ' OK copies the dialog's value back into the panel's box.
        A.Equal("3", G(cenizas, "TextBoxShapeFactor").Text)
        ' Release profile over the column: volume (x) peaks at 100 % below the top (y = 100 %), where it is 0.
        A.Equal(100, Enumerable.Range(0, perfil.Count).Max(Function(i) perfil(i).X), 6)
        A.Equal(0, perfil(perfil.Count - 1).X, 6)
        A.Equal(100, perfil(perfil.Count - 1).Y, 6)
        Responder(New Action(Of Form)(Sub(d)
                G(d, "TextBoxmPhi").Text = "2"
                G(d, "TextBoxsPhi").Text = "1"
                G(d, "TextBoxFhiInf").Text = "0"
                G(d, "TextBoxPhiSup").Text = "4"
                volumen = G(d, "ZedGraphControlA").GraphPane.CurveList(0).Points
                G(d, "OK_Button").PerformClick()
            End Sub))
        Clic(cenizas, "ButtonVolumen")
        A.Equal({"2", "1", "0", "4"}, {"TextBoxmPhi", "TextBoxsPhi", "TextBoxFhiInf", "TextBoxPhiSup"}.Select(Function(c) G(cenizas, c).Text))
        ' Normal grain sizes truncated to 0..4 phi and rescaled: 100 % in all, highest at the mean.
        A.Equal(100, Enumerable.Range(0, volumen.Count).Sum(Function(i) volumen(i).Y * 0.04), 0)
        ' The point with the largest Y lies at X = 2, the mean entered above.
        A.Equal(2, volumen(Enumerable.Range(0, volumen.Count).OrderBy(Function(i) -volumen(i).Y).First()).X, 6)
    End Sub

    <Xunit.Fact>
    Public Sub VariableWindSetInItsDialogReachesTheAshRun()
        AbrirMuestra()
        M.setProbabilista()
        Clic(M, "CaidaDeCenizasToolStripMenuItem")
        ' The panel's own wind control; the dialog steps work it directly, not through d.
        Dim viento As VHAST.VientoConfig = M.panelCenizas.VientoProb
        Dim alturaMostrada As String = Nothing
        Responder(New Action(Of Form)(Sub(d)
                ' Two directions: the second entered as 90, weights 0.25 and 0.75, height node 2
                ' set to 3000 and a speed of 12 in the second row.
                G(viento, "NumericUpDownDir").Value = 2
                G(viento, "DataGridViewDir").Item(1, 1).Value = 90
                G(viento, "DataGridViewDir").Item(2, 0).Value = 0.25
                G(viento, "DataGridViewDir").Item(2, 1).Value = 0.75
                G(viento, "TreeViewAltura").SelectedNode = G(viento, "TreeViewAltura").Nodes(2)
                G(viento, "TextBoxAltura").Text = "3000"
                G(viento, "DataGridViewVel").Item(1, 1).Value = 12
                ' A height picked in the chart's list is the one that the height box shows and edits.
                G(viento, "ToolStripComboBoxAlt").SelectedIndex = 4
                alturaMostrada = G(viento, "TextBoxAltura").Text
                ' The tool strip's save commits the edits to viento.
                Clic(viento, "ToolStripButtonGuardar")
            End Sub))
        Clic(M.panelCenizas, "ButtonConfigViento")
        A.Equal(viento.Altura(4).ToString, alturaMostrada)
        ' The 90 entered is stored in radians, π/2.
        A.Equal(Math.PI / 2, viento.WindFields(1).Direction, 6)
        A.Equal(12, viento.WindFields(1)(2))
        A.Equal(3000, viento.Altura(2))
        ' One run each of VEI 1 (0.08 a year) and VEI 2 (0.02 a year), 2 and 3 km columns, on a coarse grid.
        For Each c As String() In {({"TextBoxNz", "2"}), ({"TextBoxke", "100"}), ({"TextBoxShapeFactor", "3"}), ({"TextBoxmPhi", "0"}), ({"TextBoxsPhi", "1"}),
                                   ({"TextBoxFhiInf", "-3"}), ({"TextBoxPhiSup", "3"}), ({"TextBoxSX", "4"}), ({"TextBoxSY", "4"}), ({"TextBoxR", "100"}), ({"TextBoxIteraciones", "1"})}
            G(M.panelCenizas, c(0)).Text = c(1)
        Next
        G(M.panelCenizas, "DataGridViewIntensidad").Rows.Add(1, 2, 0)
        G(M.panelCenizas, "DataGridViewIntensidad").Rows.Add(2, 3, 0)
        Dim tasas As New ZedGraph.PointPairList From {{1, 0.1}, {2, 0.02}}
        ' Rate points (1, 0.1) and (2, 0.02); VEI 1's own rate is 0.1 − 0.02 = 0.08.
        M.setTasaVEI(tasas, VHAST.Evaluador.CAIDA_CENIZAS)
        Dim ame As String = P(Dir, "ceniza.ame")
        Responder(ame)
        Clic(M, "CalcularAmenazaToolStripMenuItem")
        ' A scenario per VEI and direction, the direction's frequency sharing the VEI's rate.
        Dim r As New WELTEZO.HazardGrid.AMENormal
        A.True(r.OpenRead(ame))
        A.Equal(4, r.NumScenarios)
        A.Equal({"VEI 1", "VEI 1", "VEI 2", "VEI 2"}, Enumerable.Range(1, 4).Select(Function(i) r.ScenarioName(i).Split(","c)(0)))
        A.EndsWith(" 2", r.ScenarioName(4))
        ' Each VEI rate split by the direction weights: 0.08 × 0.25 = 0.02, 0.08 × 0.75 = 0.06,
        ' 0.02 × 0.25 = 0.005, 0.02 × 0.75 = 0.015.
        A.Equal({0.02, 0.06, 0.005, 0.015}, Enumerable.Range(1, 4).Select(Function(i) Math.Round(r.Frequency(i), 10)))
        r.Close()
        ' With the shown direction removed, the height profile draws nothing, and fails nothing.
        Responder(New Action(Of Form)(Sub(d)
                ' The second direction is shown, then the count cut to 1, which removes it; the
                ' height profile then has no direction to draw.
                G(viento, "ToolStripComboBoxDir").SelectedIndex = 1
                G(viento, "NumericUpDownDir").Value = 1
                Clic(viento, "PerfilcorteEnAlturaToolStripMenuItem")
                Clic(viento, "ToolStripButtonGuardar")
            End Sub))
        Clic(M.panelCenizas, "ButtonConfigViento")
        ' One direction and one speed row remain.
        A.Equal(1, viento.WindFields.Count)
        A.Equal(1, G(viento, "DataGridViewVel").Rows.Count)
    End Sub

    <Xunit.Fact>
    Public Sub ErrorReportIsSavedAndMailed()
        ' showError opens the report as a default instance, which Forma then reads.
        M.showError(New Exception("boom"))
        Dim reporte As Object = Forma("ReporteError")
        Dim detalle As TextBox = G(reporte, "TextBoxError")
        A.True(detalle.Multiline And detalle.Height > 3 * detalle.Font.Height)
        Dim err As String = P(Dir, "r.err")
        ' The save dialog takes err.
        Responder(err)
        Clic(reporte, "ButtonGuardar")
        A.Contains("boom", IO.File.ReadAllText(err))
        Dim mensaje As String = Nothing, caja As TextBox = Nothing
        Responder(New Action(Of Form)(Sub(f)
                caja = G(f, "Mensaje")
                mensaje = caja.Text
                f.Close()
            End Sub))
        ' Button1 opens the mail form; its message box is read and the form closed inside the
        ' step.
        Clic(reporte, "Button1")
        A.StartsWith("boom", mensaje)
        A.True(caja.Multiline And caja.Height > 3 * caja.Font.Height)
        ' Continuar hides the report.
        Clic(reporte, "ButtonContinuar")
        A.False(reporte.Visible)
    End Sub

    <Xunit.Fact>
    Public Sub SupportMailReachesTheServerOfTheSettings()
        ' Binding to port 0 gets a free port, released again so the mail receiver can listen on
        ' it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim puerto As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        ' My.MySettings.Default is reached by reflection; its indexer points host and port at the
        ' receiver, and Finally puts them back.
        Dim ajustes As Object = GetType(VHAST.Main).Assembly.GetType("VHAST.My.MySettings").GetProperty("Default", Flags).GetValue(Nothing)
        ajustes("SmtpHost") = "127.0.0.1" : ajustes("SmtpPort") = puerto
        ' Started with the port, the folder its .eml files land in, and 2; standard output is
        ' redirected so the test can wait for it.
        Dim smtp As Process = Process.Start(New ProcessStartInfo(P(App, "SmtpStub.exe"), puerto & " """ & Dir & """ 2") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' Its first output line is awaited before anything is sent.
            smtp.StandardOutput.ReadLine()
            Dim malo As Boolean = True, estado As String = Nothing
            Responder(New Action(Of Form)(Sub(correo)
                G(correo, "TextBoxUsuario").Text = "Ana"
                ' With an invalid contact address the send group is disabled; a valid one is typed
                ' after.
                G(correo, "TextBoxMailContacto").Text = "not an address"
                malo = G(correo, "GroupBox1").Enabled
                G(correo, "TextBoxMailContacto").Text = "ana@example.org"
                G(correo, "Asunto").Text = "Lava run"
                G(correo, "Mensaje").Text = "The run stops."
                G(correo, "Copia").Text = "copia@example.org"
                G(correo, "Enviar").PerformClick()
                estado = G(correo, "LabelStatus").Text
                correo.Close()
            End Sub))
            Clic(M, "SoporteToolStripMenuItem")
            A.False(malo)
            A.Equal(Texto("MailSent"), estado)
            ' The receiver must exit within 20 s.
            A.True(smtp.WaitForExit(20000))
            ' Sorted by name: the first file is the support message with the sender's name and
            ' address, the second the copy.
            Dim emls = IO.Directory.GetFiles(Dir, "*.eml").OrderBy(Function(x) x).Select(AddressOf IO.File.ReadAllText).ToArray()
            A.Contains("X-Receiver: support@helpdesk.example", emls(0))
            A.Contains("Ana <ana@example.org>", emls(0))
            A.Contains("X-Receiver: copia@example.org", emls(1))
        Finally
            If Not smtp.HasExited Then smtp.Kill()
            ' The settings go back to their stored host and port.
            ajustes("SmtpHost") = "mail.helpdesk.example" : ajustes("SmtpPort") = 25
        End Try
    End Sub
End Class
