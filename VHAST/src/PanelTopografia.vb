' Shows a loaded topography grid's extents in text boxes and decides whether its coordinates are
' degrees or UTM meters. Outside compact view, it also adds the grid to the map with an
' earth-toned palette. Extents and spacing go into shared fields, so they outlive the call. A
' reduce, restore and save cycle works on Main.weltezo: reducing by numeric X and Y steps enables
' restore and save, and restoring clears the steps and disables both again.
Imports Crisis.Graph2
Imports SELDATIX.SELDATIXView
Imports System.Windows.Forms
Imports System.IO
Public Class PanelTopografia
    Inherits System.Windows.Forms.UserControl
    Private GPic As New GraficaWELTEZO
    Private cl As ColorStructure
    ''' <summary>
    ''' These fields are shared, so they describe the most recently loaded grid for every instance
    ''' of the panel.
    ''' </summary>
    Public Shared UTM As Boolean
    Public Shared Xlo As Double
    Public Shared Ylo As Double
    Public Shared Dx As Double
    Public Shared Dy As Double
    ''' <summary>
    ''' Becomes True only at the end of cargarArchivo and is never reset in this class.
    ''' </summary>
    Public HasTopo As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub cargarArchivo(ByVal topografia As Topografia)

        Main.ToolStripStatusLabel2.Text = My.Resources.StatusTopoLoad
        TextFileTopo.Text = topografia.FileName


        ' If both X bounds are under 1000 in magnitude, the grid counts as geographic degrees,
        ' e.g. Xlo -76.1 and Xhi -75.2. An easting such as 500000 makes the grid UTM meters.
        If Math.Abs(topografia.darTopografia.Xhi) < 1000 And Math.Abs(topografia.darTopografia.Xlo) < 1000 Then
            ComboBox1.Text = My.Resources.Degrees
            UTM = False
        Else
            ComboBox1.Text = My.Resources.Meters
            UTM = True
        End If


        ' Cargar datos en la topografia.
        Grillas.Clear()


        TextBoxXhi.Text = topografia.darTopografia.Xhi
        TextBoxXlo.Text = topografia.darTopografia.Xlo
        Xlo = topografia.darTopografia.Xlo
        TextBoxYhi.Text = topografia.darTopografia.Yhi
        TextBoxYlo.Text = topografia.darTopografia.Ylo
        Ylo = topografia.darTopografia.Ylo
        TextBoxZhi.Text = topografia.darTopografia.Zhi
        TextBoxZlo.Text = topografia.darTopografia.Zlo
        Dx = topografia.darTopografia.Dx
        Dy = topografia.darTopografia.Dy

        If Not Main.CompactView Then


            ' The grid is read by its file name from the fixed C:\VTemp folder, not from the path
            ' in topografia.FileName.
            Dim novagrilla3 As New Grilla("C:\VTemp\" + Path.GetFileName(topografia.FileName))
            Grillas.Add(novagrilla3)
            novagrilla3.Paleta.AutoColor = ColDist.Original
            novagrilla3.Paleta.Brocha(novagrilla3.Paleta.TotalRangos - 1).Color = Color.FromArgb(255, 100, 70, 45)
            ' Picks the middle brush: with 11 ranges, 11 / 2 - 0.5 gives index 5.
            novagrilla3.Paleta.Brocha(novagrilla3.Paleta.TotalRangos / 2 - 0.5).Color = Color.FromArgb(255, 240, 235, 170)
            novagrilla3.Paleta.Brocha(0).Color = Color.FromArgb(255, 95, 105, 45)
            ' The three fixed colours are set while Original is active, and only then does the
            ' palette switch to BipolarColAlt.
            novagrilla3.Paleta.AutoColor = ColDist.BipolarColAlt
            novagrilla3.Paleta.Expandir_Rango = TipoPaleta.Lineal_Máximo_Mínimo
            Main.SELDATIXView1.Herramienta = Comandos.ZoomExtender
        End If

        HasTopo = True

    End Sub
    Private Sub ButtonReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Main.cargarTopografia()
    End Sub
    Public Sub Redimensionar()
        ' Keeps the panel 25 pixels narrower than Main.PanelActual.
        Me.Width = Main.PanelActual.Width - 25
    End Sub
    Private Sub ButtonReduce_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonReduce.Click
        Try
            Dim rta As DialogResult = MessageBox.Show(My.Resources.ProcessSlow, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If rta = Windows.Forms.DialogResult.Yes Then
                LabelStatus.Text = My.Resources.ReducingTopo
                ' CInt throws on text it cannot convert. The Catch sends that, and any failure of
                ' the reduction, to Main.showError, so the restore and save buttons keep their
                ' previous state.
                Main.weltezo.ReduceTopography(CInt(TextBoxPasoX.Text), CInt(TextBoxPasoY.Text))
                ButtonReturn.Enabled = True
                ButtonSave.Enabled = True
                LabelStatus.Text = My.Resources.TopoReduced
            End If
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    Private Sub TextBoxPasoX_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxPasoX.TextChanged
        ' Both step boxes are checked from either handler, so Reduce is enabled only when X and Y
        ' are both numeric.
        If CheckText(TextBoxPasoX.Text) AndAlso CheckText(TextBoxPasoY.Text) Then
            ButtonReduce.Enabled = True
        Else
            ButtonReduce.Enabled = False
        End If
    End Sub

    Private Function CheckText(ByVal text As String) As Boolean
        ' Empty text, and anything IsNumeric rejects, returns False.
        If text = "" Or Not IsNumeric(text) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub ButtonReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonReturn.Click
        Dim rta As DialogResult = MessageBox.Show(My.Resources.RestoreTopo, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If rta = Windows.Forms.DialogResult.Yes Then
            Main.weltezo.RestoreTopogaphy()
            ' Clearing the step boxes fires their TextChanged handlers, which disable Reduce until
            ' new steps are typed.
            TextBoxPasoX.Text = ""
            TextBoxPasoY.Text = ""
            ButtonSave.Enabled = False
            ButtonReturn.Enabled = False
            LabelStatus.Text = ""
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSave.Click
        Dim SaveDialog As New SaveFileDialog
        SaveDialog.RestoreDirectory = True
        ' Only .grd files are offered, and Save is enabled only after a successful reduction.
        SaveDialog.Filter = My.Resources.GridFileFilter + " (*.grd)|*.grd"
        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Main.weltezo.SaveTopoFile(SaveDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBoxPasoX_TextChanged, so editing either box re-evaluates both.
    ''' </summary>
    Private Sub TextBoxPasoY_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxPasoY.TextChanged
        If CheckText(TextBoxPasoX.Text) AndAlso CheckText(TextBoxPasoY.Text) Then
            ButtonReduce.Enabled = True
        Else
            ButtonReduce.Enabled = False
        End If
    End Sub

End Class
