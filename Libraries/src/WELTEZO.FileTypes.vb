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

    ''' <summary>How a grid is read between its nodes. Every kind is read bilinearly.</summary>
    Public Enum TipoInterpolacion
        Bilineal = 1
        Bilinear = 1
        Biquadratic = 2
        SplinesBicubicos = 3
    End Enum

    ''' <summary>
    ''' A regular grid of values: node (i, j), column i = 1..Nx at Xlo + (i - 1) * Dx and row j = 1..Ny at
    ''' Ylo + (j - 1) * Dy. Storage also holds index 0 of each axis, which some callers write. Files are
    ''' Surfer-6 binary grids: "DSBB", int16 nx, int16 ny, doubles xlo, xhi, ylo, yhi, zlo, zhi, then ny rows
    ''' of nx float32 from the row at ylo.
    ''' </summary>
    Public Class ModGRN
        Inherits GridHeader

        Public ReadOnly Tipo As Enumeraciones.TipoVariable
        Private z(,) As Double

        Public Sub New(tipo As Enumeraciones.TipoVariable)
            Me.Tipo = tipo
        End Sub

        Public Sub New(tipo As Enumeraciones.TipoVariable, nx As Integer, ny As Integer, xlo As Double, xhi As Double, ylo As Double, yhi As Double, zlo As Double, zhi As Double)
            Me.Tipo = tipo
            FillGridHeader(nx, ny, xlo, xhi, ylo, yhi, zlo, zhi)
            ResizeGrid()
        End Sub

        ''' <summary>Sets the header; the nodes stay as they are (ResizeGrid allocates them).</summary>
        Public Sub FillGridHeader(nx As Integer, ny As Integer, xlo As Double, xhi As Double, ylo As Double, yhi As Double, zlo As Double, zhi As Double)
            Me.Nx = nx : Me.Ny = ny : Me.Xlo = xlo : Me.Xhi = xhi : Me.Ylo = ylo : Me.Yhi = yhi : Me.Zlo = zlo : Me.Zhi = zhi
        End Sub

        Public Sub IgualaGridHeaderCon(other As GridHeader)
            FillGridHeader(other.Nx, other.Ny, other.Xlo, other.Xhi, other.Ylo, other.Yhi, other.Zlo, other.Zhi)
        End Sub

        ''' <summary>Allocates the nodes of the header's size, all 0.</summary>
        Public Sub ResizeGrid()
            ReDim z(Nx, Ny)
        End Sub

        Public Sub SetZlo(v As Double)
            Zlo = v
        End Sub

        Public Sub SetZhi(v As Double)
            Zhi = v
        End Sub

        Public Function GetZ(i As Integer, j As Integer) As Double
            Return z(i, j)
        End Function

        Public Sub SetZValue(i As Integer, j As Integer, value As Double)
            z(i, j) = value
        End Sub

        ''' <summary>Position and value of node (i, j).</summary>
        Public Function GetCoordinates(i As Integer, j As Integer) As Crisis.Geometry.PointType
            Return New Crisis.Geometry.PointType(Xlo + (i - 1) * Dx, Ylo + (j - 1) * Dy, z(i, j))
        End Function

        Public Function InsideGrid(p As Crisis.Geometry.PointType) As Boolean
            Return p.x >= Xlo AndAlso p.x <= Xhi AndAlso p.y >= Ylo AndAlso p.y <= Yhi
        End Function

        ''' <summary>Column and row of the node nearest to p.</summary>
        Public Function SacaIndices(p As Crisis.Geometry.PointType, interp As TipoInterpolacion) As Point
            Return New Point(CInt(Math.Round((p.x - Xlo) / Dx)) + 1, CInt(Math.Round((p.y - Ylo) / Dy)) + 1)
        End Function

        ''' <summary>Value at p from the four nodes of its cell; a point outside the grid takes the value at the nearest edge.</summary>
        Public Function GetZValue(p As Crisis.Geometry.PointType, interp As TipoInterpolacion) As Double
            Dim fx As Double = Math.Min(Math.Max((p.x - Xlo) / Dx, 0), Nx - 1)
            Dim fy As Double = Math.Min(Math.Max((p.y - Ylo) / Dy, 0), Ny - 1)
            Dim i As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(fx)), Nx - 2))
            Dim j As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(fy)), Ny - 2))
            Dim tx As Double = fx - i, ty As Double = fy - j
            i += 1 : j += 1
            Return (z(i, j) * (1 - tx) + z(i + 1, j) * tx) * (1 - ty) + (z(i, j + 1) * (1 - tx) + z(i + 1, j + 1) * tx) * ty
        End Function

        Public Sub ReadGRNFromFile(fileName As String)
            Using r As New IO.BinaryReader(IO.File.OpenRead(fileName))
                ReadGRN(r)
            End Using
        End Sub

        Public Sub WriteGRNToFile(fileName As String)
            Using w As New IO.BinaryWriter(IO.File.Create(fileName))
                WriteGRN(w)
            End Using
        End Sub

        ''' <summary>Reads one DSBB grid at the reader's position; with soloCabecera only its header, skipping the nodes.</summary>
        Friend Sub ReadGRN(r As IO.BinaryReader, Optional soloCabecera As Boolean = False)
            If Text.Encoding.ASCII.GetString(r.ReadBytes(4)) <> "DSBB" Then Throw New IO.InvalidDataException("Not a Surfer-6 binary grid (DSBB).")
            Dim cols As Integer = r.ReadInt16(), rows As Integer = r.ReadInt16()
            FillGridHeader(cols, rows, r.ReadDouble(), r.ReadDouble(), r.ReadDouble(), r.ReadDouble(), r.ReadDouble(), r.ReadDouble())
            If soloCabecera Then
                r.BaseStream.Seek(4L * Nx * Ny, IO.SeekOrigin.Current)
                Return
            End If
            ResizeGrid()
            For j As Integer = 1 To Ny
                For i As Integer = 1 To Nx
                    z(i, j) = r.ReadSingle()
                Next
            Next
        End Sub

        Friend Sub WriteGRN(w As IO.BinaryWriter)
            w.Write(Text.Encoding.ASCII.GetBytes("DSBB"))
            w.Write(CShort(Nx))
            w.Write(CShort(Ny))
            For Each v As Double In {Xlo, Xhi, Ylo, Yhi, Zlo, Zhi}
                w.Write(v)
            Next
            For j As Integer = 1 To Ny
                For i As Integer = 1 To Nx
                    w.Write(CSng(z(i, j)))
                Next
            Next
        End Sub
    End Class

    ''' <summary>A shape file; VHAST only creates one.</summary>
    Public Class Shape
    End Class

    Namespace Enumeraciones

        ''' <summary>What the values of a grid stand for.</summary>
        Public Enum TipoVariable
            undefined = 0
            NODATA
            Altura
            Topo
            Float
            Homogeneo
            Susceptibilidad
            hazardtype
        End Enum

    End Namespace

End Namespace
