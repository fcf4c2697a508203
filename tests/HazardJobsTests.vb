Imports Xunit
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports VHAST
Imports System.Reflection

''' <summary>Issue 5's topography, vent grid, VEI table and result jobs, through the classes as Main joins them.</summary>
Public Class HazardJobsTests
    Implements IDisposable

    Private Shared ReadOnly Formularios As Object = GetType(Evaluador).Assembly.GetType("VHAST.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)

    ''' <summary>The default Main's map does not redraw; its shared mouse handlers go and it is dropped when never shown (as in AnalysisTests).</summary>
    Public Sub New()
        CType(GetType(Main).GetProperty("SELDATIXView1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Principal), SELDATIX.SELDATIXView).HabilitarRedibujado = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each evento As String In {"ChangeMouseEvent", "ClickMouseEvent"}
            GetType(SELDATIX.SELDATIXView).GetField(evento, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
        If Not Principal.Created Then Formularios.GetType().GetProperty("Main").SetValue(Formularios, Nothing)
    End Sub

    Private Shared ReadOnly Property Principal As Main
        Get
            Return CType(Formularios.GetType().GetProperty("Main").GetValue(Formularios), Main)
        End Get
    End Property

    ''' <summary>A 41 x 41 UTM grid file over (1000..hi, 1000..hi) with height z(x, y).</summary>
    Private Shared Function Grilla(z As Func(Of Double, Double, Double), Optional hi As Double = 5000) As String
        Dim g As New ModGRN(Enumeraciones.TipoVariable.Altura, 41, 41, 1000, hi, 1000, hi, 0, 0)
        For i As Integer = 1 To 41
            For j As Integer = 1 To 41
                Dim p As PointType = g.GetCoordinates(i, j)
                g.SetZValue(i, j, z(p.x, p.y))
            Next
        Next
        Dim archivo As String = IO.Path.GetTempFileName()
        g.WriteGRNToFile(archivo)
        Return archivo
    End Function

    <Fact>
    Public Sub TopographyIsReducedOnItsOwnPlacesSavedAndRestored()
        Dim e As New Evaluador
        e.cargarTopografia(Grilla(Function(x, y) 0.2 * x + 0.1 * y), False)
        e.ReduceTopography(2, 2)
        Dim t As ModGRN = e.darTopografia().darTopografia()
        Assert.Equal(20, t.Nx)
        For Each ij As Integer() In {({1, 1}), ({7, 3}), ({20, 20})}
            Dim p As PointType = t.GetCoordinates(ij(0), ij(1))
            Assert.Equal(0.2 * p.x + 0.1 * p.y, p.z, 6)
        Next
        Dim guardado As String = IO.Path.GetTempFileName()
        e.SaveTopoFile(guardado)
        Dim leido As New ModGRN(Enumeraciones.TipoVariable.Altura)
        leido.ReadGRNFromFile(guardado)
        Assert.Equal(20, leido.Nx)
        Assert.Equal(t.GetZ(7, 3), leido.GetZ(7, 3), 3)
        e.RestoreTopogaphy()
        Assert.Equal(41, e.darTopografia().darTopografia().Nx)
    End Sub

    <Fact>
    Public Sub SusceptibilityFromThreePointsPeaksAtThePoints()
        Dim e As New Evaluador
        PanelTopografia.UTM = True
        ' 1 m cells, so that the chance of a vent per cell stays well below 1.
        e.cargarTopografia(Grilla(Function(x, y) 100, 1040), False)
        Dim puntos As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(puntos, {"3", "1010,1010", "1030,1010", "1020,1030"})
        e.crearSusceptibilidad(puntos, "3")
        Dim maximos As List(Of PointType) = e.darSusceptibilidad().getMaximos()
        Assert.Equal({"1010,1010", "1020,1030", "1030,1010"}, maximos.Select(Function(p) p.x & "," & p.y).OrderBy(Function(s) s).ToArray())
        Assert.Equal(3, e.darSusceptibilidad().NumeroMaximos)
    End Sub
End Class
