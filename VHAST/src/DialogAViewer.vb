' Plots a normalized vertical volume distribution as a ZedGraph curve of volume percent against
' height percent. Editing the A text box or choosing a phi value stores the input in the shared
' fields A and phi, then calls ActualizaGrafica, which fills z and V by evaluating VolumeDist at
' 101 heights. VolumeDist divides A by a velocity from vel, which takes the smaller of two
' estimates built from the density rho gives for phi. Until a phi is selected, phi stays at its
' default of 0.
Option Explicit On

Imports System.Math

Public Class DialogAViewer

    Public A As Double
    ''' <summary>
    ''' Heights as percentages of the column, filled in 101 equal steps from 0 to 100.
    ''' </summary>
    Dim z(0 To 100) As Double
    ''' <summary>
    ''' Volume values paired with z, rescaled so the largest entry becomes 100.
    ''' </summary>
    Dim V(0 To 100) As Double
    Dim phi As Double
    Public Const va0 As Double = 1.832E-05 'Viscosidad en Pa*s
    Public Const ra0 As Double = 1.225 '%kg/m^3
    Public Const Ta0 As Double = 288 ' K
    Const zT As Double = 10000 'Top de la columna en m
    Const g As Double = 9.81 'Gravedad en m/s^2
    Const D As Double = 3.4 'Diametro en km


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogAViewer_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ZedGraphControlA.GraphPane.Border.IsVisible = False

        ZedGraphControlA.GraphPane.XAxis.MinorGrid.IsVisible = False
        ZedGraphControlA.GraphPane.XAxis.MajorGrid.IsVisible = False
        ZedGraphControlA.GraphPane.XAxis.Scale.Max = 8
        ZedGraphControlA.GraphPane.XAxis.Scale.Min = 0
        ZedGraphControlA.GraphPane.XAxis.Scale.MinorStep = 1

        ZedGraphControlA.GraphPane.YAxis.MinorGrid.IsVisible = False
        ZedGraphControlA.GraphPane.YAxis.MajorGrid.IsVisible = False

        ZedGraphControlA.GraphPane.Title.IsVisible = False
        ZedGraphControlA.GraphPane.Legend.IsVisible = False

        ZedGraphControlA.GraphPane.XAxis.Title.IsVisible = True
        ZedGraphControlA.GraphPane.XAxis.Title.Text = My.Resources.Resources.VolumePercentage + " (%)"
        ZedGraphControlA.GraphPane.XAxis.Title.FontSpec.Size = 18
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.Size = 18

        ZedGraphControlA.GraphPane.YAxis.Title.IsVisible = True
        ZedGraphControlA.GraphPane.YAxis.Title.Text = My.Resources.Resources.HeigthPercentage + " (%)"
        ZedGraphControlA.GraphPane.YAxis.Title.FontSpec.Size = 18
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.Size = 18

        ZedGraphControlA.IsShowContextMenu = True
        ZedGraphControlA.IsShowPointValues = True

        CenterToScreen()

    End Sub

    ''' <summary>
    ''' Rebuilds z and V from the current A and phi, then replaces any previous curve; with i = 50,
    ''' z is 100 * 50 / 100 = 50.
    ''' </summary>
    Private Sub ActualizaGrafica()

        Dim i As Integer
        Dim Vn As Double
        For i = 0 To UBound(z)
            z(i) = 100 * i / UBound(z)
            V(i) = 100 * VolumeDist(phi, z(i))
        Next

        ' Normalizing by the peak makes the curve shape independent of the factor of 100 and of
        ' the denominator in VolumeDist; a peak of 0 would make every V a division by zero.
        Vn = Maximum(V)

        For i = 0 To UBound(V)
            V(i) = 100 * V(i) / Vn
        Next

        ZedGraphControlA.GraphPane.CurveList.Clear()

        ' V is the X data and z the Y data, so height runs up the vertical axis.
        ZedGraphControlA.GraphPane.AddCurve("", V, z, Color.Black, ZedGraph.SymbolType.None)
        ZedGraphControlA.RestoreScale(ZedGraphControlA.GraphPane)

    End Sub

    ''' <summary>
    ''' Starts from 0, so an array with no positive entry returns 0 rather than its true maximum.
    ''' </summary>
    Private Function Maximum(y() As Double) As Double

        Dim a As Double = 0
        Dim i As Integer


        For i = 0 To UBound(y)

            If a < y(i) Then
                a = y(i)
            End If

        Next

        Return a

    End Function

    ''' <summary>
    ''' With x = zi / 100 and Dest = A / vel, evaluates Dest^2 * (1 - x) * exp(Dest * (x - 1))
    ''' divided by 1 - (1 + Dest) * exp(-Dest); the result is 0 at the top (zi = 100), and A = 0
    ''' makes both numerator and denominator 0.
    ''' </summary>
    Private Function VolumeDist(phi As Double, zi As Double)

        Dim Dest As Double

        Dest = A / vel(phi)

        Return ((Dest) ^ 2 * (1 - zi / 100) * Exp(Dest * (zi / 100 - 1))) / (1 - (1 + Dest) * Exp(-1 * Dest))

    End Function

    ''' <summary>
    ''' Steps density by phi: phi = 2 gives 1200, phi of 3 or more gives 2380, and phi below 1 gives
    ''' 800.
    ''' </summary>
    Private Function rho(phi As Double) As Double

        If phi >= 3 Then
            Return 2380
        ElseIf phi >= 1 Then
            Return 1200
        Else
            Return 800
        End If

        'Como no se sabe, ponemos una densidad intermedia del metodo de Carey

    End Function

    Private Function vel(phi As Double) As Double

        Dim T As Double = 223.0
        Dim Cd As Double = 0.4118403330248154
        ' Viscosity at the fixed temperature T, scaled from the reference constants va0 and Ta0.
        Dim vgamma As Double = va0 * (681 / (T + 393)) * (T / Ta0) ^ 1.5
        Dim Vgt As Double
        Dim Vinf As Double

        Vgt = 2 ^ (-2 * phi - 1) * rho(phi) * g / (9 * 10 ^ 6 * vgamma)
        Vinf = Sqrt(2 ^ (2 - phi) * rho(phi) * g / (10200 * Cd))

        ' The smaller of the two estimates is the velocity that VolumeDist divides A by.
        Return Min(Vgt, Vinf)

    End Function

    Private Sub TextBoxA_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxA.TextChanged

        ' Non-numeric text is ignored, so A and the graph keep their previous values while the
        ' user types.
        If IsNumeric(TextBoxA.Text) = False Then
            Exit Sub
        Else
            A = TextBoxA.Text
            ActualizaGrafica()
        End If

    End Sub

    Private Sub ComboBoxPhi_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxPhi.SelectedIndexChanged
        ' The combo text is converted implicitly to Double; text that cannot be converted raises
        ' an exception.
        phi = ComboBoxPhi.Text()
        LabelTamaño.Text = SetSizeString(phi)
        ActualizaGrafica()
    End Sub

    ''' <summary>
    ''' The Double phi is converted to Integer on the call; values outside -5 to 10 fall through the
    ''' Select, and the function returns Nothing.
    ''' </summary>
    Private Function SetSizeString(phi As Integer)

        Select Case phi
            Case -5, -4, -3, -2, -1
                Return My.Resources.Resources.Laphili
            Case 0, 1, 2, 3, 4
                Return My.Resources.Resources.CoarseAsh
            Case 5, 6, 7, 8, 9, 10
                Return My.Resources.Resources.FineAsh
            Case Else
        End Select
    End Function

End Class
