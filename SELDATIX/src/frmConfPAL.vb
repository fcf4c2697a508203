''' <summary>
''' Edición manual de una paleta: valor y color de cada rango de PalAsoc. Doble clic sobre un
''' color lo cambia; Aceptar escribe los valores y colores en la paleta.
''' </summary>
Public Class frmConfPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load reads this palette, so it has to be assigned before the form is shown.
    ''' </summary>
    Public PalAsoc As SELDATIXView.Paleta
    Private WithEvents Tabla As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Private WithEvents Aceptar As New Button With {.Text = "Aceptar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Paleta"
        Size = New Size(280, 420)
        StartPosition = FormStartPosition.CenterParent
        Tabla.Columns.Add("Valor", "Valor")
        Tabla.Columns.Add("Color", "Color")
        ' Each colour is shown only as the cell's background, so the column is read-only and its
        ' text stays empty.
        Tabla.Columns(1).ReadOnly = True
        Controls.Add(Tabla) : Controls.Add(Aceptar)
        AcceptButton = Aceptar
    End Sub

    Private Sub frmConfPAL_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Rango As Array = PalAsoc.Rangos
        For I As Integer = 0 To PalAsoc.TotalRangos - 1
            Dim Fila As Integer = Tabla.Rows.Add(Rango(I), "")
            Tabla.Rows(Fila).Cells(1).Style.BackColor = PalAsoc(I).Color
        Next
    End Sub

    Private Sub Tabla_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Tabla.CellDoubleClick
        ' Only double clicks on the colour column are handled, and the header row (index -1) is
        ' skipped.
        If e.ColumnIndex <> 1 Or e.RowIndex < 0 Then Exit Sub
        Using Dlg As New ColorDialog With {.Color = Tabla.Rows(e.RowIndex).Cells(1).Style.BackColor}
            If Dlg.ShowDialog(Me) = DialogResult.OK Then Tabla.Rows(e.RowIndex).Cells(1).Style.BackColor = Dlg.Color
        End Using
    End Sub

    Private Sub Aceptar_Click(sender As Object, e As EventArgs) Handles Aceptar.Click
        Dim Rango As Array = PalAsoc.Rangos
        For I As Integer = 0 To Tabla.Rows.Count - 1
            ' ValNum reads the cell text in the current culture. For example, "2,5" under es-ES
            ' gives 2.5, and text that is not a number gives 0.
            Rango(I) = CSng(ValNum(CStr(Tabla.Rows(I).Cells(0).Value)))
            PalAsoc(I) = New SolidBrush(Tabla.Rows(I).Cells(1).Style.BackColor)
            PalAsoc.Lapiz(I) = New Pen(Tabla.Rows(I).Cells(1).Style.BackColor)
        Next
        ' The edited array is assigned back to Rangos so the palette gets the new values.
        PalAsoc.Rangos = Rango
    End Sub
End Class
