Namespace WELTEZO.RandomFunctions

    Public Enum TipoDistribucion
        Lognormal
    End Enum

    ''' <summary>A random variable given by its mean (Central), standard deviation (Dispersion), type and a weight.</summary>
    Public Structure VariableAleatoria
        Public Central As Double
        Public Dispersion As Double
        Public Peso As Double
        Public Tipo As TipoDistribucion
    End Structure

    ''' <summary>A point mass: a value and its probability.</summary>
    Public Structure ProbabilityConcentration
        Public Value As Double
        Public Weight As Double
    End Structure

    Public Module FuncionesAleatorias

        ''' <summary>Natural log of the Gamma function (Lanczos series), for X &gt; 0.</summary>
        Public Function GAMMLN(ByVal X As Double) As Double
            Dim Coef() As Double = {76.180091729471457, -86.505320329416776, 24.014098240830911,
                                    -1.231739572450155, 0.001208650973866179, -0.000005395239384953}
            Dim Y As Double = X
            Dim Tmp As Double = X + 5.5
            Tmp -= (X + 0.5) * Math.Log(Tmp)
            Dim Ser As Double = 1.0000000001900149
            For J As Integer = 0 To 5
                Y += 1
                Ser += Coef(J) / Y
            Next
            Return -Tmp + Math.Log(2.5066282746310007 * Ser / X)
        End Function

        ''' <summary>Cumulative Beta(A, B) distribution at X (regularized incomplete Beta function).</summary>
        Public Function BetaAcumulada(ByVal A As Double, ByVal B As Double, ByVal X As Double) As Double
            If X <= 0 Then Return 0
            If X >= 1 Then Return 1
            Dim Frente As Double = Math.Exp(GAMMLN(A + B) - GAMMLN(A) - GAMMLN(B) + A * Math.Log(X) + B * Math.Log(1 - X))
            If X < (A + 1) / (A + B + 2) Then
                Return Frente * FraccionBeta(A, B, X) / A
            End If
            Return 1 - Frente * FraccionBeta(B, A, 1 - X) / B
        End Function

        ' Continued fraction of the incomplete Beta function (modified Lentz method).
        Private Function FraccionBeta(ByVal A As Double, ByVal B As Double, ByVal X As Double) As Double
            Const Diminuto As Double = 1.0E-300
            Dim C As Double = 1
            Dim D As Double = 1 - (A + B) * X / (A + 1)
            If Math.Abs(D) < Diminuto Then D = Diminuto
            D = 1 / D
            Dim H As Double = D
            For M As Integer = 1 To 1000
                Dim M2 As Integer = 2 * M
                For Paso As Integer = 0 To 1
                    Dim Aa As Double
                    If Paso = 0 Then
                        Aa = M * (B - M) * X / ((A + M2 - 1) * (A + M2))
                    Else
                        Aa = -(A + M) * (A + B + M) * X / ((A + M2) * (A + M2 + 1))
                    End If
                    D = 1 + Aa * D
                    If Math.Abs(D) < Diminuto Then D = Diminuto
                    C = 1 + Aa / C
                    If Math.Abs(C) < Diminuto Then C = Diminuto
                    D = 1 / D
                    H *= D * C
                    If Paso = 1 AndAlso Math.Abs(D * C - 1) < 0.0000000000003 Then Return H
                Next
            Next
            Return H
        End Function

        ''' <summary>Parameters A and B of the Beta law with the given mean and standard deviation (method of moments).</summary>
        Public Sub ObtenerAyBdeBeta(ByVal Media As Double, ByVal Sigma As Double, ByRef A As Double, ByRef B As Double)
            Dim K As Double = Media * (1 - Media) / Math.Max(Sigma * Sigma, 1.0E-20) - 1
            If K < 0.000001 Then K = 0.000001
            A = Media * K
            B = (1 - Media) * K
        End Sub

        ''' <summary>Two equally likely points (1 and 2) at Central -/+ Dispersion: they keep the mean and the variance.</summary>
        Public Function SacaDosConcentraciones(ByVal V As VariableAleatoria) As ProbabilityConcentration()
            Dim R(2) As ProbabilityConcentration
            R(1).Value = V.Central - V.Dispersion
            R(2).Value = V.Central + V.Dispersion
            R(1).Weight = 0.5
            R(2).Weight = 0.5
            Return R
        End Function

        ''' <summary>The mixture of the variables weighted by Peso: its mean and standard deviation.</summary>
        Public Function CombinaMedia(ByVal V() As VariableAleatoria) As VariableAleatoria
            Dim R As VariableAleatoria
            Dim M1, M2 As Double
            For Each Vi As VariableAleatoria In V
                If Vi.Peso > 0 Then
                    If R.Peso = 0 Then R.Tipo = Vi.Tipo
                    R.Peso += Vi.Peso
                    M1 += Vi.Peso * Vi.Central
                    M2 += Vi.Peso * (Vi.Dispersion * Vi.Dispersion + Vi.Central * Vi.Central)
                End If
            Next
            If R.Peso > 0 Then
                R.Central = M1 / R.Peso
                R.Dispersion = Math.Sqrt(Math.Max(M2 / R.Peso - R.Central * R.Central, 0))
            End If
            Return R
        End Function

    End Module

End Namespace
