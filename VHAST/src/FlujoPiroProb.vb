''' <summary>
''' Groups a cone angle, an accessibility-check flag and a private point list.
''' </summary>
Public Class FlujoPiroProb

    Private intensidades As ZedGraph.PointPairList

    Public Property AnguloCono As Double

    Public Property VerificarAccesibilidad As Boolean

End Class
