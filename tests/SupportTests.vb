''' <summary>
''' VHAST's project-file, volcano-database, tool, help and support jobs, run from the program's main form
''' (My.Forms.Main, started once as Main_Load starts it). Its dialogs are answered by Responder.
''' </summary>
Public Class SupportTests
    Implements IDisposable

    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
    Private Const Volcan As String = "Masaya", Pais As String = "Nicaragua"
    Private Shared ReadOnly App As String = IO.Path.GetDirectoryName(GetType(VHAST.Main).Assembly.Location)
    Private Shared ReadOnly Muestra As String = IO.Path.Combine(App, "Samples", Volcan & ".vpr")
    Private Shared _m As Object
    Private ReadOnly Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "vhast" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly Reloj As New Timer With {.Interval = 100}
    Private ReadOnly Pasos As New Queue(Of Object)
    Private ReadOnly Hechos As New HashSet(Of Form)

    Public Sub New()
        AddHandler Reloj.Tick, AddressOf Contestar
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Stop()
        Try : IO.Directory.Delete(Dir, True) : Catch : End Try
    End Sub

    ''' <summary>The main form, shown once: Main_Load runs the splash, Start and the start settings.</summary>
    Private Shared ReadOnly Property M As Object
        Get
            If _m Is Nothing Then
                _m = Forma("Main")
                _m.Show()
                Application.DoEvents()
            End If
            Return _m
        End Get
    End Property

    ''' <summary>The default instance of one of the program's forms (My.Forms).</summary>
    Private Shared Function Forma(nombre As String) As Object
        Return G(GetType(VHAST.Main).Assembly.GetType("VHAST.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing), nombre)
    End Function

    ''' <summary>A member of o, public or not; a dotted path walks through members.</summary>
    Private Shared Function G(o As Object, ruta As String) As Object
        For Each n In ruta.Split("."c)
            Dim t As Type = o.GetType()
            Do While t.GetProperty(n, Flags) Is Nothing AndAlso t.GetField(n, Flags) Is Nothing
                t = t.BaseType
            Loop
            Dim p = t.GetProperty(n, Flags)
            o = If(p IsNot Nothing, p.GetValue(o), t.GetField(n, Flags).GetValue(o))
        Next
        Return o
    End Function

    Private Shared Function Llama(o As Object, metodo As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(metodo, Flags).Invoke(o, args)
    End Function

    Private Shared Sub Clic(o As Object, ruta As String)
        G(o, ruta).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Texto(nombre As String) As String
        Return New Resources.ResourceManager("VHAST.Resources", GetType(VHAST.Main).Assembly).GetString(nombre)
    End Function

    ''' <summary>
    ''' Answers the next modal windows in order: a DialogResult closes a message box or form with it, a String is the
    ''' path picked in a file or folder dialog, an Action(Of Form) works the form itself (a nested dialog it opens must be posted).
    ''' </summary>
    Private Sub Responder(ParamArray respuestas() As Object)
        For Each x In respuestas : Pasos.Enqueue(x) : Next
        Reloj.Start()
    End Sub

    Private Sub Contestar(sender As Object, e As EventArgs)
        Hechos.RemoveWhere(Function(x) Not x.Visible)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse Hechos.Contains(f) OrElse Pasos.Count = 0 Then Return
        Hechos.Add(f)
        Dim paso As Object = Pasos.Dequeue()
        If TypeOf paso Is String Then
            Dim d As Object = f.GetType().GetField("owner", Flags).GetValue(f)
            If TypeOf d Is FileDialog Then
                G(d, "fileNameComboBox").Text = paso
                G(d, "openSaveButton").PerformClick()
            Else
                GetType(FolderBrowserDialog).GetField("selectedPath", Flags).SetValue(d, paso)
                f.DialogResult = DialogResult.OK
            End If
        ElseIf TypeOf paso Is DialogResult Then
            f.DialogResult = CType(paso, DialogResult)
        Else
            f.BeginInvoke(paso, f)
        End If
    End Sub

    ''' <summary>Opens the shipped sample project of the volcano as the volcano pane does.</summary>
    Private Shared Sub AbrirMuestra()
        M.AbrirProyecto(Muestra)
        Application.DoEvents()
    End Sub

    ''' <summary>The volcano pane shown, on the sample's volcano.</summary>
    Private Shared Function Volcanes() As Object
        Clic(M, "VolcanesActivosToolStripMenuItem1")
        G(M, "panelVolcanes.ComboBoxPais").Text = Pais
        G(M, "panelVolcanes.ListVolcanes").SelectedValue = Volcan
        Application.DoEvents()
        Return M.panelVolcanes
    End Function

    Private Function Guardado(nombre As String) As String
        Dim f As String = IO.Path.Combine(Dir, nombre)
        M.GuardarProyecto(f, False)
        Return f
    End Function

    <Xunit.Fact>
    Public Sub NewProjectLeavesNothingOfThePreviousOne()
        AbrirMuestra()
        M.outAmeName(0) = IO.Path.Combine(Dir, "lava.ame")
        Xunit.Assert.True(M.ProjectHasData)
        Responder(DialogResult.No)
        Clic(M, "NuevoProyectoToolStripMenuItem")
        Xunit.Assert.False(M.ProjectHasData)
        Xunit.Assert.Null(M.CurrentProject)
        Xunit.Assert.Null(M.outAmeName(0))
        Xunit.Assert.Equal(0, G(M, "panelTasaVei.DataGridViewTasaTefra").Rows.Count)
        Xunit.Assert.Equal("", G(M, "panelFlujosLava.TextBoxhc").Text)
    End Sub

    <Xunit.Fact>
    Public Sub SavedProjectReopensWithTheSameInputs()
        AbrirMuestra()
        G(M, "panelCenizas.TextBoxR").Text = "2.5"
        G(M, "panelCenizas.TextBoxFhiInf").Text = "-3"
        G(M, "panelFlujosPiro.ComboBoxSalida").SelectedIndex = 1
        G(M, "panelFlujosLava.TextBoxN").Text = "16"
        M.TipoVentosa = 2
        G(M, "panelUnicaVentosa.TextBoxVentX").Text = ""
        G(M, "panelUnicaVentosa.TextBoxVentY").Text = ""
        M.weltezo.vent = {New Crisis.Geometry.PointType(-86.17, 11.98, 0), New Crisis.Geometry.PointType(-86.15, 11.99, 0)}
        Llama(G(M, "panelMultiplesVentosas"), "ActualizarDataGridVentosas", M.weltezo.darVentosas())
        Dim uno As String = IO.Path.Combine(Dir, "uno.vpr")
        Responder(uno)
        Clic(M, "GuardarComoToolStripMenuItem")
        Xunit.Assert.Equal(uno, M.CurrentProject)
        Responder(DialogResult.No, uno)
        Clic(M, "AbrirToolStripMenuItem")
        Xunit.Assert.Equal("2.5", G(M, "panelCenizas.TextBoxR").Text)
        Xunit.Assert.Equal("-3", G(M, "panelCenizas.TextBoxFhiInf").Text)
        Xunit.Assert.Equal(1, G(M, "panelFlujosPiro.ComboBoxSalida").SelectedIndex)
        Xunit.Assert.Equal("16", G(M, "panelFlujosLava.TextBoxN").Text)
        Dim v() As Crisis.Geometry.PointType = M.weltezo.darVentosas()
        Xunit.Assert.Equal({-86.17, -86.15}, v.Select(Function(p) p.x))
        Xunit.Assert.Equal(IO.File.ReadAllText(uno), IO.File.ReadAllText(Guardado("dos.vpr")).Replace("dos.vpr", "uno.vpr"))
    End Sub

    <Xunit.Fact>
    Public Sub LegacyTextProjectOpens()
        Dim f As String = IO.Path.Combine(Dir, "viejo.vpr")
        IO.File.Copy(IO.Path.Combine(App, "Samples", Volcan & ".grd"), IO.Path.Combine(Dir, "topo.grd"))
        IO.File.WriteAllLines(f, {"[VHAST]", "topo.grd", "1", "[Ventosa]", "1,0", "-86.161,11.984", "3",
            "[Lava]", "5", "10", "[PDC]", "15,No", "600", "[Tephra]", "12", "50,0.5,1,1000000,1,2,0,0",
            "0,5,90", "1000,10,90", "2000,15,90", "3000,20,90", "4000,25,90", "Empty", "Empty", "Empty"})
        M.AbrirProyecto(f)
        Xunit.Assert.False(M.ProjectIsXml)
        Xunit.Assert.Equal(f, M.CurrentProject)
        Xunit.Assert.Equal("-86.161", G(M, "panelUnicaVentosa.TextBoxVentX").Text)
        Xunit.Assert.Equal("12", G(M, "panelCenizas.TextBoxHcTeprha").Text)
        Xunit.Assert.Equal("1000000", G(M, "panelCenizas.TextBoxVTotal").Text)
        Xunit.Assert.True(G(M, "CaidaDeCenizasToolStripMenuItem").Checked)
        Xunit.Assert.Null(M.outAmeName(2))
    End Sub

    <Xunit.Fact>
    Public Sub ExportCopiesTheProjectAndKeepsTheCurrentOne()
        AbrirMuestra()
        Dim f As String = Guardado("exp.vpr")
        Dim destino As String = IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "copia")).FullName
        Responder(destino)
        Clic(M, "ExportarProyectoADirectorioToolStripMenuItem")
        Xunit.Assert.Equal(f, M.CurrentProject)
        Xunit.Assert.True(IO.File.Exists(IO.Path.Combine(destino, Volcan & ".grd")))
        Xunit.Assert.Contains("<TopoGrid>" & Volcan & ".grd<", IO.File.ReadAllText(IO.Path.Combine(destino, "exp.vpr")))
    End Sub

    <Xunit.Fact>
    Public Sub ZipHoldsTheProjectFiles()
        AbrirMuestra()
        Guardado("zip.vpr")
        Dim zip As String = IO.Path.Combine(Dir, "p.zip")
        Responder(New Action(Of Form)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                                G(f, "ButtonZip").PerformClick()
                                                                                f.Close()
                                                                            End Sub))), zip)
        Clic(M, "ComprimirProyectoAZIPToolStripMenuItem")
        Using z = IO.Compression.ZipFile.OpenRead(zip)
            Xunit.Assert.Equal({Volcan & ".grd", "zip.vpr"}, z.Entries.Select(Function(x) x.Name).OrderBy(Function(x) x))
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub RecentProjectsAreKeptAndOpenByIndex()
        AbrirMuestra()
        Dim f As String = Guardado("reciente.vpr")
        AbrirMuestra()
        Xunit.Assert.Equal(IO.Path.GetFullPath(Muestra), G(M, "ProyectosRecientesToolStripMenuItem").DropDownItems(0).Text)
        Dim siguiente As Object = Activator.CreateInstance(GetType(VHAST.Main).Assembly.GetType("VHAST.RecentProjects"))
        Xunit.Assert.Equal({IO.Path.GetFullPath(Muestra), f}, CType(G(siguiente, "Projects"), List(Of String)).Take(2))
        siguiente.OpenRecentProject(1)
        Xunit.Assert.Equal(f, M.CurrentProject)
    End Sub

    <Xunit.Fact>
    Public Sub MetadataEditedIsWrittenOnSave()
        AbrirMuestra()
        Dim f As String = Guardado("meta.vpr")
        Responder(New Action(Of Form)(Sub(ed)
                                          G(ed, "TextBoxTitle").Text = "Hazard of " & Volcan
                                          G(ed, "ButtonCerrar").PerformClick()
                                      End Sub))
        Clic(M, "MetadatosDeProyectoToolStripMenuItem")
        M.SaveProject()
        Xunit.Assert.Contains("<ProjectTitle>Hazard of " & Volcan & "</ProjectTitle>", IO.File.ReadAllText(f))
    End Sub

    <Xunit.Fact>
    Public Sub ReferenceShapeIsAddedAndRemoved()
        AbrirMuestra()
        Dim n As Integer = SELDATIX.SELDATIXView.Capas.Count
        Responder(IO.Path.Combine(AppContext.BaseDirectory, "data", "support", "ref.shp"))
        Clic(M, "CargarShapeDeReferenciaToolStripMenuItem")
        Xunit.Assert.Equal(n + 1, SELDATIX.SELDATIXView.Capas.Count)
        Clic(M, "EliminarShapeDeReferenciaToolStripMenuItem")
        Xunit.Assert.Equal(n, SELDATIX.SELDATIXView.Capas.Count)
    End Sub

    <Xunit.Fact>
    Public Sub ExitSavesAndCleansTheWorkFolder()
        AbrirMuestra()
        Dim f As String = Guardado("salir.vpr")
        G(M, "panelCenizas.TextBoxR").Text = "7"
        IO.Directory.CreateDirectory(IO.Path.GetFullPath("C:\VTemp"))
        IO.File.WriteAllText("C:\VTemp\resto.tmp", "x")
        Dim cierre As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Responder(DialogResult.Cancel)
        Llama(M, "Main_FormClosing", M, cierre)
        Xunit.Assert.True(cierre.Cancel)
        cierre = New FormClosingEventArgs(CloseReason.UserClosing, False)
        Responder(DialogResult.Yes)
        Llama(M, "Main_FormClosing", M, cierre)
        Xunit.Assert.False(cierre.Cancel)
        Xunit.Assert.Contains("<ColumnRadius>7</ColumnRadius>", IO.File.ReadAllText(f))
        Xunit.Assert.False(IO.File.Exists("C:\VTemp\resto.tmp"))
    End Sub

    <Xunit.Fact>
    Public Sub VolcanoPaneBrowsesCopiesAndOpensTheSample()
        Dim pv As Object = Volcanes()
        Xunit.Assert.True(G(pv, "ButtonUpLoadVolcano").Enabled)
        Xunit.Assert.True(G(pv, "ButtonGE").Enabled)
        Xunit.Assert.NotNull(G(pv, "PictureBoxFotos").Image)
        Clic(pv, "ButtonCopiarProps")
        Xunit.Assert.Contains(Volcan & " - " & Pais, Clipboard.GetText())
        Clic(pv, "ButtonUpLoadVolcano")
        Xunit.Assert.Equal(Muestra, IO.Path.GetFullPath(M.CurrentProject))
        Using kmz = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(App, "kmz", Volcan & ".kmz"))
            Xunit.Assert.Contains("<name>" & Volcan & "</name>", New IO.StreamReader(kmz.GetEntry("doc.kml").Open()).ReadToEnd())
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub MissingSampleIsReported()
        Dim pv As Object = Volcanes()
        IO.File.Move(Muestra, Muestra & ".x")
        Try
            Clic(pv, "ButtonUpLoadVolcano")
        Finally
            IO.File.Move(Muestra & ".x", Muestra)
        End Try
        Dim reporte As Object = Forma("ReporteError")
        Xunit.Assert.StartsWith(Texto("VPRSampleNotFound") & Volcan, G(reporte, "TextBoxError").Text)
        reporte.Close()
    End Sub
    <Xunit.Fact>
    Public Sub VolcanoIsAddedEditedAndDeleted()
        Dim vol As String = IO.Path.Combine(App, "Vol.xml"), vpva As String = IO.Path.Combine(App, "VPVA")
        Dim antes As String = IO.File.ReadAllText(vol), paises As String = IO.File.ReadAllText(vpva)
        Dim foto As String = IO.Path.Combine(Dir, "nuevo.png")
        Using b As New Bitmap(8, 8) : b.Save(foto) : End Using
        Dim pv As Object = Volcanes()
        Try
            Dim n As Integer = Xml.Linq.XDocument.Load(vol).Descendants("Volcan").Count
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
            Xunit.Assert.Equal(n + 1, doc.Descendants("Volcan").Count)
            Xunit.Assert.Equal(Xml.Linq.XDocument.Parse(antes).Descendants("Volcan").First.ToString, doc.Descendants("Volcan").First.ToString)
            Xunit.Assert.Contains("Testlandia", IO.File.ReadAllLines(vpva))
            Xunit.Assert.Equal("Nuevo", G(pv, "ListVolcanes").Text)
            G(pv, "TextBoxDesc").Text = "Added by a test"
            Responder(DialogResult.Yes)
            Clic(pv, "ButtonEditarProps")
            Xunit.Assert.Contains("Added by a test", IO.File.ReadAllText(vol))
            Responder(DialogResult.Yes)
            Clic(pv, "ButtonDelVol")
            Xunit.Assert.Equal(n, Xml.Linq.XDocument.Load(vol).Descendants("Volcan").Count)
            Xunit.Assert.False(IO.File.Exists(IO.Path.Combine(App, "img", "nuevo.png")))
        Finally
            IO.File.WriteAllText(vol, antes) : IO.File.WriteAllText(vpva, paises)
            IO.File.Delete(IO.Path.Combine(App, "img", "nuevo.png"))
            pv.UpdateCountryList()
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub UpdateSavesTheProjectWithBareNames()
        AbrirMuestra()
        Dim f As String = Guardado("act.vpr")
        Clic(Volcanes(), "ButtonActualizar")
        Xunit.Assert.Contains("<TopoGrid>" & Volcan & ".grd</TopoGrid>", IO.File.ReadAllText(f))
    End Sub

    <Xunit.Fact>
    Public Sub CapraGisIsAskedForAndLaunched()
        Dim dat As String = IO.Path.Combine(App, "CPRApp.dat"), log As String = IO.Path.Combine(App, "CapraGis.log")
        Dim exe As String = IO.Path.Combine(App, "CapraGis.exe")
        IO.File.WriteAllText(dat, IO.Path.Combine(Dir, "nada.exe") & vbCrLf)
        IO.File.Delete(log)
        Responder(DialogResult.Yes, exe)
        Clic(M, "EjecutarCAPRAGISToolStripMenuItem")
        Xunit.Assert.Equal(exe, IO.File.ReadAllLines(dat)(0))
        Dim fin As Date = Now.AddSeconds(20)
        Do Until IO.File.Exists(log) OrElse Now > fin : Threading.Thread.Sleep(100) : Loop
        Xunit.Assert.Contains("CAPRA-GIS stand-in started", IO.File.ReadAllText(log))
    End Sub

    <Xunit.Fact>
    Public Sub CompactModeAndPanesShowAndHide()
        Clic(M, "CompactoToolStripMenuItem")
        Xunit.Assert.True(G(M, "SplitContainerMain").Panel2Collapsed)
        Xunit.Assert.False(G(M, "ToolStripAME").Visible)
        Clic(M, "NormalToolStripMenuItem")
        Xunit.Assert.False(G(M, "SplitContainerMain").Panel2Collapsed)
        Clic(M, "ToolStripButtonCerrarArbol")
        Clic(M, "ToolStripButtonCerrarProps")
        Xunit.Assert.True(G(M, "SplitContainerMain").Panel1Collapsed)
        Clic(M, "ÁrbolDeConfiguraciónToolStripMenuItem")
        Xunit.Assert.False(G(M, "SplitContainerMain").Panel1Collapsed)
        Xunit.Assert.False(G(M, "SplitContainerTools").Panel1Collapsed)
        Clic(M, "PánelToolStripMenuItem")
        Xunit.Assert.False(G(M, "SplitContainerTools").Panel2Collapsed)
        Clic(M, "ToolStripButtonCerrarVolcanes")
        Xunit.Assert.True(G(M, "SplitContainerVol").Panel2Collapsed)
        Clic(M, "VolcanesActivosToolStripMenuItem1")
        Xunit.Assert.False(G(M, "SplitContainerVol").Panel2Collapsed)
    End Sub

    <Xunit.Fact>
    Public Sub TreeShowsThePanelOfTheNode()
        AbrirMuestra()
        Dim arbol As TreeView = G(M, "TreeView1")
        arbol.SelectedNode = arbol.Nodes(1)
        Xunit.Assert.Same(G(M, "ContextMenuStripTipo"), arbol.ContextMenuStrip)
        Xunit.Assert.Equal(7, M.helpindex)
        arbol.SelectedNode = arbol.Nodes(0)
        Xunit.Assert.Same(M.panelTopografia, G(M, "PanelActual").Controls(0))
    End Sub

    <Xunit.Fact>
    Public Sub HelpAndAboutOpen()
        Xunit.Assert.True(IO.File.Exists(IO.Path.Combine(App, "help", "VHAST.chm")))
        M.helpindex = 12
        Clic(M, "AyudaToolStripMenuItem1")
        Dim titulo As String = Nothing
        Responder(New Action(Of Form)(Sub(f)
                                          titulo = f.Text
                                          f.Close()
                                      End Sub))
        Clic(M, "AcercaDeWELTEZOVolcánToolStripMenuItem")
        Xunit.Assert.Equal(M.Text.ToString.Split(" "c)(0), titulo)
    End Sub

    <Xunit.Fact>
    Public Sub LanguageChoiceIsStoredAndMarked()
        Dim antes As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", "")
        Try
            Responder(DialogResult.No)
            Clic(M, "EspañolToolStripMenuItem")
            Xunit.Assert.Equal("es-MX", GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", ""))
            Xunit.Assert.True(G(M, "EspañolToolStripMenuItem").Checked)
            Xunit.Assert.False(G(M, "InglésToolStripMenuItem").Checked)
            Responder(DialogResult.No)
            Clic(M, "InglésToolStripMenuItem")
            Xunit.Assert.Equal("en-US", M.Language)
            Xunit.Assert.True(G(M, "InglésToolStripMenuItem").Checked)
        Finally
            SaveSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", antes)
        End Try
    End Sub

    <Xunit.Fact>
    Public Sub ErrorReportIsSavedAndMailed()
        M.showError(New Exception("boom"))
        Dim reporte As Object = Forma("ReporteError")
        Dim err As String = IO.Path.Combine(Dir, "r.err")
        Responder(err)
        Clic(reporte, "ButtonGuardar")
        Xunit.Assert.Contains("boom", IO.File.ReadAllText(err))
        Dim mensaje As String = Nothing
        Responder(New Action(Of Form)(Sub(f)
                                          mensaje = G(f, "Mensaje").Text
                                          f.Close()
                                      End Sub))
        Clic(reporte, "Button1")
        Xunit.Assert.StartsWith("boom", mensaje)
        Clic(reporte, "ButtonContinuar")
        Xunit.Assert.False(reporte.Visible)
    End Sub

    <Xunit.Fact>
    Public Sub SupportMailReachesTheServerOfTheSettings()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim puerto As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim ajustes As Object = GetType(VHAST.Main).Assembly.GetType("VHAST.My.MySettings").GetProperty("Default", Flags).GetValue(Nothing)
        ajustes("SmtpHost") = "127.0.0.1"
        ajustes("SmtpPort") = puerto
        Dim smtp As Process = Process.Start(New ProcessStartInfo(IO.Path.Combine(App, "SmtpStub.exe"), puerto & " """ & Dir & """ 2") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            smtp.StandardOutput.ReadLine()
            Dim malo As Boolean = True, estado As String = Nothing
            Responder(New Action(Of Form)(Sub(correo)
                                              G(correo, "TextBoxUsuario").Text = "Ana"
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
            Xunit.Assert.False(malo)
            Xunit.Assert.Equal(Texto("MailSent"), estado)
            Xunit.Assert.True(smtp.WaitForExit(20000))
            Dim emls = IO.Directory.GetFiles(Dir, "*.eml").OrderBy(Function(x) x).Select(AddressOf IO.File.ReadAllText).ToArray
            Xunit.Assert.Contains("X-Receiver: support@helpdesk.example", emls(0))
            Xunit.Assert.Contains("Subject: Lava run", emls(0))
            Xunit.Assert.Contains("Ana <ana@example.org>", emls(0))
            Xunit.Assert.Contains("X-Receiver: copia@example.org", emls(1))
        Finally
            If Not smtp.HasExited Then smtp.Kill()
            ajustes("SmtpHost") = "mail.helpdesk.example" : ajustes("SmtpPort") = 25
        End Try
    End Sub
End Class
