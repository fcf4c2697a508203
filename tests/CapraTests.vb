Imports Xunit
Imports WELTEZO.Capra
Imports WELTEZO.LossFunctions
Imports WELTEZO.RandomFunctions

Public Class CapraTests
    ''' <summary>
    ''' Fixtures are read from data/capra under the test binary's folder, so those files must be
    ''' copied to the build output.
    ''' </summary>
    Private Shared ReadOnly Datos As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "capra")

    ''' <summary>
    ''' Each caller gets a freshly read set, and a failed read fails the calling test at once
    ''' through Assert.True.
    ''' </summary>
    Private Shared Function Conjunto() As VulnerabilidadCAPRA
        Dim v As New VulnerabilidadCAPRA
        Assert.True(v.Lee(IO.Path.Combine(Datos, "vulnerabilidad.txt")))
        Return v
    End Function

    <Fact>
    Public Sub ReadsAVulnerabilitySet()
        Dim v As VulnerabilidadCAPRA = Conjunto()
        Assert.Equal("Caida de ceniza", v.NombreAmenaza)
        Assert.Equal(1, v.NumTipos)
        Assert.Equal("Techo ligero", v.GetTipoEstructural("TL").Descripcion)
        Assert.Equal(3, v.GetFVFisica("TL").Xmax)
        Assert.Equal(2, v.GetFVHumana("TL").NumPuntos)
        Assert.Null(v.GetElemento("XX"))
        Dim w As New VulnerabilidadCAPRA
        ' A missing file is expected to give False and to leave FileName empty rather than throw.
        Assert.False(w.Lee(IO.Path.Combine(Datos, "no_existe.txt")))
        Assert.Equal("", w.FileName)
    End Sub

    <Fact>
    Public Sub VulnerabilityAtAnIntensityInterpolatesAndClamps()
        Dim f As FuncionDeVulnerabilidad = Conjunto().GetFVFisica("TL")
        ' At intensity 2 the expected physical ratio is 0.3 with dispersion 0.1, taken lognormal.
        Assert.Equal(0.3, f.GetVul(2).Central, 12)
        Assert.Equal(0.1, f.GetVul(2).Dispersion, 12)
        Assert.Equal(TipoDistribucion.Lognormal, f.GetVul(2).Tipo)
        ' Intensities outside the curve clamp: 7 lies past Xmax 3 and gets the last central value
        ' 0.5, and -1 gets 0.
        Assert.Equal(0.5, f.GetVul(7).Central)
        Assert.Equal(0, f.GetVul(-1).Central)
    End Sub

    <Fact>
    Public Sub GrossLossOfAnElement()
        ' Intensity 2 +/- 0.5 is taken at 1.5 and 2.5, where the physical ratios are 0.2 +/- 0.075 and 0.4 +/- 0.125.
        Dim p As PerdidaIndividualMultiple = Conjunto().GetElemento("TL").CalPerBruta(New VariableAleatoria With {.Central = 2, .Dispersion = 0.5}, 1000, 10)
        Dim c As New PerdidaColectivaMultiple
        c.AgregaIndividualMultiple(p)
        ' Expected loss 300 = 1000 exposed × the mean of the two ratios, (0.2 + 0.4) / 2 = 0.3.
        Assert.Equal(300, c.Total.Esperanza, 9)
        ' 0.020625 is the mean of the two variances ((0.005625 + 0.015625) / 2 = 0.010625) plus
        ' the spread of the means 0.2 and 0.4 about 0.3 (0.01), so the expected second value is
        ' 1000 × √0.020625.
        Assert.Equal(1000 * Math.Sqrt(0.020625), c.Total(1), 9)
        Assert.Equal(1000, c.Total.Expuesto)
        ' The human ratio grows as 0.02·x/3, giving 0.01 at 1.5 and 0.02·2.5/3 at 2.5; their mean
        ' times 10 is the expected human loss.
        Assert.Equal(10 * (0.01 + 0.02 * 2.5 / 3) / 2, c.Humana.Esperanza, 9)
        Assert.Equal(0, c.Retenida.Esperanza)
    End Sub

    <Fact>
    Public Sub LossAtAnExceedanceRateFromTheCurve()
        Dim r As New ResultadosCapra(1, 3)
        r.PerdidaAbscisasFis = {0, 10, 100, 1000}
        r.PerdidaTasasFis(1, 0) = 0.1 : r.PerdidaTasasFis(2, 0) = 0.01
        Assert.Equal(50, r.NuABeta(0.02, 0, ClaseDePerdida.Total), 9)     ' rate ~ 1 / loss between 10 and 100
        ' A rate above the largest, 0.1, holds at the first loss that has a rate, 10, and is not
        ' extrapolated.
        Assert.Equal(10, r.NuABeta(0.5, 0, ClaseDePerdida.Total))
        Assert.Equal(100, r.NuABeta(0.001, 0, ClaseDePerdida.Total))       ' only the leading positive rates count
        ' Column 1 holds no rates, so the expected loss is 0; column 2 lies past the array and the
        ' test expects the index error to pass through.
        Assert.Equal(0, r.NuABeta(0.02, 1, ClaseDePerdida.Total))
        Assert.Throws(Of IndexOutOfRangeException)(Function() r.NuABeta(0.02, 2, ClaseDePerdida.Total))
    End Sub

    <Fact>
    Public Sub WritesTheResultsReport()
        Dim r As New ResultadosCapra(2, 1)
        For k = 1 To 2
            r.PerdidasPorAmenaza(k) = New ResultadosAmenaza(1)
            ' Hazard k gets premium k, so the total premium expected is 1 + 2 = 3.
            r.PerdidasPorAmenaza(k).Prima.Fill(k, 0, 0)
        Next
        With r.PerdidasPorAmenaza(1)
            .SetFrecuencia(1, 0.01) : .NombreEscenario(1) = "Escenario A"
            .Perdida(1).AgregaIndividualMultiple(New PerdidaIndividualMultiple(New PerdidaIndividual(300, 100, 1000, 0, 0), New PerdidaIndividual, New PerdidaIndividual))
        End With
        r.PerdidaAbscisasFis(1) = 500 : r.PerdidaTasasFis(1, 0) = 0.004 : r.PerdidaTasasFis(1, 1) = 0.003
        Assert.Equal(3, r.PrimaTotal.Total)
        Dim b As String = IO.Path.Combine(IO.Path.GetTempPath(), "capra_" & Guid.NewGuid.ToString("N"))
        r.EscribeResultados(b, ClaseDePerdida.Total)
        Dim t As String = IO.File.ReadAllText(b & "_Total.res")
        IO.File.Delete(b & "_Total.res")
        Assert.Contains("No. de temporalidades:             2", t)
        ' In this pattern " +" matches the padding after the scenario name, while "E\+" are
        ' escaped literal signs.
        Assert.Matches("01    00001  Escenario A +1.00000E-02 3.00000E\+02 1.00000E\+04", t)
        Assert.Contains("5.00E+02      4.00E-03   3.00E-03", t)
        ' The heading is expected three times, one more than the two hazards.
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(t, "Prima total").Count - 1)
    End Sub

    <Fact>
    Public Sub TemporalityFlags()
        Dim t As Temporalidad = Temporalidad.DefaultTemporalidad(3, 2)
        Assert.Equal(3, t.Count)
        ' Flags are addressed from 1 to Count; the expected exceptions at 4 show SetValue and the
        ' indexer never grow the set.
        Assert.True(t(2)) : Assert.False(t(3))
        t.SetValue(3, True)
        Assert.True(t(3))
        Assert.Throws(Of IndexOutOfRangeException)(Sub() t.SetValue(4, True))
        Assert.Throws(Of IndexOutOfRangeException)(Function() t(4))
    End Sub

    <Fact>
    Public Sub ChecksExposureFiles()
        Dim p As New ClaseProyectoCapra
        Assert.Empty(p.ValidaArchivoExposicion(IO.Path.Combine(Datos, "expo_ok.shp")))
        Dim e As ArrayList = p.ValidaArchivoExposicion(IO.Path.Combine(Datos, "expo_mal.shp"))
        Assert.Equal(3, e.Count)                        ' empty key, negative value, value not a number
        ' A missing shapefile is expected to give error messages rather than throw.
        Assert.NotEmpty(p.ValidaArchivoExposicion(IO.Path.Combine(Datos, "no_existe.shp")))
        p.Clear() : p.Close()
    End Sub
End Class
