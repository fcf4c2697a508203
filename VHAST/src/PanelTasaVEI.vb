' Lets the user load, for each product Evaluador.FLUJOS_LAVA, FLUJOS_PIROCLASTICOS and
' CAIDA_CENIZAS, either a rate table or a table of recurrence ranges from a comma-separated file
' into a grid. Each grid is drawn as a ZedGraph bar chart, and the resulting point list goes to
' Main.setTasaVEI. A ranges table goes through actualizarGraficaRangos, which calls
' SetVEIRateFromRange to turn ranges into cumulative rates using the window typed in that
' product's toolbar box. That function writes the rates into the product's rate grid and redraws
' it through actualizarGrafica. The grids and charts hold all the state, and each handler picks
' its own product's grid, chart and window box. While magnitudes are being edited, the product
' tabs and mode radio buttons stay disabled until SetMagnitudes turns them back on.
Imports ZedGraph
Public Class PanelTasaVEI

    ''' <summary>
    ''' Runs before the Load handler: it hides all three GraphVei titles, then Load turns both axis
    ''' titles back on, so only the chart title stays hidden.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.GraphVei.GraphPane.XAxis.Title.IsVisible = False
        Me.GraphVei.GraphPane.YAxis.Title.IsVisible = False
        Me.GraphVei.GraphPane.Title.IsVisible = False
    End Sub

    Public Sub Redimensionar()
        ' Keeps the panel 25 pixels narrower than Main.PanelActual, using that width as it is at
        ' call time, so the panel follows it only when a caller invokes this after a resize.
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    ''' <summary>
    ''' Gives all six charts the same style: no border, grids, title or legend, an X range fixed
    ''' from 0 to 8 with minor step 1, 18-point Verdana axis labels, and the context menu and
    ''' point-value tooltips turned on. ZedGraphControlRangos is the only one that gets the
    ''' recurrence-range resource text as its Y title; the other five get the rate text. Any change
    ''' to the common style has to be repeated in each of the six blocks.
    ''' </summary>
    Private Sub PanelTasaVEI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ondo
        Me.GraphVei.GraphPane.Border.IsVisible = False
        'eje x
        Me.GraphVei.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.GraphVei.GraphPane.XAxis.MajorGrid.IsVisible = False
        ' Setting Max and Min explicitly turns off ZedGraph's autoscaling for X, so later
        ' AxisChange calls only rescale Y and the bars always sit on the same 0 to 8 axis.
        Me.GraphVei.GraphPane.XAxis.Scale.Max = 8
        Me.GraphVei.GraphPane.XAxis.Scale.Min = 0
        Me.GraphVei.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.GraphVei.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.GraphVei.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.GraphVei.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.GraphVei.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.GraphVei.GraphPane.XAxis.Title.IsVisible = True
        ' VEI is only the starting X title; SetMagnitudes replaces it on every chart with the
        ' entered magnitude and unit.
        Me.GraphVei.GraphPane.XAxis.Title.Text = "VEI"
        Me.GraphVei.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.GraphVei.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.GraphVei.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.GraphVei.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.GraphVei.GraphPane.YAxis.Title.IsVisible = True
        ' The Y title comes from the localized resources, so its text follows the UI culture.
        Me.GraphVei.GraphPane.YAxis.Title.Text = My.Resources.VEIRate
        Me.GraphVei.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.GraphVei.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.GraphVei.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.GraphVei.GraphPane.YAxis.Scale.FontSpec.Size = 18


        ' Both flags turn on ZedGraph's built-in right-click menu and the tooltip that shows a
        ' bar's values while hovering.
        Me.GraphVei.IsShowContextMenu = True
        Me.GraphVei.IsShowPointValues = True

        '*******************************************************************************************************
        'ondo
        Me.ZedGraphControlRangos.GraphPane.Border.IsVisible = False
        'eje x
        Me.ZedGraphControlRangos.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangos.GraphPane.XAxis.MajorGrid.IsVisible = False
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.Max = 8
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.Min = 0
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.ZedGraphControlRangos.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangos.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.ZedGraphControlRangos.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.ZedGraphControlRangos.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.ZedGraphControlRangos.GraphPane.XAxis.Title.IsVisible = True
        Me.ZedGraphControlRangos.GraphPane.XAxis.Title.Text = "VEI"
        Me.ZedGraphControlRangos.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangos.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.ZedGraphControlRangos.GraphPane.YAxis.Title.IsVisible = True
        Me.ZedGraphControlRangos.GraphPane.YAxis.Title.Text = My.Resources.RecurrenceRange
        Me.ZedGraphControlRangos.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangos.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangos.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangos.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.ZedGraphControlRangos.IsShowContextMenu = True
        Me.ZedGraphControlRangos.IsShowPointValues = True

        '*******************************************************************************************************
        'ondo
        Me.ZedGraphControlTasaPiro.GraphPane.Border.IsVisible = False
        'eje x
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.MajorGrid.IsVisible = False
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.Max = 8
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.Min = 0
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.ZedGraphControlTasaPiro.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.ZedGraphControlTasaPiro.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Title.IsVisible = True
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Title.Text = "VEI"
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Title.IsVisible = True
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Title.Text = My.Resources.VEIRate
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.ZedGraphControlTasaPiro.IsShowContextMenu = True
        Me.ZedGraphControlTasaPiro.IsShowPointValues = True

        '*******************************************************************************************************
        'ondo
        Me.ZedGraphControlTasaTefra.GraphPane.Border.IsVisible = False
        'eje x
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.MajorGrid.IsVisible = False
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.Max = 8
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.Min = 0
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.ZedGraphControlTasaTefra.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.ZedGraphControlTasaTefra.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Title.IsVisible = True
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Title.Text = "VEI"
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Title.IsVisible = True
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Title.Text = My.Resources.VEIRate
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.ZedGraphControlTasaTefra.IsShowContextMenu = True
        Me.ZedGraphControlTasaTefra.IsShowPointValues = True

        '*******************************************************************************************************
        'ondo
        Me.ZedGraphControlRangosPiro.GraphPane.Border.IsVisible = False
        'eje x
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.MajorGrid.IsVisible = False
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.Max = 8
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.Min = 0
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.ZedGraphControlRangosPiro.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.ZedGraphControlRangosPiro.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Title.IsVisible = True
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Title.Text = "VEI"
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Title.IsVisible = True
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Title.Text = My.Resources.VEIRate
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangosPiro.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.ZedGraphControlRangosPiro.IsShowContextMenu = True
        Me.ZedGraphControlRangosPiro.IsShowPointValues = True
        '*******************************************************************************************************
        'ondo
        Me.ZedGraphControlRangosTefra.GraphPane.Border.IsVisible = False
        'eje x
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.MajorGrid.IsVisible = False
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.Max = 8
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.Min = 0
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.MinorStep = 1
        'eje y
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.MinorGrid.IsVisible = False
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.MajorGrid.IsVisible = False

        'Titulo
        Me.ZedGraphControlRangosTefra.GraphPane.Title.IsVisible = False
        'Leyenda
        Me.ZedGraphControlRangosTefra.GraphPane.Legend.IsVisible = False
        'Etiqueta Eje X
        'X
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Title.IsVisible = True
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Title.Text = "VEI"
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Scale.FontSpec.Size = 18
        'Y
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Title.IsVisible = True
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Title.Text = My.Resources.VEIRate
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.ZedGraphControlRangosTefra.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.ZedGraphControlRangosTefra.IsShowContextMenu = True
        Me.ZedGraphControlRangosTefra.IsShowPointValues = True

    End Sub


    ''' <summary>
    ''' Rebuilds the rate chart of product prod from that product's rate grid and sends the same
    ''' points to Main.setTasaVEI, taking column 0 as X and column 1 as Y. It is called after a rate
    ''' file is loaded and at the end of SetVEIRateFromRange, once that function has rewritten the
    ''' grid.
    ''' </summary>
    Public Sub actualizarGrafica(ByVal prod As String)
        ' s collects the same points as the bar arrays and is what Main receives. For a prod that
        ' matches none of the three constants, nothing is drawn and s is still passed on, empty.
        Dim s As PointPairList = New PointPairList

        If prod = Evaluador.FLUJOS_LAVA Then
            ' A grid with zero or one row leaves both the chart and Main untouched, because Exit
            ' Sub comes before setTasaVEI.
            If DataGridViewTasaLava.Rows.Count <= 1 Then
                Exit Sub
            End If
        ElseIf prod = Evaluador.FLUJOS_PIROCLASTICOS Then
            If DataGridViewTasaPiro.Rows.Count <= 1 Then
                Exit Sub
            End If
        ElseIf prod = Evaluador.CAIDA_CENIZAS Then
            If DataGridViewTasaTefra.Rows.Count <= 1 Then
                Exit Sub
            End If
        End If

        If prod = Evaluador.FLUJOS_LAVA Then

            ' The arrays are declared inside each branch, so each product builds its own pair from
            ' scratch on every call.
            Dim TASAx(), TASAy() As Double
            For i As Integer = 0 To DataGridViewTasaLava.Rows.Count - 1

                ' Value is an Object, and it is converted to Double implicitly. An empty cell
                ' (Nothing) becomes 0, text that isn't a number throws InvalidCastException, and
                ' decimal text is read with the current culture's separator.
                s.Add(New PointPair(DataGridViewTasaLava.Rows.Item(i).Cells(0).Value, DataGridViewTasaLava.Rows.Item(i).Cells(1).Value))

                ' ReDim Preserve grows both arrays by one element per row while keeping earlier
                ' values, so after the loop each array holds Rows.Count values in row order.
                ReDim Preserve TASAx(i), TASAy(i)

                TASAx(i) = DataGridViewTasaLava.Rows.Item(i).Cells(0).Value
                TASAy(i) = DataGridViewTasaLava.Rows.Item(i).Cells(1).Value
            Next
            With Me.GraphVei.GraphPane
                ' Clearing first keeps exactly one bar series; without it, each update would add
                ' another series on top of the old bars.
                .CurveList.Clear()
                ' The label "1" never appears, because Load hides the legend.
                .AddBar("1", TASAx, TASAy, System.Drawing.Color.Blue)
            End With

            Me.GraphVei.GraphPane.XAxis.Title.IsVisible = True
            Me.GraphVei.GraphPane.YAxis.Title.IsVisible = True

            ' AxisChange recalculates the Y scale for the new bars and Refresh repaints; the new
            ' data shows only after both.
            Me.GraphVei.AxisChange()
            Me.GraphVei.Refresh()

        ElseIf prod = Evaluador.FLUJOS_PIROCLASTICOS Then

            Dim TASAx(), TASAy() As Double
            For i As Integer = 0 To DataGridViewTasaPiro.Rows.Count - 1

                s.Add(New PointPair(DataGridViewTasaPiro.Rows.Item(i).Cells(0).Value, DataGridViewTasaPiro.Rows.Item(i).Cells(1).Value))

                ReDim Preserve TASAx(i), TASAy(i)

                TASAx(i) = DataGridViewTasaPiro.Rows.Item(i).Cells(0).Value
                TASAy(i) = DataGridViewTasaPiro.Rows.Item(i).Cells(1).Value
            Next

            ' Same steps as the lava branch, but drawn on ZedGraphControlTasaPiro from
            ' DataGridViewTasaPiro.
            With Me.ZedGraphControlTasaPiro.GraphPane
                .CurveList.Clear()
                .AddBar("1", TASAx, TASAy, System.Drawing.Color.Blue)
            End With

            Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Title.IsVisible = True
            Me.ZedGraphControlTasaPiro.GraphPane.YAxis.Title.IsVisible = True

            Me.ZedGraphControlTasaPiro.AxisChange()
            Me.ZedGraphControlTasaPiro.Refresh()

            '*******************************************************************************************************

        ElseIf prod = Evaluador.CAIDA_CENIZAS Then


            Dim TASAx(), TASAy() As Double
            For i As Integer = 0 To DataGridViewTasaTefra.Rows.Count - 1

                s.Add(New PointPair(DataGridViewTasaTefra.Rows.Item(i).Cells(0).Value, DataGridViewTasaTefra.Rows.Item(i).Cells(1).Value))

                ReDim Preserve TASAx(i), TASAy(i)

                TASAx(i) = DataGridViewTasaTefra.Rows.Item(i).Cells(0).Value
                TASAy(i) = DataGridViewTasaTefra.Rows.Item(i).Cells(1).Value
            Next

            ' Same steps again, for the Tefra grid and chart.
            With Me.ZedGraphControlTasaTefra.GraphPane
                .CurveList.Clear()
                .AddBar("1", TASAx, TASAy, System.Drawing.Color.Blue)
            End With
            Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Title.IsVisible = True
            Me.ZedGraphControlTasaTefra.GraphPane.YAxis.Title.IsVisible = True

            Me.ZedGraphControlTasaTefra.AxisChange()
            Me.ZedGraphControlTasaTefra.Refresh()

        End If

        ' Reached for any prod that passes the row checks above, so Main gets the list matching
        ' the grid that was just drawn.
        Main.setTasaVEI(s, prod)

    End Sub

    ''' <summary>
    ''' Draws the ranges table of prod as bars and converts it into rates. The lava grid and chart
    ''' are the defaults, and only the other two constants switch them, so any other prod value is
    ''' handled as lava. The bars are built from raw values copied into VEIx and VEIy before
    ''' SetVEIRateFromRange changes the Y values of s in place. As a result, the ranges chart keeps
    ''' the loaded ranges while the rate grid receives the derived rates.
    ''' </summary>
    Public Sub actualizarGraficaRangos(ByVal prod As String)
        Dim rangos As DataGridView = DataGridViewRangosLava, grafica As ZedGraphControl = ZedGraphControlRangos
        If prod = Evaluador.FLUJOS_PIROCLASTICOS Then rangos = DataGridViewRangosPiro : grafica = ZedGraphControlRangosPiro
        If prod = Evaluador.CAIDA_CENIZAS Then rangos = DataGridViewRangosTefra : grafica = ZedGraphControlRangosTefra
        ' As in actualizarGrafica, zero or one row skips everything, including the rate conversion
        ' and the call to Main.
        If rangos.Rows.Count <= 1 Then
            Exit Sub
        End If

        Dim s As PointPairList = New PointPairList

        ' The same implicit cell-to-Double conversion as in actualizarGrafica applies here: an
        ' empty cell counts as 0, and non-numeric text throws.
        Dim VEIx(), VEIy() As Double
        ' Reads every loaded row.
        For i As Integer = 0 To rangos.Rows.Count - 1


            s.Add(New PointPair(rangos.Rows.Item(i).Cells(0).Value, rangos.Rows.Item(i).Cells(1).Value))

            ReDim Preserve VEIx(i), VEIy(i)


            VEIx(i) = rangos.Rows.Item(i).Cells(0).Value
            VEIy(i) = rangos.Rows.Item(i).Cells(1).Value

        Next

        ' The ranges chart is filled here but only repainted after the conversion below, once
        ' AxisChange has run.
        With grafica.GraphPane
            .CurveList.Clear()
            .AddBar("1", VEIx, VEIy, System.Drawing.Color.Blue)
        End With

        grafica.GraphPane.XAxis.Title.IsVisible = True
        grafica.GraphPane.YAxis.Title.IsVisible = True


        ' SetVEIRateFromRange rewrites s and the rate grid, and through actualizarGrafica it
        ' already sends the grid's points to Main. This call then sends the returned list to
        ' Main.setTasaVEI under the same prod.
        Main.setTasaVEI(SetVEIRateFromRange(s, prod), prod)
        grafica.AxisChange()
        grafica.Refresh()

    End Sub

    ''' <summary>
    ''' Converts recurrence ranges into cumulative rates for a window delT. Each positive Y first
    ''' becomes delT / Y. Then each Y becomes the sum of its own value and every later one in list
    ''' order, divided by delT. Example with delT = 10 and Y = 5, 20, 0, 50: the first pass gives 2,
    ''' 0.5, 0, 0.2, and the second gives 0.27, 0.07, 0.02, 0.02. Because the sums follow list
    ''' order, the order of the rows in the file decides what each rate includes.
    ''' </summary>
    Public Function SetVEIRateFromRange(ByVal range As PointPairList, ByVal prod As String) As PointPairList
        Dim delT As Double
        Dim ventana As ToolStripTextBox = ToolStripTextBoxVentanaLava, tasas As DataGridView = DataGridViewTasaLava
        If prod = Evaluador.FLUJOS_PIROCLASTICOS Then ventana = ToolStripTextBoxVentanaPiro : tasas = DataGridViewTasaPiro
        If prod = Evaluador.CAIDA_CENIZAS Then ventana = ToolStripTextBoxVentanaTefra : tasas = DataGridViewTasaTefra
        ' Text that IsNumeric rejects, or an empty box, falls back to a window of 1. The first
        ' pass then yields 1 / Y, and the second pass divides by 1.
        If ventana.Text = "" Or Not IsNumeric(ventana.Text) Then
            delT = 1
        Else
            ' The text is converted to Double implicitly, after IsNumeric has accepted it.
            delT = ventana.Text
        End If


        For i = 0 To range.Count - 1
            ' Zero and negative ranges are left as they are, which avoids dividing by zero. They
            ' still take part in the sums of the next loop.
            If range(i).Y > 0 Then
                ' PointPair is a reference type, so this changes the points in the caller's list s
                ' rather than copies of them.
                range(i).Y = delT / range(i).Y
            End If
        Next


        ' The loop has to run forward. SumaEventos(range, i) reads only index i and above, and
        ' those entries have not been overwritten yet. Running backward would sum values already
        ' divided by delT.
        For i = 0 To range.Count - 1
            range(i).Y = SumaEventos(range, i) / (delT)
        Next


        ' The rate grid is emptied and refilled with one row per range point, replacing any
        ' earlier rate table for this product, whether it was loaded from a file or derived.
        tasas.Rows.Clear()
        ' Passing an integer to Rows.Add adds that many blank rows, which the loop below fills by
        ' column and row index.
        tasas.Rows.Add(range.Count)

        For i = 0 To range.Count - 1
            tasas.Item(0, i).Value = range(i).X
            tasas.Item(1, i).Value = range(i).Y
        Next

        ' Redraws the rate chart from the grid just filled, which also sends that grid's points to
        ' Main.
        actualizarGrafica(prod)

        Return range
    End Function

    ''' <summary>
    ''' Sums Y from index start to the end of the list. A start at or past Count returns 0, because
    ''' the loop body never runs.
    ''' </summary>
    Public Function SumaEventos(ByVal eventos As PointPairList, ByVal start As Integer) As Double
        Dim Ps_gp As Double = 0
        For i = start To eventos.Count - 1
            Ps_gp += eventos(i).Y
        Next
        Return Ps_gp
    End Function

    ''' <summary>
    ''' Loads a lava rate table from a file the user picks. Each line is split on commas and its
    ''' fields become one grid row, with the first field in column 0. Any exception from opening,
    ''' reading, adding rows or drawing is passed to Main.showError.
    ''' </summary>
    Private Sub ToolStripButtonTasaLava_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonTasaLava.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                ' FreeFile returns a file number not currently in use; FileOpen, EOF and LineInput
                ' all refer to the file through it.
                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                ' The grid is cleared only after FileOpen has succeeded, so a file that cannot be
                ' opened leaves the old table in place.
                DataGridViewTasaLava.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    ' The fields are stored as strings. They are converted to numbers only later,
                    ' in actualizarGrafica, so a malformed value raises its error there, which is
                    ' still inside the outer Try.
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewTasaLava.Rows.Add(values)

                End While
                Finally
                ' FileClose with no argument closes every file opened through FileOpen. Placing it
                ' in Finally makes it run even when adding a row fails.
                FileClose()
                End Try

                actualizarGrafica(Evaluador.FLUJOS_LAVA)
                ' The lava ranges grid is cleared after the new rates have been drawn. The ranges
                ' chart is not redrawn, so it keeps its last bars.
                DataGridViewRangosLava.Rows.Clear()

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Checked is flipped in code on each click, and that new state decides whether the rate chart
    ''' or the rate grid is brought to the front.
    ''' </summary>
    Private Sub ToolStripButtonVerGraphLava_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphLava.Click
        ToolStripButtonVerGraphLava.Checked = Not ToolStripButtonVerGraphLava.Checked
        If ToolStripButtonVerGraphLava.Checked Then
            GraphVei.BringToFront()
        Else
            DataGridViewTasaLava.BringToFront()
        End If
    End Sub

    Private Sub ToolStripButtonVerGraphRangosLava_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphRangosLava.Click
        ToolStripButtonVerGraphRangosLava.Checked = Not ToolStripButtonVerGraphRangosLava.Checked
        If ToolStripButtonVerGraphRangosLava.Checked Then
            ZedGraphControlRangos.BringToFront()
        Else
            DataGridViewRangosLava.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Loads a lava ranges table the same way the rate loader does, then converts it through
    ''' actualizarGraficaRangos, which overwrites the lava rate grid. The lava window box's
    ''' TextChanged handler disables this button whenever the box is not numeric.
    ''' </summary>
    Private Sub ToolStripButtonRangosLava_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRangosLava.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                DataGridViewRangosLava.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewRangosLava.Rows.Add(values)

                End While
                Finally
                FileClose()
                End Try

                ' The rates use the window value at this moment; editing the lava window box later
                ' reruns this conversion through its TextChanged handler.
                actualizarGraficaRangos(Evaluador.FLUJOS_LAVA)

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the two radio buttons opposite. Setting RadioButtonRangos.Checked raises its handler,
    ''' which assigns this button the value it already has, so no further event fires and the pair
    ''' does not loop. Collapsing Panel2 of each split container makes Panel1 visible again, because
    ''' a SplitContainer never keeps both panels collapsed.
    ''' </summary>
    Private Sub RadioButtonTasa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTasa.CheckedChanged
        RadioButtonRangos.Checked = Not RadioButtonTasa.Checked
        If RadioButtonTasa.Checked Then
            Me.SplitContainerLava.Panel2Collapsed = True
            Me.SplitContainerPiro.Panel2Collapsed = True
            Me.SplitContainerTefra.Panel2Collapsed = True

        End If


    End Sub

    ''' <summary>
    ''' Mirror of the Tasa handler: collapsing Panel1 of each split container brings back Panel2 if
    ''' Tasa mode had collapsed it.
    ''' </summary>
    Private Sub RadioButtonRangos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRangos.CheckedChanged
        RadioButtonTasa.Checked = Not RadioButtonRangos.Checked
        If RadioButtonRangos.Checked Then
            Me.SplitContainerLava.Panel1Collapsed = True
            Me.SplitContainerPiro.Panel1Collapsed = True
            Me.SplitContainerTefra.Panel1Collapsed = True
        End If

    End Sub

    ''' <summary>
    ''' Enables lava range loading only while the lava window box holds a number. When the lava
    ''' ranges grid has rows, it also recomputes the rates right away with the new window.
    ''' </summary>
    Private Sub ToolStripTextBoxVentana_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxVentanaLava.TextChanged
        If ToolStripTextBoxVentanaLava.Text = "" OrElse Not IsNumeric(ToolStripTextBoxVentanaLava.Text) Then
            ToolStripButtonRangosLava.Enabled = False
        Else
            ToolStripButtonRangosLava.Enabled = True
            ' A one-row table passes this check, but actualizarGraficaRangos then exits on its own
            ' at-most-one-row test.
            If Me.DataGridViewRangosLava.Rows.Count > 0 Then
                ' This call is outside any Try, so an error from a non-numeric range table is
                ' not caught here.
                actualizarGraficaRangos(Evaluador.FLUJOS_LAVA)
            End If

        End If
    End Sub


    Private Sub ButtonOKMag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOKMag.Click
        SetMagnitudes()
    End Sub

    ''' <summary>
    ''' Builds a "magnitude [unit]" label for each product from its two text boxes; for example, "H"
    ''' and "km" give "H [km]", and two empty boxes give " []". The label goes on column 0 of both
    ''' grids of that product, on the X title of both of its charts, and on column 0 of the
    ''' DataGridViewIntensidad grid in the matching Main panel. It then locks the edit area again
    ''' and re-enables the tabs and radio buttons, undoing ButtonEditMag_Click.
    ''' </summary>
    Sub SetMagnitudes()
        Dim MagLava, MagPiro, MagTefra As String
        MagLava = Me.TextBoxMagLava.Text + " [" + Me.TextBoxUnitLava.Text + "]"
        MagPiro = Me.TextBoxMagPiro.Text + " [" + Me.TextBoxUnitPiro.Text + "]"
        MagTefra = Me.TextBoxMagTefra.Text + " [" + Me.TextBoxUnitTefra.Text + "]"

        Me.DataGridViewTasaLava.Columns(0).HeaderText = MagLava
        Me.DataGridViewTasaLava.Columns(0).ToolTipText = MagLava
        Me.DataGridViewRangosLava.Columns(0).HeaderText = MagLava
        Me.DataGridViewRangosLava.Columns(0).ToolTipText = MagLava

        ' No Refresh is called here, so the new title appears on a chart at its next repaint.
        Me.GraphVei.GraphPane.XAxis.Title.Text = MagLava
        Me.ZedGraphControlRangos.GraphPane.XAxis.Title.Text = MagLava

        Me.DataGridViewTasaPiro.Columns(0).HeaderText = MagPiro
        Me.DataGridViewTasaPiro.Columns(0).ToolTipText = MagPiro
        Me.DataGridViewRangosPiro.Columns(0).HeaderText = MagPiro
        Me.DataGridViewRangosPiro.Columns(0).ToolTipText = MagPiro

        Me.ZedGraphControlTasaPiro.GraphPane.XAxis.Title.Text = MagPiro
        Me.ZedGraphControlRangosPiro.GraphPane.XAxis.Title.Text = MagPiro

        Me.DataGridViewTasaTefra.Columns(0).HeaderText = MagTefra
        Me.DataGridViewTasaTefra.Columns(0).ToolTipText = MagTefra
        Me.DataGridViewRangosTefra.Columns(0).HeaderText = MagTefra
        Me.DataGridViewRangosTefra.Columns(0).ToolTipText = MagTefra

        Me.ZedGraphControlTasaTefra.GraphPane.XAxis.Title.Text = MagTefra
        Me.ZedGraphControlRangosTefra.GraphPane.XAxis.Title.Text = MagTefra

        TableLayoutPanel1.Enabled = False
        ButtonOKMag.Enabled = False
        ButtonEditMag.Enabled = True
        RadioButtonRangos.Enabled = True
        RadioButtonTasa.Enabled = True
        TabControlProducts.Enabled = True

        ' These grids belong to other panels held by Main, so confirming here also changes what
        ' those panels show.
        Main.panelFlujosLava.DataGridViewIntensidad.Columns(0).HeaderText = MagLava
        Main.panelFlujosPiro.DataGridViewIntensidad.Columns(0).HeaderText = MagPiro
        Main.panelCenizas.DataGridViewIntensidad.Columns(0).HeaderText = MagTefra
    End Sub

    ''' <summary>
    ''' Opens the magnitude fields for editing and disables the product tabs and mode radio buttons
    ''' until SetMagnitudes runs, so no table can be loaded or converted while the labels are being
    ''' changed.
    ''' </summary>
    Private Sub ButtonEditMag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditMag.Click
        TableLayoutPanel1.Enabled = True
        ButtonOKMag.Enabled = True
        ButtonEditMag.Enabled = False
        RadioButtonRangos.Enabled = False
        RadioButtonTasa.Enabled = False
        TabControlProducts.Enabled = False

    End Sub

    ''' <summary>
    ''' Same steps as ToolStripButtonTasaLava_Click, but using the Piro rate grid, the Piro chart,
    ''' and the Piro ranges grid, which is cleared afterwards.
    ''' </summary>
    Private Sub ToolStripButtonTasaPiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonTasaPiro.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                DataGridViewTasaPiro.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewTasaPiro.Rows.Add(values)

                End While
                Finally
                FileClose()
                End Try

                actualizarGrafica(Evaluador.FLUJOS_PIROCLASTICOS)
                DataGridViewRangosPiro.Rows.Clear()

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as ToolStripButtonTasaLava_Click, for the Tefra rate grid, the Tefra chart and
    ''' the Tefra ranges grid.
    ''' </summary>
    Private Sub ToolStripButtonTasaTefra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonTasaTefra.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                DataGridViewTasaTefra.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewTasaTefra.Rows.Add(values)

                End While
                Finally
                FileClose()
                End Try

                actualizarGrafica(Evaluador.CAIDA_CENIZAS)
                DataGridViewRangosTefra.Rows.Clear()

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same toggle as the lava one, switching between ZedGraphControlTasaPiro and
    ''' DataGridViewTasaPiro.
    ''' </summary>
    Private Sub ToolStripButtonVerGraphPiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphPiro.Click
        ToolStripButtonVerGraphPiro.Checked = Not ToolStripButtonVerGraphPiro.Checked
        If ToolStripButtonVerGraphPiro.Checked Then
            ZedGraphControlTasaPiro.BringToFront()
        Else
            DataGridViewTasaPiro.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle, switching between the Tefra rate chart and the Tefra rate grid.
    ''' </summary>
    Private Sub ToolStripButtonVerGraphTefra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphTefra.Click
        ToolStripButtonVerGraphTefra.Checked = Not ToolStripButtonVerGraphTefra.Checked
        If ToolStripButtonVerGraphTefra.Checked Then
            ZedGraphControlTasaTefra.BringToFront()
        Else
            DataGridViewTasaTefra.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' Same rule as the lava window handler, using the Piro box, the Piro ranges button and the
    ''' Piro ranges grid.
    ''' </summary>
    Private Sub ToolStripTextBoxVentanaPiro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxVentanaPiro.TextChanged
        If ToolStripTextBoxVentanaPiro.Text = "" OrElse Not IsNumeric(ToolStripTextBoxVentanaPiro.Text) Then
            ToolStripButtonRangosPiro.Enabled = False
        Else
            ToolStripButtonRangosPiro.Enabled = True
            If Me.DataGridViewRangosPiro.Rows.Count > 0 Then
                actualizarGraficaRangos(Evaluador.FLUJOS_PIROCLASTICOS)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same as the lava ranges loader, but for Piro; the converted rates replace the contents of
    ''' DataGridViewTasaPiro.
    ''' </summary>
    Private Sub ToolStripButtonRangosPiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRangosPiro.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                DataGridViewRangosPiro.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewRangosPiro.Rows.Add(values)

                End While
                Finally
                FileClose()
                End Try

                actualizarGraficaRangos(Evaluador.FLUJOS_PIROCLASTICOS)

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same as the lava ranges loader, but for Tefra; the window value is read from
    ''' ToolStripTextBoxVentanaTefra at the moment of conversion.
    ''' </summary>
    Private Sub ToolStripButtonRangosTefra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRangosTefra.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            OpenFileDialog1.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog().Equals(DialogResult.OK) Then

                Dim numArchivo As Integer = FreeFile()
                FileOpen(numArchivo, OpenFileDialog1.FileName, OpenMode.Input)
                Try
                Dim lineaLeida As String
                DataGridViewRangosTefra.Rows.Clear()
                While Not EOF(numArchivo)
                    lineaLeida = LineInput(numArchivo)
                    Dim values() As String = lineaLeida.Split(",")
                    DataGridViewRangosTefra.Rows.Add(values)

                End While
                Finally
                FileClose()
                End Try

                actualizarGraficaRangos(Evaluador.CAIDA_CENIZAS)

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same toggle, switching between the Piro ranges chart and the Piro ranges grid.
    ''' </summary>
    Private Sub ToolStripButtonVerGraphRangosPiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphRangosPiro.Click
        ToolStripButtonVerGraphRangosPiro.Checked = Not ToolStripButtonVerGraphRangosPiro.Checked
        If ToolStripButtonVerGraphRangosPiro.Checked Then
            ZedGraphControlRangosPiro.BringToFront()
        Else
            DataGridViewRangosPiro.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' Same toggle, switching between the Tefra ranges chart and the Tefra ranges grid.
    ''' </summary>
    Private Sub ToolStripButtonVerGraphRangosTefra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraphRangosTefra.Click
        ToolStripButtonVerGraphRangosTefra.Checked = Not ToolStripButtonVerGraphRangosTefra.Checked
        If ToolStripButtonVerGraphRangosTefra.Checked Then
            ZedGraphControlRangosTefra.BringToFront()
        Else
            DataGridViewRangosTefra.BringToFront()
        End If
    End Sub
End Class
