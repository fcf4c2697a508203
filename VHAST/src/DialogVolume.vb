''' <summary>
''' Plots a normal curve of volume percentage against phi, limited to the range between a lower and
''' an upper limit, and redraws it whenever any of the four input boxes (mean, deviation, lower
''' limit, upper limit) changes. Each TextChanged handler calls UpdateGraph, which validates the
''' input, has ComputeGraph fill the shared phi and V arrays, and hands them to the chart. The
''' public fields keep the last plotted values for whoever opened the dialog.
''' </summary>
Public Class DialogVolume

    ''' <summary>
    ''' These fields are assigned only inside ComputeGraph, so they hold the last plotted input, not
    ''' necessarily the current text.
    ''' </summary>
    Public mphi As Double
    Public sphi As Double
    Public L1 As Double, L2 As Double

    ''' <summary>
    ''' Indices 0 to 100 give 101 points, matching the 100 steps taken in ComputeGraph.
    ''' </summary>
    Private V(100) As Double
    Private phi(100) As Double

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' Or evaluates all four checks, and any non-numeric box turns a click on OK into a Cancel
        ' result.
        If Not IsNumeric(TextBoxFhiInf.Text) Or Not IsNumeric(TextBoxmPhi.Text) Or
        Not IsNumeric(TextBoxPhiSup.Text) Or Not IsNumeric(TextBoxsPhi.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogVolume_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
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
        ZedGraphControlA.GraphPane.XAxis.Title.Text = My.Resources.Phi
        ZedGraphControlA.GraphPane.XAxis.Title.FontSpec.Size = 18
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        ZedGraphControlA.GraphPane.XAxis.Scale.FontSpec.Size = 18

        ZedGraphControlA.GraphPane.YAxis.Title.IsVisible = True
        ZedGraphControlA.GraphPane.YAxis.Title.Text = My.Resources.VolumePercentage & " (%)"
        ZedGraphControlA.GraphPane.YAxis.Title.FontSpec.Size = 18
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        ZedGraphControlA.GraphPane.YAxis.Scale.FontSpec.Size = 18

        ZedGraphControlA.IsShowContextMenu = True
        ZedGraphControlA.IsShowPointValues = True

    End Sub

    Private Sub ComputeGraph()

        Dim cd As Double
        ' These are implicit string-to-Double conversions; UpdateGraph has already checked that
        ' every box is numeric.
        mphi = TextBoxmPhi.Text
        sphi = TextBoxsPhi.Text
        L1 = TextBoxFhiInf.Text
        L2 = TextBoxPhiSup.Text

        Dim paso As Double
        ' For example, L1 = 0 and L2 = 5 give a step of 0.05, so phi runs 0, 0.05, … 5.
        paso = (L2 - L1) / 100

        Dim i As Integer

        ' cd scales the density so that its area over [L1, L2] is about 1, which makes V a
        ' percentage of the whole.
        cd = SetNormalDistFactor(mphi, sphi, L1, L2)

        For i = 0 To 100 Step 1
            phi(i) = L1 + (i * paso)
            V(i) = 100 * cd * Math.Exp((-1) * ((phi(i) - mphi) ^ 2) / (2 * sphi ^ 2)) / (Math.Sqrt(2 * Math.PI) * sphi)
        Next

    End Sub

    Private Sub UpdateGraph()

        If Not IsNumeric(TextBoxFhiInf.Text) Or Not IsNumeric(TextBoxmPhi.Text) Or
            Not IsNumeric(TextBoxPhiSup.Text) Or Not IsNumeric(TextBoxsPhi.Text) Then
            Return
        End If

        ' Equal limits would make the step zero in both ComputeGraph and SetNormalDistFactor, so
        ' nothing is drawn.
        If CDbl(TextBoxFhiInf.Text) = CDbl(TextBoxPhiSup.Text) Then
            Return
        End If

        ComputeGraph()

        ' The old curve is cleared so the pane only ever shows the current one.
        ZedGraphControlA.GraphPane.CurveList.Clear()
        ZedGraphControlA.GraphPane.AddCurve("", phi, V, Color.Black, ZedGraph.SymbolType.None)

        ZedGraphControlA.RestoreScale(ZedGraphControlA.GraphPane)

    End Sub

    Private Function SetNormalDistFactor(ByVal mean As Double, ByVal desv As Double, ByVal L1 As Double, ByVal L2 As Double) As Double
        Dim cd As Double = 0
        ' If L2 < L1, dx is negative and the loop counts downward; Math.Abs keeps each strip's
        ' area positive.
        Dim dx As Double = (L2 - L1) / 100
        Dim x As Double

        ' This is a rectangle sum over about 101 samples; accumulated floating-point error in x
        ' can drop the last sample.
        For x = L1 To L2 Step dx
            cd += Math.Abs(dx) * (Math.Exp((-1) * ((x - mean) ^ 2) / (2 * (desv ^ 2))) / (Math.Sqrt(2 * Math.PI) * desv))
        Next

        ' Returning the reciprocal turns the area into a normalising multiplier.
        Return 1 / cd
    End Function

    ''' <summary>
    ''' TextChanged fires on every keystroke, so partial entries such as "-" fail the numeric check
    ''' and leave the old graph in place.
    ''' </summary>
    Private Sub TextBoxmPhi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxmPhi.TextChanged
        UpdateGraph()
    End Sub

    Private Sub TextBoxsPhi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxsPhi.TextChanged
        UpdateGraph()
    End Sub

    Private Sub TextBoxFhiInf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFhiInf.TextChanged
        UpdateGraph()
    End Sub

    Private Sub TextBoxPhiSup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxPhiSup.TextChanged
        UpdateGraph()
    End Sub
End Class
