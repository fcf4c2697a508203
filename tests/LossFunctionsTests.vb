Imports Xunit
Imports R.ClasesGenerales
Imports WELTEZO.LossFunctions
Imports WELTEZO.RandomFunctions

''' <summary>
''' Checks the loss classes against closed forms. A uniform loss ratio gives exact means, deviations
''' and exceedance rates for deductibles, layers and return periods.
''' </summary>
Public Class LossFunctionsTests
    ' A loss ratio uniform on [0, 1] (Beta(1, 1)) on an exposure of 1000: mean 500, deviation 1000 / Sqrt(12).
    Private Shared Function Uniforme(Optional P0 As Double = 0) As PerdidaIndividual
        ' The arguments are mean, deviation and exposed value, then P0, which defaults to 0.
        Return New PerdidaIndividual(500, 1000 / Math.Sqrt(12), 1000, P0, 0)
    End Function

    Private Shared Function Colectiva(p As PerdidaIndividualMultiple) As PerdidaColectivaMultiple
        Dim c As New PerdidaColectivaMultiple
        c.AgregaIndividualMultiple(p)
        Return c
    End Function

    Private Shared Function Capas(L() As Double, Ret() As Double) As CabezaPoliza
        ' Numcapas is the upper bound of L, so bounds {0, 200, 1000} make two layers. Ret gives
        ' each layer's kept percent, and Coa is sized to match and left at zero.
        Dim c As New CabezaPoliza With {.Numcapas = UBound(L)}
        c.Capas.L = L : c.Capas.Ret = Ret : ReDim c.Capas.Coa(UBound(L))
        Return c
    End Function

    <Fact>
    Public Sub PMLPerReturnPeriodSolvesTheExceedanceRate()
        ' These arrays are used from index 1, and element 0 stays Nothing.
        Dim a(1) As ResultadosAmenaza
        a(1) = New ResultadosAmenaza(1)
        a(1).SetFrecuencia(1, 0.1)
        a(1).Perdida(1).AgregaIndividualMultiple(New PerdidaIndividualMultiple(Uniforme(), Uniforme(), New PerdidaIndividual))
        ' Rate of exceeding x is 0.1 * (1 - x / 1000).
        Assert.Equal(0.07, BetaAnu(300, ClaseDePerdida.Total, a, 0.2)(0), 9)
        ' Periods 20 and 100 ask for rates 0.05 and 0.01. Solving 0.1(1 − x/1000) = 0.05 gives x =
        ' 500, and 0.01 gives x = 900. Period 5 asks for 0.2, above the 0.1 that any loss reaches.
        Dim pml() As PrimaMultiple = GetPML(a, New Single() {0, 20, 100, 5, 1.0E+21F}, 0.2)
        Assert.Equal(500, pml(1).Total, 3)
        ' The retained loss was given the same uniform loss as the total.
        Assert.Equal(900, pml(2).Retenida, 3)
        Assert.Equal(0, pml(2).Humana)                 ' no human exposure
        Assert.Equal(0.00000001, pml(3).Total, 12)      ' rate above the highest one
        Assert.InRange(pml(4).Total, 999.9, 1000)       ' beyond the loss range: the limit, not 1 money unit
    End Sub

    <Fact>
    Public Sub NetLossAfterDeductibleLimitCoinsuranceAndRetention()
        ' Deductible 20 % of 1000, limit 800, coinsurance 20 %, retention 50 %: 0.4 kept of the band 0.2 to 0.8.
        Dim n As PerdidaIndividual = Uniforme().BrutaANeta(CondicionesDeSeguro.Llena(1000, 800, 20, 50, 20))
        ' In units of 1000, the band min(max(x − 0.2, 0), 0.6) has mean 0.6 × 0.3 + 0.2 × 0.6 =
        ' 0.3, so 0.4 × 300 = 120. Its second moment is 0.072 + 0.072 = 0.144, and 0.144 − 0.09
        ' gives a variance of 0.054. The exposure is 0.4 × 600.
        Assert.Equal(120, n.Esperanza, 6)
        Assert.Equal(400 * Math.Sqrt(0.054), n.DesviacionEstandar, 6)
        Assert.Equal(240, n.ValorExpuesto, 6)
        ' With no deductible and a limit equal to the value, 0.4 of the whole mean of 500 is kept.
        Assert.Equal(200, Uniforme().BrutaANeta(CondicionesDeSeguro.Llena(1000, 1000, 0, 50, 20)).Esperanza, 9)
        Assert.Equal(0, New PerdidaIndividual().BrutaANeta(CondicionesDeSeguro.Llena(1000, 800, 20, 50, 20)).ValorExpuesto)
    End Sub

    <Fact>
    Public Sub ExceedanceProbabilityOfTheFittedBeta()
        Assert.Equal(0.7, Uniforme().ProbExcedencia(300), 9)
        Assert.Equal(0, Uniforme().ProbExcedencia(1000))
        ' A zero deviation puts all the weight at 500, which lies above 400.
        Assert.Equal(1, New PerdidaIndividual(500, 0, 1000, 0, 0).ProbExcedencia(400))
    End Sub

    <Fact>
    Public Sub LayeredPolicyKeepsEachLayersShare()
        ' Layers 0-200 (all kept) and 200-1000 (half kept).
        Dim r As PerdidaColectivaMultiple = Colectiva(Uniforme().EfectoDedCapas(Capas({0, 200, 1000}, {0, 100, 50})))
        ' Layer one keeps min(x, 200), mean 0.2 × 100 + 0.8 × 200 = 180. Layer two keeps half of
        ' max(x − 200, 0), whose mean is 800² / 2000 = 320, so 160. 180 + 160 = 340.
        Assert.Equal(500, r.Total.Esperanza, 6)
        Assert.Equal(1000 / Math.Sqrt(12), r.Total(1), 4)
        Assert.Equal(340, r.Retenida.Esperanza, 6)
    End Sub

    <Fact>
    Public Sub CombiningHazards()
        Dim m1 As New PerdidaIndividualMultiple(New PerdidaIndividual(100, 10, 1000, 0, 0), New PerdidaIndividual, New PerdidaIndividual)
        Dim m2 As New PerdidaIndividualMultiple(New PerdidaIndividual(200, 40, 1000, 0, 0), New PerdidaIndividual, New PerdidaIndividual)
        ' Element 0 is Nothing, as the hazard list is used from index 1.
        Dim c As PerdidaColectivaMultiple = Colectiva(PerdidaIndividualMultiple.CombinaVariasAmenazas({Nothing, m1, m2}))
        Assert.Equal(280, c.Total.Esperanza, 9)         ' 1 - 0.9 * 0.8 of 1000
        Assert.Equal(0.15 * 280, c.Total(1), 9)         ' mean coefficient of variation
        Dim s As PerdidaIndividual = PerdidaIndividual.AgregaBrutaDosPeligros(New PerdidaIndividual(60, 5, 100, 0, 0), New PerdidaIndividual(50, 5, 80, 0, 0), 100)
        ' 60 + 50 = 110 exceeds the cap of 100, so the sum is held at 100 with no spread.
        Assert.Equal(100, s.Esperanza) : Assert.Equal(0, s.DesviacionEstandar) : Assert.Equal(100, s.ValorExpuesto)
        Assert.Equal(60, PerdidaIndividual.MaximaBrutaDosPeligros(New PerdidaIndividual(60, 5, 100, 0, 0), New PerdidaIndividual(50, 5, 80, 0, 0)).Esperanza)
    End Sub

    <Fact>
    Public Sub AggregateLossSpreadDependsOnCorrelation()
        Dim c As New PerdidaColectiva
        c.AgregaIndividual(New PerdidaIndividual(10, 3, 100, 0.5, 0))
        c.AgregaIndividual(New PerdidaIndividual(20, 4, 100, 0.5, 0))
        ' P0 combines as a product, 0.5 × 0.5 = 0.25.
        Assert.Equal(30, c.Esperanza) : Assert.Equal(200, c.Expuesto) : Assert.Equal(0.25, c.P0)
        ' The indexer's argument is the correlation: independent gives √(3² + 4²) = 5, and fully
        ' correlated gives 3 + 4 = 7.
        Assert.Equal(5, c(0), 9) : Assert.Equal(7, c(1), 9)
        Dim i As PerdidaIndividual = c.ConvierteEnIndividual(1)
        Assert.Equal(7, i.DesviacionEstandar, 9)
    End Sub

    <Fact>
    Public Sub CollectivePolicyOnTheExcessOfTheAggregate()
        Dim g As PerdidaColectivaMultiple = Colectiva(New PerdidaIndividualMultiple(New PerdidaIndividual(100, 150, 1000, 0.5, 0), New PerdidaIndividual, New PerdidaIndividual))
        ' A single layer over the whole exposure leaves the loss as it was.
        Dim n As PerdidaColectivaMultiple = g.AplicaLimitePoliza(2, Capas({0, 1000}, {0, 100}), 0.2)
        Assert.Equal(100, n.Total.Esperanza, 6)
        Assert.Equal(150, n.Total(0.2), 6)
        Assert.Equal(0.5, n.Total.P0, 9)
        Assert.Same(g, g.AplicaLimitePoliza(1, Nothing, 0.2))
        Assert.Throws(Of IndexOutOfRangeException)(Function() g.AplicaLimitePoliza(4, Nothing, 0.2))
    End Sub

    <Fact>
    Public Sub PerCoverageLossesUnderEachPolicyKind()
        Dim ed As New DatosEdificio With {.Tipo_Primer_Riesgo = 1, .LimiteConsec = 10000000.0, .LimiteConvenio = 10000000.0}
        ed.Valor = {0, 600000, 200000, 100000, 100000}
        ed.Equivalente = CondicionesDeSeguro.Llena(1000000, 1000000, 0, 100, 0)
        Dim r As New PerdidaPorRubro(ed.GetPesos)
        ' The multipliers 1, 1, 1 and 2 on the values 600000, 200000, 100000 and 100000 give 0.1 ×
        ' 1100000 = 110000. Entry 0 carries no value.
        r.CalculaBrutaPorRubro(New VariableAleatoria With {.Central = 0.1, .Dispersion = 0.05}, {0, 1, 1, 1, 2}, 1000000, 1)
        Assert.Equal(110000, r.Total.Esperanza, 6)      ' 0.1 of each rubro, twice for the fourth
        ' No deductible, no coinsurance and limits above the values: the net loss is the gross one.
        Assert.Equal(110000, Colectiva(r.AplicaSeguroIndividualSistemaR(1, ed)).Total.Esperanza, 6)
        Assert.Equal(110000, Colectiva(r.AplicaSeguroSemiAgrupadoPorRubro(1000000, 0, 0)).Total.Esperanza, 6)
        Dim seg(4) As CondicionesDeSeguro
        For i = 1 To 4
            seg(i) = CondicionesDeSeguro.Llena(ed.Valor(i), ed.Valor(i), 0, 100, 0)
        Next
        Dim c As PerdidaColectivaMultiple = Colectiva(r.AplicaSeguroIndividualPorRubro(seg, 30))
        Assert.Equal(110000, c.Total.Esperanza, 6)
        ' 33000 is 30 % of 110000.
        Assert.Equal(33000, c.Retenida.Esperanza, 6)
    End Sub

    <Fact>
    Public Sub RightJustifiesText()
        ' Text is padded on the left to the width, and longer text stays whole.
        Assert.Equal("   42", MiFormato("42", 5))
        Assert.Equal("123456", MiFormato("123456", 5))
        Assert.Equal("    ", MiFormato("", 4))
    End Sub

    <Fact>
    Public Sub PremiumSumsAndFactors()
        Dim a, b As PrimaMultiple
        a.Fill(10, 20, 30) : b.Fill(1, 2, 3)
        ' a + b is (11, 22, 33), and doubling gives (22, 44, 66).
        Dim s As PrimaMultiple = (a + b).Escala(2)
        Assert.Equal(22, s.Total) : Assert.Equal(44, s.Retenida) : Assert.Equal(66, s(ClaseDePerdida.Humana))
        Dim bruta As PerdidaColectivaMultiple = Colectiva(New PerdidaIndividualMultiple(New PerdidaIndividual(120, 0, 1000, 0, 0), New PerdidaIndividual, New PerdidaIndividual))
        Dim neta As PerdidaColectivaMultiple = Colectiva(New PerdidaIndividualMultiple(New PerdidaIndividual(30, 0, 1000, 0, 0), New PerdidaIndividual, New PerdidaIndividual))
        ' Net over gross is 30 / 120 = 0.25, so the total 22 becomes 5.5 while the retained 44 is
        ' unchanged.
        s.MultiplicaPorFactores(PerdidaColectivaMultiple.CocientesDeEsperanzas(bruta, neta))
        Assert.Equal(5.5, s.Total) : Assert.Equal(44, s.Retenida)
    End Sub
End Class
