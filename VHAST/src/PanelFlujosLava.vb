' Lets the user load, edit and plot a table of VEI intensity rows for the lava flow product, and
' reports the panel's settings through IPanelProducto. A comma-separated file fills the grid, and
' so does editing a cell. Either way, actualizargrafica then rebuilds the bar chart from the grid
' and hands the same point list to Main.setIntensidades. The deterministic and probabilistic modes
' only switch which input controls are visible. getModelo and the getters read the text boxes
' directly.
Imports System.Windows.Forms
Imports ZedGraph
Imports System.Drawing

Public Class PanelFlujosLava


    Implements IPanelProducto

#Region "Redimensionar"

    ''' <summary>
    ''' Only the width follows Main.PanelActual; the height stays as designed.
    ''' </summary>
    Public Sub Redimensionar()
        Me.Width = Main.PanelActual.Width
    End Sub

#End Region

#Region "Load"
    '==========================================================================
    'Form load
    '==========================================================================
    Private Sub PanelFlujosLava_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GraphIntensidad.GraphPane.Border.IsVisible = False
        GraphIntensidad.GraphPane.XAxis.MinorGrid.IsVisible = False
        GraphIntensidad.GraphPane.XAxis.MajorGrid.IsVisible = False
        ' The X range is fixed, so AxisChange in actualizargrafica only rescales Y.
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
        GraphIntensidad.GraphPane.YAxis.Title.Text = My.Resources.LavaMaxDistance
        GraphIntensidad.GraphPane.YAxis.Title.FontSpec.Size = 18
        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Size = 18


        GraphIntensidad.IsShowContextMenu = True
        GraphIntensidad.IsShowPointValues = True

    End Sub

#End Region

#Region "Open file"
    '==========================================================================
    'Open VEI intensity file
    '==========================================================================
    Private Sub AbreVEIIntensidad(ByVal archivo As String)

        Dim num As Integer = FreeFile()
        Dim linea As String
        Dim value() As Object

        ' The number from FreeFile is used for every read. The Finally block closes the file even
        ' if a row fails to load.
        FileOpen(num, archivo, OpenMode.Input)
        Try

        ' Loading a file replaces the grid contents rather than appending to them.
        DataGridViewIntensidad.Rows.Clear()

        While Not EOF(num)

            linea = LineInput(num)
            ' Each comma-separated field fills one cell in column order. For example, the line
            ' "3,12.5,0.2" fills columns 0, 1 and 2. Fields past the grid's column count are not
            ' read by actualizargrafica.
            value = linea.Split(",")
            
            DataGridViewIntensidad.Rows.Add(value)

        End While

        Finally
        FileClose()
        End Try

        ' This runs only after a successful read. An exception leaves the function, and
        ' ToolStripButtonIntensidad_Click shows it.
        actualizargrafica()

    End Sub
#End Region

#Region "Update graphs"
    '==========================================================================
    'Update graphs
    '==========================================================================
    Public Sub actualizargrafica() Implements IPanelProducto.actualizargrafica

        ' An empty grid returns here. The previous curve and the list already passed to Main are
        ' then left as they were.
        If DataGridViewIntensidad.Rows.Count < 1 Then
            Return
        End If

        Dim p As New PointPairList
        Dim i As Integer = 0

        'distances
        For i = 0 To DataGridViewIntensidad.Rows.Count - 1
            ' Column 0 becomes X, column 1 becomes Y (the bar height) and column 2 becomes Z,
            ' which is carried along to Main. A cell whose text is not a number makes CDbl throw,
            ' so no curve is drawn and Main is not updated.
            p.Add(New PointPair(CDbl(DataGridViewIntensidad.Rows(i).Cells(0).Value), CDbl(DataGridViewIntensidad.Rows(i).Cells(1).Value),
                                CDbl(DataGridViewIntensidad.Rows(i).Cells(2).Value)))
        Next

        With GraphIntensidad.GraphPane
            ' Removing the old bars first keeps one series on the chart. Its label "1" is never
            ' shown because the legend is hidden.
            .CurveList.Clear()
            .AddBar("1", p, Color.Blue)
        End With

        ' Main receives the same list object that backs the plotted bars.
        Main.setIntensidades(p)

        'Update graph
        GraphIntensidad.AxisChange()
        GraphIntensidad.Refresh()
    End Sub

#End Region

#Region "Grid edition"

    Private Sub DataGridViewIntensidad_EndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewIntensidad.CellEndEdit
        Try
            ' An invalid edit is reported through Main.showError instead of escaping the event
            ' handler.
            actualizargrafica()
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

#End Region


#Region "IPanelProducto"

    Public Sub getModelo(ByRef modelo As Modelo) Implements IPanelProducto.getModelo

        ' The parameter names are passed as literal keys, so changing their text changes what the
        ' model receives.
        modelo.agregarParametro("Espesor de flujo", TextBoxhc.Text)
        modelo.agregarParametro("Número de direcciones", TextBoxN.Text)
        modelo.agregarParametro("Ángulo entre ejes de dirección", TextBoxAlpha.Text)
        modelo.agregarParametro("Número de iteraciones", TextBoxIteracionesDet.Text)

    End Sub

    Public Function getIntensidad() As Double Implements IPanelProducto.getIntensidad

        ' An empty box skips the Return, so the Function gives the Double default 0. Non-numeric
        ' text throws to the caller.
        If (TextBoxintensidadLava.Text <> "") Then
            Return CDbl(TextBoxintensidadLava.Text)
        End If

    End Function

    ''' <summary>
    ''' The deterministic mode shows its own iteration box and the single intensity value, and it
    ''' hides the VEI table.
    ''' </summary>
    Public Sub setDeterminista() Implements IPanelProducto.setDeterminista
        GroupBoxIntensidad.Visible = False
        TextBoxIteraciones.Visible = False
        TextBoxIteracionesDet.Visible = True
        TextBoxintensidadLava.Visible = True
        Label5.Visible = True
    End Sub

    Public Sub setProbabilista() Implements IPanelProducto.setProbabilista
        GroupBoxIntensidad.Visible = True
        TextBoxIteraciones.Visible = True
        TextBoxIteracionesDet.Visible = False
        ' Resetting this to "0" means getModelo reports zero deterministic iterations while the
        ' probabilistic mode is active.
        TextBoxIteracionesDet.Text = "0"
        TextBoxintensidadLava.Visible = False
        Label5.Visible = False
    End Sub

    Public Function getIteraciones() As Integer Implements IPanelProducto.getIteraciones
        ' Like getIntensidad, an empty box yields the Integer default 0.
        If (TextBoxIteraciones.Text <> "") Then
            Return CInt(TextBoxIteraciones.Text)
        End If

    End Function

#End Region

#Region "Buttons"
    '==========================================================================
    'VEI probabilitstic button click
    '==========================================================================
    Private Sub ToolStripButtonIntensidad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonIntensidad.Click
        Dim openFileFalla As New OpenFileDialog
        Try
            openFileFalla.Filter = My.Resources.DATFileFilter & " (*.dat)|*.dat"
            openFileFalla.RestoreDirectory = True
            If openFileFalla.ShowDialog() = DialogResult.OK Then

                Me.AbreVEIIntensidad(openFileFalla.FileName)
            End If
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    '==========================================================================
    'Clear VEI button click
    '==========================================================================
    Private Sub ToolStripButtonLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLimpiar.Click

        DataGridViewIntensidad.Rows.Clear()

        ' Unlike an empty grid in actualizargrafica, which returns early, this explicitly clears
        ' the list held by Main.
        Main.setIntensidades(Nothing)

        With GraphIntensidad.GraphPane
            .CurveList.Clear()
        End With
        GraphIntensidad.Refresh()

    End Sub

    Private Sub ToolStripButtonVerGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraph.Click
        ' The checked state records which view is on top. Checked means the graph sits over the
        ' grid.
        ToolStripButtonVerGraph.Checked = Not ToolStripButtonVerGraph.Checked
        If ToolStripButtonVerGraph.Checked Then
            GraphIntensidad.BringToFront()
        Else
            DataGridViewIntensidad.BringToFront()
        End If
    End Sub
#End Region

#Region "Combo box N"

    Private Sub TextBoxN_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxN.SelectedItemChanged

        ' Alpha is set to 360/N degrees, rounded to one decimal. For example, N = 7 gives 51.4286,
        ' which becomes 51.4. Text that is not a number makes CDbl throw here.
        TextBoxAlpha.Text = Math.Round((360 / CDbl(TextBoxN.Text)), 1)

    End Sub

#End Region

End Class
