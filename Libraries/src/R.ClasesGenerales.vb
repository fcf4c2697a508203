Namespace R.ClasesGenerales

    ''' <summary>Insurance conditions of one item. Deducible, Coaseguro and Retencion are percentages.</summary>
    Public Class CondicionesDeSeguro
        Public Asegurable As Double
        Public Limite As Double
        Public Deducible As Double
        Public Retencion As Double
        Public Coaseguro As Double

        Public Shared Function Llena(ByVal Asegurable As Double, ByVal Limite As Double, ByVal Deducible As Double,
                                     ByVal Retencion As Double, ByVal Coaseguro As Double) As CondicionesDeSeguro
            Return New CondicionesDeSeguro With {.Asegurable = Asegurable, .Limite = Limite, .Deducible = Deducible,
                                                 .Retencion = Retencion, .Coaseguro = Coaseguro}
        End Function

        ''' <summary>Sets the retention from a share (1 = all of it is kept).</summary>
        Public Sub SetRetencion(ByVal Fraccion As Double)
            Retencion = Fraccion * 100
        End Sub
    End Class

    ''' <summary>Layer bounds L(0..n) in money, and per layer i (1..n) its coinsurance and retention in percent.</summary>
    Public Class CapasPoliza
        Public L() As Double
        Public Coa() As Double
        Public Ret() As Double
    End Class

    ''' <summary>Head of a policy with layers: layer i covers losses between Capas.L(i - 1) and Capas.L(i).</summary>
    Public Class CabezaPoliza
        Public Numcapas As Integer
        Public Capas As New CapasPoliza
    End Class

    ''' <summary>
    ''' A building insured by rubro (1 building, 2 contents, 3 consequential, 4 agreement): its values,
    ''' the conditions per rubro and the equivalent conditions of the whole policy.
    ''' </summary>
    Public Class DatosEdificio
        Public Valor(4) As Double
        Public Equivalente As New CondicionesDeSeguro
        Public DeducibleCont, DeducibleConsec, DeducibleConvenio As Double
        Public CoaseguroCont, CoaseguroConsec, CoaseguroConvenio As Double
        Public LimiteConsec, LimiteConvenio As Double
        ''' <summary>0 absolute first risk, 1 rubros 1 and 2 insured together, 2 rubros 1 to 3 together.</summary>
        Public Tipo_Primer_Riesgo As Integer

        ''' <summary>Share of each rubro (1..4) in the total value.</summary>
        Public Function GetPesos() As Double()
            Dim P(4) As Double
            Dim Suma As Double = Valor(1) + Valor(2) + Valor(3) + Valor(4)
            If Suma > 0 Then
                For I As Integer = 1 To 4
                    P(I) = Valor(I) / Suma
                Next
            End If
            Return P
        End Function
    End Class

End Namespace
