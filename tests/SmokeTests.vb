Imports Xunit

Public Class GeometryTests
    <Fact>
    Public Sub KiloNormalizaGivesKilometresFromOrigin()
        Dim o As New Crisis.Geometry.PointType(0, 0, 0)
        Dim p As New Crisis.Geometry.PointType(1, 1, 0)
        Dim k As Crisis.Geometry.PointType = p.KiloNormaliza(o)
        ' One degree near the equator spans about 111.2 km, so (1,1) maps to roughly 111.2 km on
        ' each axis and lies about √2 × 111.2 ≈ 157.3 km from the origin.
        Assert.InRange(k.x, 111.1, 111.3)
        Assert.InRange(k.y, 111.1, 111.3)
        Assert.InRange(p.DistGeo(o, p), 157.0, 157.5)
    End Sub
End Class
