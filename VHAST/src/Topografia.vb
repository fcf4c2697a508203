' Keeps one elevation grid read from a GRN file, which can be coarsened by bilinear resampling,
' restored by rereading the source file, and saved. Loading first copies the source into a fixed
' temporary folder; errors while creating that folder or copying are swallowed, so reading the
' grid still goes ahead.
Imports WELTEZO.FileTypes
Imports Crisis.Geometry

Public Class Topografia
    ''' <summary>
    ''' Starts as an empty elevation grid; reduce and restore replace this object, so grids returned
    ''' earlier by darTopografia keep their old values.
    ''' </summary>
    Private topo As ModGRN = New ModGRN(Enumeraciones.TipoVariable.Altura)
    Public Property TipoCoordenada As String
    Public Property FileName As String
    Public Const TempDir As String = "C:\VTemp"

    Public Sub cargarTopografia(fileNamePrm As String)

        ' =========================================================================
        Try
            '
            ' Creo un directorio temporal donde copiare los archivos (La ruta de la 
            ' topografia cargada puede ser muy larga ) para evitar que Matlab
            ' se caiga.
            '
            System.IO.Directory.CreateDirectory(TempDir)

        Catch ex As System.Exception
        End Try

        ' ===========================================================================
        Try
            '
            ' Copio la topografia cargada al directorio temporal para que se pueda
            ' utilizar desde Matlab
            '
            System.IO.File.Copy(fileNamePrm, "C:\VTemp\" + System.IO.Path.GetFileName(fileNamePrm))

        Catch ex As System.Exception
        End Try

        ' ===========================================================================
        topo.ReadGRNFromFile(fileNamePrm)
        ' Recorded only after a successful read; RestoreTopography rereads from this path.
        FileName = fileNamePrm

    End Sub

    Public Function darTopografia() As ModGRN
        Return topo
    End Function

    Public Sub ReduceTopography(ByVal StepX As Integer, ByVal StepY As Integer)
        ' The new size truncates: Nx = 100 with StepX = 3 gives 33 columns, spread over the same X
        ' and Y bounds as before.
        Dim Big As New ModGRN(Enumeraciones.TipoVariable.Altura, CShort(Int(topo.Nx / StepX)), CShort(Int(topo.Ny / StepY)), topo.Xlo, topo.Xhi, topo.Ylo, topo.Yhi, topo.Zlo, topo.Zhi)
        For i As Integer = 0 To Big.Nx
            For j As Integer = 0 To Big.Ny
                Dim p As New PointType((i - 1) * Big.Dx + Big.Xlo, (j - 1) * Big.Dy + Big.Ylo, 0)
                Big.SetZValue(i, j, topo.GetZValue(p, TipoInterpolacion.Bilinear))
            Next
        Next
        topo = New ModGRN(Enumeraciones.TipoVariable.Altura)
        topo.IgualaGridHeaderCon(Big)
        topo.ResizeGrid()
        For i As Integer = 0 To Big.Nx
            For j As Integer = 0 To Big.Ny
                topo.SetZValue(i, j, Big.GetZ(i, j))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Undoes any reduction by rereading the source, so cargarTopografia must have set FileName
    ''' first.
    ''' </summary>
    Public Sub RestoreTopography()
        topo = New ModGRN(Enumeraciones.TipoVariable.Altura)
        topo.ReadGRNFromFile(FileName)
    End Sub

    Public Sub SaveTopoFile(ByVal filename As String)
        topo.WriteGRNToFile(filename)
    End Sub

End Class
