Imports R.ClasesGenerales
Imports WELTEZO.RandomFunctions
'Provee de informaci?n relativa a la perdida individual, contemplando incertidumbre en la posible perdida.
<CLSCompliant(True)> Public Class PerdidaIndividual
    'ENSURES probabilidad de excedencia es NULO
    'INVARIANT Sigma >= 0 AND Expuesto >= 0 AND P0>=0 AND P1>=0 
    Friend Ep As Double
    Friend Sigma As Double
    Friend Exp As Double
    Friend P0 As Double
    Friend P1 As Double
    Public ReadOnly Property Esperanza() As Double
        Get
            Return Ep
        End Get
    End Property
    Public ReadOnly Property DesviacionEstandar() As Double
        Get
            Return Sigma
        End Get
    End Property
    Public ReadOnly Property ValorExpuesto() As Double
        Get
            Return Exp
        End Get
    End Property
    ''' <summary>
    ''' Sigmas are added, not variances, which is the spread of fully correlated losses. P0 and P1
    ''' keep the smaller of the two.
    ''' </summary>
    Public Shared Operator +(ByVal p1 As PerdidaIndividual, ByVal p2 As PerdidaIndividual) As PerdidaIndividual
        Dim mvarPerdidaIndividual As New WELTEZO.LossFunctions.PerdidaIndividual
        mvarPerdidaIndividual.Ep = p1.Ep + p2.Ep
        mvarPerdidaIndividual.Sigma = p1.Sigma + p2.Sigma
        mvarPerdidaIndividual.Exp = p1.Exp + p2.Exp
        mvarPerdidaIndividual.P0 = Math.Min(p1.P0, p2.P0)
        mvarPerdidaIndividual.P1 = Math.Min(p1.P1, p2.P1)
        Return mvarPerdidaIndividual
    End Operator
    Public Sub IgualaCon(ByVal newP As PerdidaIndividual)
        Ep = newP.Ep
        Sigma = newP.Sigma
        Exp = newP.Exp
        P0 = newP.P0
        P1 = newP.P1
    End Sub
    'Constructor de perdida Nula, no hay riesgo
    Public Sub New()
        Ep = 0
        Sigma = 0
        Exp = 0
        P0 = 1
        P1 = 0
    End Sub
    'Constructor para completa inicializaci?n
    Public Sub New(ByVal Esperanza As Double, ByVal Sigma As Double, ByVal Expuesto As Double, ByVal P0 As Double, ByVal P1 As Double)
        Ep = Esperanza
        Me.Sigma = Sigma
        Exp = Expuesto
        Me.P0 = P0
        Me.P1 = P1
    End Sub
    'Limpia todas las variables
    Sub Clear()
        Ep = 0
        Sigma = 0
        Exp = 0
        P0 = 1
        P1 = 0
    End Sub
    ' Genera un objeto que es perdida Nula, constante ne esperanza 0 y p(0)=1
    Public Shared Function PerdidaNula() As PerdidaIndividual
        Return New PerdidaIndividual
    End Function

    ' Esta funci?n entrega una perdida asociada a la porci?n retenida de un riesgo
    ' cuya perdida esta dada por el objeto l?gico ValoreIndiv(para el cual se hizo previamente AgregaCantidades)
    ' asociado a un factor de retenci?n dado por FactordeRetenci?n
    Function SacaRetenida(ByVal FactordeDeRetencion As Double) As PerdidaIndividual
        Return New PerdidaIndividual(Ep * FactordeDeRetencion, Sigma * FactordeDeRetencion, Exp * FactordeDeRetencion, P0, P1)
    End Function

    ''' <summary>
    ''' Convierte una p?rdida bruta "a-priori" (Cuantificada a priori de suceder un siniestro), a una p?rdida neta post-siniestro.
    ''' </summary>
    ''' <param name="Seg">Objeto que describe los par?metros para el seguro buscado.</param>
    Function BrutaANeta(ByVal Seg As R.ClasesGenerales.CondicionesDeSeguro) As PerdidaIndividual

        Dim Pi1 As Double
        Dim K_Gamma As Double
        Dim Fb_g As Double, Fb_g_1 As Double, Fb_M As Double, Fb_M_1 As Double
        Dim Fb_gp1 As Double, Fb_M_1_p1 As Double
        Dim A As Double, B As Double
        Dim M As Double, LambdaU As Double
        Dim PsiM As Double
        Dim AG_1 As Double, AM_1 As Double, AM As Double
        Dim EsperNeta As Double
        Dim Temp As Double, Temp2 As Double, Temp3 As Double, Temp4 As Double, Temp5 As Double

        ' This also guards the divisions by Exp below.
        If Exp <= 0 Or Ep <= 0 Then
            Return PerdidaNula()
        End If

        ' Limit as a share of exposure, capped at 1. Limite 800 and Exp 1000 give 0.8.
        M = Math.Min(Seg.Limite / Exp, 1)

        ' The deductible is a percentage of the insurable value, turned into a share of exposure.
        ' 2 percent of 500 with Exp 1000 gives 0.01.
        LambdaU = Seg.Deducible / 100 * Seg.Asegurable / Exp
        Pi1 = Seg.Retencion / 100
        A = Seg.Coaseguro / 100
        ' Kept share after coinsurance and retention. Coaseguro 20 and Retencion 50 give 0.8 * 0.5
        ' = 0.4.
        AG_1 = (1 - A) * Pi1
        'Trato especial para caso limite que es comun a casi todos los seguros.
        If M = 1 And LambdaU = 0 Then
            Return SacaRetenida(AG_1)
        End If

        ' From here on A is used as a Beta parameter, so the coinsurance share has to be folded
        ' into AG_1 before this call.
        Call ObtenerAyBdeBeta(Ep / Exp, Sigma / Exp, A, B)
        K_Gamma = GAMMLN(A + B) - GAMMLN(A + 1) - GAMMLN(B)
        PsiM = Math.Log(A + B) + K_Gamma - Math.Log(A + 1)

        Fb_g = BetaAcumulada(A, B, LambdaU)

        ' At LambdaU = 0 the Log terms are undefined, so the shifted values just copy Fb_g.
        If LambdaU > 0 Then
            ' Recurrence that steps the Beta(A, B) value at LambdaU to the Beta(A + 1, B) one.
            ' Rounding can push it below zero, and then that value is computed directly.
            Fb_g_1 = Fb_g - Math.Exp(K_Gamma + A * Math.Log(LambdaU) + B * Math.Log(1 - LambdaU))
            If Fb_g_1 < 0 Then
                Fb_g_1 = BetaAcumulada(A + 1, B, LambdaU)
            End If

            ' The same step once more, from A + 1 to A + 2. PsiM is K_Gamma shifted by Log((A + B)
            ' / (A + 1)) for the next parameter.
            Fb_gp1 = Fb_g_1 - Math.Exp(PsiM + (A + 1) * Math.Log(LambdaU) + B * Math.Log(1 - LambdaU))
            If Fb_gp1 < 0 Then
                Fb_gp1 = BetaAcumulada(A + 2, B, LambdaU)
            End If
        Else
            Fb_g_1 = Fb_g
            Fb_gp1 = Fb_g_1
        End If
        Fb_M = BetaAcumulada(A, B, M)
        ' The same guard at the top end, since Log(1 - M) fails at M = 1.
        If M < 1 Then
            Fb_M_1 = Fb_M - Math.Exp(K_Gamma + A * Math.Log(M) + B * Math.Log(1 - M))
            If Fb_M_1 < 0 Then
                Fb_M_1 = BetaAcumulada(A + 1, B, M)
            End If
            Fb_M_1_p1 = Fb_M_1 - Math.Exp(PsiM + (A + 1) * Math.Log(M) + B * Math.Log(1 - M))
            If Fb_M_1_p1 < 0 Then
                Fb_M_1_p1 = BetaAcumulada(A + 2, B, M)
            End If
        Else
            Fb_M_1 = Fb_M
            Fb_M_1_p1 = Fb_M_1
        End If
        Temp = (Fb_M_1 - Fb_g_1) * A / (A + B)
        Temp2 = LambdaU * (Fb_M - Fb_g)
        Temp3 = (M - LambdaU) * (1 - Fb_M)
        Temp4 = A * (A + 1) / ((A + B) * (A + B + 1)) * (Fb_M_1_p1 - Fb_gp1)
        ' Temp is the loss inside the band from LambdaU to M, Temp2 takes the deductible out of
        ' it, and Temp3 adds the full band width for losses past M. The result is the expected net
        ' loss as a share of exposure, before coinsurance and retention.
        EsperNeta = Temp - Temp2 + Temp3

        If EsperNeta < 0.0000000001 Then
            EsperNeta = 0.0000000001
            Temp5 = 0.0000000000000016000000000000002 'Es el cuadrado del resultado que debiera arrojar la formula del else
        Else
            ' Second moment of the band minus the squared mean. A negative result from rounding is
            ' clamped to zero.
            Temp5 = Temp4 - 2 * LambdaU * Temp + LambdaU * Temp2 + (M - LambdaU) * Temp3 - EsperNeta * EsperNeta
            If Temp5 < 0 Then Temp5 = 0
        End If
        ' Back to money units. EsperNeta 0.05, AG_1 0.4 and Exp 1000 give a net mean of 20.
        EsperNeta = EsperNeta * AG_1 * Exp                          'es la esperanza para la p?rdida neta
        Temp2 = Math.Sqrt(Temp5) * (AG_1 * Exp)                 'es la desviaci?n est?ndar de la p?rdida neta.
        ' Mass below the deductible becomes the net P0, and mass above the limit becomes P1, the
        ' net loss at its cap.
        AM = BetaAcumulada(A, B, LambdaU)

        AM_1 = 1 - BetaAcumulada(A, B, M)

        'Ojo que los valores de A0 y A1 podr?an ser un poco incongruentes, ie
        'un poco m?s peque?os que el real. Pero puedo tolerar una cierta
        'discrepancia de momentos para la no-ocurrencia de p?rdida, en
        'pos de algo m?s compacto. Espec?ficamente el valor P0_S
        'estar? dado por la porci?n de singularidad del pagador2 en cero (en M1Ley). La idea
        'es testear posteriormente si la media y varianza de la Ley 2 son bastante
        'parecidas a las de su representaci?n M1Ley. Confiaremos en ello para hacer
        'la selecci?n.

        Return New PerdidaIndividual(EsperNeta, Temp2, Exp * AG_1 * (M - LambdaU), AM, AM_1)

    End Function
    ''' <summary>
    ''' Entrega los par?metros de la distribuci?n H2(')
    ''' </summary>
    ''' <param name="a1">Referencia a variable con par?metro alpha de la ley Beta de H2(')</param>
    ''' <param name="b1">Referencia a variable con par?metro beta de la ley Beta de H2(')</param>
    ''' <remarks>La distribuci?n H2  se extrae del riesgo. Aqu? no hay retenci?n ni deducible, 
    ''' sin embargo el valor M por el que la distribuci?n obtenida es truncada a la izquierda y 
    ''' dividida, sigue siendo E/P.
    ''' Es la Ley 2 en el restringido(tambi?n Ley B)</remarks>
    Sub ObtenerAB5Parametros(ByRef a1 As Double, ByRef b1 As Double)
        ' Fits a Beta to the continuous part only. Mass P0 at zero and P1 at full exposure are
        ' taken out of the first two moments. A result of 0 and 0 means no fit.
        Dim avarMediaBeta As Double, avarVarZ As Double
        Dim avarSegMomentoBeta As Double, bvarVarBeta As Double
        Dim cvarP1 As Double
        Dim dvarCoefVarZ As Double, evarCoefVarBeta As Double

        'Si hay expuesto
        If Exp <= 0 Then
            a1 = 0 : b1 = 0
            Exit Sub
        End If

        avarMediaBeta = Ep / Exp   'Minimo 1 de 2 par?metros

        If avarMediaBeta <= 0 Then
            a1 = 0 : b1 = 0
            Exit Sub
        End If
        'Conviene hacer la cuenta de la variancia directamente, no desde la desviaci?n. Cuestion
        'de error de redondeo
        avarVarZ = (Sigma / Exp) ^ 2
        avarSegMomentoBeta = avarVarZ + avarMediaBeta * avarMediaBeta
        ' A mass P0 at zero forces the squared coefficient of variation to be at least P0 / (1 -
        ' P0). A smaller value cannot come from such a law, so it is raised below.
        dvarCoefVarZ = avarVarZ / avarMediaBeta / avarMediaBeta
        'Aproximaci?n preventiva
        If dvarCoefVarZ < P0 / (1 - P0) Then
            'Debe estar un poco por debajo para no caer en el if de arriba muy fr?gilmente.
            dvarCoefVarZ = 1.1 * P0 / (1 - P0)
            avarVarZ = dvarCoefVarZ * avarMediaBeta ^ 2
            avarSegMomentoBeta = avarVarZ + avarMediaBeta ^ 2
        End If

        ' A mean under P1 would leave a negative mean for the continuous part. P0 + P1 near 1
        ' leaves almost no mass to divide by.
        If avarMediaBeta < P1 Or avarSegMomentoBeta < P1 Or P0 + P1 > 0.99999 Then
            a1 = 0 : b1 = 0
            Exit Sub
        End If

        ' Conditional mean of the continuous part. Mean 0.3, P0 0.5 and P1 0.1 give (0.3 - 0.1) /
        ' 0.4 = 0.5.
        cvarP1 = (avarMediaBeta - P1) / (1 - P0 - P1)
        avarSegMomentoBeta = (avarSegMomentoBeta - P1) / (1 - P0 - P1)
        bvarVarBeta = avarSegMomentoBeta - cvarP1 * cvarP1
        evarCoefVarBeta = bvarVarBeta / cvarP1 / cvarP1

        If bvarVarBeta <= 0 Then
            'Un caso lim?trofe y poco com?n....
            a1 = 0 : b1 = 0
            Exit Sub
        End If

        Call ObtenerAyBdeBeta(cvarP1, Math.Sqrt(bvarVarBeta), a1, b1)

    End Sub

    ''' <summary>
    ''' Entrega la probabilidad de excedencia de la distribuci?n que representa la p?rdida para el riesgo que 
    ''' ha sufrido el siniestro, pero sin contemplar la existencia del deducible y el coaseguro. Solo el l?mite primario
    ''' y el valor expuesto.
    ''' </summary>
    ''' <param name="ValorEnPesos">L?mite primario</param>
    ''' <returns>Probabilidad de excedencia en el valor especificado</returns>
    Function ProbExcedencia(ByVal ValorEnPesos As Double) As Double

        Dim A1 As Double, B1 As Double, k As Double
        If Exp <= 0 Then Return 0
        If Ep <= 0 Then Return 0
        k = Sigma / Ep
        ' A coefficient of variation under 0.0001 is treated as a fixed loss equal to Ep, so the
        ' answer is a step.
        If k < 0.0001 Then
            If ValorEnPesos < Ep Then
                Return 1
            End If
            Return 0
        End If


        'Entrega los par?metros a1 y b1 de una beta para la distribuci?n h2(')
        Call ObtenerAB5Parametros(A1, B1)              'extrae par?metro de la ley Beta
        k = ValorEnPesos / Exp
        If k >= 1 Then Return 0
        ' Without a Beta fit only the point masses remain, so every value below exposure is
        ' exceeded with probability 1 - P0.
        If A1 = 0 And B1 = 0 Then Return 1 - P0
        ' The P1 mass stays above any value below exposure. With P0 0.5, P1 0.1 and a Beta value
        ' of 0.6 this gives 1 - (0.5 + 0.4 * 0.6) = 0.26.
        Return 1 - (P0 + (1 - P0 - P1) * BetaAcumulada(A1, B1, k))

    End Function
    ''' <summary>
    ''' Splits the loss into consecutive layers bounded by CabPol.Capas.L, each with its own
    ''' coinsurance and retention. It returns the retained and total parts, and Humana is left as a
    ''' null loss. Exp must be positive, as nothing here returns early.
    ''' </summary>
    Public Function EfectoDedCapas(ByVal CabPol As CabezaPoliza) As PerdidaIndividualMultiple

        'Par?metros de tipo pareto y valor expuesto resultante de ellos.
        Dim Mb As Double, aP As Double, bP As Double
        'L?mites de 2 capas consecutivas y coaseguros y retenciones respectivos
        Dim CAC() As Double, Pi() As Double, AG() As Double
        'Proporci?n de la perdida que debe ser absorvida por las 2 capas dadas por los respectivos coaseguros
        Dim Delta01 As Double
        'Limite inferior de la capa
        Dim L1 As Double

        'Variables e ?ndices de c?lculo
        Dim i As Integer, j As Integer, nc As Integer

        'Grafo
        Dim W As Double, pmZdd As Double
        Dim Vard As Double

        'Esperanzas presentes en cada capa
        Dim LMB As Double, LMB_Completa As Double

        Dim CondSeg As CondicionesDeSeguro
        Dim mvarCovPr As Double
        Dim nvarDelta_MM2 As Double
        Dim nvarDelta_MG2 As Double
        Dim nvarDelta_MM1 As Double
        Dim nvarDelta_MG1 As Double
        Dim A As Double, B As Double
        Dim nVarZimas As Double
        Dim nVarVarZ_Primas As Double
        Dim nVarVarAGUM As Double
        Dim bvarVarAGUM As Double
        Dim bvarVarSATU As Double

        ReDim CAC(CabPol.Numcapas), Pi(CabPol.Numcapas), AG(CabPol.Numcapas)

        Mb = Ep / Exp     'Media de Variable no truncada
        Vard = Sigma / Exp
        Call ObtenerAyBdeBeta(Mb, Vard, A, B)  'Inicializa riesgo

        ' x times the Beta(A, B) density equals Mb times the Beta(A + 1, B) density, so aP and bP
        ' give partial first moments over a layer.
        aP = A + 1 : bP = B

        W = P0
        pmZdd = P1

        'Inicializa variables
        nVarZimas = 0
        nVarVarZ_Primas = 0
        bvarVarAGUM = 0
        bvarVarSATU = 0
        LMB = 0

        nc = CabPol.Numcapas     'Indica n?mero de capas ;
        'En la primera etapa determinamos los l?mites D_M, alphas y retenciones
        '   y completamos las capas a trav?s del l?mite m?ximo disponible
        For i = 0 To CabPol.Numcapas
            ' Bounds become shares of exposure. The first bound at or above exposure is clipped to
            ' 1 and ends the layers, and higher ones are ignored. If none reaches it, nc stays
            ' Numcapas.
            CAC(i) = CabPol.Capas.L(i) / Exp
            If CAC(i) >= 1 Then
                'La extensi?n por sobre el m?ximo es nula
                CAC(i) = 1
                nc = i
                Exit For
            End If
        Next i
        For i = 1 To nc
            AG(i) = 1 - CabPol.Capas.Coa(i) / 100

            ' Retained share of layer i. Coa 20 and Ret 50 give 0.8 * 0.5 = 0.4.
            Pi(i) = CabPol.Capas.Ret(i) / 100 * AG(i)   'Retenci?n
            ' Lower bound of the layer as a percentage of exposure. L(i - 1) 200 with Exp 1000
            ' gives 20.
            L1 = CabPol.Capas.L(i - 1) / Exp * 100
            CondSeg = CondicionesDeSeguro.Llena(Exp, CabPol.Capas.L(i), L1, 100, 0)
            'OJO AQUI SE SUPONE QUE EL DEDUCIBLE EST? INCORPORADO EN CAP(1)
            Dim temp As PerdidaIndividual = BrutaANeta(CondSeg)
            LMB = LMB + temp.Exp * Pi(i) 'Capa m?nima desp coberturas  (Ojo que esto no depende de M aqu?.
            LMB_Completa = LMB_Completa + temp.Exp * AG(i)
            ' Layer moments are weighted by 1 - W, the probability of some loss.
            nVarZimas = nVarZimas + temp.Ep * Pi(i) * (1 - W)         'Suma epero siniestro de capas
            nVarVarZ_Primas = nVarVarZ_Primas + temp.Ep * AG(i) * (1 - W) 'Suma espero neto de capas
            'Ahora varianza
            nVarVarAGUM = (temp.Sigma ^ 2 + temp.Ep ^ 2)
            bvarVarAGUM = bvarVarAGUM + nVarVarAGUM * Pi(i) ^ 2 * (1 - W)
            bvarVarSATU = bvarVarSATU + nVarVarAGUM * AG(i) ^ 2 * (1 - W)
        Next i


        'El final: determina par?metros e incrementos que se necesiten a partir de los valores
        '  almacenados en los arreglos y entrad


        For i = 1 To nc - 1
            Delta01 = CAC(i) - CAC(i - 1)
            ' For i < j, layer i is already full whenever layer j takes any loss, so their cross
            ' moment is the width of layer i (Delta01) times the expected loss in layer j. The
            ' three terms below add up to that product in exposure units.
            For j = i + 1 To nc
                'Capa m?nima desp coberturas  (Ojo que esto no depende de M aqu?)
                nvarDelta_MM1 = (CAC(j) - CAC(j - 1))
                'Neta no-singular
                nvarDelta_MG1 = Delta01 * Mb * (BetaAcumulada(aP, bP, CAC(j)) - BetaAcumulada(aP, bP, CAC(j - 1)))
                'truncadas
                nvarDelta_MM2 = Delta01 * CAC(j - 1) * (BetaAcumulada(A, B, CAC(j)) - BetaAcumulada(A, B, CAC(j - 1)))
                'Ahora las que involucran a m-bt(L)^2
                nvarDelta_MG2 = Delta01 * nvarDelta_MM1 * (1 - BetaAcumulada(A, B, CAC(j)))

                'cova
                mvarCovPr = (nvarDelta_MG1 - nvarDelta_MM2 + nvarDelta_MG2) * Exp ^ 2
                ' Each pair of layers appears once in these loops, hence the factor 2 when the
                ' covariance is added to the raw second moment.
                bvarVarAGUM = bvarVarAGUM + 2 * Pi(i) * Pi(j) * mvarCovPr * (1 - W)
                bvarVarSATU = bvarVarSATU + 2 * AG(i) * AG(j) * mvarCovPr * (1 - W)
            Next j
        Next i

        ' Raw second moment minus squared mean gives the variance. The floor keeps Sqrt away from
        ' zero and from negative rounding.
        bvarVarAGUM = bvarVarAGUM - (nVarZimas) ^ 2
        If bvarVarAGUM < 0.0000000001 Then bvarVarAGUM = 0.0000000001
        bvarVarSATU = bvarVarSATU - (nVarVarZ_Primas) ^ 2
        If bvarVarSATU < 0.0000000001 Then bvarVarSATU = 0.0000000001

        ' Delta01 is reused here as the zero-loss probability. With no lower bound that is W, and
        ' the top mass is scaled by 1 - W. Otherwise both come straight from the Beta. The top
        ' bound read is L(Numcapas), not the clipped nc.
        If CabPol.Capas.L(0) = 0 Then
            Delta01 = W
            pmZdd = (1 - BetaAcumulada(A, B, CabPol.Capas.L(CabPol.Numcapas) / Exp)) * (1 - W)
        Else
            Delta01 = BetaAcumulada(A, B, CabPol.Capas.L(0) / Exp) 'Probabilidad de L1
            pmZdd = 1 - BetaAcumulada(A, B, CabPol.Capas.L(CabPol.Numcapas) / Exp) 'Probabilidad de L6
        End If


        Dim mvarResultado As New PerdidaIndividualMultiple
        mvarResultado.Retenida = New PerdidaIndividual(nVarZimas, Math.Sqrt(bvarVarAGUM), LMB, Delta01, pmZdd)
        mvarResultado.Total = New PerdidaIndividual(nVarVarZ_Primas, Math.Sqrt(bvarVarSATU), LMB_Completa, Delta01, pmZdd)
        mvarResultado.Humana = New PerdidaIndividual

        Return mvarResultado

    End Function


    ''' <summary>
    ''' Agrega las perdidas de peligro1 con peligro 2 pondera adamente, entregando el resultado
    ''' </summary>
    ''' <param name="Peligro1">Peligro 1</param>
    ''' <param name="Peligro2">Peligro 2</param>
    ''' <param name="Pmax">Castigo por el exceso, de esperanza</param>
    ''' <returns>La suma ponderada de las perdidas</returns>
    ''' <remarks>La esperaza de la suma resulta de castigar la suma de las esperanzas en un
    ''' factor proporcional al grado de excedencia de cada peligro con respecto a Pmax</remarks>
    Public Shared Function AgregaBrutaDosPeligros(ByVal Peligro1 As PerdidaIndividual, ByVal Peligro2 As PerdidaIndividual, ByVal Pmax As Double) As PerdidaIndividual
        Dim mvarPerdida As New PerdidaIndividual
        With mvarPerdida
            .Ep = Peligro1.Ep + Peligro2.Ep
            ' The summed mean is capped at Pmax, and then the spread is dropped. Means 60 and 50
            ' with Pmax 100 give mean 100 and Sigma 0.
            If .Ep > Pmax Then
                .Ep = Pmax
                .Sigma = 0
            Else
                .Sigma = Peligro1.Sigma + Peligro2.Sigma
            End If
            ' Exposure is the larger of the two, not the sum.
            .Exp = Math.Max(Peligro1.Exp, Peligro2.Exp)
            ' Point masses are reset, so the P0 and P1 of the inputs are lost.
            .P0 = 0
            .P1 = 0
        End With
        AgregaBrutaDosPeligros = mvarPerdida
    End Function
    'Entrega con una nueva
    Public Shared Function MaximaBrutaDosPeligros(ByVal Peligro1 As PerdidaIndividual, ByVal Peligro2 As PerdidaIndividual) As PerdidaIndividual
        Dim mvarPerdida As New PerdidaIndividual

        With mvarPerdida
            ' A tie goes to Peligro2.
            If Peligro1.Ep > Peligro2.Ep Then
                .IgualaCon(Peligro1)
            Else
                .IgualaCon(Peligro2)
            End If
            .P0 = 0
            .P1 = 0
        End With
        MaximaBrutaDosPeligros = mvarPerdida
    End Function

End Class
'Informaci?n de p?rdida esperada, incluyendo desvio est?ndar y valor expuesto para
'el seguro (total), para el riesgo retenido y la parte humana solamente
<CLSCompliant(True)> Public Class PerdidaIndividualMultiple

    Friend Total As PerdidaIndividual
    Friend Retenida As PerdidaIndividual
    Friend Humana As PerdidaIndividual
    Public Sub New()
        Total = New PerdidaIndividual
        Retenida = New PerdidaIndividual
        Humana = New PerdidaIndividual
    End Sub
    ''' <summary>
    ''' IgualaCon copies the fields, so later changes to the arguments do not reach this object.
    ''' </summary>
    Public Sub New(ByVal pTotal As PerdidaIndividual, ByVal pRetenida As PerdidaIndividual, ByVal pHumana As PerdidaIndividual)
        Total = New PerdidaIndividual
        Retenida = New PerdidaIndividual
        Humana = New PerdidaIndividual
        Total.IgualaCon(pTotal)
        Retenida.IgualaCon(pRetenida)
        Humana.IgualaCon(pHumana)
    End Sub

    Public Shared Function Nula() As PerdidaIndividualMultiple
        Nula = New PerdidaIndividualMultiple
        Nula.Total = PerdidaIndividual.PerdidaNula
        Nula.Retenida = PerdidaIndividual.PerdidaNula
        Nula.Humana = PerdidaIndividual.PerdidaNula
    End Function

    Public Shared Operator +(ByVal P1 As PerdidaIndividualMultiple, ByVal P2 As PerdidaIndividualMultiple) As PerdidaIndividualMultiple
        Dim tempPerdidaIndividualMultiple As New PerdidaIndividualMultiple
        tempPerdidaIndividualMultiple.Total.IgualaCon(P1.Total + P2.Total)
        tempPerdidaIndividualMultiple.Retenida.IgualaCon(P1.Retenida + P2.Retenida)
        tempPerdidaIndividualMultiple.Humana.IgualaCon(P1.Humana + P2.Humana)
        Return tempPerdidaIndividualMultiple
    End Operator
    Sub Clear()
        'Objetos para la Perdida
        Total = New PerdidaIndividual
        Retenida = New PerdidaIndividual
        Humana = New PerdidaIndividual
    End Sub
    ''' <summary>
    ''' Entrega la p?rdida combinada para multiples amenazas.
    ''' </summary>
    ''' <param name="PorAmenaza">Arreglo de p?rdidas particulares para cada amenaza</param>
    ''' <returns>Par?metro de p?rdidas totales, retenidas y humanas que resulta de la combinaci?n de las
    ''' perdidas individuales.</returns>
    ''' <remarks>La prob. de suceder un siniestro es la union de las probabilidades individuales. 
    ''' Se calcula todo en t?rminos de la probabilidad de no ocurrencia, y se asume que son independientes</remarks>
    Public Shared Function CombinaVariasAmenazas(ByVal PorAmenaza() As PerdidaIndividualMultiple) As PerdidaIndividualMultiple

        Dim I As Integer

        Dim Total As PerdidaIndividual
        Dim Retenida As PerdidaIndividual
        Dim Humana As PerdidaIndividual

        'Objetos para los momentos
        Dim VarSuma_Total As Double
        'Objetos para var
        Dim Var_Suma_Retenida, Var_Suma_Humana As Double

        Dim Pr0T As Double, Pr0r As Double, Pr0H As Double, DeltaT As Double, Deltar As Double, DeltaH As Double

        'Contabiliza el expuesto total para  c/t de p?rdida.
        Dim Expuesto_Total As Double = PorAmenaza(1).Total.ValorExpuesto
        Dim Expuesto_Humano As Double = PorAmenaza(1).Humana.ValorExpuesto
        Dim Expuesto_Retenido As Double = PorAmenaza(1).Retenida.ValorExpuesto

        'INICIALIZA
        VarSuma_Total = 0 : DeltaT = 0
        Var_Suma_Humana = 0 : DeltaH = 0
        Var_Suma_Retenida = 0 : Deltar = 0

        'Primero los momentos
        For I = 1 To UBound(PorAmenaza)
            If Expuesto_Total > 0 Then
                ' Union of independent events, 1 - (1 - DeltaT)(1 - Pr0T), with each mean over
                ' exposure taken as that hazard's probability. Values 0.1 and 0.2 give 0.28.
                Pr0T = PorAmenaza(I).Total.Ep / Expuesto_Total : DeltaT = DeltaT + Pr0T - (DeltaT * Pr0T)
                If PorAmenaza(I).Total.Ep > 0 Then
                    ' Coefficients of variation are summed, averaged below, then scaled by the
                    ' combined mean. Hazards with zero mean add nothing but still count in the
                    ' average.
                    VarSuma_Total = VarSuma_Total + (PorAmenaza(I).Total.Sigma / PorAmenaza(I).Total.Ep)
                End If
            End If
            If Expuesto_Retenido > 0 Then
                Pr0r = PorAmenaza(I).Retenida.Ep / Expuesto_Retenido : Deltar = Deltar + Pr0r - (Deltar * Pr0r)
                If PorAmenaza(I).Retenida.Ep > 0 Then
                    Var_Suma_Retenida = Var_Suma_Retenida + (PorAmenaza(I).Retenida.Sigma / PorAmenaza(I).Retenida.Ep)
                End If
            End If
            If Expuesto_Humano > 0 Then
                Pr0H = PorAmenaza(I).Humana.Ep / Expuesto_Humano : DeltaH = DeltaH + Pr0H - (DeltaH * Pr0H)
                If PorAmenaza(I).Humana.Ep > 0 Then
                    Var_Suma_Humana = Var_Suma_Humana + (PorAmenaza(I).Humana.Sigma / PorAmenaza(I).Humana.Ep)
                End If
            End If
        Next I

        ' UBound is the count of elements from index 1 on.
        VarSuma_Total = VarSuma_Total / UBound(PorAmenaza) : Var_Suma_Retenida = Var_Suma_Retenida / UBound(PorAmenaza)
        Var_Suma_Humana = Var_Suma_Humana / UBound(PorAmenaza)
        'Se calculan los par?metros finales
        Total = New PerdidaIndividual(DeltaT * Expuesto_Total, VarSuma_Total * DeltaT * Expuesto_Total, Expuesto_Total, 0, 0)
        Retenida = New PerdidaIndividual(Deltar * Expuesto_Retenido, Var_Suma_Retenida * Deltar * Expuesto_Retenido, Expuesto_Retenido, 0, 0)
        Humana = New PerdidaIndividual(DeltaH * Expuesto_Humano, Var_Suma_Humana * DeltaH * Expuesto_Humano, Expuesto_Humano, 0, 0)
        Return New PerdidaIndividualMultiple(Total, Retenida, Humana)
    End Function


End Class
'Provee de informaci?n sobre la distribuci?n de perdida sobre un grupo de riesgos agregados
<CLSCompliant(True)> Public Class PerdidaColectiva
    ''' <summary>
    ''' Both the sum of sigmas and the sum of variances are kept so the spread can be given later
    ''' for any rho.
    ''' </summary>
    Friend mvarSumaEP As Double
    Friend mvarSumaSigma As Double
    Friend mvarSumaVar As Double
    Friend mvarSumaExp As Double
    Friend mvarPP0 As Double
    Friend mvarPP1 As Double

    'Agrega la p?rdida asociada a pino este nuevo riesgo
    Public Sub AgregaPerdidaPorPoliza(ByVal p1 As PerdidaColectiva)
        mvarSumaEP += p1.mvarSumaEP
        mvarSumaSigma += p1.mvarSumaSigma
        mvarSumaVar += p1.mvarSumaVar
        mvarSumaExp += p1.mvarSumaExp
        ' The same products as in AgregaIndividual, here combining two groups.
        mvarPP0 *= p1.mvarPP0           'Ojo no se determina con exactitud
        mvarPP1 *= p1.mvarPP1

    End Sub

    'Iguala el objeto actual a uno pasado en los par?metros
    Public Sub IgualaCon(ByVal newP As PerdidaColectiva)

        mvarSumaEP = newP.mvarSumaEP
        mvarSumaSigma = newP.mvarSumaSigma
        mvarSumaVar = newP.mvarSumaVar
        mvarSumaExp = newP.mvarSumaExp
        mvarPP0 = newP.mvarPP0
        mvarPP1 = newP.mvarPP1


    End Sub

    'Constructor objeto con todos los par?metros
    Public Sub New(ByVal newSumaE As Double, ByVal newSumaSigma As Double, ByVal newSumaVar As Double, ByVal newSumaExp As Double, ByVal newP0 As Double, ByVal newP1 As Double)

        mvarSumaEP = newSumaE
        mvarSumaSigma = newSumaSigma
        mvarSumaVar = newSumaVar
        mvarSumaExp = newSumaExp
        mvarPP0 = newP0
        mvarPP1 = newP1


    End Sub
    'Constructor nulo
    Public Sub New()
        mvarSumaEP = 0
        mvarSumaSigma = 0
        mvarSumaVar = 0
        mvarSumaExp = 0
        ' P0 and P1 start at 1 because they are built as products.
        mvarPP0 = 1
        mvarPP1 = 1
    End Sub

    'Limpia todas las variables
    Sub Clear()
        mvarSumaEP = 0
        mvarSumaSigma = 0
        mvarSumaVar = 0
        mvarSumaExp = 0
        mvarPP0 = 1
        mvarPP1 = 1
    End Sub

    'Agrega un zimas por su objeto PerdidaIndividual
    Public Sub AgregaIndividual(ByVal pInd As PerdidaIndividual)

        mvarSumaEP = mvarSumaEP + pInd.Ep
        mvarSumaSigma = mvarSumaSigma + pInd.Sigma
        mvarSumaVar = mvarSumaVar + pInd.Sigma ^ 2
        mvarSumaExp = mvarSumaExp + pInd.Exp
        ' Products of the per-risk P0 and P1. With independent risks the first is the chance that
        ' none has a loss.
        mvarPP0 = mvarPP0 * pInd.P0
        mvarPP1 = mvarPP1 * pInd.P1
    End Sub

    'Entrega un objeto con par?metros para la perdida ninguna asegurada
    Public Shared Function Nula() As PerdidaColectiva
        Nula = New PerdidaColectiva
    End Function

    'Entrega la variancia  total de la perdida agregada, una ves determinada
    ' la varaince de z* (shat en tu umm). ver malla umm perdida para un diagrama
    ' de flujo de los c?lculos. NO Toma en cuenta la titularizaci?n del
    ' deducible humano
    Default Public ReadOnly Property Sigma(ByVal rho As Double) As Double
        Get
            ' rho 0 gives the square root of the summed variances, and rho 1 gives the summed
            ' sigmas. Sigmas 3 and 4 give 5 and 7, and about 6.08 at rho 0.5.
            Return Math.Sqrt((1 - rho) * mvarSumaVar + rho * mvarSumaSigma ^ 2)
        End Get
    End Property
    'Entrega la esperanza total de la perdida agregada
    Public ReadOnly Property Esperanza() As Double
        Get
            Return mvarSumaEP
        End Get
    End Property
    Public ReadOnly Property Expuesto() As Double
        Get
            Return mvarSumaExp
        End Get
    End Property
    'Entrega la probabilidad de cero siniestro. No ha sido probada.
    Public ReadOnly Property P0() As Double
        Get
            Return mvarPP0
        End Get
    End Property
    Public ReadOnly Property P1() As Double
        Get
            Return mvarPP1
        End Get
    End Property
    'Entrega la perdida agregada como una sola perdida, con la dispersion para la correlacion rho
    Public Function ConvierteEnIndividual(ByVal rho As Double) As PerdidaIndividual
        Return New PerdidaIndividual(Esperanza, Sigma(rho), Expuesto, P0, P1)
    End Function
    ''' <summary>
    ''' The aggregate with each class rescaled so that, at correlation rho, its mean, spread,
    ''' exposure and point masses are those of the same class of p.
    ''' </summary>
    Public Function PerdidaCorregidaPorFactores(ByVal p As PerdidaIndividualMultiple, ByVal rho As Double) As PerdidaColectivaMultiple
        Dim R As New PerdidaColectivaMultiple
        R.mvarTotal = Corregida(p.Total, rho)
        R.mvarRetenida = Corregida(p.Retenida, rho)
        R.mvarHumana = Corregida(p.Humana, rho)
        Return R
    End Function
    Private Function Corregida(ByVal p As PerdidaIndividual, ByVal rho As Double) As PerdidaColectiva
        Dim fE As Double, fS As Double, fX As Double
        If mvarSumaEP > 0 Then fE = p.Ep / mvarSumaEP
        If Sigma(rho) > 0 Then fS = p.Sigma / Sigma(rho)
        If mvarSumaExp > 0 Then fX = p.Exp / mvarSumaExp
        Return New PerdidaColectiva(mvarSumaEP * fE, mvarSumaSigma * fS, mvarSumaVar * fS ^ 2, mvarSumaExp * fX, p.P0, p.P1)
    End Function
End Class
