''' <summary>
''' Evaluates a probability density chosen by an integer type code, and maps a type code to a
''' display name taken from resources.
''' </summary>
Public Class PDF

    Public Shared ReadOnly Property PDF(ByVal x As Double, ByVal s As Double, ByVal m As Double, ByVal tipo As Integer) As Double
        Get
            Select Case tipo
                Case 1
                    ' Code 1 is the normal density; at x = m it equals 1/(s√(2π)), about 0.399
                    ' when s = 1.
                    Return 1 / (s * ((2 * Math.PI) ^ (1 / 2))) * Math.Exp(-0.5 * ((x - m) / s) ^ 2)
                Case 2
                    ' Code 2 is the log-normal density; m and s describe ln x, so x must be
                    ' positive.
                    Return 1 / (x * s * ((2 * Math.PI) ^ (1 / 2))) * Math.Exp(-1 * (Math.Log(x, Math.E) - m) ^ 2 / (2 * s ^ 2))
            End Select
        End Get
    End Property
    Public Shared ReadOnly Property tipo(ByVal tipoPrm As Integer) As String
        Get
            Dim ret As String
            Select Case tipoPrm
                Case 1
                    ret = My.Resources.Gaussian
            End Select
            Return ret
        End Get
    End Property

End Class
