Imports System.Reflection
Imports VHAST

''' <summary>
''' The program's default Main form (My.Forms.Main) as the form tests reach it. analizar's status and
''' cancel polls use it: its map does not redraw, its handlers of the map's shared mouse events are
''' taken off after each test and it is thrown away when never shown, so that other tests' maps and
''' one test's message pumping don't reach each other.
''' </summary>
Module MainDePrueba
    Public Const Ni As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly Formularios As Object = GetType(Evaluador).Assembly.GetType("VHAST.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)

    ''' <summary>My.Forms.Main; set to Nothing, the form is disposed and the next read makes a new one.</summary>
    Public Property Principal As Main
        Get
            Return CType(Formularios.GetType().GetProperty("Main").GetValue(Formularios), Main)
        End Get
        Set(value As Main)
            Formularios.GetType().GetProperty("Main").SetValue(Formularios, value)
        End Set
    End Property

    Public Function Miembro(obj As Object, nombre As String) As Object
        Return obj.GetType().GetProperty(nombre, Ni Or BindingFlags.Public).GetValue(obj)
    End Function

    ''' <summary>A string of VHAST's resources.</summary>
    Public Function Texto(nombre As String) As String
        Return New Resources.ResourceManager("VHAST.Resources", GetType(Evaluador).Assembly).GetString(nombre)
    End Function

    ''' <summary>A 41 x 41 UTM grid file over (1000..hi, 1000..hi) with value z(x, y).</summary>
    Public Function GrillaUtm(z As Func(Of Double, Double, Double), Optional hi As Double = 5000) As String
        Dim g As New WELTEZO.FileTypes.ModGRN(WELTEZO.FileTypes.Enumeraciones.TipoVariable.Altura, 41, 41, 1000, hi, 1000, hi, 0, 0)
        For i As Integer = 1 To 41
            For j As Integer = 1 To 41
                Dim p As Crisis.Geometry.PointType = g.GetCoordinates(i, j)
                g.SetZValue(i, j, z(p.x, p.y))
            Next
        Next
        Dim archivo As String = IO.Path.GetTempFileName()
        g.WriteGRNToFile(archivo)
        Return archivo
    End Function

    Public Sub SinRedibujar()
        CType(Miembro(Principal, "SELDATIXView1"), SELDATIX.SELDATIXView).HabilitarRedibujado = False
    End Sub

    Public Sub Libera()
        For Each evento As String In {"ChangeMouseEvent", "ClickMouseEvent"}
            GetType(SELDATIX.SELDATIXView).GetField(evento, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
        If Not Principal.Created Then Principal = Nothing
        ' Each run shows the metadata of the file it wrote.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(v) v.Text = Texto("MDIntro") & "VHAST").ToList()
            f.Close()
        Next
    End Sub
End Module

''' <summary>A test class whose tests reach My.Forms.Main: its map does not redraw, and it is let go after each test.</summary>
Public MustInherit Class ConMainDePrueba
    Implements IDisposable

    Public Sub New()
        SinRedibujar()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Libera()
    End Sub
End Class
