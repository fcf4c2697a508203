' A panel for several vent points, kept in a two-column X/Y table and mirrored into the vent list
' held by Main. Points reach the table by typing, by mouse picks on the map view, or through
' ActualizarDataGridVentosas, which rewrites it from a point array. The grid checkbox switches
' Main.TipoVentosa between 2 and 3 and shows the nested grid panel, whose grid is created on load
' and which also fills PDF forms.
Imports Crisis.Geometry

Public Class PanelMultiplesVentosas

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.DataGridViewVents.Rows.Clear()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub Redimensionar()
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    Private Sub CheckBoxGrilla_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxGrilla.CheckedChanged
        If CheckBoxGrilla.Checked = True Then 'Mostrar el grid list con susceptibilidades. 
            ' Mode 3 is set only when Main.VerificarMultiplesVentosas returns True; otherwise the
            ' box stays checked but the mode and toolbar label stay as they were.
            If Main.VerificarMultiplesVentosas() = True Then
                PanelGrillaParcial1.Visible = True
                Main.TipoVentosa = 3
                Main.ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid
            End If
        Else
            ' Unchecking always returns to mode 2 and hides the grid panel.
            Main.TipoVentosa = 2
            Main.ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents
            PanelGrillaParcial1.Visible = False
        End If
    End Sub

    Private Sub ButtonVents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVents.Click
        Dim opd = New OpenFileDialog
        Try

            opd.Filter = My.Resources.DATFileFilter + " (*.dat)|*.dat"
            opd.RestoreDirectory = True


            If opd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Main.cargarVentosas(opd.FileName)
            End If

        Catch ex As Exception
            ' Errors from the dialog or from loading are shown by Main.showError instead of being
            ' thrown.
            Main.showError(ex)
        End Try
    End Sub

    Public Sub ActualizarDataGridVentosas(ByVal valores() As PointType)
        Me.DataGridViewVents.Rows.Clear()
        If valores.Length > 0 Then
            ' Guarded because Rows.Add with a count below 1 throws; this one call creates all the
            ' empty rows that the loop then fills.
            Me.DataGridViewVents.Rows.Add((valores.Length))
        End If
        For i As Integer = 0 To valores.Length - 1
            Me.DataGridViewVents.Rows(i).Cells(0).Value = valores(i).x
            Me.DataGridViewVents.Rows(i).Cells(1).Value = valores(i).y
        Next
        ' The header count comes from the table's Rows.Count, not from the array length.
        Me.GroupBox1.Text = My.Resources.NodeTextMultipleVents + " (" + CStr(DataGridViewVents.Rows.Count) + ")"
    End Sub

    Private Sub ButtonLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLimpiar.Click
        Me.DataGridViewVents.Rows.Clear()
        ' Clearing both the table and Main's list keeps them matched.
        Main.cleanVentosas()
    End Sub

    Public Sub FillPDFForm(ByVal showPDFtype As Boolean, ByVal tipoCoordenada As String, ByVal suscep As Susceptibility)
        PanelGrillaParcial1.FillPDFForm(showPDFtype, tipoCoordenada, suscep)
    End Sub

    Private Sub PanelMultiplesVentosas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelGrillaParcial1.nuevaGrilla()
    End Sub

    Private Sub DataGridViewVents_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewVents.CellEndEdit
        ' This only warns; the non-numeric value stays in the cell.
        If Not IsNumeric(DataGridViewVents.Item(e.ColumnIndex, e.RowIndex).Value) = True Then
            MessageBox.Show(My.Resources.NumericValue)
        End If
        ' Vents are registered only once both X and Y of the edited row are numeric.
        If IsNumeric(DataGridViewVents.Item(0, e.RowIndex).Value) AndAlso IsNumeric(DataGridViewVents.Item(1, e.RowIndex).Value) Then
            'Vaya registrando las ventosas.
            If Main.VerificarUnicaVentosa(DataGridViewVents.Item(0, e.RowIndex).Value, DataGridViewVents.Item(1, e.RowIndex).Value) = True Then
                ' The vents are taken again from the table, so an edited row replaces its old vent.
                Main.cleanVentosas()
                ' Rows with a non-numeric or empty cell are skipped, so half-filled rows never
                ' become vents.
                For Each fila As DataGridViewRow In DataGridViewVents.Rows
                    If IsNumeric(fila.Cells(0).Value) AndAlso IsNumeric(fila.Cells(1).Value) Then Main.agregarVentosa(fila.Cells(0).Value, fila.Cells(1).Value)
                Next
            End If
        End If
    End Sub

    Private Sub CheckBoxSelVents_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxSelVents.CheckedChanged
        If CheckBoxSelVents.Checked Then
            ' While checked, mouse clicks edit points for multiple vents; unchecking restores the
            ' selection tool and clears both add flags.
            Main.SELDATIXView1.Herramienta = SELDATIX.SELDATIXView.Comandos.EditarPuntosMouse
            Main.addMultipleVent = True
            Main.addSingleVent = False
        Else
            Main.SELDATIXView1.Herramienta = SELDATIX.SELDATIXView.Comandos.Seleccion
            Main.addMultipleVent = False
            Main.addSingleVent = False
        End If
    End Sub

End Class
