Namespace Crisis.Geometry

    ''' <summary>A point: x (longitude or easting), y (latitude or northing), z (elevation or value).</summary>
    Public Class PointType
        Public x As Double
        Public y As Double
        Public z As Double

        ''' <summary>Kilometres in one degree of a great circle (Earth radius 6371 km).</summary>
        Private Const KmPorGrado As Double = 6371.0 * Math.PI / 180.0

        Public Sub New()
        End Sub

        Public Sub New(p As PointType)
            IgualaCon(p)
        End Sub

        Public Sub New(x As Double, y As Double)
            Me.x = x : Me.y = y
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub

        ''' <summary>The point at the origin.</summary>
        Public Shared Function PuntoNulo() As PointType
            Return New PointType(0, 0, 0)
        End Function

        Public Sub IgualaCon(p As PointType)
            x = p.x : y = p.y : z = p.z
        End Sub

        ''' <summary>This geographic point (degrees) in km east and north of origin.</summary>
        Public Function KiloNormaliza(origin As PointType) As PointType
            Return New PointType((x - origin.x) * KmPorGrado * Math.Cos(origin.y * Math.PI / 180.0), (y - origin.y) * KmPorGrado, z)
        End Function

        ''' <summary>Great-circle distance in km between two geographic points (degrees).</summary>
        Public Function DistGeo(p1 As PointType, p2 As PointType) As Double
            Dim la1 As Double = p1.y * Math.PI / 180.0, la2 As Double = p2.y * Math.PI / 180.0
            Dim dla As Double = la2 - la1, dlo As Double = (p2.x - p1.x) * Math.PI / 180.0
            Dim h As Double = Math.Sin(dla / 2) ^ 2 + Math.Cos(la1) * Math.Cos(la2) * Math.Sin(dlo / 2) ^ 2
            Return 2 * 6371.0 * Math.Asin(Math.Min(1.0, Math.Sqrt(h)))
        End Function

        Public Shared Operator *(p As PointType, k As Double) As PointType
            Return New PointType(p.x * k, p.y * k, p.z * k)
        End Operator
    End Class

    ''' <summary>A rectangle from (Xmin, Ymin) to (Xmax, Ymax).</summary>
    Public Class BoundingBox
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
    End Class

End Namespace
