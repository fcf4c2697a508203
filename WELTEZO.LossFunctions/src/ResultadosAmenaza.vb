Option Strict On
Option Explicit On
''' <summary>
''' Especifica el resultado del siniestro de una amenaza en todos los escenarios posibles.
''' Incluye haber calculado las perdidas en los tres conceptos para todos los escenarios
''' La indexación de los escenarios debe hacerse con respecto al PerdidaPorAmenaza.
''' Usualmente es == Config.Tablafuego(Amenaza)
''' </summary>
<System.CLSCompliant(true)>
Public Class ResultadosAmenaza
    ''' <summary>
    ''' GetPML skips threats whose Activa is False.
    ''' </summary>
    Public Activa As Boolean = True
    ''' <summary>
    ''' La prima total del fallecimiento (sin deduccion de gastos, ni impuestos)
    ''' </summary>
    Public Prima As PrimaMultiple
    ''' <summary>
    ''' La prima total no devengada
    ''' </summary>
    ''' <remarks>prima no devengada = primadevengada * (1 - R) + R^2 * primadevengada * sigmaprima^2</remarks>
    Public PrimaDevengada As PrimaMultiple
    Public PrimaNoDevengada As PrimaMultiple
    ''' <summary>
    ''' Slots 0 to N are allocated, but GetPML reads only scenarios 1 to N.
    ''' </summary>
    Public Perdida() As PerdidaColectivaMultiple
    Default Public ReadOnly Property Frecuencia(ByVal index As Integer) As Double
        Get
            Return mvarFrecuencia(index)
        End Get
    End Property
    Public Sub SetFrecuencia(ByVal index As Integer, value As Double)
        mvarFrecuencia(index) = value
    End Sub
    Private mvarFrecuencia() As Double
    Public NombreEscenario() As String
    ''' <summary>
    ''' Devuelve el número de escenarios definidos por la cantidad de redimensiones
    ''' </summary>
    ''' <value>Número de escenarios definidos</value>
    ''' <returns>Número de escenarios definidos</returns>
    Public ReadOnly Property NumEscenarios() As Integer
        Get
            If Perdida Is Nothing Then
                Return 0
            Else
                ' UBound is returned, so slot 0 is not counted as a scenario.
                Return UBound(Perdida)
            End If
        End Get
    End Property
    Public Sub New(ByVal newNumEscenarios As Integer)
        ' Prima is a Structure, so it starts at zero even without Clear.
        PrimaDevengada.Clear()
        PrimaNoDevengada.Clear()
        ReDim Perdida(newNumEscenarios)
        ReDim mvarFrecuencia(newNumEscenarios)
        ReDim NombreEscenario(newNumEscenarios)
        ' Every slot, including 0, is filled so that no scenario is Nothing.
        For I As Integer = 0 To newNumEscenarios
            Perdida(I) = New PerdidaColectivaMultiple
            mvarFrecuencia(I) = 0
            NombreEscenario(I) = ""
        Next
    End Sub
End Class
