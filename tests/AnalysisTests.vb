Imports Xunit
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports ZedGraph
Imports VHAST
Imports System.Reflection

''' <summary>Hazard runs through Evaluador.analizar, as Main.Ejecutar calls it, read back from the .ame written.</summary>
Public Class AnalysisTests
    Inherits ConMainDePrueba

    ''' <summary>An evaluator on a 41 x 41 UTM topography over (1000..5000, 1000..5000) with height z(x, y).</summary>
    Private Shared Function EnTopografia(z As Func(Of Double, Double, Double)) As Evaluador
        PanelTopografia.UTM = True
        Dim e As New Evaluador
        e.cargarTopografia(GrillaUtm(z), False)
        Return e
    End Function

    ''' <summary>Lava parameters as PanelFlujosLava.getModelo gives them.</summary>
    Private Shared Function ModeloLava(iteraciones As String) As Modelo
        Dim m As New Modelo
        m.agregarParametro("Espesor de flujo", "1")
        m.agregarParametro("Número de direcciones", "8")
        m.agregarParametro("Ángulo entre ejes de dirección", "45")
        m.agregarParametro("Número de iteraciones", iteraciones)
        Return m
    End Function

    Private Shared Function Abre(archivo As String, err As String) As AMENormal
        Assert.Equal("", err)
        Dim ame As New AMENormal
        Assert.True(ame.OpenRead(archivo))
        Return ame
    End Function

    <Fact>
    Public Sub LavaFromAVentOnASlopeHitsOnlyDownhill()
        ' The ground falls towards the west (low x).
        Dim e As Evaluador = EnTopografia(Function(x, y) 0.2 * x)
        Dim vent As New PointType(3000, 3000, 0)
        Dim err As String = ""
        Dim ame As AMENormal = Abre(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("30"), vent, 1500.0, err), err)
        Assert.Equal(TipoAmenaza.FlujosLava, ame.HazardType)
        Assert.Equal(1, ame.NumScenarios)
        Assert.Equal(1.0, ame.Frequency(1))
        Assert.Equal(1.0, ame.GetBoundsXYZ(1, 1).Zhi)
        ame.ReadScenario(1)
        Dim g As ModGRN = ame.CurrentScenario.mvarGrids(1, 1)
        Dim oeste As Integer = 0
        For i As Integer = 1 To g.Nx
            For j As Integer = 1 To g.Ny
                If g.GetZ(i, j) > 0 Then
                    Assert.True(g.GetCoordinates(i, j).x <= vent.x, "hit uphill at column " & i)
                    If g.GetCoordinates(i, j).x < vent.x - 500 Then oeste += 1
                End If
                Assert.Equal(0.0, ame.CurrentScenario.mvarGrids(1, 2).GetZ(i, j))
            Next
        Next
        ' The paths run about 1500 m downhill.
        Assert.True(oeste > 0)
        ' From 300 m above the downhill edge the paths run off the grid.
        Abre(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("30"), New PointType(1300, 3000, 0), 1500.0, err), err)
    End Sub

    <Fact>
    Public Sub ProbabilisticRunFromTwoVentsReopensWithOneScenarioPerVentAndVei()
        Dim e As Evaluador = EnTopografia(Function(x, y) 0.2 * x)
        e.TipoVentosa = Evaluador.MULTIPLES_VENTOSAS
        e.agregarVentosa(New PointType(3000, 2000, 0))
        e.agregarVentosa(New PointType(3000, 4000, 0))
        ' Exceedance rates: VEI >= 1 0.1 a year, VEI >= 2 0.02 a year.
        Dim tasas As New PointPairList
        tasas.Add(2, 0.02)
        tasas.Add(1, 0.1)
        e.setTasaVEI(tasas, Evaluador.FLUJOS_LAVA)
        Dim intensidades As New PointPairList
        intensidades.Add(1, 500, 100)
        intensidades.Add(2, 1500, 100)
        e.setIntensidades(intensidades)
        Dim err As String = ""
        Dim ame As AMENormal = Abre(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("0"), 4, err), err)

        Assert.Equal(4, ame.NumScenarios)
        Dim frecuencias As Double() = Enumerable.Range(1, 4).Select(Function(s) ame.Frequency(s)).ToArray()
        Assert.Equal({0.04, 0.01, 0.04, 0.01}, frecuencias.Select(Function(f) Math.Round(f, 10)).ToArray())
        Assert.Contains("(3000, 4000)", ame.ScenarioName(4))
        ' Four paths of different lengths: the mean and its spread are set where they reached.
        ame.ReadScenario(4)
        Dim media As ModGRN = ame.CurrentScenario.mvarGrids(1, 1)
        Assert.True(media.GetZValue(New PointType(3000, 4000, 0), TipoInterpolacion.Bilineal) > 0)
        Assert.True(ame.GetBoundsXYZ(1, 2).Zhi > 0)
    End Sub

    <Fact>
    Public Sub PyroclasticCurrentStopsBehindARidgeWhenAccessIsVerified()
        ' A flat plain at 1000 m with a 600 m high wall at x = 3500.
        Dim e As Evaluador = EnTopografia(Function(x, y) If(Math.Abs(x - 3500) < 150, 1600, 1000))
        Dim vent As New PointType(3000, 3000, 0)
        Dim resultado = Function(verificar As String)
                            Dim m As New Modelo
                            m.agregarParametro("Angulo caracteristico", "10")
                            m.agregarParametro("Verificar accesibilidad", verificar)
                            m.agregarParametro("Variable salida", Texto("Susceptibility"))
                            m.agregarParametro("Densidad", "0")
                            Dim err As String = ""
                            Dim ame As AMENormal = Abre(e.analizar(Evaluador.FLUJOS_PIROCLASTICOS, m, vent, 0.2, err), err)
                            ame.ReadScenario(1)
                            Return ame.CurrentScenario.mvarGrids(1, 1)
                        End Function
        Dim detras As New PointType(3800, 3000, 0), delante As New PointType(3200, 3000, 0)
        ' The 200 m apex with a 10 degree cone reaches 1.1 km on the plain, over the wall's far side.
        Assert.Equal(1.0, resultado("False").GetZValue(detras, TipoInterpolacion.Bilineal))
        Dim verificado As ModGRN = resultado("True")
        Assert.Equal(0.0, verificado.GetZValue(detras, TipoInterpolacion.Bilineal))
        Assert.Equal(1.0, verificado.GetZValue(delante, TipoInterpolacion.Bilineal))
        Assert.Equal(1.0, verificado.GetZValue(vent, TipoInterpolacion.Bilineal))
    End Sub

    <Fact>
    Public Sub AshDepositIsThickestJustDownwindOfTheVentAndThinsAway()
        Dim e As Evaluador = EnTopografia(Function(x, y) 100)
        ' The fixed wind table of PanelCenizas: five heights in km, 2 m/s towards the east.
        Dim viento As New WindField(4, 1) With {.Frequency = 1}
        For i As Integer = 0 To 4
            viento(i) = 2
        Next
        viento.FillUTable({0, 3, 6, 9, 12}, {0, 0, 0, 0, 0})
        Dim m As New Modelo
        m.agregarParametroCompuesto("Características del viento", New List(Of WindField) From {viento})
        ' A VEI 1 volume: no single grain class and layer lays 1E-5 m anywhere, yet their sum does.
        For Each p As String() In {({"Número de capas de la columna eruptiva", "4"}), ({"Coeficiente de difusión", "100"}),
                                   ({"Factor de forma de la distribución de partículas", "3"}), ({"Volument total de material expulsado", "1E4"}),
                                   ({"Valor Esperado(Distribución de partículas)", "0"}), ({"Desviación Estandar(Distribución de partículas)", "1"}),
                                   ({"Límite inferior de truncamiento de la distribución", "-3"}), ({"Límite superior de truncamiento de la distribución", "3"}),
                                   ({"Step X", "2"}), ({"Step Y", "2"}), ({"Radio de la columna eruptiva", "100"})}
            m.agregarParametro(p(0), p(1))
        Next
        Dim err As String = ""
        ' A 2 km column from node (20, 20).
        Dim ame As AMENormal = Abre(e.analizar(Evaluador.CAIDA_CENIZAS, m, New PointType(2900, 2900, 0), 2.0, err), err)
        Assert.Equal(TipoAmenaza.CaidaCeniza, ame.HazardType)
        ame.ReadScenario(1)
        Dim g As ModGRN = ame.CurrentScenario.mvarGrids(1, 1)
        ' The grains land 200 m to 3 km downwind: the thickest node is on the vent's row a few cells east,
        ' the deposit thins along the wind past it and 500 m upwind is below a thousandth of the peak.
        Dim pico As Integer() = (From i In Enumerable.Range(1, 41) From j In Enumerable.Range(1, 41) Order By g.GetZ(i, j) Descending Select {i, j}).First()
        Assert.Equal(20, pico(1))
        Assert.InRange(pico(0), 21, 28)
        For i As Integer = pico(0) + 4 To 40 Step 4
            Assert.True(g.GetZ(i, 20) < g.GetZ(i - 4, 20), "no thinning at column " & i)
        Next
        Assert.True(g.GetZ(15, 20) < 0.001 * g.GetZ(pico(0), 20))
    End Sub

    <Fact>
    Public Sub GridVentsShareTheFrequencyBySusceptibility()
        Dim e As Evaluador = EnTopografia(Function(x, y) 0.2 * x)
        ' A susceptibility grid peaking at (2000, 2000) three times as high as at (2000, 4000).
        e.abrirSusceptibilidad(GrillaUtm(Function(x, y) 0.3 * Math.Exp(-((x - 2000) ^ 2 + (y - 2000) ^ 2) / 200000.0) + 0.1 * Math.Exp(-((x - 2000) ^ 2 + (y - 4000) ^ 2) / 200000.0)))
        e.TipoVentosa = Evaluador.GRILLA_SUSCEPTIBILIDAD
        Dim err As String = ""
        Dim ame As AMENormal = Abre(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("5"), 1000.0, err), err)
        ' One scenario per maximum of the grid, its frequency the maximum's share of the susceptibility.
        Assert.Equal(2, ame.NumScenarios)
        Assert.EndsWith("(2000, 2000)", ame.ScenarioName(1))
        Assert.EndsWith("(2000, 4000)", ame.ScenarioName(2))
        Assert.Equal({0.75, 0.25}, {Math.Round(ame.Frequency(1), 3), Math.Round(ame.Frequency(2), 3)})
    End Sub

    <Fact>
    Public Sub VentsOutsideTheTopographyAreReportedAndNothingIsWritten()
        Dim e As Evaluador = EnTopografia(Function(x, y) 0.2 * x)
        Dim err As String = ""
        Assert.Null(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("5"), New PointType(9000, 3000, 0), 1000.0, err))
        Assert.Equal(Texto("VentOutOfBounds"), err)

        e.agregarVentosa(New PointType(3000, 3000, 0))
        e.agregarVentosa(New PointType(3000, 9000, 0))
        Assert.Null(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("5"), 1000.0, err))
        Assert.Equal("1" & Texto("MultiVentOutOfBounds"), err)
    End Sub

    <Fact>
    Public Sub ProbabilisticRunWithAnEmptyVeiTableIsAnError()
        Dim e As Evaluador = EnTopografia(Function(x, y) 0.2 * x)
        e.setTasaVEI(New PointPairList, Evaluador.FLUJOS_LAVA)
        Dim err As String = ""
        Assert.Null(e.analizar(Evaluador.FLUJOS_LAVA, ModeloLava("0"), New PointType(3000, 3000, 0), 10, err))
        Assert.Contains(Texto("VEIRate"), err)
    End Sub

End Class
