' Holds three figures side by side, one per loss class (total, retained, human), and is also the
' per-return-period result that GetPML fills with NuaBeta values. Accumulation adds the expected
' loss of each class from an individual or collective multiple loss. Factors or a constant can
' then rescale the three figures.
Option Strict On
Option Explicit On
''' <summary>
''' La tres primas puras que resultan de la tarificación colectiva
''' </summary>
<System.CLSCompliant(True)>
Public Structure PrimaMultiple
    Friend mvarTotal As Double
    Friend mvarRetenida As Double
    Friend mvarHumana As Double
    ''' <summary>
    ''' Devuelve una clase de prima en la colectiva multiple
    ''' </summary>
    ''' <returns>Una prima colectiva</returns>
    Default Public ReadOnly Property PorClase(ByVal clase As PMLFunctions.ClaseDePerdida) As Double
        Get
            ' A class outside the three enum values matches no case and reaches no Return, so the
            ' getter yields the Double default 0.
            Select Case clase
                Case PMLFunctions.ClaseDePerdida.Total
                    Return mvarTotal
                Case PMLFunctions.ClaseDePerdida.Retenida
                    Return mvarRetenida
                Case PMLFunctions.ClaseDePerdida.Humana
                    Return mvarHumana
            End Select
        End Get
    End Property
    Public Sub Fill(total As Double, retenida As Double, humana As Double)
        mvarTotal = total
        mvarRetenida = retenida
        mvarHumana = humana
    End Sub
    Public ReadOnly Property Total() As Double
        Get
            Return mvarTotal
        End Get
    End Property
    Public ReadOnly Property Retenida() As Double
        Get
            Return mvarRetenida
        End Get
    End Property
    Public ReadOnly Property Humana() As Double
        Get
            Return mvarHumana
        End Get
    End Property
    Public Sub Clear()
        mvarTotal = 0
        mvarRetenida = 0
        mvarHumana = 0
    End Sub
    ''' <summary>
    ''' Adds component by component. Pr is a structure, so its fields start at zero before being
    ''' set.
    ''' </summary>
    Public Shared Operator +(P1 As PrimaMultiple, P2 As PrimaMultiple) As PrimaMultiple
        Dim Pr As PrimaMultiple
        Pr.mvarTotal = P1.mvarTotal + P2.mvarTotal
        Pr.mvarRetenida = P1.mvarRetenida + P2.mvarRetenida
        Pr.mvarHumana = P1.mvarHumana + P2.mvarHumana
        Return Pr
    End Operator
    Public Sub AgregaIndividualMultiple(p1 As PerdidaIndividualMultiple)
        mvarTotal = mvarTotal + p1.Total.Ep
        mvarRetenida = mvarRetenida + p1.Retenida.Ep
        mvarHumana = mvarHumana + p1.Humana.Ep
    End Sub
    ''' <summary>
    ''' Adds mvarSumaEP of each class, the summed expected losses held by the collective loss.
    ''' </summary>
    Public Sub AgregaColectivaMultiple(p As PerdidaColectivaMultiple)
        mvarTotal = mvarTotal + p.Total.mvarSumaEP
        mvarRetenida = mvarRetenida + p.Retenida.mvarSumaEP
        mvarHumana = mvarHumana + p.Humana.mvarSumaEP
    End Sub
    ''' <summary>
    ''' Reads only indices 1 to 3, matching the 1-based array from CocientesDeEsperanzas, and
    ''' ignores index 0. For example, factors (1, 0.8, 0.5) on (100, 50, 10) give (100, 40, 5).
    ''' </summary>
    Public Sub MultiplicaPorFactores(factRetencion() As Double)
        mvarTotal *= factRetencion(1)
        mvarRetenida *= factRetencion(2)
        mvarHumana *= factRetencion(3)
    End Sub
    ''' <summary>
    ''' Returns a new value and leaves this one unchanged, unlike MultiplicaPorFactores, which
    ''' changes it in place.
    ''' </summary>
    Public Function Escala(ByVal Constante As Double) As PrimaMultiple
        Return New PrimaMultiple With {.mvarTotal = mvarTotal * Constante, .mvarRetenida = mvarRetenida * Constante, .mvarHumana = mvarHumana * Constante}
    End Function
    Public Sub IgualaCon(newPrimaMultiple As PrimaMultiple)
        mvarTotal = newPrimaMultiple.mvarTotal
        mvarRetenida = newPrimaMultiple.mvarRetenida
        mvarHumana = newPrimaMultiple.mvarHumana
    End Sub
End Structure
