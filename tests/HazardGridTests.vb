Imports Xunit
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry

Public Class HazardGridTests

    ''' <summary>A 3 x 2 grid over (0..20, 0..10) with every node at value.</summary>
    Private Shared Function Grilla(value As Double) As ModGRN
        ' Zlo and Zhi are both set to the one value every node holds.
        Dim g As New ModGRN(Enumeraciones.TipoVariable.hazardtype, 3, 2, 0, 20, 0, 10, value, value)
        For i As Integer = 1 To 3
            For j As Integer = 1 To 2
                g.SetZValue(i, j, value)
            Next
        Next
        Return g
    End Function

    Private Shared Function Escenario(name As String, frequency As Double, media As Double) As EscenarioNormal
        ' One intensity with two moments: grid (1, 1) holds the mean and (1, 2) a tenth of it.
        Dim e As New EscenarioNormal(name, frequency, 1, 2)
        e.mvarGrids(1, 1) = Grilla(media)
        e.mvarGrids(1, 2) = Grilla(media / 10)
        Return e
    End Function

    Private Shared Function Escribe(ParamArray escenarios() As EscenarioNormal) As String
        Dim f As String = IO.Path.GetTempFileName()
        Dim meta As New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA With {.Title = "Lava", .NorthBound = 10}
        AMENormal.WriteAME(f, TipoAmenaza.FlujosLava, meta, escenarios)
        Return f
    End Function

    <Fact>
    Public Sub AmeWrittenIsReadBackWithItsScenariosFrequenciesAndGrids()
        Dim f As String = Escribe(Escenario("VEI 3", 0.1, 10), Escenario("VEI 4", 0.01, 20))
        Dim ame As New AMENormal
        Assert.True(ame.OpenRead(f))
        Assert.Equal(TipoAmenaza.FlujosLava, ame.HazardType)
        Assert.Equal({2, 1, 2}, {ame.NumScenarios, ame.NumIntensities, ame.NumMoments})
        Assert.Equal("VEI 4", ame.ScenarioName(2))
        Assert.Equal(0.01, ame.Frequency(2))
        ' The bounds for intensity 1, moment 1 are expected to span both scenarios, from 10 in the
        ' first to 20 in the second.
        Assert.Equal(10.0, ame.GetBoundsXYZ(1, 1).Zlo)
        Assert.Equal(20.0, ame.GetBoundsXYZ(1, 1).Zhi)

        ame.ReadScenario(2)
        Assert.Equal("VEI 4", ame.currentScenarioName)
        Assert.Equal(0.01, ame.CurrentScenario.mvarFrequency)
        ' Scenario 2's second grid holds 20 / 10 = 2 at every node.
        Assert.Equal(2.0, ame.CurrentScenario.mvarGrids(1, 2).GetZ(3, 2))
        Assert.Equal(20.0, ame.CurrentScenarioGridHeader(1, 1).Xhi)

        ' The way SELDATIX's clsAMEFile reads it: through the factory and the interfaces.
        Dim iame As IAME = AMEFactory.getAME(f)
        Assert.True(CType(iame, IAMEParticular).OpenRead(f))
        Dim gen As IAMEGeneral = CType(iame, IAMEGeneral)
        ' The array is passed in at size (0, 0), and after the call its upper bounds are expected
        ' to match the 3 × 2 grid, read from 1.
        Dim mat(0, 0) As Double
        gen.GetIntensityGrid(mat, 1, 1, 1)
        Assert.Equal({3, 2}, {UBound(mat, 1), UBound(mat, 2)})
        Assert.Equal(10.0, mat(3, 2))
        ' The expected 2.0 is scenario 2's second-moment value, 20 / 10, which is the same at
        ' every point, including (5, 5).
        Assert.Equal(2.0, CDbl(gen.GetIntensidad(2, 1, 2, New PointType(5, 5, 0), Nothing)), 6)
        CType(iame, IAMEParticular).Close()
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub OpenReadRefusesAFileThatIsNotAnAme()
        Dim f As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(f, "not a hazard file")
        Assert.False(New AMENormal().OpenRead(f))
        ' A missing file is expected to give False rather than throw.
        Assert.False(New AMENormal().OpenRead(f & ".missing"))
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub HazardMapGivesTheIntensityExceededAtOneOverTheReturnPeriod()
        ' Rates: 0.11 below 10, 0.01 from 10 to 20, 0 from 20.
        Dim f As String = Escribe(Escenario("a", 0.1, 10), Escenario("b", 0.01, 20))
        Dim ame As New AMENormal
        ame.OpenRead(f)
        Dim b As GridHeader = ame.GetBoundsXYZ(1, 1)
        Dim malla As New Crisis.GeneralClasses.Clases.MallaCalculo
        ' The calculation mesh is laid on the same nodes as the hazard grids.
        malla.LlenaMalla(Crisis.GeneralFunctions.Enumerations.TipoSitios.SantaElena, b.Xlo, b.Ylo, b.Nx, b.Ny, b.Dx, b.Dy)
        Dim periodos() As Double = {0, 5, 50, 1000}
        ' Return period 5 is rate 0.2, above the total 0.11, so nothing is exceeded; 50 is rate
        ' 0.02, between 0.11 and 0.01, giving an intensity just under 10; 1000 is rate 0.001,
        ' below 0.01, giving one just under 20.
        Dim mapas() As ModGRN = ame.ComputeHazardMaps(malla, 1, periodos, 20, 0, 20)
        Assert.Equal(3, UBound(mapas))
        Assert.Equal(0.0, mapas(1).GetZ(2, 1), 9)
        Assert.Equal(9.9, mapas(2).GetZ(3, 2), 9)
        Assert.Equal(19.9, mapas(3).GetZ(1, 1), 9)
        ' Each map takes the shape and extent of the hazard grid.
        Assert.Equal({3, 2, 20.0}, {mapas(2).Nx, mapas(2).Ny, mapas(2).Xhi})
        ' The map's Zhi is expected to be its largest node value.
        Assert.Equal(9.9, mapas(2).Zhi, 9)
        IO.File.Delete(f)
    End Sub

End Class
