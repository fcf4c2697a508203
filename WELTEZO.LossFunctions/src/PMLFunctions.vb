Option Strict On
Option Explicit On
''' <summary>
''' Funciones para el cálculo de los PML's
''' </summary>
<System.CLSCompliant(True)>
Partial Public Module PMLFunctions
    ''' <summary>
    ''' The values 1 to 3 double as array indices in CocientesDeEsperanzas and
    ''' MultiplicaPorFactores.
    ''' </summary>
    <System.CLSCompliant(True)>
    Public Enum ClaseDePerdida
        Total = 1
        Retenida = 2
        Humana = 3
    End Enum
    ''' <summary>
    ''' Funcion Original
    ''' </summary>
    ''' <param name="PerdidaPorAmenaza">Los resultados por amenaza (perdidas y frecuencias) que se usan para el calculo de las pérdidas</param>
    ''' <param name="Tr">Array de Tr's para los que se desea calcular el PML</param>
    ''' <returns>Una estructura de PML Multiple</returns>
    ''' <remarks>El PML es calculado por la NUABeta</remarks>
    Public Function GetPML(PerdidaPorAmenaza() As ResultadosAmenaza, Tr() As Single, ByVal rho As Double) As PrimaMultiple()
        'fijar los limites en lambda = 1 / Tr(I)
        Const LimInferior = -10 ^ 20
        ' Starting at -1e20 lets any scenario raise the bounds. With no active scenario they stay
        ' negative, and NuaBeta then returns 0.
        Dim LimT, LimR, LimH As Double
        LimT = LimInferior
        LimR = LimInferior
        LimH = LimInferior
        ' Tr is read from index 1 to N, so slot 0 of the result stays zero.
        Dim N As Integer = UBound(Tr)
        ReDim GetPML(N)
        Dim Res As PrimaMultiple() = GetPML
        Dim ValLambda As Double
        'Fijar los limites superiores
        For I = 1 To UBound(PerdidaPorAmenaza)
            If PerdidaPorAmenaza(I).Activa Then
                For J = 1 To PerdidaPorAmenaza(I).NumEscenarios
                    LimT = Math.Max(LimT, PerdidaPorAmenaza(I).Perdida(J).mvarTotal.mvarSumaExp)
                    LimR = Math.Max(LimR, PerdidaPorAmenaza(I).Perdida(J).mvarRetenida.mvarSumaExp)
                    LimH = Math.Max(LimH, PerdidaPorAmenaza(I).Perdida(J).mvarHumana.mvarSumaExp)
                Next
            End If
        Next
        For I = 1 To N
            ' The return period is converted to an annual rate. For example, Tr = 100 gives 0.01.
            ValLambda = 1 / Tr(I)
            Res(I).mvarTotal = NuaBeta(ValLambda, LimT, ClaseDePerdida.Total, PerdidaPorAmenaza, rho)
            Res(I).mvarRetenida = NuaBeta(ValLambda, LimR, ClaseDePerdida.Retenida, PerdidaPorAmenaza, rho)
            Res(I).mvarHumana = NuaBeta(ValLambda, LimH, ClaseDePerdida.Humana, PerdidaPorAmenaza, rho)
        Next
    End Function
    ''' <summary>
    ''' Calcula el valor de Lambda para el NUABeta, (utilizando la MediumDeudaC) garantizando que de un resultado en el intervalo de
    ''' Lim Cero.
    ''' El parámetro Lim se usa sólo en NUABeta.
    ''' Puede ocurrir que no se logre un resultado próximo al solicitado con DifRelY, en cuyo caso la solución
    ''' es el último punto generado por MediumDeudaC
    ''' </summary>
    ''' <param name="Yobj">La probabilidad objetiva</param>
    ''' <param name="Lim">El valor de la pérdida que limita</param>
    ''' <param name="Clase">La calse de pérdida para el cálculo</param>
    ''' <param name="Amenazas">Las pérdidas con las que se desea calcular el valor</param>
    Public Function NuaBeta(ByVal Yobj As Double, ByVal Lim As Double,
                                  ByVal Clase As ClaseDePerdida, Amenazas() As ResultadosAmenaza, ByVal rho As Double) As Double
        Dim DifRelX, DifRelY, YUp, XDn, X, Y, XUp, YDn, XNuevo As Double
        ' A limit of zero or less returns a PML of 0 without evaluating BetaAnu.
        If Lim <= 0 Then
            NuaBeta = 0
            Exit Function
        End If
        ' The rate at a near-zero loss is the highest exceedance rate available.
        XDn = 0.00000001
        YUp = BetaAnu(XDn, Clase, Amenazas, rho)(0)
        XUp = Lim
        YDn = 10 ^ -20
        '**** Si datos está fuera de los límites salir
        If Yobj > YUp Then
            NuaBeta = 1 * 10 ^ -8
            Exit Function
        End If
        '**** Si el dato está contenido entonces hacer el cálculo de lambda
        X = Lim
        Do
            '**** Se piensa con una Lambda próxima al 1% anual.
            XNuevo = XDn + (Math.Log(Yobj) - Math.Log(YUp)) * (XUp - XDn) / (Math.Log(YDn) - Math.Log(YUp))
            If XNuevo > Lim Then XNuevo = 0.9999999 * Lim
            '**** Cálculo de la función de supervivencia
            Y = 0
            ' Only element 0 of the BetaAnu result is used.
            Y = BetaAnu(XNuevo, Clase, Amenazas, rho)(0) + Y
            '**** Verificación y ajuste de la solución
            If Y = 0 Then Y = 0.9 * YDn
            '**** Cálculo del error relativo en X e Y.
            DifRelX = Math.Abs(XNuevo - X) / X
            DifRelY = Math.Abs(Y - Yobj) / Yobj
            '**** Verificación de salida para erroes DifRelY ó DifRelX
            If DifRelY < 0.00000001 Or DifRelX < 0.00000001 Then Exit Do
            X = XNuevo
            '**** Ajuste del intervalo entre cuales se encuentra el valor objetivo.
            If (Y - Yobj) * (YUp - Yobj) > 0 Then
                YUp = Y
                XDn = XNuevo
            Else
                YDn = Y
                XUp = XNuevo
            End If
        Loop
        '**** si se dio la salida se verifica que está contenida en el intervalo
        If XNuevo > Lim Then XNuevo = Lim
        NuaBeta = XNuevo
        Exit Function
    End Function
    ''' <summary>
    ''' Right-justifies A to width N. An empty A becomes one space, and an A as long as N or longer
    ''' is returned unchanged. For example, "42" with N = 5 gives "   42".
    ''' </summary>
    Public Function MiFormato(A As String, N As Integer) As String
        'Justifica el valor A a la derecha y agrega el número de espacios sufciente para completar N
        Dim Nuevo As String = ""
        Dim T As Integer
        If A = "" Then A = " "
        T = Len(A)
        If T >= N Then Return A
        For I = 1 To N
            Nuevo += " "
        Next
        ' The Mid statement overwrites the padding starting at position N − T + 1.
        Mid(Nuevo, N - T + 1) = A
        Return Nuevo
    End Function
End Module
