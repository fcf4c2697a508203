' Shows the grid limits and distribution type of a susceptibility, then hands its grid to the
' SELDATIX viewer. FillPDFForm writes the grid to a fixed file, reloads it as a viewer grid, adds
' it to the shared Grillas collection and colours it. The menu and button handlers pass open,
' save, delete and create requests to Main, then update the add button and the maxima count box.
' The grillaNueva flag, set by nuevaGrilla, decides whether creation reads a chosen .dat file or
' uses the Parent control.
Imports SELDATIX
Imports SELDATIX.SELDATIXView

''' <summary>
''' Contiene los datos de susceptibilidad del análisis parcial
''' </summary>
''' <remarks></remarks>
Public Class PanelGrillaParcial

    Public Sub Redimensionar()
        ' The panel stays 25 pixels narrower than the current main panel, so a width of 800 gives
        ' 775; call this after the main panel is resized.
        Me.Width = Main.PanelActual.Width - 25
    End Sub

    ''' <summary>
    ''' Datos para el PDF de susceptibilidad
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FillPDFForm(ByVal showPDFtype As Boolean, ByVal tipoCoordenada As String, ByVal suscep As Susceptibility)
        ' The distribution text is always filled in, even when the lines below hide it.
        TextFileDistr.Text = PDF.tipo(suscep.tipo)
        TextBoxXhi.Text = suscep.sgrid.Xhi
        TextBoxXlo.Text = suscep.sgrid.Xlo
        TextBoxYhi.Text = suscep.sgrid.Yhi
        TextBoxYlo.Text = suscep.sgrid.Ylo
        TextBoxZhi.Text = suscep.sgrid.Zhi
        TextBoxZlo.Text = suscep.sgrid.Zlo

        ' The distribution field and Label1 are always shown or hidden together.
        If showPDFtype Then
            TextFileDistr.Visible = True
            Label1.Visible = True
        Else
            TextFileDistr.Visible = False
            Label1.Visible = False
        End If

        ' The grid is written to sgrid.grd in the application folder and read straight back, so
        ' this write must come before the Grilla constructor. Each call overwrites the same file.
        suscep.sgrid.WriteGRNToFile(My.Application.Info.DirectoryPath & "\sgrid.grd")
        Dim gr As SELDATIXView.Grilla = New SELDATIXView.Grilla(My.Application.Info.DirectoryPath & "\sgrid.grd")
        Grillas.Add(gr)
        ' The new grid was just appended, so its index is the last position in Grillas.
        Dim index As Integer = Grillas.Count - 1
        ' Brush colours are set while AutoColor is Manual and only then switched to BipolarColAlt. The
        ' result runs from transparent at the lowest range, through yellow, to red at the highest.
        With gr.Paleta
            .AutoColor = SELDATIXView.ColDist.Manual
            .Brocha(.TotalRangos - 1).Color = Color.Red
            ' The midpoint index uses floating division: with 11 ranges it is 10 / 2 = 5, and with
            ' 10 ranges 9 / 2 = 4.5 is rounded to an Integer index.
            .Brocha((.TotalRangos - 1) / 2).Color = Color.Yellow
            .Brocha(0).Color = Color.Transparent
            .AutoColor = SELDATIXView.ColDist.BipolarColAlt
            .Expandir_Rango = SELDATIXView.TipoPaleta.Lineal_Máximo_Mínimo
            Dim n As Integer = SELDATIXView.Grillas(index).NumDATX
            .RedibPaleta()
        End With
        ' The grid is recalculated only after its palette has been redrawn.
        gr.Recalcular()
        ' Leaves the viewer in its ModifInfo tool once the grid is loaded.
        Main.SELDATIXView1.Herramienta = SELDATIXView.Comandos.ModifInfo
    End Sub

    ''' <summary>
    ''' Asks whether to search for maxima: a fixed message when none are found yet, or the current
    ''' count followed by a message when some exist. Either way, the box then shows the count that
    ''' Main reports afterwards.
    ''' </summary>
    Private Sub revisarMaximos()
        Dim numDats As Integer
        numDats = Main.getNumeroMaximos
        If numDats = 0 Then
            Dim response As System.Windows.Forms.DialogResult
            response = System.Windows.Forms.MessageBox.Show(My.Resources.NoGlobalMaxVents, "", System.Windows.Forms.MessageBoxButtons.YesNo)
            If response = System.Windows.Forms.DialogResult.Yes Then
                Main.buscarMaximos()
            End If
        Else
            Dim response As System.Windows.Forms.DialogResult
            response = System.Windows.Forms.MessageBox.Show(numDats & My.Resources.GlobalMaxVents, "", System.Windows.Forms.MessageBoxButtons.YesNo)
            If response = System.Windows.Forms.DialogResult.Yes Then
                Main.buscarMaximos()
            End If
        End If
        TextBoxVentosas.Text = Main.getNumeroMaximos
    End Sub


    ''' <summary>
    ''' Inicialización de variables para la grilla nueva
    ''' declaradas antes de crearla.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub nuevaGrilla()
        ToolStripButtonGrilla.Visible = True
        ' Nothing in this panel sets the flag back to False, so later grid-button clicks keep
        ' using the Parent path.
        grillaNueva = True
    End Sub

    Private GPic As Crisis.Graph2.GraficaWELTEZO = New Crisis.Graph2.GraficaWELTEZO
    Private grillaNueva As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Agrega la susceptibilidad como DATX a la lista de susceptibilidades
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdicionar.Click
        ' Unlike revisarMaximos, this searches for maxima without asking first and then shows the
        ' new count.
        Main.buscarMaximos()
        TextBoxVentosas.Text = Main.getNumeroMaximos
    End Sub

    Private Sub NuevaGrillaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevaGrillaToolStripMenuItem.Click
        nuevaGrilla()
    End Sub

    Private Sub AbrirGrillaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirGrillaToolStripMenuItem.Click
        Dim OpenFileDialogrs As OpenFileDialog = New OpenFileDialog
        Dim newFile As String
        Try
            OpenFileDialogrs.Filter = My.Resources.GridFileFilter & " (*.grd)|*.grd"
            OpenFileDialogrs.FilterIndex = 2
            OpenFileDialogrs.RestoreDirectory = True
            If OpenFileDialogrs.ShowDialog() = Windows.Forms.DialogResult.OK Then
                newFile = OpenFileDialogrs.FileName
                ' The add button is enabled and the maxima prompt shown only if the open call
                ' returns. An exception from any of these steps goes to Main.showError.
                Main.abrirSusceptibilidad(newFile)
                ButtonAdicionar.Enabled = True
                revisarMaximos()
            End If
        Catch ex As Exception
            Main.showError(ex)
        End Try
    End Sub

    Private Sub GuardarGrillaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarGrillaToolStripMenuItem.Click
        Dim SaveFileDialogrs As New SaveFileDialog
        SaveFileDialogrs.Filter = My.Resources.GridFileFilter & " (*.grd)|*.grd"
        SaveFileDialogrs.RestoreDirectory = True
        If SaveFileDialogrs.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Main.guardarSusceptibilidad(SaveFileDialogrs.FileName)
        End If
    End Sub


    Private Sub EliminarDelProyectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminarDelProyectoToolStripMenuItem.Click
        Dim response As System.Windows.Forms.DialogResult
        response = System.Windows.Forms.MessageBox.Show(My.Resources.SuscGridDeleteWarning, "", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question)
        If response = System.Windows.Forms.DialogResult.OK Then
            ' Runs only after the OK confirmation. The add button and the count box are then
            ' disabled and the count cleared.
            Main.borrarSusceptibilidad()
            ButtonAdicionar.Enabled = False
            TextBoxVentosas.Enabled = False
            TextBoxVentosas.Text = ""
        End If
    End Sub

    Private Sub ToolStripButtonGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonGrilla.Click
        Dim nom As String
        ' Without a new grid, the user must choose a .dat file; cancelling the dialog leaves
        ' everything unchanged.
        If Not grillaNueva Then
            Dim OpenFileDialogrs As New OpenFileDialog
            OpenFileDialogrs.Filter = My.Resources.DATFileFilter & " (*.dat)|*.dat"
            OpenFileDialogrs.RestoreDirectory = True
            If OpenFileDialogrs.ShowDialog() = Windows.Forms.DialogResult.OK Then
                nom = OpenFileDialogrs.FileName
                Main.crearSusceptibilidad(nom, ToolStripTextBoxDesv.Text)
                ' Lets pending window messages run before the add button is enabled.
                System.Windows.Forms.Application.DoEvents()
                ButtonAdicionar.Enabled = True
            End If
        Else
            ' A new grid passes the Parent control instead of a file name. The deviation text goes
            ' to Main as typed, on both paths.
            Main.crearSusceptibilidad(Parent, ToolStripTextBoxDesv.Text)
            System.Windows.Forms.Application.DoEvents()
            ButtonAdicionar.Enabled = True
        End If
    End Sub


End Class
