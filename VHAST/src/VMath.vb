' Shared numeric helpers: truncation toward zero, a numerical error function, factorial, tephra
' volume lookups by VEI or column height, and two shared grids that accumulate a running sum and a
' running sum of squares of grids. NewInt must run first to copy the target grid's header, resize
' and zero both accumulators; each addInt then adds one grid of that size, cell by cell.
Imports WELTEZO.FileTypes

Public Class VMath

    Public Shared Int As New ModGRN(Enumeraciones.TipoVariable.Altura)
    Public Shared Int2 As New ModGRN(Enumeraciones.TipoVariable.Altura)
    Public Shared niter As Integer = 10000
    ''' <summary>
    ''' Truncates toward zero: -2.7 gives -2, because Conversion.Int alone would floor it to -3.
    ''' </summary>
    Public Shared Function VInt(ByVal x As Double) As Integer
        Dim res As Integer
        If x >= 0 Then
            res = Conversion.Int(x)
        Else
            res = -1 * Conversion.Int(Math.Abs(x))
        End If
        Return res
    End Function
    ''' <summary>
    ''' Trapezoid rule with 1000 steps from 0 to x; a negative x makes h negative and the result
    ''' negative, and x = 0 gives 0.
    ''' </summary>
    Public Shared Function erf(ByVal x As Double) As Double
        Dim ret As Double = 0
        Dim h, i As Double
        h = x / 1000
        For k As Integer = 1 To 1000
            i = k * h
            ret += h * (Math.Exp(-1 * i ^ 2) + Math.Exp(-1 * (i - h) ^ 2)) / 2
        Next
        ret = ret * 2 / Math.Sqrt(Math.PI)
        Return ret
    End Function
    ''' <summary>
    ''' Returns Double to reach larger values; 0 and any negative input give 1, since the downward
    ''' loop then runs zero times.
    ''' </summary>
    Public Shared Function fact(ByVal x As Integer) As Double
        Dim Fac As Double
        Dim i As Integer
        If x = 0 Then
            fact = 1
        Else
            Fac = 1
            For i = x To 1 Step -1
                Fac = Fac * i
            Next
            fact = Fac
        End If
    End Function
    ''' <summary>
    ''' VEI 0 to 8 map to powers of ten, with 1e5 skipped between VEI 1 and 2; any other value gives
    ''' 0.
    ''' </summary>
    Public Shared Function vTephra(ByVal VEI As Integer) As Double
        If VEI = 0 Then
            Return 1.0E+3
        ElseIf VEI = 1 Then
            Return 1.0E+4
        ElseIf VEI = 2 Then
            Return 1.0E+6
        ElseIf VEI = 3 Then
            Return 1.0E+7
        ElseIf VEI = 4 Then
            Return 1.0E+8
        ElseIf VEI = 5 Then
            Return 1.0E+9
        ElseIf VEI = 6 Then
            Return 1.0E+10
        ElseIf VEI = 7 Then
            Return 1.0E+11
        ElseIf VEI = 8 Then
            Return 1.0E+12
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Heights below 1 give 1e6, below 5 give 2e6, and 5 or more give 4e6.
    ''' </summary>
    Public Shared Function vTephraCol(ByVal Col As Double) As Double
        If Col < 1.0D / 10 Then
            Return 10 ^ 6
        ElseIf Col < 1 Then
            Return 10 ^ 6
        ElseIf Col < 5 Then
            Return 2 * 10 ^ 6
        ElseIf Col < 15 Then
            Return 4 * 10 ^ 6
        ElseIf Col < 25 Then
            Return 4 * 10 ^ 6
        Else
            Return 4 * 10 ^ 6
        End If
    End Function
    Public Shared Sub NewInt(ByVal grid As ModGRN)
        Int.IgualaGridHeaderCon(grid)
        Int.ResizeGrid()
        Int2.IgualaGridHeaderCon(grid)
        Int2.ResizeGrid()
        For i As Integer = 1 To grid.Nx
            For j As Integer = 1 To grid.Ny
                Int.SetZValue(i, j, 0)
                Int2.SetZValue(i, j, 0)
            Next
        Next
        Int.SetZlo(0)
        Int.SetZhi(0)
        Int2.SetZlo(0)
        Int2.SetZhi(0)
    End Sub
    Public Shared Sub addInt(ByVal grid As ModGRN)
        For i As Integer = 1 To grid.Nx
            For j As Integer = 1 To grid.Ny
                ' Both operands become Single before adding, so the sums keep only single
                ' precision.
                Int.SetZValue(i, j, CSng(Int.GetZ(i, j)) + CSng(grid.GetZ(i, j)))
                Int2.SetZValue(i, j, CSng(Int2.GetZ(i, j)) + CSng(grid.GetZ(i, j) ^ 2))
            Next
        Next
    End Sub
End Class
