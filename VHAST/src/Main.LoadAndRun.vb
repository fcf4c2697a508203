' Drives the main window's workflow from input to hazard map, working on the shared weltezo object
' and on form state. A topography grid is loaded first, and that unlocks the choice between
' deterministic (TipoAnalisis 1) and probabilistic (TipoAnalisis 2) analysis. That choice enables
' the product and vent menus and sets the tree icons. Susceptibility and vents are then created or
' loaded into weltezo, and Ejecutar runs weltezo.analizar. Ejecutar moves the resulting AME file
' to the name the user chose, records it in outAmeName and the AME combo, and opens it through
' outAme. The flags TipoAnalisis, TipoProducto, TipoVentosa, treeCondition, HasAnalysisType, Done
' and cancelled carry state between these steps.
Imports WELTEZO_AIG.AIG
Imports System.IO
Imports WELTEZO_AIG
Imports VHAST.quickOptions
Imports WELTEZO.HazardGrid
Imports SELDATIX

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Entorno"

    ''' <summary>
    ''' Sets icons for a fixed tree shape: five top nodes, where nodes 2 and 4 have three children
    ''' each. Any other shape raises ArgumentOutOfRangeException. The cond values 0, 1 and 2 match
    ''' treeCondition's start, deterministic and probabilistic states. Any other cond leaves the
    ''' tree unchanged. Each branch also rewrites the text of node 1.
    ''' </summary>
    Private Sub setTreeIcons(ByVal cond As Integer)

        ' Used by EnvironmentStartCondition before any analysis type is chosen.
        If cond = 0 Then

            TreeView1.Nodes(0).ImageIndex = 3
            TreeView1.Nodes(1).ImageIndex = 16
            TreeView1.Nodes(1).Text = My.Resources.NodeTextAnalysis
            TreeView1.Nodes(2).ImageIndex = 24
            TreeView1.Nodes(2).Nodes(0).ImageIndex = 19
            TreeView1.Nodes(2).Nodes(1).ImageIndex = 17
            TreeView1.Nodes(2).Nodes(2).ImageIndex = 18
            TreeView1.Nodes(3).ImageIndex = 20
            TreeView1.Nodes(4).ImageIndex = 21
            TreeView1.Nodes(4).Nodes(0).ImageIndex = 22
            TreeView1.Nodes(4).Nodes(1).ImageIndex = 23
            TreeView1.Nodes(4).Nodes(2).ImageIndex = 13

            ' Selected indices repeat the normal ones, so a node keeps the same icon when it is
            ' clicked.
            TreeView1.Nodes(0).SelectedImageIndex = 3
            TreeView1.Nodes(1).SelectedImageIndex = 16
            TreeView1.Nodes(2).SelectedImageIndex = 24
            TreeView1.Nodes(2).Nodes(0).SelectedImageIndex = 19
            TreeView1.Nodes(2).Nodes(1).SelectedImageIndex = 17
            TreeView1.Nodes(2).Nodes(2).SelectedImageIndex = 18
            TreeView1.Nodes(3).SelectedImageIndex = 20
            TreeView1.Nodes(4).SelectedImageIndex = 21
            TreeView1.Nodes(4).Nodes(0).SelectedImageIndex = 22
            TreeView1.Nodes(4).Nodes(1).SelectedImageIndex = 23
            TreeView1.Nodes(4).Nodes(2).SelectedImageIndex = 13

        ElseIf cond = 1 Then

            ' Reached through EnableControlsAfterType when TipoAnalisis is 1. Node 3 keeps icon
            ' 20, the same as in cond 0.
            TreeView1.Nodes(0).ImageIndex = 3
            TreeView1.Nodes(1).ImageIndex = 8
            TreeView1.Nodes(1).Text = My.Resources.NodeTextAnalysisDet
            TreeView1.Nodes(2).ImageIndex = 7
            TreeView1.Nodes(2).Nodes(0).ImageIndex = 1
            TreeView1.Nodes(2).Nodes(1).ImageIndex = 11
            TreeView1.Nodes(2).Nodes(2).ImageIndex = 0
            TreeView1.Nodes(3).ImageIndex = 20
            TreeView1.Nodes(4).ImageIndex = 12
            TreeView1.Nodes(4).Nodes(0).ImageIndex = 4
            TreeView1.Nodes(4).Nodes(1).ImageIndex = 5
            TreeView1.Nodes(4).Nodes(2).ImageIndex = 6


            TreeView1.Nodes(0).SelectedImageIndex = 3
            TreeView1.Nodes(1).SelectedImageIndex = 8
            TreeView1.Nodes(2).SelectedImageIndex = 7
            TreeView1.Nodes(2).Nodes(0).SelectedImageIndex = 1
            TreeView1.Nodes(2).Nodes(1).SelectedImageIndex = 11
            TreeView1.Nodes(2).Nodes(2).SelectedImageIndex = 0
            TreeView1.Nodes(3).SelectedImageIndex = 20
            TreeView1.Nodes(4).SelectedImageIndex = 12
            TreeView1.Nodes(4).Nodes(0).SelectedImageIndex = 4
            TreeView1.Nodes(4).Nodes(1).SelectedImageIndex = 5
            TreeView1.Nodes(4).Nodes(2).SelectedImageIndex = 6

        ElseIf cond = 2 Then
            ' Differs from cond 1 only in node 1's icon and text, and in node 3's icon (2 instead
            ' of 20).
            TreeView1.Nodes(0).ImageIndex = 3
            TreeView1.Nodes(1).ImageIndex = 9
            TreeView1.Nodes(1).Text = My.Resources.NodeTextAnalysisProb
            TreeView1.Nodes(2).ImageIndex = 7
            TreeView1.Nodes(2).Nodes(0).ImageIndex = 1
            TreeView1.Nodes(2).Nodes(1).ImageIndex = 11
            TreeView1.Nodes(2).Nodes(2).ImageIndex = 0
            TreeView1.Nodes(3).ImageIndex = 2
            TreeView1.Nodes(4).ImageIndex = 12
            TreeView1.Nodes(4).Nodes(0).ImageIndex = 4
            TreeView1.Nodes(4).Nodes(1).ImageIndex = 5
            TreeView1.Nodes(4).Nodes(2).ImageIndex = 6

            TreeView1.Nodes(0).SelectedImageIndex = 3
            TreeView1.Nodes(1).SelectedImageIndex = 9
            TreeView1.Nodes(2).SelectedImageIndex = 7
            TreeView1.Nodes(2).Nodes(0).SelectedImageIndex = 1
            TreeView1.Nodes(2).Nodes(1).SelectedImageIndex = 11
            TreeView1.Nodes(2).Nodes(2).SelectedImageIndex = 0
            TreeView1.Nodes(3).SelectedImageIndex = 2
            TreeView1.Nodes(4).SelectedImageIndex = 12
            TreeView1.Nodes(4).Nodes(0).SelectedImageIndex = 4
            TreeView1.Nodes(4).Nodes(1).SelectedImageIndex = 5
            TreeView1.Nodes(4).Nodes(2).SelectedImageIndex = 6
        End If
    End Sub


    <Obsolete("Esto ya no se usa. El código está vacio")> _
    Private Sub resizeallpanels()
    End Sub

