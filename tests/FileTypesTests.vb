Imports Xunit
Imports WELTEZO.FileTypes
Imports Crisis.Geometry

Public Class FileTypesTests

    <Fact>
    Public Sub GrdIsWrittenAsSurfer6BinaryAndReadBack()
        ' A 3 × 2 grid over x 0..20 and y 100..110 with z from 1 to 6.
        Dim g As New ModGRN(Enumeraciones.TipoVariable.Altura, 3, 2, 0, 20, 100, 110, 1, 6)
        For i As Integer = 1 To 3
            For j As Integer = 1 To 2
                ' Node (i, j) gets i + 3(j − 1), so row j = 1 holds 1..3 and row 2 holds 4..6.
                g.SetZValue(i, j, i + 3 * (j - 1))
            Next
        Next
        Dim f As String = IO.Path.GetTempFileName()
        g.WriteGRNToFile(f)

        ' The layout clsGRDFile reads: signature, int16 nx/ny, six doubles, then rows from ylo with x fastest.
        Dim b() As Byte = IO.File.ReadAllBytes(f)
        Assert.Equal("DSBB", Text.Encoding.ASCII.GetString(b, 0, 4))
        Assert.Equal(3S, BitConverter.ToInt16(b, 4))
        Assert.Equal(2S, BitConverter.ToInt16(b, 6))
        ' The six doubles start at byte 8 as xlo, xhi, ylo, yhi, zlo, zhi, so yhi sits at byte 32.
        Assert.Equal(110.0, BitConverter.ToDouble(b, 32))
        ' The header takes 4 + 2 + 2 + 6 × 8 = 56 bytes and is followed by six 4-byte floats.
        Assert.Equal(56 + 6 * 4, b.Length)
        ' Zero-based node (1, 1) is float 1 + 1 × 3 = 4, which holds node (2, 2)'s value 2 + 3 =
        ' 5.
        Assert.Equal(5.0F, BitConverter.ToSingle(b, 56 + (1 + 1 * 3) * 4))

        Dim r As New ModGRN(Enumeraciones.TipoVariable.Altura)
        r.ReadGRNFromFile(f)
        IO.File.Delete(f)
        Assert.Equal({3, 2}, {r.Nx, r.Ny})
        Assert.Equal({0.0, 20, 100, 110, 1, 6}, {r.Xlo, r.Xhi, r.Ylo, r.Yhi, r.Zlo, r.Zhi})
        ' Dx = (20 − 0) / (3 − 1) = 10.
        Assert.Equal(10.0, r.Dx)
        Assert.Equal(6.0, r.GetZ(3, 2))
        Assert.Equal(2.0, r.GetZ(2, 1))
    End Sub

    <Fact>
    Public Sub ReadingAFileThatIsNotDsbbFails()
        Dim f As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(f, "DSAA" & vbCrLf & "3 2" & vbCrLf)
        Dim g As New ModGRN(Enumeraciones.TipoVariable.Altura)
        ' A text grid ("DSAA") is expected to be refused with InvalidDataException.
        Assert.Throws(Of IO.InvalidDataException)(Sub() g.ReadGRNFromFile(f))
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub GetZValueInterpolatesBilinearlyAndHoldsTheEdgeOutside()
        ' Nodes at x = 0, 10 and y = 0, 10: z = x + 2y.
        Dim g As New ModGRN(Enumeraciones.TipoVariable.Altura, 2, 2, 0, 10, 0, 10, 0, 30)
        g.SetZValue(1, 1, 0) : g.SetZValue(2, 1, 10) : g.SetZValue(1, 2, 20) : g.SetZValue(2, 2, 30)
        ' At (5, 5) the expected value is 5 + 2 × 5 = 15.
        Assert.Equal(15.0, g.GetZValue(New PointType(5, 5, 0), TipoInterpolacion.Bilineal), 9)
        Assert.Equal(2.5 + 15, g.GetZValue(New PointType(2.5, 7.5, 0), TipoInterpolacion.Bilinear), 9)
        ' A point past the upper corner is expected to hold the corner node's value 30.
        Assert.Equal(30.0, g.GetZValue(New PointType(50, 50, 0), TipoInterpolacion.Bilinear), 9)
        ' x 7 is nearer node 2 at 10 and y 2 is nearer node 1 at 0, so the expected indices are
        ' the nearest node's.
        Assert.Equal(New Point(2, 1), g.SacaIndices(New PointType(7, 2, 0), TipoInterpolacion.Bilineal))
        Assert.False(g.InsideGrid(New PointType(11, 5, 0)))
    End Sub

End Class
