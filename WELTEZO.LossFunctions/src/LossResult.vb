Option Strict On
Option Explicit On
Imports WELTEZO.RandomFunctions
Imports R.ClasesGenerales
''' <summary>
''' El resultado colectivo extendido a tres perdidas para cada poliza: total, Retenida, humana
''' </summary>
<System.CLSCompliant(true)>
Public Class PerdidaColectivaMultiple
    ''' <summary>
    ''' Each policy carries three collective losses, one per ClaseDePerdida. All three fields must
    ''' be set before any method below is called.
    ''' </summary>
    Friend mvarTotal, mvarRetenida, mvarHumana As PerdidaColectiva
    ''' <summary>
    ''' Copies field by field from newP into the three objects this instance already holds. Class
    ''' order is kept, so Total receives Total.
    ''' </summary>
    Public Sub IgualaCon(ByVal newP As PerdidaColectivaMultiple)
        mvarTotal.IgualaCon(newP.mvarTotal)
        mvarRetenida.IgualaCon(newP.mvarRetenida)
        mvarHumana.IgualaCon(newP.mvarHumana)
    End Sub
    ''' <summary>
    ''' Devuelve cada una de las perdidas colectivas del resultado
    ''' </summary>
    ''' <param name="clase">La clase de perdida deseada</param>
    ''' <returns>La perdida colectiva</returns>
    Default Public ReadOnly Property PorClase(ByVal clase As PMLFunctions.ClaseDePerdida) As PerdidaColectiva
        Get
            ' The keys match the ClaseDePerdida values 1 to 3. Any other value returns Nothing
            ' instead of throwing, so callers must check for it.
            Select Case clase
                Case PMLFunctions.ClaseDePerdida.Total
                    Return mvarTotal
                Case PMLFunctions.ClaseDePerdida.Retenida
                    Return mvarRetenida
                Case PMLFunctions.ClaseDePerdida.Humana
                    Return mvarHumana
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property
    Public ReadOnly Property Total() As PerdidaColectiva
        Get
            Return mvarTotal
        End Get
    End Property
    Public ReadOnly Property Retenida() As PerdidaColectiva
        Get
            Return mvarRetenida
        End Get
    End Property
    Public ReadOnly Property Humana() As PerdidaColectiva
        Get
            Return mvarHumana
        End Get
    End Property
    ''' <summary>
    ''' Adds p1 class by class. Total is accumulated only into Total, Retenida only into Retenida
    ''' and Humana only into Humana.
    ''' </summary>
    Public Sub AgregaColectivaMultiple(p1 As PerdidaColectivaMultiple)
        mvarTotal.AgregaPerdidaPorPoliza(p1.mvarTotal)
        mvarRetenida.AgregaPerdidaPorPoliza(p1.mvarRetenida)
        mvarHumana.AgregaPerdidaPorPoliza(p1.mvarHumana)
    End Sub
    ''' <summary>
    ''' Agrega las perdidas Tres perdidas individuales a cada una de las perdidas colectivas
    ''' </summary>
    ''' <param name="p1">La perdida individual multiple</param>
    Public Sub AgregaIndividualMultiple(p1 As PerdidaIndividualMultiple)
        mvarTotal.AgregaIndividual(p1.Total)
        mvarRetenida.AgregaIndividual(p1.Retenida)
        mvarHumana.AgregaIndividual(p1.Humana)
    End Sub
    ''' <summary>
    ''' Three separate instances are created so that the three classes do not share state through
    ''' one object.
    ''' </summary>
    Public Sub New()
        mvarTotal = New PerdidaColectiva
        mvarRetenida = New PerdidaColectiva
        mvarHumana = New PerdidaColectiva
    End Sub
    Public Sub Clear()
        mvarTotal.Clear()
        mvarRetenida.Clear()
        mvarHumana.Clear()
    End Sub
    Public Shared Function Nula() As PerdidaColectivaMultiple
        Dim i As New PerdidaColectivaMultiple
        i.mvarTotal = PerdidaColectiva.Nula
        i.mvarRetenida = PerdidaColectiva.Nula
        i.mvarHumana = PerdidaColectiva.Nula
        Return i
    End Function
    ''' <summary>
    ''' Devuelve una nueva perdida colectiva multiple luego de aplicar las clausulas al bruto
    ''' </summary>
    ''' <remarks>La implementación debe ser virtual porque hay muchas posibilidades</remarks>
    Public Function AplicaLimitePoliza(TipoPoliza As Integer, Cabpol As CabezaPoliza, rho As Double) As PerdidaColectivaMultiple
        ' TipoPoliza 1 returns this same instance, not a copy. Later changes to the result
        ' therefore change this object too.
        Select Case TipoPoliza
            Case 1
                Return Me
            Case 2
                'Colectiva sobre exceso primer riesgo
                If mvarTotal.mvarPP0 < 0.9999 Then
                    'Hay perdidas en exceso
                    Dim pe As New PerdidaIndividual
                    Dim Exc As PerdidaIndividualMultiple
                    pe = mvarTotal.ConvierteEnIndividual(rho)
                    'Calcula los estadísticos de la perdida en exceso libre de deducible
                    pe.Sigma = Math.Sqrt((pe.Sigma ^ 2 + pe.Ep ^ 2) / (1 - pe.P0) - (pe.Ep / (1 - pe.P0)) ^ 2)
                    pe.Ep = pe.Ep / (1 - pe.P0)
                    'Aplica el efecto de las capas de las cláusulas adicionales
                    Exc = pe.EfectoDedCapas(Cabpol)
                    'La perdida neta en exceso es
                    Return mvarTotal.PerdidaCorregidaPorFactores(Exc, rho)
                Else
                    'No hay perdidas en exceso
                    Return PerdidaColectivaMultiple.Nula
                End If
            ' Unlike case 2, the excess here is passed to the layers without rescaling by the
            ' probability of loss.
            Case 3
                'Colectiva sobre exceso semiagrupado
                Dim Excedente As PerdidaIndividual
                Dim Pind As PerdidaIndividualMultiple
                Excedente = mvarTotal.ConvierteEnIndividual(rho)
                Pind = Excedente.EfectoDedCapas(Cabpol)
                Return mvarTotal.PerdidaCorregidaPorFactores(Pind, rho)
            Case Else
                ' Only types 1, 2 and 3 are accepted. Any other type ends the calculation with an
                ' exception.
                Throw New System.IndexOutOfRangeException("Desde Aplica Límite Póliza")
        End Select
    End Function
    ''' <summary>
    ''' Devuelve un array con cuatro factores, el 1 = 1 (total), el 2 = cociente de esperanzas para la perdida retenida
    ''' y 3 para la perdida humana
    ''' </summary>
    ''' <param name="pBruta">La perdida bruta multiple</param>
    ''' <param name="pNeta">La perdida neta multiple</param>
    ''' <returns>Un array de cocientes de esperanzas</returns>
    Public Shared Function CocientesDeEsperanzas(pBruta As PerdidaColectivaMultiple, pNeta As PerdidaColectivaMultiple) As Double()
        ' R(3) has slots 0 to 3. Slot 0 stays at 0, and slots 1 to 3 follow ClaseDePerdida, which
        ' is what MultiplicaPorFactores reads.
        Dim R(3) As Double
        ' When the gross expected sum is zero, the factor is 1 so that no division by zero occurs.
        ' For example, net 30 over gross 120 gives 0.25.
        If pBruta.mvarTotal.mvarSumaEP = 0 Then
            R(1) = 1
        Else
            R(1) = pNeta.mvarTotal.mvarSumaEP / pBruta.mvarTotal.mvarSumaEP
        End If
        If pBruta.mvarRetenida.mvarSumaEP = 0 Then
            R(2) = 1
        Else
            R(2) = pNeta.mvarRetenida.mvarSumaEP / pBruta.mvarRetenida.mvarSumaEP
        End If
        If pBruta.mvarHumana.mvarSumaEP = 0 Then
            R(3) = 1
        Else
            R(3) = pNeta.mvarHumana.mvarSumaEP / pBruta.mvarHumana.mvarSumaEP
        End If
        Return R
    End Function
End Class
''' <summary>
''' Ver la definición de la Clase PerdidaIndividual con Atributos. Esta clase se utiliza para el cálculo de los daños materiales
''' por Rubro
''' </summary>
<System.CLSCompliant(True)>
Public Class PerdidaPorRubro
    ''' <summary>
    ''' Arrays are indexed 1 to NumRubros, and slot 0 is never used.
    ''' </summary>
    Private Rubro() As PerdidaIndividual
    Private Peso() As Double
    Private Const NumRubros As Integer = 4
    Public Sub IgualaCon(newPr As PerdidaPorRubro)
        For I = 1 To NumRubros
            Rubro(I).IgualaCon(newPr.Rubro(I))
            Peso(I) = newPr.Peso(I)
        Next
    End Sub
    ''' <summary>
    ''' newPesos must reach index 4, and its element 0 is ignored. The weights are copied one value
    ''' at a time, so later edits to newPesos do not affect this object.
    ''' </summary>
    Public Sub New(newPesos() As Double)
        ReDim Peso(NumRubros)
        ReDim Rubro(NumRubros)
        ReDim Rubro(NumRubros)
        For I = 1 To NumRubros
            Rubro(I) = New PerdidaIndividual
            Peso(I) = newPesos(I)
        Next
    End Sub
    Public Sub Clear()
        For I = 1 To NumRubros
            Rubro(I).Clear()
            Peso(I) = 0
        Next
    End Sub
    ''' <summary>
    ''' A total expected loss of 1e-8 or less is treated as no loss.
    ''' </summary>
    Public Function AplicaSeguroIndividualPorRubro(Seguro() As CondicionesDeSeguro, Retencion As Double) As PerdidaIndividualMultiple
        If Total.Ep <= 0.00000001 Then
            Return PerdidaIndividualMultiple.Nula
        End If
        ' The upper bound of Seguro drives the loop, so it must not exceed NumRubros or Rubro(I)
        ' goes out of range.
        Dim Up As Integer = UBound(Seguro)
        Dim SumaPer As New PerdidaIndividual
        Dim R As New PerdidaIndividualMultiple
        For I = 1 To Up
            ' Items with Asegurable of zero or less are skipped and add nothing to Total.
            If Seguro(I).Asegurable > 0 Then
                ' SetRetencion is called on the caller's array element, so the caller's Seguro is
                ' modified.
                Seguro(I).SetRetencion(1)
                SumaPer = Rubro(I).BrutaANeta(Seguro(I))
                R.Total = R.Total + SumaPer
            End If
        Next
        ' Retencion arrives as a percentage. For example, 30 becomes 0.3.
        Dim Br As Double = Retencion / 100
        ' Retenida is derived only after all items are summed into Total. Humana keeps the default
        ' value of the new result.
        R.Retenida = R.Total.SacaRetenida(Br)
        Return R
    End Function
    ''' <summary>
    ''' Devuelve una pérdida Individual Multiple que está formada por la agregación de las cuatro perdidas del rubro 
    ''' de todos los bienes asegurables en el contrato
    ''' </summary>
    Public Function AplicaSeguroSemiAgrupadoPorRubro(ByVal Asegurable As Double, Deducible As Double, Coaseguro As Double) As PerdidaIndividualMultiple
        Dim R As New PerdidaIndividualMultiple
        Dim Condiciones As CondicionesDeSeguro
        ' The aggregated Total is treated as a single item whose limit equals its sum insured.
        Condiciones = CondicionesDeSeguro.Llena(Asegurable, Asegurable, Deducible, 100, Coaseguro)
        R.Total = Total.BrutaANeta(Condiciones)
        ' In the semi-grouped case the retained loss equals the total, and the human loss is zero.
        R.Retenida.IgualaCon(R.Total)
        R.Humana.IgualaCon(PerdidaIndividual.PerdidaNula)
        Return R
    End Function
    Public Function AplicaSeguroIndividualSistemaR(TipoPoliza As Integer, Edificio As DatosEdificio) As PerdidaIndividualMultiple
        Dim UpSeguroRes As Integer
        Dim DedBruto, CoasBruto, LimBruto, Peso As Double()
        ReDim Peso(NumRubros)
        ReDim DedBruto(NumRubros)
        ReDim CoasBruto(NumRubros)
        ReDim LimBruto(NumRubros)
        Dim aDeducir, Retencion As Double
        ' This uses the same near-zero threshold as AplicaSeguroIndividualPorRubro.
        aDeducir = 0.00000001
        If Total.Ep <= aDeducir Then
            Return PerdidaIndividualMultiple.Nula
        End If
        Dim Cond As CondicionesDeSeguro
        Dim NetoDelRubro As PerdidaIndividual
        Dim R As PerdidaIndividualMultiple
        Dim SeguroRes As PerdidaPorRubro
        R = New PerdidaIndividualMultiple
        Select Case TipoPoliza
            Case 1
                'Sistema R, condiciones de SeguroRes
                Peso = Edificio.GetPesos
                ' Slots 1 to 4 of DedBruto, CoasBruto and LimBruto must line up with Rubro(1) to
                ' Rubro(4).
                DedBruto(1) = Edificio.Equivalente.Deducible
                DedBruto(2) = Edificio.DeducibleCont
                DedBruto(3) = Edificio.DeducibleConsec
                DedBruto(4) = Edificio.DeducibleConvenio
                CoasBruto(1) = Edificio.Equivalente.Coaseguro
                CoasBruto(2) = Edificio.CoaseguroCont
                CoasBruto(3) = Edificio.CoaseguroConsec
                CoasBruto(4) = Edificio.CoaseguroConvenio
                'Realiza el cálculo de cada perdida 
                If Edificio.Tipo_Primer_Riesgo = 0 Then
                    'Primer riesgo absoluto
                    LimBruto(1) = Edificio.Equivalente.Asegurable * Peso(1)
                    ' Under absolute first risk, each limit is the insured value times the rubro
                    ' weight. For example, 1,000,000 × 0.6 gives 600,000.
                    LimBruto(2) = Edificio.Equivalente.Asegurable * Peso(2)
                    LimBruto(3) = Edificio.Equivalente.Asegurable * Peso(3)
                    LimBruto(4) = Edificio.Equivalente.Asegurable * Peso(4)
                Else
                    'Empleadas (o rubro), Consecuenciales, Lucro Cesante
                    LimBruto(1) = Edificio.Equivalente.Limite
                    ' In this branch rubro 2 gets no limit of its own.
                    LimBruto(2) = 0
                    LimBruto(3) = Edificio.LimiteConsec
                    LimBruto(4) = Edificio.LimiteConvenio
                End If
                'Determina las perdidas netas por rubro de daño
                Select Case Edificio.Tipo_Primer_Riesgo
                    ' 0 keeps four rubros, 1 merges rubros 1 and 2 into three slots, and 2 merges
                    ' rubros 1 to 3 into two slots. Any other value leaves UpSeguroRes at 0, so
                    ' the loop below adds nothing.
                    Case 0
                        SeguroRes = New PerdidaPorRubro(Peso)
                        UpSeguroRes = 4
                        SeguroRes.IgualaCon(Me)
                    Case 1
                        UpSeguroRes = 3
                        ' Weights, deductibles, coinsurance and limits must be shifted the same
                        ' way so that each slot stays aligned with its rubro.
                        Peso(1) = Peso(1) + Peso(2)
                        Peso(2) = Peso(3)
                        Peso(3) = Peso(4) : Peso(4) = 0
                        SeguroRes = New PerdidaPorRubro(Peso)
                        SeguroRes.Rubro(1).IgualaCon(Rubro(1) + Rubro(2))
                        SeguroRes.Rubro(2).IgualaCon(Rubro(3))
                        SeguroRes.Rubro(3).IgualaCon(Rubro(4))
                        ' This shift mirrors the weight shift above. Without it, slot 2 would take
                        ' rubro 2's deductible instead of rubro 3's.
                        DedBruto(2) = DedBruto(3)
                        DedBruto(3) = DedBruto(4)
                        CoasBruto(2) = CoasBruto(3)
                        CoasBruto(3) = CoasBruto(4)
                        LimBruto(2) = LimBruto(3)
                        LimBruto(3) = LimBruto(4)
                    Case 2
                        UpSeguroRes = 2
                        Peso(1) = Peso(1) + Peso(2) + Peso(3)
                        Peso(2) = Peso(4)
                        Peso(3) = 0 : Peso(4) = 0
                        SeguroRes = New PerdidaPorRubro(Peso)
                        ' Slot 2 takes the values from slot 4, matching the weight move.
                        DedBruto(2) = DedBruto(4)
                        CoasBruto(2) = CoasBruto(4)
                        LimBruto(2) = LimBruto(4)
                        SeguroRes.Rubro(1).IgualaCon(Rubro(1) + Rubro(2) + Rubro(3))
                        SeguroRes.Rubro(2).IgualaCon(Rubro(4))
                End Select
                For I = 1 To UpSeguroRes
                    ' Rubros with zero weight are skipped, so no condition is built with a zero
                    ' sum insured.
                    If Peso(I) <> 0 Then
                        ' The sum insured of each rubro is the total insured value times its
                        ' weight.
                        Cond = CondicionesDeSeguro.Llena(Edificio.Equivalente.Asegurable * Peso(I),
                                                         LimBruto(I), DedBruto(I), 100, CoasBruto(I))
                        NetoDelRubro = SeguroRes.Rubro(I).BrutaANeta(Cond)
                        R.Total = R.Total + NetoDelRubro
                    End If
                Next
                ' Percentage to fraction, as in AplicaSeguroIndividualPorRubro.
                Retencion = Edificio.Equivalente.Retencion / 100
                R.Retenida = R.Total.SacaRetenida(Retencion)
            Case 2
                'Semiagregado
                R = AplicaSeguroSemiAgrupadoPorRubro(Edificio.Equivalente.Asegurable, Edificio.Equivalente.Deducible, Edificio.Equivalente.Coaseguro)
            ' In the aggregated case the gross total passes unchanged, retained equals total, and
            ' human keeps its default.
            Case 3
                'Agregado
                R.Total.IgualaCon(Me.Total)
                R.Retenida.IgualaCon(R.Total)
        End Select
        Return R
    End Function
    ''' <summary>
    ''' Suma las esperanzas de las cuatro perdidas individuales en el rubro
    ''' </summary>
    ''' <value>La perdida individual suma</value>
    ''' <returns>La perdida individual suma</returns>
    Public ReadOnly Property Total() As PerdidaIndividual
        Get
            ' This is recomputed on every access. Ep, Sigma and Exp are added directly across the
            ' rubros, with Sigma not combined in quadrature.
            Dim SumEP As Double = 0
            Dim SumSigma As Double = 0
            Dim SumExp As Double = 0
            For I = 1 To NumRubros
                SumEP += Rubro(I).Ep
                SumSigma += Rubro(I).Sigma
                SumExp += Rubro(I).Exp
            Next
            Return New PerdidaIndividual(SumEP, SumSigma, SumExp, 0, 0)
        End Get
    End Property
    ''' <summary>
    ''' Calcula el Bruto para uno a más rubros, de acuerdo a los valores expuestos dados y una serie de parametros (Beta, Peso, Valor, Etc.)
    ''' FactorValorAsegurado: Es un Array de cuatro factores  que pondera el valor asegurado para obtener el?del bruto, provienen de la póliza.
    ''' Se multiplica por el valor final de la beta para obtener el porcentaje de la pérdida sobre el riesgo asegurado.
    ''' </summary>
    Public Sub CalculaBrutaPorRubro(Beta As VariableAleatoria, Factores() As Double, ValorTotal As Double, MaximoPorcentaje As Double)
        ' Exposure is weight times ValorTotal. The loss ratio Central × factor is capped at 1 so
        ' Ep never exceeds exposure. For example, weight 0.5 and ValorTotal 2,000,000 give
        ' 1,000,000; Central 0.08 × 1.5 = 0.12 gives Ep 120,000. Sigma is not capped.
        Dim PES As Double
        Dim PoV As Double
        For I = 1 To NumRubros
            PES = Peso(I) * ValorTotal
            PoV = Math.Min(Beta.Central * Factores(I), 1)
            Rubro(I).Ep = PoV * PES
            Rubro(I).Sigma = Beta.Dispersion * PES * Factores(I)
            Rubro(I).Exp = PES * MaximoPorcentaje
            Rubro(I).P0 = 0
            Rubro(I).P1 = 0
        Next
    End Sub
    ''' <summary>
    ''' This uses the same formula with a separate beta per rubro. Factores must reach index 4.
    ''' </summary>
    Public Sub CalculaBrutaPorRubro(BetaInmueble As VariableAleatoria, BetaContenidos As VariableAleatoria, BetaConsec As VariableAleatoria, BetaConvenio As VariableAleatoria,
                                    Factores() As Double, ValorTotal As Double, MaximoPorcentaje As Double)
        Dim PES As Double
        Dim PoV As Double
        Dim VB(NumRubros) As VariableAleatoria
        VB(1) = BetaInmueble
        VB(2) = BetaContenidos
        VB(3) = BetaConsec
        VB(4) = BetaConvenio
        For I = 1 To NumRubros
            PES = Peso(I) * ValorTotal
            PoV = Math.Min(VB(I).Central * Factores(I), 1)
            Rubro(I).Ep = PoV * PES
            Rubro(I).Sigma = VB(I).Dispersion * PES * Factores(I)
            Rubro(I).Exp = PES * MaximoPorcentaje
            Rubro(I).P0 = 0
            Rubro(I).P1 = 0
        Next
    End Sub
    Public Shared Function Nula() As PerdidaPorRubro
        ' Five zeros cover indices 0 to 4, as the constructor requires.
        Dim Pesos() As Double = {0, 0, 0, 0, 0}
        Dim R As New PerdidaPorRubro(Pesos)
        For I = 1 To NumRubros
            R.Rubro(I) = PerdidaIndividual.PerdidaNula
        Next
        Return R
    End Function
    ''' <summary>
    ''' Mean and sigma are zero but exposure is kept. For example, 1,000,000 × 0.25 gives 250,000.
    ''' </summary>
    Public Shared Function NulaConValorExpuesto(newValorExpuestoTotal As Double, newPeso() As Double) As PerdidaPorRubro
        'Toma el valor expuesto total y lo multiplica por el peso del rubro
        Dim R As New PerdidaPorRubro(newPeso)
        For I = 1 To NumRubros
            R.Rubro(I) = New PerdidaIndividual(0, 0, newValorExpuestoTotal * newPeso(I), 1, 0)
        Next
        Return R
    End Function
    ''' <summary>
    ''' Integra Dos Pérdidas por Rubro independientes
    ''' Debe usarse para integrar las perdidas cubiertas por las amenazas 
    ''' En la Combinación de dos amenazas se debe multiplicar el valor total por la probabilidad bivariada ;
    ''' si la amenaza 1 es la Inmueble, la amenaza 2 se multiplica por Etha = 12%
    ''' </summary>
    ''' <param name="PerPeligro1">Perdida por peligro 1 en cada rubro</param>
    ''' <param name="PerPeligro2">Perdida por peligro 2 en cada rubro</param>
    ''' <param name="ValorTotalExpuesto">Asegurable</param>
    ''' <returns>Una nueva perdida por rubro, asume que ambas perdidas son independientes
    ''' </returns>
    ''' <remarks>ValorTotalExpuesto ya debe venir multiplicado por la probabilidad bivariada, si es el caso</remarks>
    Public Shared Function AgregaPeligroSimultaneo(PerPeligro1 As PerdidaPorRubro, PerPeligro2 As PerdidaPorRubro, ValorTotalExpuesto As Double) As PerdidaPorRubro
        ' The result takes the weights of PerPeligro1, and the weights of PerPeligro2 are not
        ' read.
        Dim NewSeg As New PerdidaPorRubro(PerPeligro1.Peso)
        Dim ValorRub As Double
        For I = 1 To NumRubros
            ValorRub = ValorTotalExpuesto * PerPeligro1.Peso(I)
            ' Rubros 1 to 3 combine both hazards against the exposed value of the rubro. Rubro 4
            ' takes the larger of the two losses instead.
            Select Case I
                Case 1, 2, 3
                    NewSeg.Rubro(I) = PerdidaIndividual.AgregaBrutaDosPeligros(PerPeligro1.Rubro(I), PerPeligro2.Rubro(I), ValorRub)
                Case 4
                    NewSeg.Rubro(I) = PerdidaIndividual.MaximaBrutaDosPeligros(PerPeligro1.Rubro(I), PerPeligro2.Rubro(I))
            End Select
        Next
        Return NewSeg
    End Function
End Class