#End Region


#Region "Cargar Información"

    ''' <summary>
    ''' Carga la topografía
    ''' </summary>
    Public Sub cargarTopografia()

        ' RestoreDirectory puts the process working directory back after the dialog closes. The
        ' filter only offers .grd files.
        Dim jk As New OpenFileDialog
        Try
            jk.Filter = My.Resources.GridFileFilter + " (*.grd)|*.grd"
            jk.RestoreDirectory = True
            If jk.ShowDialog() = DialogResult.OK Then
                ' A False return is reported as the out-of-bounds case in the Else branch below.
                ' An exception is handled by the Catch instead.
                If weltezo.cargarTopografia(jk.FileName, False) Then
                    ' The panel is filled from weltezo's copy before it is placed in PanelActual,
                    ' so the view shows the grid that was just accepted.
                    panelTopografia.cargarArchivo(weltezo.darTopografia)
                    PanelActual.Controls.Clear()
                    PanelActual.Controls.Add(panelTopografia)
                    EnableControlsAfterTopo()
                    ToolStripStatusLabel2.Text = My.Resources.StatusTopoOpen
                    TreeView1.Nodes(0).Text = My.Resources.NodeTextTopography + " (" + System.IO.Path.GetFileName(jk.FileName) + ")"
                    ' When an analysis type was already chosen, node 1 keeps the icon set by
                    ' setTreeIcons. Otherwise it gets icon 10.
                    treeCondition = 0
                    If Not HasAnalysisType Then
                        TreeView1.Nodes(1).ImageIndex = 10
                        TreeView1.Nodes(1).SelectedImageIndex = 10
                    End If
                    Me.Refresh()
                Else
                    ' The rejection is wrapped in an Exception only so it can go through the same
                    ' showError report as real failures.
                    Dim ex As New Exception(My.Resources.TopoOutOfBounds)
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.TopoOutOfBounds
                    'no se puede cargar la topografía. Está excediendo los límites
                End If
            End If
        Catch ex As Exception
            ' Covers failures from the dialog, from loading, and from filling or placing the
            ' panel.
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.StatusTopoFailOpen
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Shows message and stack trace in a non-modal ReporteError window. It also re-enables the
    ''' environment, so an error raised while Ejecutar has the controls disabled does not leave the
    ''' form locked.
    ''' </summary>
    Public Sub showError(ByVal ex As Exception)
        ReporteError.TextBoxError.Text = ex.Message & vbCrLf & vbCrLf & ex.StackTrace
        ReporteError.Show()

        EnableEnvironment(True)
    End Sub

