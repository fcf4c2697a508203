' Drives the input panel for an ash-dispersion model: it collects wind settings and text-box
' parameters into a Modelo, and keeps a table of VEI intensities charted as bars. Intensity rows
' come from a comma-separated file or from hand edits. Each change is redrawn on the ZedGraph
' chart and the same point list is handed to Main.setIntensidades. setDeterminista and
' setProbabilista switch which inputs are shown or editable and pass the mode on to VientoProb,
' which getModelo later reads to choose how wind data is packed.
Imports ZedGraph
Imports WELTEZO.MetadatosCAPRA
Public Class PanelCenizas
    Implements IPanelProducto
    ''' <summary>
    ''' Shared wind state: the mode setters forward to it, and getModelo reads its IsProbabilistic
    ''' flag, WindFields, Altura and DataGridViewWind.
    ''' </summary>
    Public VientoProb As New VientoConfig


    Public Sub Redimensionar()
        Width = Main.PanelActual.Width
    End Sub

    Private Sub PanelCenizas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Establece caracteristicas de las graficas
        GraphIntensidad.GraphPane.Border.IsVisible = False
        GraphIntensidad.GraphPane.XAxis.MinorGrid.IsVisible = False
        GraphIntensidad.GraphPane.XAxis.MajorGrid.IsVisible = False
        ' The X axis is fixed from 0 to 8 with a minor step of 1, matching the "VEI" title.
        GraphIntensidad.GraphPane.XAxis.Scale.Max = 8
        GraphIntensidad.GraphPane.XAxis.Scale.Min = 0
        GraphIntensidad.GraphPane.XAxis.Scale.MinorStep = 1
        GraphIntensidad.GraphPane.YAxis.MinorGrid.IsVisible = False
        GraphIntensidad.GraphPane.YAxis.MajorGrid.IsVisible = False
        GraphIntensidad.GraphPane.Title.IsVisible = False
        GraphIntensidad.GraphPane.Legend.IsVisible = False
        GraphIntensidad.GraphPane.XAxis.Title.IsVisible = True
        GraphIntensidad.GraphPane.XAxis.Title.Text = "VEI"

        GraphIntensidad.GraphPane.XAxis.Title.FontSpec.Size = 18

        GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.Size = 18

        GraphIntensidad.GraphPane.YAxis.Title.IsVisible = True
        GraphIntensidad.GraphPane.YAxis.Title.Text = My.Resources.ColumnHeight

        GraphIntensidad.GraphPane.YAxis.Title.FontSpec.Size = 18

        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Size = 18

        GraphIntensidad.IsShowContextMenu = True
        GraphIntensidad.IsShowPointValues = True
    End Sub

    ''' <summary>
    ''' Both branches store a List(Of WindField) under the same key, so the consumer always gets a
    ''' list. The probabilistic branch sends one entry per configured field and the deterministic
    ''' branch sends exactly one.
    ''' </summary>
    Public Sub getModelo(ByRef modeloActual As Modelo) Implements IPanelProducto.getModelo
        If VientoProb.IsProbabilistic Then
            For Each wf As WindField In VientoProb.WindFields
                wf.FillUTable(VientoProb.Altura)
            Next
            modeloActual.agregarParametroCompuesto("Características del viento", VientoProb.WindFields)
        Else
            ' The deterministic wind comes from rows 0 to 4 of DataGridViewWind: column 1 fills D,
            ' column 2 fills the field's own values and column 3 fills directions. The grid needs
            ' at least five rows or Item throws.
            Dim wf As New WindField(4, 1)
            Dim D(4) As Double
            For i = 0 To UBound(D)
                D(i) = VientoProb.DataGridViewWind.Item(1, i).Value
            Next
            For i = 0 To 4
                wf(i) = VientoProb.DataGridViewWind.Item(2, i).Value
            Next
            Dim WdData(4) As Double
            For i = 0 To UBound(WdData)
                ' Directions are entered in degrees and converted to radians, e.g. 90 gives
                ' PI*90/180 ≈ 1.5708.
                WdData(i) = Math.PI * VientoProb.DataGridViewWind.Item(3, i).Value / 180
            Next
            wf.FillUTable(D, WdData)
            ' The single field gets frequency 1, unlike the probabilistic path where each field
            ' keeps its own.
            wf.Frequency = 1
            Dim list = New List(Of WindField)
            list.Add(wf)
            modeloActual.agregarParametroCompuesto("Características del viento", list)
        End If


        ' Values are passed as raw text, so nothing here checks that they are numeric.
        modeloActual.agregarParametro("Número de capas de la columna eruptiva", TextBoxNz.Text)
        modeloActual.agregarParametro("Coeficiente de difusión", TextBoxke.Text)
        modeloActual.agregarParametro("Factor de forma de la distribución de partículas", TextBoxShapeFactor.Text)
        modeloActual.agregarParametro("Volument total de material expulsado", TextBoxVTotal.Text)
        modeloActual.agregarParametro("Valor Esperado(Distribución de partículas)", TextBoxmPhi.Text)
        modeloActual.agregarParametro("Desviación Estandar(Distribución de partículas)", TextBoxsPhi.Text)
        modeloActual.agregarParametro("Límite inferior de truncamiento de la distribución", TextBoxFhiInf.Text)
        modeloActual.agregarParametro("Límite superior de truncamiento de la distribución", TextBoxPhiSup.Text)
        modeloActual.agregarParametro("Step X", TextBoxSX.Text)
        modeloActual.agregarParametro("Step Y", TextBoxSY.Text)
        modeloActual.agregarParametro("Radio de la columna eruptiva", TextBoxR.Text)
    End Sub


    ''' <summary>
    ''' Empty text returns the Double default 0. Non-numeric text fails in the implicit
    ''' String-to-Double conversion.
    ''' </summary>
    Public Function getIntensidad() As Double Implements IPanelProducto.getIntensidad
        If TextBoxHcTeprha.Text <> "" Then
            getIntensidad = TextBoxHcTeprha.Text
        Else
        End If
    End Function

    ''' <summary>
    ''' Replaces the intensity table with one row per line of the file and then redraws the chart.
    ''' </summary>
    Private Sub AbreVEIIntensidad(ByVal archivo As String)

        Dim line As String

        Dim I As Integer

        I = FreeFile()
        FileOpen(I, archivo, OpenMode.Input)

        DataGridViewIntensidad.Rows.Clear()

        Try
        While Not EOF(I)
            line = LineInput(I)
            Dim fields() As Object = line.Split(",")
            ' Resizing to four slots keeps the first values, drops any beyond the third and leaves
            ' missing ones as Nothing. For the line "4,10,0.3" the row becomes 4, 10, 0.3 and
            ' vTephraCol("10").
            ReDim Preserve fields(3)
            fields(3) = VMath.vTephraCol(fields(1))
            DataGridViewIntensidad.Rows.Add(fields)
        End While
        Finally
        ' FileClose with no argument closes every file opened through FileOpen, not only handle I.
        FileClose()
        End Try
        actualizargrafica()
    End Sub

    Public Sub actualizargrafica() Implements IPanelProducto.actualizargrafica
        ' No rows leaves both the chart and Main's intensities unchanged.
        ' AllowUserToAddRows is False, so there is no placeholder row to count.
        If DataGridViewIntensidad.Rows.Count < 1 Then Exit Sub
        ' Each grid row becomes one point: column 0 is X, column 1 is Y and column 2 is Z. An
        ' empty or non-numeric cell makes CDbl throw before the chart or Main is touched.
        Dim pointslistvei As New PointPairList
        For i = 0 To DataGridViewIntensidad.Rows.Count - 1
            pointslistvei.Add(New PointPair(CDbl(DataGridViewIntensidad.Rows.Item(i).Cells(0).Value), CDbl(DataGridViewIntensidad.Rows.Item(i).Cells(1).Value), CDbl(DataGridViewIntensidad.Rows.Item(i).Cells(2).Value)))

        Next

        Dim pane As GraphPane = GraphIntensidad.GraphPane
        ' Old curves are removed so that each call shows a single blue bar series.
        pane.CurveList.Clear()

        Dim curve1 As BarItem = pane.AddBar("1", pointslistvei, Drawing.Color.Blue)

        ' Main receives the same list that is charted, so the chart and Main's intensities stay in
        ' step.
        Main.setIntensidades(pointslistvei)

        ' AxisChange recomputes the axis ranges for the new data before the repaint.
        GraphIntensidad.AxisChange()
        GraphIntensidad.Refresh()
    End Sub

    Private Sub DataGridViewIntensidad_EndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewIntensidad.CellEndEdit
        ' Errors from a half-finished edit, such as a blank cell reaching CDbl, are reported
        ' through Main.showError instead of escaping the event.
        Try
            actualizargrafica()
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deterministic mode hides the intensity table and iteration count and lets the user type the
    ''' column height and total volume directly.
    ''' </summary>
    Public Sub setDeterminista() Implements IPanelProducto.setDeterminista


        GroupBoxIntensidad.Visible = False
        PanelUnicaVentosa.Visible = False

        GroupBoxIteraciones.Visible = False

        TextBoxHcTeprha.Enabled = True
        TextBoxVTotal.Enabled = True

        VientoProb.SetDeterminista(False)


    End Sub

    ''' <summary>
    ''' Probabilistic mode takes intensities from the table, so the single column-height and volume
    ''' boxes are disabled.
    ''' </summary>
    Public Sub setProbabilista() Implements IPanelProducto.setProbabilista

        GroupBoxIntensidad.Visible = True
        PanelUnicaVentosa.Visible = False

        GroupBoxIteraciones.Visible = True

        TextBoxHcTeprha.Enabled = False
        TextBoxVTotal.Enabled = False
        VientoProb.SetProbabilista()

    End Sub

    ''' <summary>
    ''' Empty text returns 0. Other text goes through an implicit conversion to Integer.
    ''' </summary>
    Public Function getIteraciones() As Integer Implements IPanelProducto.getIteraciones
        If TextBoxIteraciones.Text <> "" Then
            getIteraciones = TextBoxIteraciones.Text
        End If
    End Function


    Private Sub ToolStripButtonIntensidad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonIntensidad.Click

        Dim OpenFileDialogIntensidad As New OpenFileDialog

        Try

            OpenFileDialogIntensidad.Filter = My.Resources.DATFileFilter & " (*.dat)|*.dat"
            OpenFileDialogIntensidad.RestoreDirectory = True

            If OpenFileDialogIntensidad.ShowDialog.Equals(DialogResult.OK) Then


                AbreVEIIntensidad(OpenFileDialogIntensidad.FileName)

            End If

        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    Private Sub ToolStripButtonLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLimpiar.Click

        ' Clearing the grid, Main's intensities and the curves together keeps all three
        ' consistent.
        DataGridViewIntensidad.Rows.Clear()
        Main.setIntensidades(Nothing)
        Dim pane As GraphPane = GraphIntensidad.GraphPane
        pane.CurveList.Clear()


    End Sub

    Private Sub ToolStripButtonVerGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraph.Click

        ' The button's Checked state records whether the chart (checked) or the grid is in front.
        ToolStripButtonVerGraph.Checked = Not ToolStripButtonVerGraph.Checked

        If ToolStripButtonVerGraph.Checked Then
            GraphIntensidad.BringToFront()
        Else
            DataGridViewIntensidad.BringToFront()
        End If

    End Sub

    Private Sub ButtonConfigViento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfigViento.Click
        ' The help index is set before the modal dialog opens, so help requested inside it uses
        ' index 8.
        Main.helpindex = 8
        VientoDialog.ShowDialog()
    End Sub

    Private Sub TextBoxHcTeprha_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHcTeprha.DoubleClick

        ' Empty or non-numeric text leaves the volume unchanged. The volume uses the same
        ' vTephraCol function that fills the file's fourth column.
        If TextBoxHcTeprha.Text = "" Or Not IsNumeric(TextBoxHcTeprha.Text) Then Exit Sub

        TextBoxVTotal.Text = VMath.vTephraCol(TextBoxHcTeprha.Text)
    End Sub


    Private Sub ButtonA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonA.Click

        ' The dialog is seeded with the current shape factor, and only OK copies its value back.
        DialogAViewer.TextBoxA.Text = TextBoxShapeFactor.Text

        If DialogAViewer.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBoxShapeFactor.Text = DialogAViewer.A
        End If


    End Sub

    Private Sub ButtonVolumen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVolumen.Click

        ' The four distribution limits go to the dialog and come back only on OK, so Cancel keeps
        ' the panel's values.
        DialogVolume.TextBoxmPhi.Text = TextBoxmPhi.Text
        DialogVolume.TextBoxsPhi.Text = TextBoxsPhi.Text
        DialogVolume.TextBoxFhiInf.Text = TextBoxFhiInf.Text
        DialogVolume.TextBoxPhiSup.Text = TextBoxPhiSup.Text
        If DialogVolume.ShowDialog = Windows.Forms.DialogResult.OK Then

            TextBoxmPhi.Text = DialogVolume.TextBoxmPhi.Text
            TextBoxsPhi.Text = DialogVolume.TextBoxsPhi.Text
            TextBoxFhiInf.Text = DialogVolume.TextBoxFhiInf.Text
            TextBoxPhiSup.Text = DialogVolume.TextBoxPhiSup.Text
        End If

    End Sub

End Class
