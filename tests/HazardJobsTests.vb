Imports Xunit
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports VHAST
Imports System.Reflection

''' <summary>Topography, vent grid, VEI table and result jobs, through the classes as Main joins them.</summary>
Public Class HazardJobsTests
    Inherits ConMainDePrueba

    ''' <summary>
    ''' Reads a non-public instance field of the shared Main form by reflection, so a test can reach
    ''' the same objects Main's own handlers use.
    ''' </summary>
    Private Shared Function Campo(nombre As String) As Object
        Return GetType(Main).GetField(nombre, Ni).GetValue(Principal)
    End Function

    ''' <summary>
    ''' Calls a private event handler directly, with a Nothing sender and empty arguments as a
    ''' button click passes them, without showing the dialog.
    ''' </summary>
    Private Shared Sub Llama(obj As Object, nombre As String)
        obj.GetType().GetMethod(nombre, Ni).Invoke(obj, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>A probabilistic 1 m lava run from vents (3000, 2000) and (3000, 4000) down a slope, VEI 1 and 2 at 0.08
    ''' and 0.02 a year: Main's first result, run by Main.weltezo.</summary>
    Private Shared Function AmeProbabilista() As String
        ' The steps run in the order Main needs. First the topography loads. Then the Evaluador is
        ' handed to Main, whose form analizar uses for its status and cancel polls. Then come the
        ' vents, the VEI rates and the intensities, and only then the analysis.
        Dim e As New Evaluador
        ' UTM is a shared switch of the panel type, set before the topography loads, as the
        ' susceptibility test does too.
        PanelTopografia.UTM = True
        ' The plane 0.2 x rises from 200 at the west edge (x 1000) to 1000 at the east edge (x
        ' 5000), so the downslope is toward the west from both vents.
        e.cargarTopografia(GrillaUtm(Function(x, y) 0.2 * x), False)
        Principal.weltezo = e
        e.TipoVentosa = Evaluador.MULTIPLES_VENTOSAS
        e.agregarVentosa(New PointType(3000, 2000, 0))
        e.agregarVentosa(New PointType(3000, 4000, 0))
        ' The rates are cumulative: 0.1 a year for VEI 1 or more and 0.02 for VEI 2, so VEI 1
        ' alone is 0.1 − 0.02 = 0.08. Split over the two vents, this gives 0.05 at each vent and
        ' 0.01 for a VEI 2 scenario, the values the later tests read.
        Dim tasas As New ZedGraph.PointPairList
        tasas.Add(2, 0.02)
        tasas.Add(1, 0.1)
        e.setTasaVEI(tasas, Evaluador.FLUJOS_LAVA)
        Dim intensidades As New ZedGraph.PointPairList
        intensidades.Add(1, 500, 100)
        intensidades.Add(2, 1500, 100)
        e.setIntensidades(intensidades)
        Dim m As New Modelo
        For Each p As String() In {({"Espesor de flujo", "1"}), ({"Número de direcciones", "8"}), ({"Ángulo entre ejes de dirección", "45"}), ({"Número de iteraciones", "0"})}
            m.agregarParametro(p(0), p(1))
        Next
        Dim err As String = ""
        ' analizar returns the path of the result it wrote and reports problems through err, so an
        ' empty err is the success check.
        Dim archivo As String = e.analizar(Evaluador.FLUJOS_LAVA, m, 4, err)
        Assert.Equal("", err)
        ' The result is copied to a random temporary name, so each test holds its own file even if
        ' a later run writes the returned path again.
        Dim destino As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() & ".ame")
        IO.File.Copy(archivo, destino)
        ' Slot 0 of outAmeName is the first entry of Main's result list, which the scenario,
        ' metadata and export tests read.
        Principal.outAmeName(0) = destino
        Return destino
    End Function

    ''' <summary>
    ''' The plane 0.2 x + 0.1 y is linear, so each node of the reduced grid must still hold the
    ''' plane's value at that node's own coordinates. That shows reduction keeps positions and
    ''' heights together.
    ''' </summary>
    <Fact>
    Public Sub TopographyIsReducedOnItsOwnPlacesSavedAndRestored()
        Dim e As New Evaluador
        e.cargarTopografia(GrillaUtm(Function(x, y) 0.2 * x + 0.1 * y), False)
        ' Reducing by 2 in each direction takes 41 nodes per side down to the 20 asserted next.
        e.ReduceTopography(2, 2)
        Dim t As ModGRN = e.darTopografia().darTopografia()
        Assert.Equal(20, t.Nx)
        ' Nodes (1, 1) and (20, 20) are the reduced grid's corners and (7, 3) is an inner node.
        For Each ij As Integer() In {({1, 1}), ({7, 3}), ({20, 20})}
            Dim p As PointType = t.GetCoordinates(ij(0), ij(1))
            Assert.Equal(0.2 * p.x + 0.1 * p.y, p.z, 6)
        Next
        Dim guardado As String = IO.Path.GetTempFileName()
        e.SaveTopoFile(guardado)
        Dim leido As New ModGRN(Enumeraciones.TipoVariable.Altura)
        leido.ReadGRNFromFile(guardado)
        Assert.Equal(20, leido.Nx)
        ' After the file round trip, node (7, 3) matches to three decimals.
        Assert.Equal(t.GetZ(7, 3), leido.GetZ(7, 3), 3)
        ' Restoring brings back the full 41-node grid that the reduction replaced.
        e.RestoreTopogaphy()
        Assert.Equal(41, e.darTopografia().darTopografia().Nx)
    End Sub

    <Fact>
    Public Sub SusceptibilityFromThreePointsPeaksAtThePoints()
        Dim e As New Evaluador
        PanelTopografia.UTM = True
        ' 1 m cells: the chance of a vent per cell stays well below 1.
        e.cargarTopografia(GrillaUtm(Function(x, y) 100, 1040), False)
        Dim puntos As String = IO.Path.GetTempFileName()
        ' The first line gives the point count, and each further line gives one x,y inside
        ' 1000..1040.
        IO.File.WriteAllLines(puntos, {"3", "1010,1010", "1030,1010", "1020,1030"})
        e.crearSusceptibilidad(puntos, "3")
        Dim maximos As List(Of PointType) = e.darSusceptibilidad().getMaximos()
        ' The peaks are compared as sorted "x,y" strings, so their order in the list does not
        ' matter.
        Assert.Equal({"1010,1010", "1020,1030", "1030,1010"}, maximos.Select(Function(p) p.x & "," & p.y).OrderBy(Function(s) s).ToArray())
        Assert.Equal(3, e.darSusceptibilidad().NumeroMaximos)
        ' A second search lists its own peaks, as many as it counts.
        e.buscarMaximos()
        Assert.Equal(e.darSusceptibilidad().NumeroMaximos, e.darSusceptibilidad().getMaximos().Count)
        ' 0.1 m cells, whose summed steps pass the east and north edges: the last column and row are computed too.
        e = New Evaluador
        ' Over 1000..1004 with 41 nodes, the spacing is 0.1 m. The point 1002,1002 is the centre
        ' node (21, 21), and node (41, 41) is the north-east corner at 1004,1004.
        e.cargarTopografia(GrillaUtm(Function(x, y) 100, 1004), False)
        IO.File.WriteAllLines(puntos, {"1", "1002,1002"})
        e.crearSusceptibilidad(puntos, "3")
        ' The grid is written over the points file, which serves here as a temporary path, and is
        ' read back as a float grid to check the corner node.
        e.darSusceptibilidad().save_sgrid(puntos)
        Dim grilla As New ModGRN(Enumeraciones.TipoVariable.Float)
        grilla.ReadGRNFromFile(puntos)
        Assert.True(grilla.GetZ(41, 41) > 0)
    End Sub

    ''' <summary>
    ''' Both panels share the layout: row 0 holds the headers and rows 1 to 3 hold X, Y and Z. The
    ''' Max and Min columns are found by their labels' text, not by fixed indexes.
    ''' </summary>
    <Fact>
    Public Sub GridLimitTablesHoldTheMaximaUnderMaxAndTheMinimaUnderMin()
        For Each tabla As TableLayoutPanel In {Miembro(New PanelTopografia, "TableLayoutPanel1"), Miembro(New PanelGrillaParcial, "TableLayoutPanel1")}
            Dim columna = Function(titulo As String) tabla.GetColumn(tabla.Controls.OfType(Of Label)().Single(Function(l) l.Text = titulo))
            ' Rows X, Y and Z.
            Assert.Equal({"TextBoxXhi", "TextBoxYhi", "TextBoxZhi"}, {1, 2, 3}.Select(Function(f) tabla.GetControlFromPosition(columna("Max"), f).Name))
            Assert.Equal({"TextBoxXlo", "TextBoxYlo", "TextBoxZlo"}, {1, 2, 3}.Select(Function(f) tabla.GetControlFromPosition(columna("Min"), f).Name))
        Next
    End Sub

    <Fact>
    Public Sub PyroclasticRecurrenceRangesFillThePyroclasticRates()
        Principal.weltezo = New Evaluador
        Dim panel As New PanelTasaVEI
        Dim rangos As DataGridView = CType(Miembro(panel, "DataGridViewRangosPiro"), DataGridView)
        ' The second column is a recurrence in years, and the window gives window / years events:
        ' 1000/10 = 100, /20 = 50, /50 = 20, /100 = 10, /500 = 2 and /1000 = 1. A 0 gives none.
        For Each fila As String() In {({"0", "10"}), ({"1", "20"}), ({"2", "50"}), ({"3", "100"}), ({"4", "500"}), ({"5", "1000"}), ({"6", "0"}), ({"7", "0"})}
            rangos.Rows.Add(fila)
        Next
        ' Typing a 1000-year window draws the ranges: 100, 50, 20, 10, 2 and 1 events, summed from each VEI up.
        CType(Miembro(panel, "ToolStripTextBoxVentanaPiro"), ToolStripTextBox).Text = "1000"
        Dim tasas As DataGridView = CType(Miembro(panel, "DataGridViewTasaPiro"), DataGridView)
        ' Each rate counts the events of its VEI and all higher ones over the window: VEI 0 is
        ' (100+50+20+10+2+1)/1000 = 0.183, VEI 1 is 83/1000 = 0.083, and so on down to VEI 5 at
        ' 1/1000.
        Assert.Equal({0.183, 0.083, 0.033, 0.013, 0.003, 0.001, 0, 0}, tasas.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Math.Round(CDbl(r.Cells(1).Value), 6)).ToArray())
        ' Only the pyroclastic side fills. The lava table and the Evaluador's lava rates stay
        ' empty.
        Assert.Equal(0, CType(Miembro(panel, "DataGridViewTasaLava"), DataGridView).Rows.Count)
        ' The rates reach the Evaluador held by Main and are read here from its private fields.
        Dim tasa = Function(n As String) CType(GetType(Evaluador).GetField(n, Ni).GetValue(Principal.weltezo), ZedGraph.PointPairList)
        Assert.Equal(0.183, tasa("veiPDC")(0).Y, 6)
        Assert.Null(tasa("veiLava"))
        ' Three ranges give three rates: 10, 2 and 1 events in a 100-year window.
        rangos.Rows.Clear()
        For Each fila As String() In {({"1", "10"}), ({"2", "50"}), ({"3", "100"})}
            rangos.Rows.Add(fila)
        Next
        CType(Miembro(panel, "ToolStripTextBoxVentanaPiro"), ToolStripTextBox).Text = "100"
        ' The rates are cumulative again: (10+2+1)/100 = 0.13, (2+1)/100 = 0.03 and 1/100 = 0.01.
        Assert.Equal({0.13, 0.03, 0.01}, tasas.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Math.Round(CDbl(r.Cells(1).Value), 6)).ToArray())
    End Sub

    <Fact>
    Public Sub ChosenScenarioIsDrawnOnTheMapFromVTemp()
        ' Main writes the drawn grid under C:/VTemp, so the folder has to exist before UpdateMap.
        IO.Directory.CreateDirectory("C:/VTemp")
        Dim archivo As String = AmeProbabilista()
        ' As the result list's handler does; the list stays empty, as Mono unselects (and so closes) on cargarAMESalida's text.
        CType(Campo("outAme"), AMENormal).OpenRead(Principal.outAmeName(0))
        ' cargarAMESalida is private and fills the scenario combo from the open result.
        GetType(Main).GetMethod("cargarAMESalida", Ni).Invoke(Principal, Nothing)
        Dim escenarios As ToolStripComboBox = CType(Miembro(Principal, "ToolStripComboBoxEsc"), ToolStripComboBox)
        ' Two vents times two VEIs give the four scenarios.
        Assert.Equal(4, escenarios.Items.Count)
        escenarios.SelectedIndex = 3
        Dim frecuencia As ToolStripTextBox = CType(Miembro(Principal, "ToolStripTextBoxFreq"), ToolStripTextBox)
        ' Index 3 carries 0.01, the VEI 2 rate of 0.02 split over the two vents, shown in the
        ' box's own scientific format.
        Assert.Equal(Format(0.01, "0.00 E+00"), frecuencia.Text)
        ' The tool strip lays the box out wide enough for the value.
        Assert.True(frecuencia.Bounds.Width >= TextRenderer.MeasureText(frecuencia.Text, frecuencia.Font).Width, frecuencia.Bounds.ToString())
        Principal.UpdateMap()
        Dim ame As New AMENormal
        ame.OpenRead(archivo)
        ' Scenarios are numbered from 1 here, so combo index 3 is scenario 4.
        ame.ReadScenario(4)
        Dim dibujada As New ModGRN(Enumeraciones.TipoVariable.Float)
        dibujada.ReadGRNFromFile("C:/VTemp/mVar1.grd")
        Dim vent As New PointType(3000, 4000, 0)
        Assert.True(dibujada.GetZValue(vent, TipoInterpolacion.Bilineal) > 0)
        ' The drawn grid is the scenario's first variable grid, checked at the second vent to five
        ' places.
        Assert.Equal(ame.CurrentScenario.mvarGrids(1, 1).GetZValue(vent, TipoInterpolacion.Bilineal), dibujada.GetZValue(vent, TipoInterpolacion.Bilineal), 5)
        Dim capa As SELDATIX.SELDATIXView.Grilla = CType(Campo("GriTmpEsc"), SELDATIX.SELDATIXView.Grilla)
        ' The layer joins the map's shared grid list, and it is removed at the end so other tests'
        ' maps do not draw it.
        Assert.True(SELDATIX.SELDATIXView.Grillas.Contains(capa))
        ' Transparent below, red at the top: the topography stays visible under the scenario.
        Assert.Equal({0, Color.Red.ToArgb()}, {capa.Paleta.Brocha(0).Color.A, capa.Paleta.Brocha(capa.Paleta.TotalRangos - 1).Color.ToArgb()})
        SELDATIX.SELDATIXView.Grillas.Remove(capa)
        ame.Close()
    End Sub

    <Fact>
    Public Sub MetadataOfTheOpenResultIsShownFromItsFile()
        Dim archivo As String = AmeProbabilista()
        Dim titulo As String = Texto("MDIntro") & "VHAST"
        ' Windows with the metadata title that were open before the click are noted, so the Single
        ' below picks only the one this click opens.
        Dim delRun As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = titulo).ToList()
        CType(Campo("outAme"), AMENormal).OpenRead(archivo)
        CType(Miembro(Principal, "ToolStripButtonMetadata"), ToolStripButton).PerformClick()
        Dim ventana As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = titulo AndAlso Not delRun.Contains(f))
        Dim tabla As Control = ventana.Controls(0)
        ' Each field's value is the control right after its label in the table's control order.
        Dim valor = Function(campo As String) tabla.Controls(tabla.Controls.IndexOf(tabla.Controls.OfType(Of Label)().Single(Function(l) l.Text = campo)) + 1)
        Assert.Contains(IO.Path.GetFileName(Principal.weltezo.darTopografia().FileName), valor("Abstract").Text)
        ' NorthBound is the grid's top edge, GrillaUtm's default hi of 5000.
        Assert.Equal("5000", valor("NorthBound").Text)
        Assert.False(CType(valor("Title"), TextBox).ReadOnly)
    End Sub

    <Fact>
    Public Sub HazardMapsPerReturnPeriodAndTheSingleScenarioAreExported()
        Dim archivo As String = AmeProbabilista()
        Dim ame As AMENormal = CType(Campo("outAme"), AMENormal)
        ame.OpenRead(archivo)
        ame.ReadScenario(2)
        Dim dialogo As New DialogHazardMap
        ' The dialog goes into Main's private field, so Main and the handler under test work on
        ' the same instance.
        GetType(Main).GetField("DialogHazardMaps", Ni).SetValue(Principal, dialogo)
        CType(Miembro(dialogo, "RadioButtonHaz"), RadioButton).Checked = True
        Dim periodos As CheckedListBox = CType(Miembro(dialogo, "CheckedListBoxTret"), CheckedListBox)
        ' Items 0 and 2 are the 10-year and 100-year periods, whose files end in _10 and _100.
        periodos.SetItemChecked(0, True)
        periodos.SetItemChecked(2, True)
        dialogo.Nint = 10
        Llama(dialogo, "OK_Button_Click")
        ' The output files sit beside the .ame: its path without extension, an underscore, and the
        ' period or scenario tag.
        Dim base As String = IO.Path.ChangeExtension(archivo, Nothing)
        Dim mapa = Function(tr As String)
                       Dim g As New ModGRN(Enumeraciones.TipoVariable.Float)
                       g.ReadGRNFromFile(base & "_" & tr & ".grd")
                       Return g.GetZValue(New PointType(3000, 2000, 0), TipoInterpolacion.Bilineal)
                   End Function
        ' At the first vent 1 m is exceeded 0.05 times a year: nothing in 10 years, some in 100.
        Assert.Equal(0.0, mapa("10"))
        Assert.True(mapa("100") > 0)
        ' The scenario mode writes the current scenario's grid.
        CType(Miembro(dialogo, "RadioButtonEsc"), RadioButton).Checked = True
        Llama(dialogo, "OK_Button_Click")
        Dim escenario As New ModGRN(Enumeraciones.TipoVariable.Float)
        ' ReadScenario(2) above made scenario 2 the current one, which gives the "_ESC 2" name.
        escenario.ReadGRNFromFile(base & "_ESC 2.grd")
        ' Node (21, 11) is x = 1000 + 20 × 100 = 3000 and y = 1000 + 10 × 100 = 2000, the first
        ' vent.
        Assert.Equal(ame.CurrentScenario.mvarGrids(1, 1).GetZ(21, 11), escenario.GetZ(21, 11))
        ame.Close()
    End Sub

    <Fact>
    Public Sub HazardMapsWithNoPeriodOrNoIntervalsExportNothing()
        Dim archivo As String = AmeProbabilista()
        CType(Campo("outAme"), AMENormal).OpenRead(archivo)
        Dim dialogo As New DialogHazardMap
        GetType(Main).GetField("DialogHazardMaps", Ni).SetValue(Principal, dialogo)
        CType(Miembro(dialogo, "RadioButtonHaz"), RadioButton).Checked = True
        Dim periodos As CheckedListBox = CType(Miembro(dialogo, "CheckedListBoxTret"), CheckedListBox)
        Dim estado As ToolStripItem = CType(Miembro(Principal, "ToolStripStatusLabel2"), ToolStripItem)
        ' The status is cleared first, so a message from either call would show.
        estado.Text = ""
        dialogo.Nint = 10
        Llama(dialogo, "OK_Button_Click")
        periodos.SetItemChecked(0, True)
        dialogo.Nint = 0
        Llama(dialogo, "OK_Button_Click")
        ' Any file named after the .ame with an underscore would be a map written by one of the
        ' two calls.
        Assert.Empty(IO.Directory.GetFiles(IO.Path.GetDirectoryName(archivo), IO.Path.GetFileNameWithoutExtension(archivo) & "_*.grd"))
        Assert.Equal("", estado.Text)
        CType(Campo("outAme"), AMENormal).Close()
    End Sub

    <Fact>
    Public Sub SurferExportWritesGridsConfigAndBatchIntoVTemp()
        IO.Directory.CreateDirectory("C:/VTemp")
        AmeProbabilista()
        Principal.panelTopografia = New PanelTopografia
        ' ExportSurfer takes the topography path from this text box on Main's panel, so a fresh
        ' panel is given the loaded grid's file.
        CType(Miembro(Principal.panelTopografia, "TextFileTopo"), TextBox).Text = Principal.weltezo.darTopografia().FileName
        Dim surfer As New ExportSurfer
        surfer.SetForm()
        CType(Miembro(surfer, "ComboBoxLavaMom"), ComboBox).Text = "1"
        ' The .bat's Shell can't run here.
        Try
            ' Invoke wraps any exception from SurferMap in TargetInvocationException. It is
            ' swallowed so the files written before the Shell call can still be checked.
            GetType(ExportSurfer).GetMethod("SurferMap", Ni).Invoke(surfer, {"C:\VTemp\mapa.srf"})
        Catch ex As TargetInvocationException
        End Try
        ' The topography is copied byte for byte.
        Assert.Equal(IO.File.ReadAllBytes(Principal.weltezo.darTopografia().FileName), IO.File.ReadAllBytes("C:/VTemp/3DSurfaceTopo.grd"))
        Dim lava As New ModGRN(Enumeraciones.TipoVariable.Float)
        lava.ReadGRNFromFile("C:/VTemp/ContourL.grd")
        Assert.True(lava.GetZValue(New PointType(3000, 2000, 0), TipoInterpolacion.Bilineal) > 0)
        Assert.Equal({"True", "False", "False", "C:\VTemp\mapa.srf"}, IO.File.ReadAllLines("C:/VTemp/MapConfig.dat"))
        Assert.Equal("""Scripter.exe"" -x C:\VTemp\SurferMap.bas", IO.File.ReadAllLines("C:/VTemp/3DSurfaceTopo.bat")(2))
        Assert.True(IO.File.Exists("C:/VTemp/SurferMap.bas"))
        ' The Scripter stand-in runs the .bat's command (Mono reads a backslash in the arguments as an escape) and
        ' writes the plot file of MapConfig.dat.
        Dim orden As String = IO.File.ReadAllLines("C:/VTemp/3DSurfaceTopo.bat")(2)
        ' Scripter.exe is taken from beside Main's assembly and run under mono without the shell,
        ' so its error stream can be redirected. The .bat's arguments after the program name are
        ' kept.
        Dim scripter As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Main).Assembly.Location), "Scripter.exe") & """" & orden.Substring(orden.IndexOf(" "c)).Replace("\", "\\")) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Standard error is read to the end before waiting, so a full pipe cannot stall the child
        ' before it exits.
        Dim errores As String = scripter.StandardError.ReadToEnd()
        Assert.True(scripter.WaitForExit(30000) AndAlso scripter.ExitCode = 0, errores)
        ' 41 x 41 nodes is the size of every GrillaUtm grid.
        Assert.Contains("contours: C:\VTemp\ContourL.grd (41 x 41 nodes", IO.File.ReadAllText("C:/VTemp/mapa.srf"))
    End Sub
End Class