#End Region

#Region "Cargar Informacion Susceptibilidad"

    ''' <summary>
    ''' Abre la susceptibilidad
    ''' </summary>
    Public Sub abrirSusceptibilidad(ByVal fileName As String)
        ' The panel is only filled when Susceptibility.iszero reports the loaded grid as non-zero.
        ' False marks a loaded grid, while the create methods below pass True.
        weltezo.abrirSusceptibilidad(fileName)
        If Not Susceptibility.iszero(weltezo.darSusceptibilidad.sgrid) Then
            panelGrillaSusceptibilidad.FillPDFForm(False, weltezo.darTopografia.TipoCoordenada, weltezo.darSusceptibilidad)
        End If
    End Sub

    ''' <summary>
    ''' Guarda la susceptibilidad
    ''' </summary>
    Public Sub guardarSusceptibilidad(ByVal fileName As String)
        weltezo.guardarSusceptibilidad(fileName)
    End Sub

    ''' <summary>
    ''' Crea la susceptibilidad con topografia
    ''' </summary>
    Public Sub crearSusceptibilidad(ByVal fileName As String, ByVal desviacion As String)
        ' A UTM topography passes the deviation through unchanged. Otherwise the deviation is
        ' rescaled by Dx / p2.x. Here p2.x is the result of KiloNormaliza for the point one cell
        ' east of (Xlo, Ylo), multiplied by 1000. Example: deviation "500", Dx 0.01, p2.x 1100
        ' gives 500*0.01/1100 ≈ 0.004545.
        If PanelTopografia.UTM Then
            weltezo.crearSusceptibilidad(fileName, desviacion)
        Else
            Dim p1 As New Crisis.Geometry.PointType(PanelTopografia.Xlo, PanelTopografia.Ylo, 0)
            Dim p2 As New Crisis.Geometry.PointType(PanelTopografia.Xlo + PanelTopografia.Dx, PanelTopografia.Ylo, 0)
            ' Val returns 0 for an empty or non-numeric string and reads only the leading number,
            ' so "12abc" becomes 12.
            Dim vr As Double = Val(desviacion)
            p2 = p2.KiloNormaliza(p1) * 1000
            ' p2.x is a Double. A zero value gives infinity or NaN rather than an exception.
            vr = vr * PanelTopografia.Dx / p2.x
            desviacion = vr.ToString
            weltezo.crearSusceptibilidad(fileName, desviacion)
        End If

        ' Runs for both branches, so the panel always shows the susceptibility that weltezo now
        ' holds.
        panelGrillaSusceptibilidad.FillPDFForm(True, weltezo.darTopografia.TipoCoordenada, weltezo.darSusceptibilidad)
    End Sub

    ''' <summary>
    ''' Crea la susceptibilidad con topografia
    ''' </summary>
    Public Sub crearSusceptibilidad(ByVal form As System.Windows.Forms.Control, ByVal desviacion As String)
        ' Chooses single-vent or multiple-vent creation from the panel type. Any other control
        ' does nothing. Both branches apply the same non-UTM rescaling as the file overload.
        If TypeOf form Is PanelUnicaVentosa Then
            ' The point starts as PuntoNulo and is handed to darVentosa before it is used as the
            ' vent location.
            Dim punto As New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
            panelUnicaVentosa.darVentosa(punto)
            If PanelTopografia.UTM Then
                weltezo.crearSusceptibilidadUnica(desviacion, punto)
            Else
                Dim p1 As New Crisis.Geometry.PointType(PanelTopografia.Xlo, PanelTopografia.Ylo, 0)
                Dim p2 As New Crisis.Geometry.PointType(PanelTopografia.Xlo + PanelTopografia.Dx, PanelTopografia.Ylo, 0)
                Dim vr As Double = Val(desviacion)
                p2 = p2.KiloNormaliza(p1) * 1000
                vr = vr * PanelTopografia.Dx / p2.x
                desviacion = vr.ToString
                weltezo.crearSusceptibilidadUnica(desviacion, punto)
            End If
            panelUnicaVentosa.FillPDFForm(True, weltezo.darTopografia.TipoCoordenada, weltezo.darSusceptibilidad)
        ElseIf TypeOf form Is PanelMultiplesVentosas Then
            ' No point is passed here. The multiple-vent susceptibility relies on vents already
            ' loaded into weltezo, for example by cargarVentosas.
            If PanelTopografia.UTM Then
                weltezo.crearSusceptibilidadMultiple(desviacion)
            Else
                Dim p1 As New Crisis.Geometry.PointType(PanelTopografia.Xlo, PanelTopografia.Ylo, 0)
                Dim p2 As New Crisis.Geometry.PointType(PanelTopografia.Xlo + PanelTopografia.Dx, PanelTopografia.Ylo, 0)
                Dim vr As Double = Val(desviacion)
                p2 = p2.KiloNormaliza(p1) * 1000
                vr = vr * PanelTopografia.Dx / p2.x
                desviacion = vr.ToString
                weltezo.crearSusceptibilidadMultiple(desviacion)
            End If
            panelMultiplesVentosas.FillPDFForm(True, weltezo.darTopografia.TipoCoordenada, weltezo.darSusceptibilidad)
        End If
    End Sub

    ''' <summary>
    ''' These three members only forward to weltezo. buscarMaximos and getNumeroMaximos read and
    ''' write weltezo's state, not the form's.
    ''' </summary>
    Public Sub borrarSusceptibilidad()
        weltezo.borrarSusceptibilidad()
    End Sub

    Public Function getNumeroMaximos() As Integer
        Return weltezo.getNumeroMaximos
    End Function

    Public Sub buscarMaximos()
        weltezo.buscarMaximos()
    End Sub
