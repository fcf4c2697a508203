Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbDataAdapter
Imports Crisis.Geometry
Imports Crisis.Grid
Imports ZedGraph
Imports SELDATIX


Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Menu Arquivo"

    ''' <summary>
    ''' Answering No leads on to the open dialog below, so unsaved data can be replaced. If the user
    ''' chooses to save and the save dialog is cancelled or the save fails, the project is kept.
    ''' </summary>
    Private Sub AbrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirToolStripMenuItem.Click
        'Verificar se o projeto possui dados
        If ProjectHasData Then
            Dim result As DialogResult
            'se existe solicitação de abrir um novo projeto
            'perguntar se deseja salvar o projeto atual
            result = MessageBox.Show(My.Resources.OpenWarning, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = Windows.Forms.DialogResult.Yes Then
                Dim SaveFileDialog1 As New SaveFileDialog()
                Try
                    ' The same .vpr filter is used by every project dialog in this form, so
                    ' changing the extension means editing all four.
                    SaveFileDialog1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                    ' After the dialog closes, the process current directory is put back, so
                    ' relative paths used elsewhere do not follow the chosen folder.
                    SaveFileDialog1.RestoreDirectory = True

                    If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                        GuardarProyecto(SaveFileDialog1.FileName, False)
                        ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                    Else
                        Exit Sub
                    End If

                Catch ex As Exception
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
                    Exit Sub
                End Try
            End If
        End If


        ' This runs after No or a save above. A failure in AbrirProyecto
        ' is caught here, so the status bar shows the open error rather than the save error.
        Dim OpenFileDialog1 As New OpenFileDialog()


        Try
            OpenFileDialog1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
            OpenFileDialog1.RestoreDirectory = True

            If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

                'Leer datos del archivo
                AbrirProyecto(OpenFileDialog1.FileName)


                ToolStripStatusLabel2.Text = My.Resources.StatusFileOpen
            End If

        Catch ex As Exception
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusErrorOpen
        End Try

    End Sub

    Private Sub GuardarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripMenuItem.Click
        ' Unlike the other file commands, this one does not prompt or update the status label
        ' here.
        SaveProject()
    End Sub

    Private Sub GuardarComoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarComoToolStripMenuItem.Click
        Try
            Dim FileDialog1 As New SaveFileDialog()

            FileDialog1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
            FileDialog1.RestoreDirectory = True

            If (FileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                GuardarProyecto(FileDialog1.FileName, False)
                ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
            End If

        Catch ex As Exception
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
        End Try
    End Sub

    ''' <summary>
    ''' As in the open handler, NuevoProyecto runs after No or a save, and not after a cancelled
    ''' save dialog or a failed save.
    ''' </summary>
    Private Sub NuevoProyectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoProyectoToolStripMenuItem.Click
        'Para el caso cuando existen datos en el proyecto
        If ProjectHasData Then

            'perguntar se deseja salvar o projeto atual
            Dim result As DialogResult
            result = MessageBox.Show(My.Resources.CloseWarning, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = Windows.Forms.DialogResult.Yes Then
                Dim SaveFileDialog1 As New SaveFileDialog()
                Try
                    SaveFileDialog1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                    SaveFileDialog1.RestoreDirectory = True

                    If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

                        GuardarProyecto(SaveFileDialog1.FileName, False)
                        ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                    Else
                        Exit Sub
                    End If

                Catch ex As Exception
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
                    Exit Sub
                End Try
            End If
        End If

        NuevoProyecto()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region

    Private Sub AcercaDeWELTEZOVolcánToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercaDeWELTEZOVolcánToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

#Region "Menu ayuda"

    Private Sub AyudaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AyudaToolStripMenuItem1.Click
        Dim hlpProv As New HelpProvider()

        ' The help file is looked up in a help folder next to the executable, so moving the
        ' install without it leaves help empty.
        hlpProv.HelpNamespace = My.Application.Info.DirectoryPath & "\help\VHAST.chm"
        hlpProv.SetHelpNavigator(Me, HelpNavigator.TopicId)

        ' Values 1 to 12 each open the help topic whose ID equals the index, and the keyword is
        ' set to the same number. Any other value opens nothing, though the provider is still
        ' created and cleared below.
        If helpindex = 1 Then
            'Topico de opciones de Unica ventosa
            hlpProv.SetHelpKeyword(Me, 1.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 1.ToString)

        ElseIf helpindex = 2 Then
            'Topico de alcances Interfaces
            hlpProv.SetHelpKeyword(Me, 2.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 2.ToString)

        ElseIf helpindex = 6 Then
            'Topico de Opciones de configuracion
            hlpProv.SetHelpKeyword(Me, 6.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 6.ToString)

        ElseIf helpindex = 5 Then
            'Topico de Lista de variables de salida
            hlpProv.SetHelpKeyword(Me, 5.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 5.ToString)

        ElseIf helpindex = 4 Then
            'Topico de Opciones de exportacion
            hlpProv.SetHelpKeyword(Me, 4.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 4.ToString)

        ElseIf helpindex = 7 Then
            'Topico de Opciones generales
            hlpProv.SetHelpKeyword(Me, 7.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 7.ToString)

        ElseIf helpindex = 3 Then
            'Topico de Multiples ventosas
            hlpProv.SetHelpKeyword(Me, 3.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 3.ToString)
        ElseIf helpindex = 8 Then
            'Topico de Opciones multiples ventosas
            hlpProv.SetHelpKeyword(Me, 8.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 8.ToString)
            
        ElseIf helpindex = 10 Then
            'Topico de Opciones Red de vulnerabilidad
            hlpProv.SetHelpKeyword(Me, 10.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 10.ToString)
        ElseIf helpindex = 11 Then
            'Topico de Opciones Fragilidad
            hlpProv.SetHelpKeyword(Me, 11.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 11.ToString)
        ElseIf helpindex = 9 Then
            'Topico de Opciones Red de vulnerabilidad
            hlpProv.SetHelpKeyword(Me, 9.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 9.ToString)
        ElseIf helpindex = 12 Then
            'Topico de Opciones Red de vulnerabilidad
            hlpProv.SetHelpKeyword(Me, 12.ToString)
            Help.ShowHelp(Me, hlpProv.HelpNamespace, HelpNavigator.TopicId, 12.ToString)
        End If

        ' Once the current help is displayed, you should clear some properties
        ' associated with this form which can no longer be used. Otherwise a
        ' different help page may be displayed depending upon what the user clicks.
        hlpProv.SetHelpKeyword(Me, Nothing)

    End Sub
#End Region

    Private Sub ToolStripButtonAcercar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAcercar.Click
        ' Each toolbar button has a matching View menu item below that sets the same tool. Keep
        ' the pairs in step.
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomMas
    End Sub

    Private Sub ToolStripButtonAlejar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAlejar.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomMenos
    End Sub

    Private Sub ToolStripButtonZDinamico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonZDinamico.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomDinamico
    End Sub

    Private Sub ToolStripButtonZventana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonZventana.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomVentana
    End Sub

    Private Sub ToolStripButtonZExtents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonZExtents.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomExtender
    End Sub

    Private Sub ToolStripButtonPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPan.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.MoverVenta
    End Sub

    Private Sub RedibujarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedibujarToolStripMenuItem.Click
        ' This is called on the SELDATIXView type, not on the SELDATIXView1 instance.
        SELDATIX.SELDATIXView.Redibujar(True, True, True)
    End Sub

    Private Sub ZoomMasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMasToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomMas
    End Sub

    Private Sub ZoomMenosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMenosToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomMenos
    End Sub

    Private Sub ZoomDinamicoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomDinamicoToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomDinamico
    End Sub

    Private Sub ZoomVentanaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomVentanaToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomVentana
    End Sub

    Private Sub ZoomExtenderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomExtenderToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.ZoomExtender
    End Sub

    Private Sub MoverToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoverToolStripMenuItem.Click
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.MoverVenta
    End Sub

    Private Sub CopiarImagenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiarImagenToolStripMenuItem.Click
        Clipboard.SetImage(SELDATIXView1.Imagen(True, True))
    End Sub

    ''' <summary>
    ''' Only the right button places vents. If both vent flags are set, multiple-vent mode wins and
    ''' the single-vent panel is left untouched.
    ''' </summary>
    Private Sub SeldatixView1_ClickMouse(ByVal X As Single, ByVal Y As Single, ByVal Boton As System.Windows.Forms.MouseButtons) Handles SELDATIXView1.ClickMouse
        If Boton = Windows.Forms.MouseButtons.Right Then
            If addMultipleVent Then
                'Agregar una nueva fila en el data grid de lista de ventosas
                panelMultiplesVentosas.DataGridViewVents.Rows.Add()
                Dim ultimo As Integer
                ' The row just added is the last one, so with 3 rows its index is 2. Column 0
                ' receives X and column 1 receives Y.
                ultimo = panelMultiplesVentosas.DataGridViewVents.Rows.Count - 1
                panelMultiplesVentosas.DataGridViewVents.Item(0, ultimo).Value = X
                panelMultiplesVentosas.DataGridViewVents.Item(1, ultimo).Value = Y


                ' Vents picked on the map always get a Z of 0.
                Dim p As New PointType(X, Y, 0)
                Try
                    'Agregar ventosa a la lista de multiples ventosas
                    weltezo.agregarVentosa(p)
                Catch ex As Exception 'para el caso de error en la entrada de datos
                    panelMultiplesVentosas.DataGridViewVents.Rows.RemoveAt(ultimo)
                    showError(ex)
                End Try

            ElseIf (addSingleVent) Then
                'Adicionar directamente al cuadro de texto
                panelUnicaVentosa.TextBoxVentX.Text = X
                ' The text boxes receive the raw Single values converted to text, so they show the
                ' full precision of the click position.
                panelUnicaVentosa.TextBoxVentY.Text = Y

                Dim p As New PointType(X, Y, 0)
                ' As in multiple mode, a rejected point is reported and the text boxes are
                ' cleared.
                Try
                    'Agregar ventosa al evaluador
                    weltezo.agregarVentosa(p)
                Catch ex As Exception 'para el caso de error en la entrada de datos
                    panelUnicaVentosa.TextBoxVentX.Text = String.Empty
                    panelUnicaVentosa.TextBoxVentY.Text = String.Empty
                    showError(ex)
                End Try

                'Desactiva la herramienta del visor
                SELDATIXView1.Herramienta = SELDATIXView.Comandos.Ninguno
                ' Single-vent mode is one-shot. It clears its flag and the viewer tool after one
                ' click, while multiple-vent mode stays on for further clicks.
                addSingleVent = False
            End If
        End If

    End Sub
#Region "Barra de herramientas"
    Private Sub ToolStripButtonCancelRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancelRun.Click
        CancelarCalculo()
    End Sub
#End Region

    Private Sub DeterministaToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeterministaToolStripMenuItem1.Click
        setDeterminista()
    End Sub

    Private Sub ProbabilistaToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProbabilistaToolStripMenuItem1.Click
        setProbabilista()
    End Sub

End Class
