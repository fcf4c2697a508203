''' <summary>
''' Collects wind conditions for a run, either as one fixed set of values or as several directions
''' whose speeds vary over NH + 1 height levels. Direction rows become WindField objects, and each
''' object keeps one speed per level, while Altura keeps the height of each level. Edits in the
''' grids and boxes are written straight into that shared state, using CurrentHeightIndex and
''' CurrentDirectionIndex to pick the entry. ActualizaGrafica then redraws the graph from the same
''' state, either as a wind rose or as a height profile. WindFields, DataGridViewDir rows and
''' ToolStripComboBoxDir items are kept aligned by index, and LoadingApplication silences the cell
''' handlers while the constructor fills the grids.
''' </summary>
Public Class VientoConfig
    ''' <summary>
    ''' Highest height index, not a count: arrays declared with NH hold NH + 1 = 5 entries, and
    ''' index 0 is the surface.
    ''' </summary>
    Public Const NH As Integer = 4
    ''' <summary>
    ''' Picks the plot ActualizaGrafica draws: True for the wind rose at one height, False for the
    ''' speed-over-height profile of one direction. The two menu handlers switch it.
    ''' </summary>
    Private DrawWindRose As Boolean = True
    ''' <summary>
    ''' One entry per direction; position i matches row i of DataGridViewDir and item i of
    ''' ToolStripComboBoxDir.
    ''' </summary>
    Public WindFields As New List(Of WindField)
    ''' <summary>
    ''' Height of each level, indexed like each WindField's Velocidad. The only writer is
    ''' TextBoxAltura, for the current height.
    ''' </summary>
    Public Altura(NH) As Double

    Private _probabilista As Boolean
    ''' <summary>
    ''' While True, both CellValueChanged handlers return at once, so grid filling is not copied
    ''' into WindFields.
    ''' </summary>
    Public Property LoadingApplication() As Boolean
        Get
            Return _loadingApp
        End Get
        Set(ByVal value As Boolean)
            _loadingApp = value
        End Set
    End Property

    Public Property IsProbabilistic() As Boolean
        Get
            Return _probabilista
        End Get
        Set(ByVal value As Boolean)
            _probabilista = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by the height tree and ToolStripComboBoxAlt. It picks which Altura entry and which
    ''' Velocidad entry are shown and edited. The setter does no range check, and anything above NH
    ''' fails on the array reads.
    ''' </summary>
    Public Property CurrentHeightIndex() As Integer
        Get
            Return _currentHeightIndex
        End Get
        Set(ByVal value As Integer)
            _currentHeightIndex = value
        End Set
    End Property


    ''' <summary>
    ''' Copied from the direction combo's SelectedIndex, so it can be -1; ActualizaGrafica checks
    ''' the range before using it.
    ''' </summary>
    Public Property CurrentDirectionIndex() As Integer
        Get
            Return _currentDirectionIndex
        End Get
        Set(ByVal value As Integer)
            _currentDirectionIndex = value
        End Set
    End Property

    Public Property NDirections() As Integer
        Get
            Return _nDirections
        End Get
        Set(ByVal value As Integer)
            _nDirections = value
        End Set
    End Property

    Private _currentHeightIndex As Integer = 0
    Private _currentDirectionIndex As Integer = 0
    Private _nDirections As Integer
    Private _loadingApp As Boolean

    ''' <summary>
    ''' Hides title, border and legend and blanks the axis titles before any curve exists;
    ''' SetGraphLayout sets the titles once a plot is drawn.
    ''' </summary>
    Private Sub VientoConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ZedGraphControlRosa.GraphPane.Title.IsVisible = False
        Me.ZedGraphControlRosa.GraphPane.Border.IsVisible = False
        Me.ZedGraphControlRosa.GraphPane.Legend.IsVisible = False
        Me.ZedGraphControlRosa.GraphPane.XAxis.Title.Text = ""
        Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Size = 12
        Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.IsBold = True
        Me.ZedGraphControlRosa.GraphPane.YAxis.Title.Text = ""
        Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Size = 12
        Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Family = "Verdana"
        Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.IsBold = True
    End Sub
    ''' <summary>
    ''' Starts in the fixed layout with Panel2 collapsed. DataGridViewWind gets NH + 1 rows: row 0
    ''' is the surface with value 0, and the rest are labelled as height levels.
    ''' </summary>
    Public Sub New()

        LoadingApplication = True
        Me.InitializeComponent()
        Me.SplitContainer1.Panel2Collapsed = True
        Me.DataGridViewWind.Rows.Clear()
        Me.DataGridViewWind.Rows.Add(NH + 1)
        Me.DataGridViewWind.Item(0, 0).Value = My.Resources.Surface
        Me.DataGridViewWind.Item(1, 0).Value = 0
        ' Labels use i + 1, matching GroupBoxVel's naming: row 1 reads level 2 and row 4 reads
        ' level 5.
        For i As Integer = 1 To Me.DataGridViewWind.Rows.Count - 1
            Me.DataGridViewWind.Item(0, i).Value = My.Resources.HeightLevel + " " + (i + 1).ToString
        Next
        ' Starts with no directions, so WindFields only fills through
        ' NumericUpDownDir_ValueChanged.
        Me.WindFields.Clear()
        LoadingApplication = False
    End Sub

    Private Sub TreeViewAltura_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewAltura.AfterSelect
        CurrentHeightIndex = e.Node.Index
        ShowHeightInfo()
    End Sub

    ''' <summary>
    ''' Rebuilds the speed grid with one row per WindField: its name, then its speed at the current
    ''' height. The row order matches WindFields, so DataGridViewVel_CellValueChanged can use
    ''' RowIndex as the list index.
    ''' </summary>
    Private Sub ShowHeightInfo()

        Me.DataGridViewVel.Rows.Clear()

        ' Setting this text raises TextBoxAltura_TextChanged, which writes the same value back
        ' into Altura at this index.
        Me.TextBoxAltura.Text = Me.Altura(Me.CurrentHeightIndex).ToString

        ' Index 0 is titled as the surface; any other index is shown as level index + 1, so index
        ' 2 reads level 3.
        If Me.CurrentHeightIndex = 0 Then
            Me.GroupBoxVel.Text = My.Resources.WindVelocity + " (" + My.Resources.Surface + ")"
        Else
            Me.GroupBoxVel.Text = My.Resources.WindVelocity + " (" + My.Resources.HeightLevel + " " + (Me.CurrentHeightIndex + 1).ToString + ")"
        End If

        For Each wf As WindField In Me.WindFields
            Dim row() As Object = {wf.Name, wf.Velocidad(Me.CurrentHeightIndex)}
            Me.DataGridViewVel.Rows.Add(row)
        Next

    End Sub

    Private Sub ActualizaGrafica()

        If Me.DrawWindRose Then

            ' One point per direction. With no directions, the bounds are -1, the arrays are
            ' empty, the loop does not run and an empty curve is drawn.
            Dim Velx(Me.WindFields.Count - 1) As Double
            Dim Vely(Me.WindFields.Count - 1) As Double
            For i As Integer = 0 To UBound(Velx)
                ' Direction is held in radians, converted from degrees in
                ' DataGridViewDir_CellValueChanged. Sine gives the east part and cosine the north
                ' part, so angles run clockwise from north. For example, 90° with speed 10 gives x
                ' = 10 and y ≈ 0.
                Velx(i) = Me.WindFields(i).Velocidad(Me.CurrentHeightIndex) * Math.Sin(Me.WindFields(i).Direction)
                Vely(i) = Me.WindFields(i).Velocidad(Me.CurrentHeightIndex) * Math.Cos(Me.WindFields(i).Direction)
            Next
            Me.ZedGraphControlRosa.GraphPane.CurveList.Clear()
            Me.ZedGraphControlRosa.GraphPane.AddCurve("1", Velx, Vely, Drawing.Color.Blue, ZedGraph.SymbolType.Square)
            SetGraphLayout()
            ' Rescales the axes to the curve just added, so a new data range is fully in view.
            Me.ZedGraphControlRosa.RestoreScale(Me.ZedGraphControlRosa.GraphPane)

        Else

            ' NH + 1 points, one per height level. With no direction selected (none yet, or the
            ' selected one removed) the profile is left empty.
            If Me.CurrentDirectionIndex < 0 Or Me.CurrentDirectionIndex >= Me.WindFields.Count Then
                Me.ZedGraphControlRosa.GraphPane.CurveList.Clear()
                Me.ZedGraphControlRosa.Refresh()
                Exit Sub
            End If
            ' NH + 1 points, with the selected direction's speed on x and the level height on y,
            ' so level i plots at (Velocidad(i), Altura(i)).
            Dim xval(Me.NH) As Double
            Dim yval(Me.NH) As Double

            For i As Integer = 0 To UBound(xval)
                xval(i) = Me.WindFields(Me.CurrentDirectionIndex).Velocidad(i)
                yval(i) = Me.Altura(i)
            Next

            Me.ZedGraphControlRosa.GraphPane.CurveList.Clear()
            Me.ZedGraphControlRosa.GraphPane.AddCurve("1", xval, yval, Drawing.Color.Blue, ZedGraph.SymbolType.Square)
            SetGraphLayout()
            Me.ZedGraphControlRosa.RestoreScale(Me.ZedGraphControlRosa.GraphPane)

        End If

    End Sub
    ''' <summary>
    ''' Sets the axis titles for the active plot mode; ActualizaGrafica calls it after each new
    ''' curve.
    ''' </summary>
    Private Sub SetGraphLayout()

        If Me.DrawWindRose Then
            'grafico de rosa
            Me.ZedGraphControlRosa.GraphPane.Title.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.Border.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.Legend.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.Text = My.Resources.EastSpeed
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Size = 12
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Family = "Verdana"
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.IsBold = True
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.Text = My.Resources.NorthSpeed
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Size = 12
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Family = "Verdana"
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.IsBold = True
        Else
            'grafico de altura
            Me.ZedGraphControlRosa.GraphPane.Title.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.Border.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.Legend.IsVisible = False
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.Text = My.Resources.Speed
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Size = 12
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.Family = "Verdana"
            Me.ZedGraphControlRosa.GraphPane.XAxis.Title.FontSpec.IsBold = True
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.Text = My.Resources.Height
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Size = 12
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.Family = "Verdana"
            Me.ZedGraphControlRosa.GraphPane.YAxis.Title.FontSpec.IsBold = True
        End If
    End Sub

    Private Sub PropertyGridAltura_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs)
        ActualizaGrafica()
    End Sub

    Private Sub ToolStripComboBoxTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBoxTipo.SelectedIndexChanged
        ' Index 0 means fixed conditions; any other index switches to the variable layout.
        If Me.ToolStripComboBoxTipo.SelectedIndex = 0 Then
            SetFixed()
        Else
            SetUnfixed()
        End If
    End Sub
    Public Sub SetFixed()
        ' The other panel is expanded too: .NET does it when one collapses, Mono does not.
        Me.SplitContainer1.Panel2Collapsed = True
        Me.SplitContainer1.Panel1Collapsed = False
        ' Shrinks the owning dialog to fit the single fixed-values grid.
        VientoDialog.Width = 420
        VientoDialog.Height = 200
        Me.IsProbabilistic = False
        Me.ToolStripComboBoxTipo.Text = My.Resources.WindConditionFixed
    End Sub

    ''' <summary>
    ''' Shows the directions, speeds, heights and graph panel in place of the fixed grid, and
    ''' enlarges the dialog to hold it.
    ''' </summary>
    Public Sub SetUnfixed()
        Me.SplitContainer1.Panel1Collapsed = True
        Me.SplitContainer1.Panel2Collapsed = False
        VientoDialog.Width = 850
        VientoDialog.Height = 500
        ' Pane sizes in pixels (the layout gives none, and each first pane was left at 50 px):
        ' entry | graph, directions and heights over speeds, directions | heights, height list
        ' over its box.
        Me.SplitContainer2.SplitterDistance = 520
        Me.SplitContainer3.SplitterDistance = 250
        Me.SplitContainer4.SplitterDistance = 280
        Me.SplitContainer5.SplitterDistance = 110
        Me.IsProbabilistic = True
        Me.ToolStripComboBoxTipo.Text = My.Resources.WindConditionVariable
    End Sub
    ''' <summary>
    ''' Passing False locks the combo, so the user cannot switch to variable conditions.
    ''' IsProbabilistic is set again inside SetFixed.
    ''' </summary>
    Public Sub SetDeterminista(Optional ByVal ComboEnabled As Boolean = True)
        Me.ToolStripComboBoxTipo.Enabled = ComboEnabled
        IsProbabilistic = False
        SetFixed()
    End Sub

    ''' <summary>
    ''' Always re-enables the combo, so a lock from SetDeterminista does not carry over.
    ''' </summary>
    Public Sub SetProbabilista()
        Me.ToolStripComboBoxTipo.Enabled = True
        IsProbabilistic = True
        SetUnfixed()
    End Sub

    Private Sub PropertyGridAltura_SelectedObjectsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ActualizaGrafica()
    End Sub

    Private Sub DataGridViewVel_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewVel.CellValueChanged
        'asigno el valor del cell al objeto en la grilla de variables
        If LoadingApplication Then Exit Sub
        Select Case e.ColumnIndex
            Case 1
                ' Only column 1, the speed, is stored, into the WindField of the same row at the
                ' current height. Names in column 0 are not written back.
                Me.WindFields(e.RowIndex).Velocidad(Me.CurrentHeightIndex) = Me.DataGridViewVel.Item(e.ColumnIndex, e.RowIndex).Value
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub TextBoxAltura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAltura.TextChanged
        ' Text that is not numeric is ignored, so Altura keeps its last numeric value while the
        ' user types. The graph is not redrawn here.
        If IsNumeric(Me.TextBoxAltura.Text) Then
            Me.Altura(Me.CurrentHeightIndex) = CDbl(Me.TextBoxAltura.Text)
        End If
    End Sub

    'DIRECTIONS
    Private Sub NumericUpDownDir_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownDir.ValueChanged

        Me.NDirections = Convert.ToInt32(Me.NumericUpDownDir.Value)

        ' n is how many rows to add or remove. For example, with 3 rows, a value of 5 gives n = 2
        ' and adds rows 4 and 5, while a value of 1 gives n = -2 and removes two rows from the
        ' end.
        Dim n As Integer = Me.NDirections - Me.DataGridViewDir.Rows.Count

        If n > 0 Then
            For i = 0 To n - 1
                ' Column 0 holds the 1-based row number; direction and frequency start empty.
                Dim row() As Object = {Me.DataGridViewDir.Rows.Count + 1, Nothing, Nothing}
                ' The field is added before its row, named by that same 1-based number: Mono raises
                ' the cell handler below for the values a row is added with. WindFields,
                ' DataGridViewDir rows and ToolStripComboBoxDir items must stay aligned by index.
                Dim wf As New WindField(VientoConfig.NH, Me.DataGridViewDir.Rows.Count + 1)
                Me.WindFields.Add(wf)
                Me.DataGridViewDir.Rows.Add(row)
                Me.ToolStripComboBoxDir.Items.Add(wf.Name)
            Next
        ElseIf n < 0 Then
            ' Runs -n times. Each pass reads the row count before that row is removed, so the same
            ' last index is taken from WindFields, the combo and the grid.
            For i = n To -1
                Me.WindFields.RemoveAt(Me.DataGridViewDir.Rows.Count - 1)
                Me.ToolStripComboBoxDir.Items.RemoveAt(Me.DataGridViewDir.Rows.Count - 1)
                Me.DataGridViewDir.Rows.RemoveAt(Me.DataGridViewDir.Rows.Count - 1)
                ' The speed grid's row of the removed direction goes too, so no edit reaches it.
                If Me.DataGridViewVel.Rows.Count > Me.WindFields.Count Then Me.DataGridViewVel.Rows.RemoveAt(Me.WindFields.Count)
            Next
        End If
    End Sub

    Private Sub DataGridViewDir_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDir.CellValueChanged

        If LoadingApplication Then Exit Sub

        ' Column 0 is the name, column 1 the direction in degrees stored as radians (180 becomes
        ' π), and column 2 the frequency.
        Select Case e.ColumnIndex
            Case 0
                Me.WindFields(e.RowIndex).Name = CStr(Me.DataGridViewDir.Item(e.ColumnIndex, e.RowIndex).Value)
                Exit Select
            Case 1
                Me.WindFields(e.RowIndex).Direction = CDbl(Math.PI * Me.DataGridViewDir.Item(e.ColumnIndex, e.RowIndex).Value / 180)
                Exit Select
            Case 2
                Me.WindFields(e.RowIndex).Frequency = CDbl(Me.DataGridViewDir.Item(e.ColumnIndex, e.RowIndex).Value)
                Exit Select
            Case Else
                Exit Sub

        End Select


    End Sub

    Private Sub PerfilcorteEnAlturaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerfilcorteEnAlturaToolStripMenuItem.Click
        ' Switches to the height profile of the selected direction and moves the menu check marks
        ' to match.
        Me.DrawWindRose = False
        ActualizaGrafica()
        Me.PerfilcorteEnAlturaToolStripMenuItem.Checked = True
        Me.PlantaRosaDeLosVientosToolStripMenuItem.Checked = False
    End Sub

    Private Sub PlantaRosaDeLosVientosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlantaRosaDeLosVientosToolStripMenuItem.Click
        ' Switches back to the wind rose at the current height.
        Me.DrawWindRose = True
        ActualizaGrafica()
        Me.PerfilcorteEnAlturaToolStripMenuItem.Checked = False
        Me.PlantaRosaDeLosVientosToolStripMenuItem.Checked = True
    End Sub

    Private Sub ToolStripComboBoxDir_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBoxDir.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected; ActualizaGrafica then leaves the profile
        ' empty.
        Me.CurrentDirectionIndex = Me.ToolStripComboBoxDir.SelectedIndex
        ActualizaGrafica()
    End Sub

    Private Sub ToolStripComboBoxAlt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBoxAlt.SelectedIndexChanged
        ' This shares CurrentHeightIndex with the tree, so the tree selects the same height and
        ' the speed grid and height box show the height that they edit.
        Me.CurrentHeightIndex = Me.ToolStripComboBoxAlt.SelectedIndex
        ' Uses the combo index as the tree node index, so both must list heights in the same
        ' order. Setting SelectedNode raises AfterSelect, which refreshes the speed grid and
        ' height box.
        Me.TreeViewAltura.SelectedNode = Me.TreeViewAltura.Nodes(Me.CurrentHeightIndex)
        ActualizaGrafica()
    End Sub

    Private Sub ToolStripButtonGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonGuardar.Click
        ' Values are already stored in WindFields and Altura as they are edited; this only closes
        ' the dialog.
        VientoDialog.Close()
    End Sub

End Class
