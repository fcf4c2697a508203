Namespace WELTEZO.FileTypes

    ''' <summary>Extent of a regular grid: Nx columns by Ny rows from (Xlo, Ylo) to (Xhi, Yhi), values in Zlo..Zhi.</summary>
    Public Class GridHeader
        Public Nx As Integer
        Public Ny As Integer
        Public Xlo As Double
        Public Xhi As Double
        Public Ylo As Double
        Public Yhi As Double
        Public Zlo As Double
        Public Zhi As Double

        ''' <summary>Spacing between columns.</summary>
        Public ReadOnly Property Dx As Double
            Get
                Return If(Nx > 1, (Xhi - Xlo) / (Nx - 1), 0)
            End Get
        End Property

        ''' <summary>Spacing between rows.</summary>
        Public ReadOnly Property Dy As Double
            Get
                Return If(Ny > 1, (Yhi - Ylo) / (Ny - 1), 0)
            End Get
        End Property
    End Class

End Namespace
