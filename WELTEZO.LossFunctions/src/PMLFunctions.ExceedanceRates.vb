Option Strict On
Option Explicit On
Partial Public Module PMLFunctions
    ''' <summary>
    ''' Annual rate at which the loss of class Clase exceeds X: element 0 for all active threats
    ''' together, element I for threat I. Each scenario adds its frequency times the chance that its
    ''' aggregate loss (spread taken at correlation rho) exceeds X.
    ''' </summary>
    Public Function BetaAnu(ByVal X As Double, ByVal Clase As ClaseDePerdida, Amenazas() As ResultadosAmenaza, ByVal rho As Double) As Double()
        Dim Tasas(UBound(Amenazas)) As Double
        For I = 1 To UBound(Amenazas)
            If Amenazas(I).Activa Then
                For J = 1 To Amenazas(I).NumEscenarios
                    Tasas(I) += Amenazas(I).Frecuencia(J) * Amenazas(I).Perdida(J)(Clase).ConvierteEnIndividual(rho).ProbExcedencia(X)
                Next
                Tasas(0) += Tasas(I)
            End If
        Next
        Return Tasas
    End Function
End Module
