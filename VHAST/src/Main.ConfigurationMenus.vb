' Switches the main form between its configuration panels. The tree view, menus and toolbar
' buttons mostly pick which panel fills PanelActual, and they record shared form state that other
' members read: TipoVentosa, TipoProducto and helpindex. Tree selection is gated by treeCondition,
' which sets how many node kinds react, so later stages expose the vent, VEI rate and hazard
' product panels. Vent and product choices are mirrored across tree nodes, menu items and toolbar
' text boxes by setting each related item's Checked state by hand. Project new, open and save go
' through NuevoProyecto, AbrirProyecto and GuardarProyecto, with errors passed to showError and
' reported in the status label. A reference shapefile can be added to or removed from the shared
' SELDATIX layer list.
Imports SELDATIX.SELDATIXView
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports WELTEZO.FileTypes.Shape
Imports System.Windows.Forms
Imports WELTEZO.MetadatosCAPRA
Imports System.Collections.Generic

Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets the context menu, the panel in PanelActual and helpindex from the selected node.
    ''' treeCondition decides which node texts are recognised. At -1 only the context menu changes.
    ''' At 0 the topography panel and analysis menu are added. At 1 the vent and product panels are
    ''' added, and at 2 the VEI rate panel and product menu check syncing are added too. A node text
    ''' that matches no branch leaves the current panel in place. Topography and analysis are tested
    ''' first and by substring, so they take precedence over the exact-text tests below.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' No panel is swapped at this level, and both branches set helpindex to 1, so only the
        ' context menu differs.
        If treeCondition = -1 Then
            ' InStr returns the 1-based position of the resource text inside the node text, or 0
            ' when absent, so > 0 means the node text contains it anywhere.
            If InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextTopography) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTopo
                helpindex = 1
            Else
                TreeView1.ContextMenuStrip = Nothing
                helpindex = 1
            End If
        ElseIf treeCondition = 0 Then
            If InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextTopography) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTopo
                ' Clear detaches the current panel without disposing it, so the shared panel
                ' instances can be added back later. Doing Clear before Add keeps exactly one
                ' panel in PanelActual.
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelTopografia)

                helpindex = 2
            ElseIf InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextAnalysis) > 0 Then
                ' For the analysis node only the context menu and helpindex change, and
                ' PanelActual keeps whatever panel it had.
                TreeView1.ContextMenuStrip = ContextMenuStripTipo
                helpindex = 7
            Else
                ' helpindex is not touched here, so it keeps its previous value.
                TreeView1.ContextMenuStrip = Nothing
            End If
        ElseIf treeCondition = 1 Then
            If InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextTopography) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTopo
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelTopografia)

                helpindex = 2
            ElseIf InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextAnalysis) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTipo

                helpindex = 7
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextSingleVent Then
                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 1

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelUnicaVentosa)
                ' The vents text box gets the resource text rather than the node text, so it reads
                ' the same whichever control chose the vent type.
                ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent

                UnicaVentosaToolStripMenuItem.Checked = True
                MultiplesVentosasToolStripMenuItem.Checked = False
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

                helpindex = 3
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextMultipleVents Then
                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 2

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelMultiplesVentosas)
                ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents

                UnicaVentosaToolStripMenuItem.Checked = False
                MultiplesVentosasToolStripMenuItem.Checked = True
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

                helpindex = 3
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextSuscepGrid Then
                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 3

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelGrillaSusceptibilidad)
                ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid

                UnicaVentosaToolStripMenuItem.Checked = False
                MultiplesVentosasToolStripMenuItem.Checked = False
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = True

                helpindex = 3
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextLava Then
                ' Product nodes get the run context menu. The panel is used through IPanelProducto
                ' so its mode can be set before it is shown. TipoAnalisis 1 calls setDeterminista,
                ' 2 calls setProbabilista, and any other value leaves the panel's mode as it was.
                ' At this treeCondition the product menu items' Checked states are not updated,
                ' unlike at 2.
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelFlujosLava
                ' TipoProducto stores the chosen product as an Evaluador constant in form state,
                ' outside this handler.
                TipoProducto = Evaluador.FLUJOS_LAVA
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)
                helpindex = 5

                ' The product text box takes the node text here, while the product menu handlers
                ' use the menu item's own text.
                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextPDC Then
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelFlujosPiro
                TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)
                helpindex = 5

                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextTephra Then
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelCenizas
                TipoProducto = Evaluador.CAIDA_CENIZAS
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)
                helpindex = 5

                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
            End If
        ElseIf treeCondition = 2 Then
            ' Same branches as treeCondition 1, plus the VEI node and syncing of the product menu
            ' checks.
            If InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextTopography) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTopo
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelTopografia)

                helpindex = 2
            ElseIf InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextAnalysis) > 0 Then
                TreeView1.ContextMenuStrip = ContextMenuStripTipo
                helpindex = 7
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextSingleVent Then

                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 1

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelUnicaVentosa)
                ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent

                UnicaVentosaToolStripMenuItem.Checked = True
                MultiplesVentosasToolStripMenuItem.Checked = False
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

                helpindex = 3
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextMultipleVents Then

                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 2

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelMultiplesVentosas)
                ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents

                UnicaVentosaToolStripMenuItem.Checked = False
                MultiplesVentosasToolStripMenuItem.Checked = True
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

                helpindex = 3
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextSuscepGrid Then

                TreeView1.ContextMenuStrip = Nothing
                TipoVentosa = 3

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelGrillaSusceptibilidad)
                ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid

                UnicaVentosaToolStripMenuItem.Checked = False
                MultiplesVentosasToolStripMenuItem.Checked = False
                GrillaDeSusceptibilidadToolStripMenuItem.Checked = True

                helpindex = 3

            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextVEI Then
                ' The VEI node is recognised only at treeCondition 2. It shows the same panel and
                ' helpindex as ToolStripButtonTasaVEI.
                TreeView1.ContextMenuStrip = Nothing
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelTasaVei)

                helpindex = 4
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextLava Then
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelFlujosLava
                TipoProducto = Evaluador.FLUJOS_LAVA
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If
                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)

                ' Makes the three product menu items exclusive so the menu reflects the product
                ' picked in the tree.
                FlujosDeLavaToolStripMenuItem.Checked = True
                FlujosPiroclasticosToolStripMenuItem.Checked = False
                CaidaDeCenizasToolStripMenuItem.Checked = False
                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
                helpindex = 5

            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextPDC Then
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelFlujosPiro
                TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If

                FlujosDeLavaToolStripMenuItem.Checked = False
                FlujosPiroclasticosToolStripMenuItem.Checked = True
                CaidaDeCenizasToolStripMenuItem.Checked = False

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)
                helpindex = 5

                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
            ElseIf TreeView1.SelectedNode.Text = My.Resources.NodeTextTephra Then
                TreeView1.ContextMenuStrip = ContextMenuStripRunHazard
                Dim panelActivo As IPanelProducto = panelCenizas
                TipoProducto = Evaluador.CAIDA_CENIZAS
                If TipoAnalisis = 1 Then
                    panelActivo.setDeterminista()
                ElseIf TipoAnalisis = 2 Then
                    panelActivo.setProbabilista()
                Else

                End If

                FlujosDeLavaToolStripMenuItem.Checked = False
                FlujosPiroclasticosToolStripMenuItem.Checked = False
                CaidaDeCenizasToolStripMenuItem.Checked = True

                PanelActual.Controls.Clear()
                PanelActual.Controls.Add(panelActivo)

                helpindex = 5

                ToolStripTextBoxProd.Text = TreeView1.SelectedNode.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads topography for any node whose text contains the topography resource text, whatever
    ''' treeCondition is.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        If InStr(TreeView1.SelectedNode.Text, My.Resources.NodeTextTopography) > 0 Then
            cargarTopografia()
        End If

    End Sub

    ''' <summary>
    ''' Handles DeterministaToolStripMenuItem2.Click, the same event that
    ''' DeterministaToolStripMenuItem2_Click handles, so one click runs setDeterminista from both
    ''' handlers. Only the other handler updates the menu checks.
    ''' </summary>
    Private Sub DeterministaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeterministaToolStripMenuItem2.Click
        setDeterminista()
    End Sub

    ''' <summary>
    ''' Shares ProbabilistaToolStripMenuItem2.Click with ProbabilistaToolStripMenuItem2_Click, so
    ''' setProbabilista runs from both on one click.
    ''' </summary>
    Private Sub ProbabilistaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProbabilistaToolStripMenuItem2.Click
        setProbabilista()
    End Sub

    ''' <summary>
    ''' Menu route to the same topography loader that the tree double-click uses.
    ''' </summary>
    Private Sub CargarTopografíaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarTopografíaToolStripMenuItem1.Click
        cargarTopografia()
    End Sub

    ''' <summary>
    ''' Opens a shapefile as a new Capa, appends it to the shared SELDATIXView.Capas list and keeps
    ''' it in CapTmp so the remove item can find it. Loading again replaces CapTmp, so only the most
    ''' recently loaded layer can be removed through the menu.
    ''' </summary>
    Private Sub CargarShapeDeReferenciaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CargarShapeDeReferenciaToolStripMenuItem.Click

        Dim openf1 As New OpenFileDialog()
        Try
            openf1.Filter = "Archivo Shape (*.shp)|*.shp"
            openf1.RestoreDirectory = True
            If openf1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim shpToCheck As New Shape
                CapTmp = New SELDATIX.SELDATIXView.Capa(openf1.FileName)
                SELDATIX.SELDATIXView.Capas.Add(CapTmp)

                ' Adding and removing a layer both set Herramienta to the same Comandos value 2.
                SELDATIXView1.Herramienta = CType(2, Comandos)

                ' Removal is enabled only after the layer was created and added. If the Capa
                ' constructor throws, showError runs and the item keeps its previous state.
                EliminarShapeDeReferenciaToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            showError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the layer held in CapTmp, then disables the item, so removal is offered once per
    ''' load.
    ''' </summary>
    Private Sub EliminarShapeDeReferenciaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EliminarShapeDeReferenciaToolStripMenuItem.Click
        Try
            SELDATIX.SELDATIXView.Capas.Remove(CapTmp)
            SELDATIXView1.Herramienta = CType(2, Comandos)
            EliminarShapeDeReferenciaToolStripMenuItem.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Menu route to setDeterminista. This handler sets no Checked state itself, unlike the ...2
    ''' handler.
    ''' </summary>
    Private Sub DeterministaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeterministaToolStripMenuItem.Click
        setDeterminista()
    End Sub

    ''' <summary>
    ''' Menu route to setProbabilista. This handler sets no Checked state itself.
    ''' </summary>
    Private Sub ProbabilistaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProbabilistaToolStripMenuItem.Click
        setProbabilista()
    End Sub

    ''' <summary>
    ''' Menu route to the single-vent panel. It repeats the tree branch so that TipoVentosa, the
    ''' panel, the toolbar text and the checks agree whichever control was used.
    ''' </summary>
    Private Sub UnicaVentosaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnicaVentosaToolStripMenuItem.Click
        TipoVentosa = 1

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelUnicaVentosa)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent

        UnicaVentosaToolStripMenuItem.Checked = True
        MultiplesVentosasToolStripMenuItem.Checked = False
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

        helpindex = 3
    End Sub

    ''' <summary>
    ''' Same steps as the tree's multiple-vents branch, with TipoVentosa 2.
    ''' </summary>
    Private Sub MultiplesVentosasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplesVentosasToolStripMenuItem.Click
        TipoVentosa = 2

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelMultiplesVentosas)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents

        UnicaVentosaToolStripMenuItem.Checked = False
        MultiplesVentosasToolStripMenuItem.Checked = True
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = False
        helpindex = 3
    End Sub
    
    ''' <summary>
    ''' Same steps as the tree's susceptibility-grid branch, with TipoVentosa 3.
    ''' </summary>
    Private Sub GrillaDeSusceptibilidadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrillaDeSusceptibilidadToolStripMenuItem.Click
        TipoVentosa = 3

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelGrillaSusceptibilidad)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid

        UnicaVentosaToolStripMenuItem.Checked = False
        MultiplesVentosasToolStripMenuItem.Checked = False
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = True
        helpindex = 3
    End Sub

    
    ''' <summary>
    ''' Shows the VEI rate panel at any time. Unlike the tree route, it is not gated by
    ''' treeCondition.
    ''' </summary>
    Private Sub ToolStripButtonTasaVEI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonTasaVEI.Click
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelTasaVei)
        helpindex = 4
    End Sub


    ''' <summary>
    ''' Same steps as the lava branch of the tree at treeCondition 2, except that the context menu
    ''' is not changed and the toolbar text comes from this menu item.
    ''' </summary>
    Private Sub FlujosDeLavaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlujosDeLavaToolStripMenuItem.Click
        Dim panel As IPanelProducto = panelFlujosLava
        TipoProducto = Evaluador.FLUJOS_LAVA
        If TipoAnalisis = 1 Then
            panel.setDeterminista()
        ElseIf TipoAnalisis = 2 Then
            panel.setProbabilista()
        Else

        End If
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panel)

        FlujosDeLavaToolStripMenuItem.Checked = True
        FlujosPiroclasticosToolStripMenuItem.Checked = False
        CaidaDeCenizasToolStripMenuItem.Checked = False
        helpindex = 5

        ToolStripTextBoxProd.Text = FlujosDeLavaToolStripMenuItem.Text
    End Sub

    ''' <summary>
    ''' Pyroclastic flow counterpart of the lava handler. Checks are set before the panel swap, as
    ''' in the tree branch.
    ''' </summary>
    Private Sub FlujosPiroclasticosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlujosPiroclasticosToolStripMenuItem.Click
        Dim panel As IPanelProducto = panelFlujosPiro
        TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS
        If TipoAnalisis = 1 Then
            panel.setDeterminista()
        ElseIf TipoAnalisis = 2 Then
            panel.setProbabilista()
        Else

        End If

        FlujosDeLavaToolStripMenuItem.Checked = False
        FlujosPiroclasticosToolStripMenuItem.Checked = True
        CaidaDeCenizasToolStripMenuItem.Checked = False

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panel)
        helpindex = 5

        ToolStripTextBoxProd.Text = FlujosPiroclasticosToolStripMenuItem.Text

    End Sub

    ''' <summary>
    ''' Ash fall counterpart of the lava handler, storing Evaluador.CAIDA_CENIZAS.
    ''' </summary>
    Private Sub CaidaDeCenizasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaidaDeCenizasToolStripMenuItem.Click
        Dim panel As IPanelProducto = panelCenizas
        TipoProducto = Evaluador.CAIDA_CENIZAS
        If TipoAnalisis = 1 Then
            panel.setDeterminista()
        ElseIf TipoAnalisis = 2 Then
            panel.setProbabilista()
        Else

        End If

        FlujosDeLavaToolStripMenuItem.Checked = False
        FlujosPiroclasticosToolStripMenuItem.Checked = False
        CaidaDeCenizasToolStripMenuItem.Checked = True

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panel)

        helpindex = 5

        ToolStripTextBoxProd.Text = CaidaDeCenizasToolStripMenuItem.Text
    End Sub

    ''' <summary>
    ''' Runs Ejecutar directly. No state is checked in this handler first.
    ''' </summary>
    Private Sub ToolStripButtonEjecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonEjecutar.Click
        Ejecutar()
    End Sub

    ''' <summary>
    ''' Returns the map viewer to no active tool.
    ''' </summary>
    Private Sub ToolStripButtonModoNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonModoNormal.Click
        SELDATIXView1.Herramienta = Comandos.Ninguno
    End Sub


    ''' <summary>
    ''' If the project has data, the user may save it first. If the user chooses to save and the
    ''' save dialog is cancelled or the save fails, the project is kept and NuevoProyecto is not run.
    ''' </summary>
    Private Sub ToolStripButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonNew.Click
        ' The warning appears only when ProjectHasData is set. Answering No skips saving and goes
        ' straight to NuevoProyecto.
        If ProjectHasData Then
            Dim x As DialogResult = MessageBox.Show(My.Resources.CloseWarning, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If x = Windows.Forms.DialogResult.Yes Then
                Dim savef1 As New SaveFileDialog()
                Try
                    savef1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                    savef1.RestoreDirectory = True
                    If savef1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Every GuardarProyecto call in this file passes False as the second
                        ' argument.
                        GuardarProyecto(savef1.FileName, False)
                        ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                    Else
                        ' Cancelling the save dialog aborts the whole New action.
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' A failed save also aborts, so the current data is not discarded after a save
                    ' error.
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
                    Exit Sub
                End Try
            End If
        End If
        NuevoProyecto()
    End Sub

    ''' <summary>
    ''' The offer to save works as for New. The current project is replaced only if a file is
    ''' chosen and AbrirProyecto is called.
    ''' </summary>
    Private Sub ToolStripButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpen.Click
        ' An empty project skips the prompt. A No answer goes straight to the open dialog without
        ' saving.
        If ProjectHasData Then
            Dim x As DialogResult = MessageBox.Show(My.Resources.OpenWarning, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If x = Windows.Forms.DialogResult.Yes Then
                Dim savef1 As New SaveFileDialog()
                Try
                    savef1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                    savef1.RestoreDirectory = True
                    If savef1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        GuardarProyecto(savef1.FileName, False)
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
        ' Reached after a No answer, after a successful save, or when the project has no data.
        ' Cancelling here leaves the current project loaded.
        Dim openf1 As New OpenFileDialog()
        Try
            openf1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
            openf1.RestoreDirectory = True
            If openf1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The open status is set only if AbrirProyecto returns normally. An exception
                ' shows the error and sets the open-error status instead.
                AbrirProyecto(openf1.FileName)
                ToolStripStatusLabel2.Text = My.Resources.StatusFileOpen
            End If
        Catch ex As Exception
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusErrorOpen
        End Try

    End Sub
    
    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSave.Click
        SaveProject()
    End Sub

    ''' <summary>
    ''' Public save entry used by the toolbar button. With no CurrentProject it asks for a path.
    ''' Otherwise it saves straight to CurrentProject with no dialog. Cancelling the dialog leaves
    ''' the status label unchanged. Any exception from the dialog or from GuardarProyecto is shown
    ''' and reported as a save error.
    ''' </summary>
    Public Sub SaveProject()
        Try
            If IsNothing(CurrentProject) Then
                Dim savef1 As New SaveFileDialog()
                savef1.Filter = My.Resources.ProjectFileFilter & " (*.vpr)|*.vpr"
                savef1.RestoreDirectory = True
                If savef1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    GuardarProyecto(savef1.FileName, False)
                    ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                End If
            Else
                GuardarProyecto(CurrentProject, False)
                ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
            End If
        Catch ex As Exception
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusErrorSave
        End Try
    End Sub


    ''' <summary>
    ''' Besides calling setDeterminista, makes the two analysis menu items exclusive by clearing the
    ''' probabilistic check and setting the deterministic one. It sets helpindex to 7, the same
    ''' value as the analysis tree node.
    ''' </summary>
    Private Sub DeterministaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeterministaToolStripMenuItem2.Click
        setDeterminista()
        ' The If only skips a redundant assignment. Setting False unconditionally would give the
        ' same result.
        If ProbabilistaToolStripMenuItem.Checked Then
            ProbabilistaToolStripMenuItem.Checked = False
        End If
        DeterministaToolStripMenuItem.Checked = True
        helpindex = 7
    End Sub

    ''' <summary>
    ''' Mirror of the deterministic handler: calls setProbabilista, then keeps exactly the
    ''' probabilistic analysis item checked.
    ''' </summary>
    Private Sub ProbabilistaToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProbabilistaToolStripMenuItem2.Click
        setProbabilista()
        If DeterministaToolStripMenuItem.Checked Then
            DeterministaToolStripMenuItem.Checked = False
        End If
        ProbabilistaToolStripMenuItem.Checked = True
        helpindex = 7
    End Sub

    ''' <summary>
    ''' Second route to the single-vent panel. It sets the Checked states of the unaccented
    ''' UnicaVentosa, MultiplesVentosas and GrillaDeSusceptibilidad items, not of the item that
    ''' raised the click.
    ''' </summary>
    Private Sub ÚnicaVentosaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÚnicaVentosaToolStripMenuItem.Click
        TipoVentosa = 1

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelUnicaVentosa)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent

        UnicaVentosaToolStripMenuItem.Checked = True
        MultiplesVentosasToolStripMenuItem.Checked = False
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

        helpindex = 3


    End Sub

    ''' <summary>
    ''' Second route to the multiple-vents panel. Like the one above, it updates the unaccented menu
    ''' items' checks.
    ''' </summary>
    Private Sub MúltiplesVentosasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MúltiplesVentosasToolStripMenuItem.Click
        TipoVentosa = 2

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelMultiplesVentosas)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents

        UnicaVentosaToolStripMenuItem.Checked = False
        MultiplesVentosasToolStripMenuItem.Checked = True
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = False

        helpindex = 3
    End Sub

    ''' <summary>
    ''' Second route to the susceptibility-grid panel. It checks
    ''' GrillaDeSusceptibilidadToolStripMenuItem, not the ...1 item that raised the click.
    ''' </summary>
    Private Sub GrillaDeSusceptibilidadToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrillaDeSusceptibilidadToolStripMenuItem1.Click
        TipoVentosa = 3

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelGrillaSusceptibilidad)
        ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid

        UnicaVentosaToolStripMenuItem.Checked = False
        MultiplesVentosasToolStripMenuItem.Checked = False
        GrillaDeSusceptibilidadToolStripMenuItem.Checked = True

        helpindex = 3
    End Sub

    ''' <summary>
    ''' Menu route to the VEI rate panel, identical to ToolStripButtonTasaVEI_Click.
    ''' </summary>
    Private Sub TasaDeExcedenciaDeVEIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TasaDeExcedenciaDeVEIToolStripMenuItem.Click
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelTasaVei)
        helpindex = 4
    End Sub
End Class
