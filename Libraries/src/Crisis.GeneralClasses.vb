Namespace Crisis.GeneralClasses.Clases

    ''' <summary>The sites where results are computed: Nx x Ny nodes from (Xlo, Ylo), row by row with x varying fastest.</summary>
    Public Class MallaCalculo
        Public Nx As Integer
        Public Ny As Integer
        Public Xlo As Double
        Public Ylo As Double
        Public Dx As Double
        Public Dy As Double
        Public Sitios As New List(Of Geometry.PointType)

        ''' <summary>Fills the mesh with the nodes of a regular grid; both kinds of sites are laid out so, and archivo is not read.</summary>
        Public Sub LlenaMalla(tipo As GeneralFunctions.Enumerations.TipoSitios, xlo As Double, ylo As Double, nx As Integer, ny As Integer, dx As Double, dy As Double, Optional archivo As String = "")
            Me.Nx = nx : Me.Ny = ny : Me.Xlo = xlo : Me.Ylo = ylo : Me.Dx = dx : Me.Dy = dy
            Sitios.Clear()
            For j As Integer = 0 To ny - 1
                For i As Integer = 0 To nx - 1
                    Sitios.Add(New Geometry.PointType(xlo + i * dx, ylo + j * dy, 0))
                Next
            Next
        End Sub
    End Class

End Namespace
