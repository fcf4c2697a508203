Imports Crisis.Geometry

Public Class PanelVentosasProbabilistico
    ''' <param name="showPDFtype">Indicates if the PDF must be shown.</param>
    ''' <param name="tipoCoordenada">Indicates the type of coordinates used to show the pdf.</param>
    ''' <param name="suscep">The susceptibility to show.</param>
    Public Sub FillPDFForm(ByVal showPDFtype As Boolean, ByVal tipoCoordenada As String, ByVal suscep As Susceptibility)
        Me.PanelGrillaSusceptibilidad.FillPDFForm(showPDFtype, tipoCoordenada, suscep)
    End Sub
    ''' <summary>
    ''' Evento que se dispara cuando se activa el radioButtonUnica que habilita la 
    ''' selección de una sola ventosa para utilizar en la simulación.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub RadioButtonUnica_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonUnica.CheckedChanged
        If RadioButtonUnica.Checked Then
            Me.PanelUnicaVentosa.Visible = True
            ' TipoVentosa is set only by the button that becomes checked. Codes: 1 single vent, 2
            ' multiple vents, 3 susceptibility grid. The button being unchecked only hides its
            ' panel, so the order of the two CheckedChanged events does not matter.
            Main.TipoVentosa = 1
        Else
            Me.PanelUnicaVentosa.Visible = False
        End If
    End Sub
    Private Sub RadioButtonMultiple_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonMultiple.CheckedChanged
        If Me.RadioButtonMultiple.Checked Then
            Me.PanelMultiplesVentosas.Visible = True
            Main.TipoVentosa = 2
        Else
            Me.PanelMultiplesVentosas.Visible = False
        End If
    End Sub
    Private Sub RadioButtonGrilla_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonGrilla.CheckedChanged
        If Me.RadioButtonGrilla.Checked Then
            Me.PanelGrillaSusceptibilidad.Visible = True
            Main.TipoVentosa = 3
        Else
            Me.PanelGrillaSusceptibilidad.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Este botón muestra el diálogo para seleccionar archivos con extension *.dat que en 
    ''' el caso de las ventosas serían archivos de ventosas de VHAST.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonVents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVents.Click
        Dim ventAbrir As New OpenFileDialog
        Try
            ventAbrir.Filter = "Archivos DAT (*.dat)|*.dat"

            ' Puts the process working directory back after the dialog closes, so relative paths
            ' used elsewhere are unaffected.
            ventAbrir.RestoreDirectory = True

            If ventAbrir.ShowDialog() = DialogResult.OK Then
                Main.cargarVentosas(ventAbrir.FileName)
            End If
        Catch ex As Exception
            ' Errors from the dialog or from loading are reported here rather than escaping the
            ' click handler.
            Main.showError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Actualiza la informacion de las ventosas en la grilla de ventosas para incluir
    ''' una nueva ventosa o múltiples ventosas que fueron leidas de un archivo.
    ''' </summary>
    ''' <param name="valores">Array con los valores de las ventosas para ser actualizadas
    ''' en la grilla.</param>
    Public Sub ActualizarDataGridVentosas(ByVal valores() As PointType)
        DataGridViewVents.Rows.Clear()
        ' Adds empty rows ahead of the grid's new-row placeholder, so indices 0 to Length-1 are
        ' the vent rows.
        If valores.Length > 0 Then DataGridViewVents.Rows.Add(valores.Length)
        For index As Integer = 0 To valores.Length - 1
            ' Column 0 is Este (x) and column 1 is Norte (y).
            DataGridViewVents.Rows(index).Cells(0).Value = valores(index).x
            DataGridViewVents.Rows(index).Cells(1).Value = valores(index).y
        Next
    End Sub
    Private Sub ButtonLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLimpiar.Click
        DataGridViewVents.Rows.Clear()
    End Sub
    Public Sub darVentosa(ByRef vent As PointType)
        ' X is the east box and Y the north box, matching the labels.
        vent.x = TextBoxVentX.Text
        vent.y = TextBoxVentY.Text
    End Sub
End Class