#End Region

#Region "Cargar Información de Ventosas"

    ''' <summary>
    ''' Puts the form into its pre-topography state. Every analysis, product, run and export control
    ''' is disabled, and both analysis-type menus are unchecked in all three copies. Metadata is
    ''' also cleared. EnableControlsAfterTopo, EnableControlsAfterType and
    ''' EnableControlsAfterCalculation then re-enable these controls in stages.
    ''' </summary>
    Public Sub EnvironmentStartCondition()

        PanelActual.BackColor = Color.White
        ToolStripSeparator5.Visible = True

        'Herramientas
        ToolStripLabelTipoAnalisis.Enabled = False
        SeleccionarTipoDeAnálisisToolStripMenuItem.Enabled = False
        DeterministaToolStripMenuItem.Checked = False
        DeterministaToolStripMenuItem1.Checked = False
        DeterministaToolStripMenuItem2.Checked = False
        ProbabilistaToolStripMenuItem.Checked = False
        ProbabilistaToolStripMenuItem1.Checked = False
        ProbabilistaToolStripMenuItem2.Checked = False
        ToolStripButtonEjecutar.Enabled = False
        ToolStripButtonTasaVEI.Enabled = False
        ToolStripLabelTipoProducto.Enabled = False
        ToolStripLabelVentosas.Enabled = False
        TipoDeVentosasToolStripMenuItem.Enabled = False
        TasaDeExcedenciaDeVEIToolStripMenuItem.Enabled = False
        ProductosToolStripMenuItem.Enabled = False
        CalcularAmenazaToolStripMenuItem.Enabled = False
        ToolStripAME.Enabled = False
        ExportarMapasDeAmenazaUniformeToolStripMenuItem.Enabled = False
        GenerarMapaEnSurferToolStripMenuItem.Enabled = False

        ' treeCondition is -1 here even though the icons drawn are those of cond 0.
        treeCondition = -1
        setTreeIcons(0)

        'Metadata
        Metadata.ClearMetadata()

    End Sub

    ''' <summary>
    ''' Only the analysis-type selection opens up here. Product, vent and run controls wait for
    ''' EnableControlsAfterType.
    ''' </summary>
    Public Sub EnableControlsAfterTopo()
        PanelActual.BackColor = Color.White
        ToolStripSeparator5.Visible = True

        'Herramientas
        ToolStripLabelTipoAnalisis.Enabled = True
        SeleccionarTipoDeAnálisisToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' Called at the end of Ejecutar, which restores export and AME browsing.
    ''' </summary>
    Public Sub EnableControlsAfterCalculation()
        ExportarMapasDeAmenazaUniformeToolStripMenuItem.Enabled = True
        GenerarMapaEnSurferToolStripMenuItem.Enabled = True
        ToolStripAME.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads TipoAnalisis, so callers must set it first. Each analysis-type menu item exists three
    ''' times, and all copies are checked or unchecked together. Only the probabilistic mode enables
    ''' the VEI-rate controls. A TipoAnalisis other than 1 or 2 changes nothing.
    ''' </summary>
    Public Sub EnableControlsAfterType()

        If TipoAnalisis = 1 Then

            DeterministaToolStripMenuItem.Checked = True
            DeterministaToolStripMenuItem1.Checked = True
            DeterministaToolStripMenuItem2.Checked = True

            ProbabilistaToolStripMenuItem.Checked = False
            ProbabilistaToolStripMenuItem1.Checked = False
            ProbabilistaToolStripMenuItem2.Checked = False

            ToolStripButtonEjecutar.Enabled = True
            ToolStripButtonTasaVEI.Enabled = False
            ToolStripLabelTipoProducto.Enabled = True
            ToolStripLabelVentosas.Enabled = True
            TipoDeVentosasToolStripMenuItem.Enabled = True
            TasaDeExcedenciaDeVEIToolStripMenuItem.Enabled = False
            ProductosToolStripMenuItem.Enabled = True
            CalcularAmenazaToolStripMenuItem.Enabled = True

            treeCondition = 1
            setTreeIcons(1)

        ElseIf TipoAnalisis = 2 Then
            DeterministaToolStripMenuItem.Checked = False
            DeterministaToolStripMenuItem1.Checked = False
            DeterministaToolStripMenuItem2.Checked = False

            ProbabilistaToolStripMenuItem.Checked = True
            ProbabilistaToolStripMenuItem1.Checked = True
            ProbabilistaToolStripMenuItem2.Checked = True

            ToolStripButtonEjecutar.Enabled = True
            ToolStripButtonTasaVEI.Enabled = True
            ToolStripLabelTipoProducto.Enabled = True
            ToolStripLabelVentosas.Enabled = True
            TipoDeVentosasToolStripMenuItem.Enabled = True
            TasaDeExcedenciaDeVEIToolStripMenuItem.Enabled = True
            ProductosToolStripMenuItem.Enabled = True
            CalcularAmenazaToolStripMenuItem.Enabled = True
            treeCondition = 2
            setTreeIcons(2)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: TipoAnalisis is set before EnableControlsAfterType reads it.
    ''' HasAnalysisType then stops a later cargarTopografia from overwriting node 1's icon.
    ''' </summary>
    Public Sub setDeterminista()
        helpindex = 7
        TipoAnalisis = 1
        EnableControlsAfterType()

        ' Clears the current panel so nothing configured for the previous mode stays on screen.
        PanelActual.Controls.Clear()

        HasAnalysisType = True
        ToolStripStatusLabel2.Text = My.Resources.DetAnalisysType
    End Sub

    Public Sub setProbabilista()
        helpindex = 7
        If ShowWarningProb Then
            ShowWarningProb = False
        End If

        ' Same sequence as setDeterminista, but with TipoAnalisis 2.
        TipoAnalisis = 2

        EnableControlsAfterType()

        PanelActual.Controls.Clear()

        HasAnalysisType = True
        ToolStripStatusLabel2.Text = My.Resources.ProbAnalisysType
    End Sub

    ''' <summary>
    ''' Loads the vent file into weltezo, then refreshes the grid from weltezo's copy rather than
    ''' from the file. The check runs last.
    ''' </summary>
    Public Sub cargarVentosas(ByVal fileName As String)
        weltezo.cargarVentosas(fileName)
        panelMultiplesVentosas.ActualizarDataGridVentosas(weltezo.darVentosas)
        VerificarMultiplesVentosas()
    End Sub

    Public Sub cleanVentosas()
        weltezo.cleanVentosas()
    End Sub

    ''' <summary>
    ''' Passes the VEI exceedance-rate points for product prod on to weltezo, where the
    ''' probabilistic analysis reads them.
    ''' </summary>
    Public Sub setTasaVEI(ByVal vei As ZedGraph.PointPairList, ByVal prod As String)
        weltezo.setTasaVEI(vei, prod)
    End Sub

    Public Sub setIntensidades(ByVal intensidades As ZedGraph.PointPairList)
        weltezo.setIntensidades(intensidades)
    End Sub

