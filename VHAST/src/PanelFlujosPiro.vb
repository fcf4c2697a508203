' Loads a comma-separated intensity table from a .dat file into a grid, charts it as blue bars
' with ZedGraph, and sends the same points to Main.setIntensidades. Loading a file and editing a
' cell both end in actualizargrafica, so the grid, the chart and Main's copy are rebuilt together.
' The Load handler sets up the chart's axes and fonts before any data is drawn. Other members hand
' parameters to the model and switch the panel between deterministic and probabilistic layouts.
Imports ZedGraph

Public Class PanelFlujosPiro
    Implements IPanelProducto


    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub Redimensionar()
        ' Keeps the panel 25 pixels narrower than Main's current panel.
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    Private Sub PanelFlujosPiro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.GraphIntensidad.GraphPane.Border.IsVisible = False
        'GRAFICACION
        With GraphIntensidad.GraphPane.XAxis
            .MinorGrid.IsVisible = False
            .MajorGrid.IsVisible = False
            ' The X axis is fixed at 0 to 8 with minor ticks every 1, whatever values the data
            ' holds.
            .Scale.Max = 8
            .Scale.Min = 0
            .Scale.MinorStep = 1
        End With

        With GraphIntensidad.GraphPane.YAxis
            .MinorGrid.IsVisible = False
            .MajorGrid.IsVisible = False

        End With

        Me.GraphIntensidad.GraphPane.Title.IsVisible = False
        Me.GraphIntensidad.GraphPane.Legend.IsVisible = False


        Me.GraphIntensidad.GraphPane.XAxis.Title.IsVisible = True
        Me.GraphIntensidad.GraphPane.XAxis.Title.Text = "VEI"
        Me.GraphIntensidad.GraphPane.XAxis.Title.FontSpec.Size = 18
        Me.GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.Family = "Verdana"
        Me.GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        Me.GraphIntensidad.GraphPane.XAxis.Scale.FontSpec.Size = 18

        Me.GraphIntensidad.GraphPane.YAxis.Title.IsVisible = True
        Me.GraphIntensidad.GraphPane.YAxis.Title.Text = My.Resources.EnergyConeApexHeight
        Me.GraphIntensidad.GraphPane.YAxis.Title.FontSpec.Size = 18
        Me.GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Family = "Verdana"
        Me.GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        Me.GraphIntensidad.GraphPane.YAxis.Scale.FontSpec.Size = 18

        Me.GraphIntensidad.IsShowContextMenu = True
        Me.GraphIntensidad.IsShowPointValues = True

    End Sub

    Private Sub AbreVEIIntensidad(ByVal archivo As String)
        ' FreeFile gives an unused file number for the legacy FileOpen/LineInput calls. The
        ' argument-less FileClose in the Finally closes every file opened with FileOpen, even if
        ' reading fails.
        Dim archivo1 As Integer = FreeFile()
        FileOpen(archivo1, archivo, OpenMode.Input)
        Try

        Dim linea As String
        ' Clearing first makes a loaded file replace the table rather than append to it.
        DataGridViewIntensidad.Rows.Clear()
        Do While EOF(archivo1) = False
            linea = LineInput(archivo1)
            ' Each comma-separated field fills the next cell of a new row, so a line "3,0.2,0.5"
            ' becomes one row of three cells.
            Dim elem As String() = (linea.Split(CChar(",")))
            DataGridViewIntensidad.Rows.Add(elem)
        Loop
        Finally
        FileClose()
        End Try


        ' Runs only if reading succeeded. A read error skips charting and goes to the caller's
        ' Catch.
        actualizargrafica()
    End Sub


    Public Sub actualizargrafica() Implements IPanelProducto.actualizargrafica
        ' A table with no rows is neither charted nor passed to Main. Adding rows by hand is off, so
        ' every counted row holds data.
        If DataGridViewIntensidad.Rows.Count < 1 Then
            Exit Sub
        End If
        Dim Lst1 As New PointPairList

        For i As Integer = 0 To Me.DataGridViewIntensidad.Rows.Count - 1
            ' Columns 0, 1 and 2 become X, Y and Z of each point. The row "3,0.2,0.5" gives
            ' PointPair(3, 0.2, 0.5). An empty or non-numeric cell makes CDbl throw, and the
            ' calling handlers report it through Main.showError.
            Lst1.Add(New PointPair(CDbl(Me.DataGridViewIntensidad.Rows(i).Cells(0).Value), CDbl(Me.DataGridViewIntensidad.Rows(i).Cells(1).Value), CDbl(Me.DataGridViewIntensidad.Rows(i).Cells(2).Value)))
        Next

        With Me.GraphIntensidad.GraphPane
            ' Clearing first keeps exactly one bar series on the chart.
            .CurveList.Clear()
            .AddBar("1", Lst1, Color.Blue)
        End With
        ' Main receives the same list that is drawn.
        Main.setIntensidades(Lst1)
        Me.GraphIntensidad.Visible = True

        ' AxisChange recomputes the axes for the new points before Refresh redraws.
        Me.GraphIntensidad.AxisChange()
        Me.GraphIntensidad.Refresh()

    End Sub


    Private Sub DataGridViewIntensidad_EndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewIntensidad.CellEndEdit
        Try
            ' Every finished cell edit rebuilds the whole chart from the grid.
            actualizargrafica()
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub


    Public Sub getModelo(ByRef modelo As Modelo) Implements IPanelProducto.getModelo
        modelo.agregarParametro("Angulo caracteristico", TextBoxalpha.Text)
        ' The accessibility flag is stored as the text "True" or "False", matching the combo text
        ' against the localized Yes resource.
        modelo.agregarParametro("Verificar accesibilidad", IIf(ComboBoxA.Text = My.Resources.Yes, "True", "False"))
        'Salidas
        modelo.agregarParametro("Variable salida", ComboBoxSalida.Text)
        ' An empty density box is stored as 0.
        If Me.TextBoxDensidad.Text <> "" Then
            modelo.agregarParametro("Densidad", Me.TextBoxDensidad.Text)
        Else
            modelo.agregarParametro("Densidad", 0)
        End If
    End Sub

    Public Function getIntensidad() As Double Implements IPanelProducto.getIntensidad
        If Me.TextBoxintensidadPiro.Text <> "" Then
            Return CDbl(Me.TextBoxintensidadPiro.Text)
        Else

        End If
    End Function

    Public Sub setDeterminista() Implements IPanelProducto.setDeterminista
        ' Deterministic mode hides the intensity table and the iteration count, and takes the
        ' single intensity from TextBoxintensidadPiro instead.
        Me.GroupBoxIntensidad.Visible = False
        Me.GroupBoxIteraciones.Visible = False

        Me.TextBoxintensidadPiro.Enabled = True
    End Sub

    Public Sub setProbabilista() Implements IPanelProducto.setProbabilista
        ' Probabilistic mode shows the table and the iteration count again and locks the
        ' single-intensity box.
        Me.GroupBoxIntensidad.Visible = True
        Me.GroupBoxIteraciones.Visible = True
        Me.TextBoxintensidadPiro.Enabled = False
    End Sub

    Public Function getIteraciones() As Integer Implements IPanelProducto.getIteraciones
        If Me.TextBoxIteraciones.Text <> "" Then
            Return CInt(Me.TextBoxIteraciones.Text)
        Else

        End If
    End Function

    Private Sub ToolStripButtonIntensidad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonIntensidad.Click
        Dim openfile As New OpenFileDialog
        Try
            openfile.Filter = My.Resources.DATFileFilter & " (*.dat)|*.dat"
            openfile.RestoreDirectory = True
            If openfile.ShowDialog.Equals(DialogResult.OK) Then
                AbreVEIIntensidad(openfile.FileName)
            End If
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    Private Sub ToolStripButtonLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLimpiar.Click
        Me.DataGridViewIntensidad.Rows.Clear()
        ' Nothing tells Main that no intensity table is loaded.
        Main.setIntensidades(Nothing)
        Dim GraphPane As GraphPane = Me.GraphIntensidad.GraphPane
        GraphPane.CurveList.Clear()
    End Sub

    Private Sub ToolStripButtonVerGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonVerGraph.Click
        ' The grid and the chart share one area, so whichever is brought to the front is the one
        ' shown.
        ToolStripButtonVerGraph.Checked = Not (ToolStripButtonVerGraph.Checked)
        If ToolStripButtonVerGraph.Checked = True Then
            Me.GraphIntensidad.BringToFront()
        Else
            Me.DataGridViewIntensidad.BringToFront()
        End If
    End Sub

    Private Sub ComboBoxSalida_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSalida.SelectedIndexChanged
        ' The density box is shown only when the output is dynamic pressure. getModelo still sends
        ' its text, or 0, for any output.
        If ComboBoxSalida.Text = My.Resources.DynamicPressure Then
            Label4.Visible = True
            TextBoxDensidad.Visible = True
        Else
            Label4.Visible = False
            TextBoxDensidad.Visible = False
        End If
    End Sub
End Class