#End Region

#Region "Evaluar Peligro"

    ''' <summary>
    ''' Asks for the output .ame path and hides the main window during the run. It calls the
    ''' weltezo.analizar overload chosen by analysis type and vent type. Deterministic runs pass the
    ''' panel's intensity, probabilistic runs pass its iteration count, and single-vent runs also
    ''' pass the vent point. The temporary AME file is then moved to the chosen path, registered
    ''' under its product, and opened for display.
    ''' </summary>
    Private Sub Ejecutar()

        ' Both flags are shared with the rest of the form. cancelled is read after a failed
        ' analysis to tell a user cancel apart from an error.
        Done = False
        cancelled = False

        EnableEnvironment(False)

        Dim fileName As String
        Dim fn As New SaveFileDialog
        fn.Filter = My.Resources.AMEFileFilter + " (*.ame)|*.ame"
        fn.FilterIndex = 2
        fn.RestoreDirectory = True

        Dim AMEName As String = Nothing
        If fn.ShowDialog = DialogResult.OK Then
            ' RunDetails stays open and the form stays minimized until one of the exits below
            ' closes or restores them.
            RunDetails.Show()
            Me.WindowState = FormWindowState.Minimized
            fileName = fn.FileName

            ' The model starts as a new Modelo and is filled in by the selected product panel's
            ' getModelo.
            Dim miModelo As IModelo = New Modelo
            Dim errMessage As String = ""
            ToolStripStatusLabel2.Text = My.Resources.RunningHazard

            If TipoAnalisis = 1 Then 'Determinista
                Dim pff As IPanelProducto = Nothing

                ' TipoProducto must be one of the three Evaluador constants. Otherwise pff stays
                ' Nothing and getModelo raises NullReferenceException.
                If TipoProducto = Evaluador.FLUJOS_LAVA Then
                    pff = panelFlujosLava
                ElseIf TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS Then
                    pff = panelFlujosPiro
                ElseIf TipoProducto = Evaluador.CAIDA_CENIZAS Then
                    pff = panelCenizas
                End If
                pff.getModelo(miModelo)
                Dim intensidad As Double = pff.getIntensidad()
                Dim punto As Crisis.Geometry.PointType
                If TipoVentosa = 1 Then 'Una ventosa
                    punto = New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
                    panelUnicaVentosa.darVentosa(punto)
                    ' The return value is the path of the produced AME file, or Nothing.
                    ' errMessage is non-empty when the analysis reports a problem.
                    AMEName = weltezo.analizar(TipoProducto, miModelo, punto, intensidad, errMessage)
                    If errMessage <> "" Then
                        ' DoEvents processes pending window events before cancelled is read, so a
                        ' change made by a queued UI event is seen.
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If

                ElseIf TipoVentosa = 2 Then 'varias ventosas
                    ' Vent types 2 and 3 call the same overload. Which vents are used comes from
                    ' the vents and susceptibility already loaded into weltezo.
                    AMEName = weltezo.analizar(TipoProducto, miModelo, intensidad, errMessage)
                    If errMessage <> "" Then
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If

                ElseIf TipoVentosa = 3 Then
                    AMEName = weltezo.analizar(TipoProducto, miModelo, intensidad, errMessage)
                    If errMessage <> "" Then
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If
                End If

            ElseIf TipoAnalisis = 2 Then 'Probabilista
                ' Unlike the deterministic branch, the probabilistic branch refreshes the panel's
                ' graph before the model is read.
                Dim pff As IPanelProducto = Nothing
                If TipoProducto = Evaluador.FLUJOS_LAVA Then
                    pff = panelFlujosLava
                    pff.actualizargrafica()
                ElseIf TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS Then
                    pff = panelFlujosPiro
                    pff.actualizargrafica()
                ElseIf TipoProducto = Evaluador.CAIDA_CENIZAS Then
                    pff = panelCenizas
                    pff.actualizargrafica()
                End If

                pff.getModelo(miModelo)

                If TipoVentosa = 1 Then 'Una ventosa

                    Dim punto As New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
                    panelUnicaVentosa.darVentosa(punto)

                    ' The iteration count takes the place of the intensity used in the
                    ' deterministic calls.
                    AMEName = weltezo.analizar(TipoProducto, miModelo, punto, pff.getIteraciones, errMessage)
                    If errMessage <> "" Then
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If
                ElseIf TipoVentosa = 2 Then 'Varias ventosas
                    AMEName = weltezo.analizar(TipoProducto, miModelo, pff.getIteraciones, errMessage)
                    If errMessage <> "" Then
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If
                ElseIf TipoVentosa = 3 Then
                    AMEName = weltezo.analizar(TipoProducto, miModelo, pff.getIteraciones, errMessage)
                    If errMessage <> "" Then
                        Application.DoEvents()
                        If cancelled Then
                            ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
                        Else
                            MsgBox(errMessage, MsgBoxStyle.Critical, "VHAST")
                            ToolStripStatusLabel2.Text = My.Resources.RunError
                        End If
                    End If
                End If

            End If

            ' No AME file was produced, so the UI is restored and EnableControlsAfterCalculation
            ' is skipped.
            If IsNothing(AMEName) Then
                Done = True
                RunDetails.Close()
                Me.WindowState = FormWindowState.Normal
                EnableEnvironment(True)
                Exit Sub
            End If

            ' The file is moved only when errMessage is empty.
            If errMessage = "" Then

                Try
                    ' The target is deleted first because File.Move throws when the destination
                    ' already exists.
                    If File.Exists(fileName) Then
                        File.Delete(fileName)
                    End If
                    File.Move(AMEName, fileName)
                    ' After a successful move, AMEName no longer exists, and File.Delete does not
                    ' throw for a missing file.
                    File.Delete(AMEName)

                Catch ex As Exception
                    showError(ex)
                    ToolStripStatusLabel2.Text = My.Resources.AMESaveError
                    ' Nothing stands under the chosen name, so it is neither registered nor opened.
                    Done = True
                    RunDetails.Close()
                    Me.WindowState = FormWindowState.Normal
                    EnableEnvironment(True)
                    Exit Sub
                End Try
            End If

            ' outAmeName and the AME combo share slots: 0 lava, 1 pyroclastic flows, 2 tephra. The
            ' combo must already hold at least three items, because the entry at the same index is
            ' removed and reinserted with the new file name.
            If TipoProducto = Evaluador.FLUJOS_LAVA Then
                outAmeName(0) = fileName
                ToolStripComboBoxAME.Items.RemoveAt(0)
                ToolStripComboBoxAME.Items.Insert(0, My.Resources.AMEShortNameLava + ": " + System.IO.Path.GetFileName(fileName))
            ElseIf TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS Then
                outAmeName(1) = fileName
                ToolStripComboBoxAME.Items.RemoveAt(1)
                ToolStripComboBoxAME.Items.Insert(1, My.Resources.AMEShortNamePDC + ": " + System.IO.Path.GetFileName(fileName))
            ElseIf TipoProducto = Evaluador.CAIDA_CENIZAS Then
                outAmeName(2) = fileName
                ToolStripComboBoxAME.Items.RemoveAt(2)
                ToolStripComboBoxAME.Items.Insert(2, My.Resources.AMEShortNameTephra + ": " + System.IO.Path.GetFileName(fileName))
            End If

            ' outAme has to be opened before cargarAMESalida, which reads scenario names from it.
            outAme.OpenRead(fileName)
            cargarAMESalida()

            Me.Refresh()
            panelExportSurfer.SetForm()

            helpindex = 6
            Done = True
            RunDetails.Close()
            Me.WindowState = FormWindowState.Normal
        End If

        ' Also reached when the save dialog is cancelled.
        EnableEnvironment(True)
        EnableControlsAfterCalculation()

    End Sub

    ''' <summary>
    ''' Disabling the main controls shows the cancel button and progress bar, and enabling hides
    ''' them. They are visible exactly while a run holds the form.
    ''' </summary>
    Private Sub EnableEnvironment(ByVal enable As Boolean)
        ToolStrip1.Enabled = enable
        SplitContainerTools.Enabled = enable
        SplitContainerVol.Enabled = enable
        ToolStripAME.Enabled = enable
        GenerarMapaEnSurferToolStripMenuItem.Enabled = enable
        ExportarMapasDeAmenazaUniformeToolStripMenuItem.Enabled = enable
        MenuStrip1.Enabled = enable
        ToolStripButtonCancelRun.Visible = Not enable

        ToolStripProgressBar1.Visible = Not enable
    End Sub

#End Region

#Region "Mostrar Información Salida"


    ''' <summary>
    ''' Scenarios are numbered from 1 to NumScenarios. With zero scenarios the list is empty, but
    ''' ReadScenario(1) is still called. The moment choices are fixed to "1" and "2", the only
    ''' values DrawAmeScenario handles. ReadScenario runs before currentScenarioName is read, so the
    ''' combo text names scenario 1.
    ''' </summary>
    Private Sub cargarAMESalida()
        ToolStripComboBoxEsc.Items.Clear()
        ToolStripComboBoxMom.Items.Clear()

        For i As Integer = 1 To outAme.NumScenarios
            ToolStripComboBoxEsc.Items.Add(outAme.ScenarioName(i))
        Next

        ToolStripComboBoxMom.Items.Add("1")
        ToolStripComboBoxMom.Items.Add("2")

        outAme.ReadScenario(1)
        ToolStripComboBoxAME.Text = System.IO.Path.GetFileName(outAme.FileName)
        ToolStripComboBoxMom.Text = "1"
        ToolStripComboBoxEsc.Text = outAme.currentScenarioName

        ToolStripComboBoxEsc.Enabled = True
        ToolStripComboBoxMom.Enabled = True

        ToolStripButtonMetadata.Enabled = True
        ToolStripButtonUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Muestra el escenario en la vista.
    ''' </summary>
    Private Sub DrawAmeScenario(ByVal esc As WELTEZO.HazardGrid.EscenarioNormal, ByVal momento As String)

        ' The previous temporary grid is removed from the shared SELDATIX list, so only one
        ' scenario layer is present at a time.
        If Not IsNothing(GriTmpEsc) Then SELDATIX.SELDATIXView.Grillas.Remove(GriTmpEsc)

        If momento = "1" Then
            ' The file is written to a fixed path, and any old file is deleted first, so the
            ' C:\VTemp directory must exist. A momento other than "1" or "2" keeps the old
            ' GriTmpEsc, which is then added back below.
            If File.Exists("C:\VTemp\mVar1.grd") Then File.Delete("C:\VTemp\mVar1.grd")
            esc.mvarGrids(1, 1).WriteGRNToFile("C:\VTemp\mVar1.grd")
            GriTmpEsc = New SELDATIX.SELDATIXView.Grilla("C:\VTemp\mVar1.grd")

        ElseIf momento = "2" Then
            If File.Exists("C:\VTemp\mVar2.grd") Then File.Delete("C:\VTemp\mVar2.grd")
            esc.mvarGrids(1, 2).WriteGRNToFile("C:\VTemp\mVar2.grd")
            GriTmpEsc = New SELDATIX.SELDATIXView.Grilla("C:\VTemp\mVar2.grd")
        End If

        SELDATIX.SELDATIXView.Grillas.Add(GriTmpEsc)

        ' The palette starts from the Original distribution with three brushes overridden: red for
        ' the top range, yellow for the middle one and transparent for the lowest. It then
        ' switches to BipolarColAlt and is redrawn. Example: TotalRangos 10 gives index 9 for red,
        ' and 9/2 = 4.5 rounds to index 4 for yellow.
        GriTmpEsc.Paleta.AutoColor = SELDATIX.SELDATIXView.ColDist.Original
        GriTmpEsc.Paleta.Brocha(GriTmpEsc.Paleta.TotalRangos - 1).Color = Color.Red
        GriTmpEsc.Paleta.Brocha((GriTmpEsc.Paleta.TotalRangos - 1) / 2).Color = Color.Yellow
        ' The lowest range is drawn without colour.
        GriTmpEsc.Paleta.Brocha(0).Color = Color.Transparent
        GriTmpEsc.Paleta.AutoColor = SELDATIX.SELDATIXView.ColDist.BipolarColAlt
        GriTmpEsc.Paleta.RedibPaleta()
        GriTmpEsc.Recalcular()
    End Sub

#End Region


End Class
