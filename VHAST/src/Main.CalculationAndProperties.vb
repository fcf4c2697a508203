' Wires the main form's menus and toolbars to hazard-product selection, launching and cancelling
' calculations, reading and drawing scenarios from the output file, window layout and language
' choice. It also exposes evaluator settings as form properties. Most settings live in the
' evaluator object weltezo, and the form properties read and write through to it while keeping the
' duplicated menu check marks in step. Product handlers set TipoProducto first, then put the
' product panel in the mode matching TipoAnalisis and host it in PanelActual. Start creates
' weltezo and every panel, so it has to run before any handler that uses them. Scenario handlers
' convert the zero-based combo index to the one-based index that outAme.ReadScenario takes.
Imports System.IO
Imports WELTEZO.HazardGrid
Imports Crisis.GeometricTypes
Imports Crisis.GeneralFunctions.Utils
Imports Crisis.GeneralFunctions.GeneralMath
Imports WELTEZO.FileTypes
Imports WELTEZO.RandomFunctions
Imports Crisis.Graph2
Imports Crisis.Geometry.GeometryFunctions
Imports System.Resources
Imports SELDATIX

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "A USER MADE EVENTS AND FUNCTIONS"
#Region "HAZARD PRODUCTS"
    ''' <summary>
    ''' Assigning TipoProducto runs its setter, which stores the value in weltezo and sets all six
    ''' product check marks. The three Checked assignments below repeat part of that for one menu.
    ''' If TipoAnalisis is neither 1 nor 2, the panel is shown without either mode call and keeps
    ''' whatever mode it had before.
    ''' </summary>
    Private Sub FlujosDeLavaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlujosDeLavaToolStripMenuItem1.Click
        Dim panelP As IPanelProducto = panelFlujosLava
        TipoProducto = Evaluador.FLUJOS_LAVA
        If (TipoAnalisis = 1) Then
            panelP.setDeterminista()
        ElseIf (TipoAnalisis = 2) Then
            panelP.setProbabilista()
        End If
        ' Clearing first means PanelActual hosts only one product panel at a time. The panel
        ' objects themselves are reused across clicks, because Start builds them once.
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelP)
        FlujosDeLavaToolStripMenuItem.Checked = True
        FlujosPiroclasticosToolStripMenuItem.Checked = False
        CaidaDeCenizasToolStripMenuItem.Checked = False
        ' All three product handlers set helpindex to 5, so help shows the same topic whichever
        ' product is chosen.
        helpindex = 5
        ToolStripTextBoxProd.Text = FlujosDeLavaToolStripMenuItem1.Text
    End Sub

    ''' <summary>
    ''' Same sequence as the lava handler, except the check marks are set before the panel swap.
    ''' Neither step reads the other, so the order does not matter.
    ''' </summary>
    Private Sub FlujosPiroclásticosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlujosPiroclásticosToolStripMenuItem.Click
        Dim panelP As IPanelProducto = panelFlujosPiro
        TipoProducto = Evaluador.FLUJOS_PIROCLASTICOS
        If (TipoAnalisis = 1) Then
            panelP.setDeterminista()
        ElseIf (TipoAnalisis = 2) Then
            panelP.setProbabilista()
        End If
        FlujosDeLavaToolStripMenuItem.Checked = False
        FlujosPiroclasticosToolStripMenuItem.Checked = True
        CaidaDeCenizasToolStripMenuItem.Checked = False
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelP)
        helpindex = 5
        ToolStripTextBoxProd.Text = FlujosPiroclásticosToolStripMenuItem.Text
    End Sub

    ''' <summary>
    ''' Same sequence for the third product. Choosing any product replaces the hosted panel instead
    ''' of adding another one.
    ''' </summary>
    Private Sub CaídaDeCenizaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaídaDeCenizaToolStripMenuItem.Click
        Dim panelP As IPanelProducto = panelCenizas
        TipoProducto = Evaluador.CAIDA_CENIZAS
        If (TipoAnalisis = 1) Then

            panelP.setDeterminista()
        ElseIf (TipoAnalisis = 2) Then
            panelP.setProbabilista()
        End If
        FlujosDeLavaToolStripMenuItem.Checked = False
        FlujosPiroclasticosToolStripMenuItem.Checked = False
        CaidaDeCenizasToolStripMenuItem.Checked = True
        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelP)
        helpindex = 5
        ToolStripTextBoxProd.Text = CaídaDeCenizaToolStripMenuItem.Text
    End Sub
#End Region

#Region "CALCULATION EXECUTION"

    ''' <summary>
    ''' Both calculation menu items, this one and CalcularAmenazaToolStripMenuItem1, call Ejecutar,
    ''' so changes to how a calculation starts belong there.
    ''' </summary>
    Private Sub CalcularAmenazaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularAmenazaToolStripMenuItem.Click
        Ejecutar()
    End Sub

    ''' <summary>
    ''' Only sets the cancelled flag and stops nothing itself; it has effect only where other code
    ''' reads cancelled. Answering No leaves the flag as it was, so an earlier True is not reset
    ''' here.
    ''' </summary>
    Sub CancelarCalculo()
        Dim Msg As Windows.Forms.DialogResult = MessageBox.Show(My.Resources.CancelProcQuestion, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Msg = Windows.Forms.DialogResult.Yes Then
            cancelled = True

        End If
    End Sub
    ''' <summary>
    ''' Restores the status text and re-enables the interface through EnableEnvironment(True). It
    ''' does not reset cancelled.
    ''' </summary>
    Sub AfterCancel()
        ToolStripStatusLabel2.Text = My.Resources.ProcessCancelledByUser
        EnableEnvironment(True)
    End Sub

    ''' <summary>
    ''' Draws the scenario selected in ToolStripComboBoxEsc for the moment text shown in
    ''' ToolStripComboBoxMom. With no selection, SelectedIndex is -1, so scenario 0 is requested,
    ''' and any exception that raises is caught below.
    ''' </summary>
    Sub UpdateMap()
        Try
            ' The combo box is zero-based and scenarios are read one-based, so entry 0 loads
            ' scenario 1. If the read fails, the error is shown and nothing is drawn.
            outAme.ReadScenario(ToolStripComboBoxEsc.SelectedIndex + 1)
        Catch ex As Exception
            showError(ex)
            Exit Sub
        End Try
        ' Reached only when ReadScenario did not throw. The moment is passed as the combo's raw
        ' text, not as an index.
        DrawAmeScenario(outAme.CurrentScenario, ToolStripComboBoxMom.Text)
    End Sub

    Private Sub ToolStripButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonUpdate.Click
        UpdateMap()
    End Sub

    ''' <summary>
    ''' Maps a product constant to one of the flags CalcLava, CalcPiro or CalcCeniza; any other
    ''' string changes nothing. Only setCalcConfig copies these flags into CalcConfig, so a change
    ''' made here does not show in CalcConfig until setCalcConfig runs again.
    ''' </summary>
    Private Sub seleccionar(ByVal tipo As String)
        If tipo = Evaluador.FLUJOS_LAVA Then
            CalcLava = True
        ElseIf tipo = Evaluador.FLUJOS_PIROCLASTICOS Then
            CalcPiro = True
        ElseIf tipo = Evaluador.CAIDA_CENIZAS Then
            CalcCeniza = True
        End If
    End Sub
    ''' <summary>
    ''' Counterpart of seleccionar that clears the matching flag; an unknown string again changes
    ''' nothing.
    ''' </summary>
    Private Sub deseleccionar(ByVal tipo As String)
        If tipo = Evaluador.FLUJOS_LAVA Then
            CalcLava = False
        ElseIf tipo = Evaluador.FLUJOS_PIROCLASTICOS Then
            CalcPiro = False
        ElseIf tipo = Evaluador.CAIDA_CENIZAS Then
            CalcCeniza = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the metadata of whichever file outAme currently holds, which is the one the AME combo
    ''' last opened successfully or reopened.
    ''' </summary>
    Private Sub ToolStripButtonMetadata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMetadata.Click
        outAme.DisplayMetadata(False)
    End Sub

    ''' <summary>
    ''' This runs on SelectedIndexChanged, not on click. If closing the previous file fails, for
    ''' example because none is open, that failure is ignored. A failure to open the new file is
    ''' reported and the previous file is opened again, so the combo text and the loaded output
    ''' stay as they were.
    ''' </summary>
    Private Sub ToolStripComboBoxAME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBoxAME.SelectedIndexChanged
        Dim i As Integer
        Dim prevName As String = Nothing
        ' i indexes outAmeName, which is assumed to be in step with the combo's items. If
        ' SelectedIndex is -1, outAmeName(i) fails inside the second Try and the error is
        ' reported.
        i = ToolStripComboBoxAME.SelectedIndex
        Try
            ' prevName is read before Close so the previous file can be reopened later. If reading
            ' FileName itself throws, prevName stays Nothing and no reopen is attempted.
            prevName = outAme.FileName
            outAme.Close()
        Catch ex As Exception

        End Try
        Try
            outAme.OpenRead(outAmeName(i))
            ' The combo shows only the bare file name, while outAmeName holds the full path that
            ' was opened.
            ToolStripComboBoxAME.Text = Path.GetFileName(outAme.FileName)
            cargarAMESalida()
        Catch ex As Exception
            showError(ex)
            If Not String.IsNullOrEmpty(prevName) Then
                Try
                    ' A failed reopen is ignored, which leaves outAme closed.
                    outAme.OpenRead(prevName)
                Catch
                End Try
            End If
        End Try

    End Sub


    ''' <summary>
    ''' The RefMax, RefMin and RefMed buttons pass 3, 0 and 1 to Refinado.
    ''' </summary>
    Private Sub ToolStripButtonRefMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRefMax.Click
        Refinado(3)
    End Sub

    Private Sub ToolStripButtonRefMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRefMin.Click
        Refinado(0)
    End Sub

    Private Sub ToolStripButtonRefMed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRefMed.Click
        Refinado(1)
    End Sub


    Private Sub CalcularAmenazaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularAmenazaToolStripMenuItem1.Click
        Ejecutar()
    End Sub

    Private Sub ToolStripButtonMedirDist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMedirDist.Click
        ' Sets the map view's tool to distance measuring; it stays active until another tool is
        ' assigned. SELDATIXView1_Load sets the tool to -1 at load time.
        SELDATIXView1.Herramienta = SELDATIXView.Comandos.MedirDistancia
    End Sub

    Private Sub ToolStripButtonRedibujar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRedibujar.Click
        ' Redibujar is called with all three flags True.
        SELDATIXView1.Redibujar(True, True, True)
    End Sub

    ''' <summary>
    ''' The export tool and the volcano list both live in PanelVol and expand Panel2 of
    ''' SplitContainerVol. Each handler clears PanelVol first, so only one of them is shown at a
    ''' time.
    ''' </summary>
    Private Sub GenerarMapaEnSurferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerarMapaEnSurferToolStripMenuItem.Click
        helpindex = 11
        SplitContainerVol.Panel2Collapsed = False
        PanelVol.Controls.Clear()
        PanelVol.Controls.Add(panelExportSurfer)
        ToolStripLabelVol.Text = My.Resources.SurferExport
    End Sub

    Private Sub EjecutarCAPRAGISToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EjecutarCAPRAGISToolStripMenuItem.Click
        Try
            ' Shell throws when the path from getCAPRAPath cannot be started. The catch then
            ' offers to browse for an executable instead.
            Shell(getCAPRAPath(), AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            Dim Msg As Windows.Forms.DialogResult
            Msg = MessageBox.Show(My.Resources.CAPRANotFound, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Msg = Windows.Forms.DialogResult.Yes Then
                Dim OpenDialog As New OpenFileDialog
                OpenDialog.Filter = My.Resources.EXEFileFilter & "|*.exe"
                OpenDialog.InitialDirectory = "C:\"
                If OpenDialog.ShowDialog.Equals(Windows.Forms.DialogResult.OK) Then
                    ' The chosen file is passed to replaceOpenCPRApp before Shell runs again, so
                    ' the retry uses whatever path getCAPRAPath returns after that call.
                    replaceOpenCPRApp(OpenDialog.FileName)
                    Shell(getCAPRAPath(), AppWinStyle.MaximizedFocus)
                End If
            End If
        End Try

    End Sub


#End Region

#Region "WINDOWS MENU"
    ''' <summary>
    ''' If the whole left side is collapsed, it is shown with only the tree half visible. Otherwise
    ''' only the tree half is expanded, and the other half keeps its state.
    ''' </summary>
    Private Sub ÁrbolDeConfiguraciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÁrbolDeConfiguraciónToolStripMenuItem.Click
        If SplitContainerMain.Panel1Collapsed Then
            SplitContainerTools.Panel1Collapsed = False
            SplitContainerTools.Panel2Collapsed = True
            SplitContainerMain.Panel1Collapsed = False
        Else
            SplitContainerTools.Panel1Collapsed = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the tree handler for the panel half: from fully collapsed it shows only the panel
    ''' half, otherwise it just expands that half.
    ''' </summary>
    Private Sub PánelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PánelToolStripMenuItem.Click
        If SplitContainerMain.Panel1Collapsed Then
            SplitContainerTools.Panel1Collapsed = True
            SplitContainerTools.Panel2Collapsed = False
            SplitContainerMain.Panel1Collapsed = False
        Else
            SplitContainerTools.Panel2Collapsed = False
        End If
    End Sub

#End Region

#Region "EXPORT TOOL DELEGATION"

    ''' <summary>
    ''' Same pattern as the export tool: helpindex 12, PanelVol cleared, the volcano panel added and
    ''' the caption updated.
    ''' </summary>
    Private Sub VolcanesActivosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcanesActivosToolStripMenuItem1.Click
        helpindex = 12
        SplitContainerVol.Panel2Collapsed = False
        PanelVol.Controls.Clear()
        PanelVol.Controls.Add(panelVolcanes)
        ToolStripLabelVol.Text = My.Resources.EarthActiveVolcanoes
    End Sub

    Private Sub ExportarProyectoADirectorioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarProyectoADirectorioToolStripMenuItem.Click
        ExportarProyectoADir()
    End Sub

#End Region

#Region "HAZARD MAPS"
    ''' <summary>
    ''' The toolbar button and the export menu item both open the same tool through
    ''' ShowHazadMapsTool.
    ''' </summary>
    Private Sub ToolStripButtonHazardMaps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonHazardMaps.Click
        ShowHazadMapsTool()
    End Sub

    Private Sub ExportarMapasDeAmenazaUniformeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarMapasDeAmenazaUniformeToolStripMenuItem.Click
        ShowHazadMapsTool()
    End Sub
#End Region

    Private Sub SELDATIXView1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SELDATIXView1.Load
        ' The view starts with tool -1 until a tool button such as distance measuring assigns
        ' another one.
        SELDATIXView1.Herramienta = -1
    End Sub

#Region "HELP"

    Private Sub MetadatosDeProyectoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MetadatosDeProyectoToolStripMenuItem.Click
        ' helpindex is set before the modal dialog opens, so help requested while it is open uses
        ' 9.
        helpindex = 9
        MetadataEditor.ShowDialog()
    End Sub

    Private Sub SoporteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoporteToolStripMenuItem.Click
        EMail.ShowDialog()
    End Sub

    Private Sub InglésToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InglésToolStripMenuItem.Click
        ' The new code is saved through the Language setter. ChangeUICulture receives the value
        ' that was stored before that save. Answering No keeps the form open, but the saved
        ' setting has already changed.
        EspañolToolStripMenuItem.Checked = False
        InglésToolStripMenuItem.Checked = True
        Dim lastLanguage As String
        lastLanguage = Language
        Language = "en-US"
        My.Application.ChangeUICulture(lastLanguage)
        Dim Msg As Windows.Forms.DialogResult = MessageBox.Show(My.Resources.LanguageChange, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Msg = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the English handler, saving "es-MX" instead.
    ''' </summary>
    Private Sub EspañolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EspañolToolStripMenuItem.Click
        EspañolToolStripMenuItem.Checked = True
        InglésToolStripMenuItem.Checked = False
        Dim lastLanguage As String
        lastLanguage = Language
        Language = "es-MX"
        My.Application.ChangeUICulture(lastLanguage)
        Dim Msg As Windows.Forms.DialogResult = MessageBox.Show(My.Resources.LanguageChange, "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Msg = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Unlike UpdateMap, failures here are ignored and the frequency box keeps its old text. This
    ''' handler only loads the scenario and shows its frequency; drawing waits for UpdateMap. The
    ''' format gives scientific text, so for example 0.00125 appears as "1.25 E-03".
    ''' </summary>
    Private Sub ToolStripComboBoxEsc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBoxEsc.SelectedIndexChanged
        Try
            outAme.ReadScenario(ToolStripComboBoxEsc.SelectedIndex + 1)
            ToolStripTextBoxFreq.Text = Format(outAme.CurrentScenario.mvarFrequency, "0.00 E+00")
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "A DUPLICATE PROPERTIES FROM WELTEZO.EVALUATOR"
    '****************************************************
    '************* OTHER PROPERTIES *********************
    '****************************************************
    '***Tipo de ventosa prevista == tipo de análisis que se va a realizar (1- unica ventosa, 2-multiples ventosas, 3-grilla de susceptibilidad)
    Public Property TipoVentosa() As Integer
        Get
            ' The getter reads straight from weltezo. If weltezo.TipoVentosa is changed without
            ' going through this setter, the menu check marks can disagree with it.
            Return weltezo.TipoVentosa
        End Get
        Set(ByVal value As Integer)
            ' Each of the values 1, 2 and 3 checks exactly one pair of matching menu items, the
            ' same choice appearing in two menus. Any other value, for example 0, unchecks all six
            ' while weltezo still stores it.
            weltezo.TipoVentosa = value
            Dim monocheck As Boolean
            If (value = 1) Then
                monocheck = True
            Else
                monocheck = False
            End If
            UnicaVentosaToolStripMenuItem.Checked = monocheck
            ÚnicaVentosaToolStripMenuItem.Checked = monocheck
            Dim multicheck As Boolean
            If (value = 2) Then
                multicheck = True
            Else
                multicheck = False
            End If
            MultiplesVentosasToolStripMenuItem.Checked = multicheck
            MúltiplesVentosasToolStripMenuItem.Checked = multicheck

            Dim multichecksuslep As Boolean
            If (value = 3) Then
                multichecksuslep = True
            Else
                multichecksuslep = False
            End If
            GrillaDeSusceptibilidadToolStripMenuItem.Checked = multichecksuslep
            GrillaDeSusceptibilidadToolStripMenuItem1.Checked = multichecksuslep
        End Set
    End Property
    Public Property TipoAnalisis() As Integer
        Get
            ' Unlike the other properties, this one changes no menus. The product handlers read it
            ' to choose between setDeterminista and setProbabilista.
            Return weltezo.TipoAnalisis
        End Get
        Set(ByVal value As Integer)
            weltezo.TipoAnalisis = value
        End Set
    End Property

    Public Property TipoProducto() As String
        Get
            Return weltezo.TipoProducto
        End Get
        Set(ByVal value As String)
            ' weltezo stores the value before any check mark changes. Each known constant checks
            ' both copies of its product item and clears the other four, and an unknown string
            ' clears all six.
            weltezo.TipoProducto = value
            If (value = Evaluador.FLUJOS_LAVA) Then
                FlujosDeLavaToolStripMenuItem.Checked = True
                FlujosDeLavaToolStripMenuItem1.Checked = True
                FlujosPiroclasticosToolStripMenuItem.Checked = False
                FlujosPiroclásticosToolStripMenuItem.Checked = False
                CaidaDeCenizasToolStripMenuItem.Checked = False
                CaídaDeCenizaToolStripMenuItem.Checked = False
            ElseIf (value = Evaluador.FLUJOS_PIROCLASTICOS) Then
                FlujosDeLavaToolStripMenuItem.Checked = False
                FlujosDeLavaToolStripMenuItem1.Checked = False
                FlujosPiroclasticosToolStripMenuItem.Checked = True
                FlujosPiroclásticosToolStripMenuItem.Checked = True
                CaidaDeCenizasToolStripMenuItem.Checked = False
                CaídaDeCenizaToolStripMenuItem.Checked = False
            ElseIf (value = Evaluador.CAIDA_CENIZAS) Then
                FlujosDeLavaToolStripMenuItem.Checked = False
                FlujosDeLavaToolStripMenuItem1.Checked = False
                FlujosPiroclasticosToolStripMenuItem.Checked = False
                FlujosPiroclásticosToolStripMenuItem.Checked = False
                CaidaDeCenizasToolStripMenuItem.Checked = True
                CaídaDeCenizaToolStripMenuItem.Checked = True
            Else
                FlujosDeLavaToolStripMenuItem.Checked = False
                FlujosDeLavaToolStripMenuItem1.Checked = False
                FlujosPiroclasticosToolStripMenuItem.Checked = False
                FlujosPiroclásticosToolStripMenuItem.Checked = False
                CaidaDeCenizasToolStripMenuItem.Checked = False
                CaídaDeCenizaToolStripMenuItem.Checked = False
            End If

        End Set
    End Property

    Public Property CurrentProject() As String
        Get
            Return _currentProject
        End Get
        Set(ByVal value As String)
            ' Nothing means no project: the plain title returns and the directory export and ZIP
            ' items are disabled. An empty string is not Nothing, so it enables them and shows
            ' "[]" in the title. A path such as C:\p\demo.xml gives "Title - [demo.xml]".
            _currentProject = value
            If IsNothing(_currentProject) Then
                Me.Text = My.Application.Info.Title
                ExportarProyectoADirectorioToolStripMenuItem.Enabled = False
                ComprimirProyectoAZIPToolStripMenuItem.Enabled = False
            Else
                Me.Text = My.Application.Info.Title & " - [" & Path.GetFileName(value) & "]"
                ExportarProyectoADirectorioToolStripMenuItem.Enabled = True
                ComprimirProyectoAZIPToolStripMenuItem.Enabled = True
            End If
        End Set
    End Property
    Public ReadOnly Property ProjectHasData() As Boolean

        Get
            ' Only the topography panel decides this, so a project counts as having data once
            ' topography is loaded, whatever else is set.
            Return panelTopografia.HasTopo
        End Get


    End Property

#End Region

#Region "COMPACT VIEW OR NORMAL"
    Public Property CompactView() As Boolean
        Get
            Return _CompactView
        End Get
        Set(ByVal value As Boolean)
            _CompactView = value
            If _CompactView Then
                ' The sizes are read before Panel2 is collapsed and the orientation changes,
                ' because those steps change SplitContainerTools' dimensions. The compact window
                ' becomes twice the tools' earlier width, so a width of 300 gives a 600-pixel
                ' form.
                Dim intWidth As Integer = SplitContainerTools.Width * 2
                Dim intHeight As Integer = SplitContainerTools.Height
                SplitContainerMain.Panel2Collapsed = True
                SplitContainerTools.Orientation = Orientation.Vertical


                EdiciónToolStripMenuItem.Visible = False

                ActualizarMapaToolStripMenuItem.Visible = False
                VerMetadatosDeArchivoAMEToolStripMenuItem.Visible = False


                VolcanesActivosToolStripMenuItem1.Visible = False
                GenerarMapaEnSurferToolStripMenuItem.Visible = False
                CargarShapeDeReferenciaToolStripMenuItem.Visible = False
                EliminarShapeDeReferenciaToolStripMenuItem.Visible = False
                CompactoToolStripMenuItem.Checked = True
                NormalToolStripMenuItem.Checked = False
                ToolStripAME.Visible = False
                ToolStripSeparator11.Visible = False
                ToolStripLabelLong.Visible = False
                ToolStripSeparator10.Visible = False
                ToolStripLabelLat.Visible = False
                ToolStripSeparator6.Visible = False
                ToolStripButtonRedibujar.Visible = False
                ToolStripButtonModoNormal.Visible = False
                ToolStripSeparator9.Visible = False
                ToolStripButtonAcercar.Visible = False
                ToolStripButtonAlejar.Visible = False
                ToolStripButtonZDinamico.Visible = False
                ToolStripButtonZventana.Visible = False
                ToolStripButtonZExtents.Visible = False
                ToolStripButtonPan.Visible = False
                ToolStripSeparator7.Visible = False
                ToolStripButtonMedirDist.Visible = False
                ToolStripSeparator33.Visible = False
                ToolStripButtonCopyMap.Visible = False
                ToolStripSeparator12.Visible = False
                ToolStripSeparator36.Visible = False
                ToolStripSeparator27.Visible = False
                ToolStripSeparator19.Visible = False

                Me.ToolStripButtonEjecutar.DisplayStyle = ToolStripItemDisplayStyle.Image
                ' The window state is set to Normal before Width and Height, so the new size
                ' applies to the visible window rather than to a maximized one.
                Me.WindowState = FormWindowState.Normal
                Me.Width = intWidth
                Me.Height = intHeight
                ' The "/" division gives a Double that is converted to Integer with
                ' round-half-to-even. For example, 601 / 2 = 300.5 becomes 300, putting the
                ' splitter at about the middle.
                Me.SplitContainerTools.SplitterDistance = (Me.SplitContainerTools.Width) / 2
                Me.CenterToScreen()
            Else

                SplitContainerMain.Panel2Collapsed = False
                SplitContainerTools.Orientation = Orientation.Horizontal
                EdiciónToolStripMenuItem.Visible = True

                ActualizarMapaToolStripMenuItem.Visible = True
                VerMetadatosDeArchivoAMEToolStripMenuItem.Visible = True

                VolcanesActivosToolStripMenuItem1.Visible = True
                GenerarMapaEnSurferToolStripMenuItem.Visible = True
                CargarShapeDeReferenciaToolStripMenuItem.Visible = True
                EliminarShapeDeReferenciaToolStripMenuItem.Visible = True
                CompactoToolStripMenuItem.Checked = False
                NormalToolStripMenuItem.Checked = True
                ' Maximizing before the splitter is set means the height used is the maximized
                ' height, so a height of 900 puts the splitter at 300.
                Me.WindowState = FormWindowState.Maximized
                SplitContainerTools.SplitterDistance = (SplitContainerTools.Height) / 3
                ToolStripAME.Visible = True
                ToolStripSeparator11.Visible = True
                ToolStripLabelLong.Visible = True
                ToolStripSeparator10.Visible = True
                ToolStripLabelLat.Visible = True
                ToolStripSeparator6.Visible = True
                ToolStripButtonRedibujar.Visible = True
                ToolStripButtonModoNormal.Visible = True
                ToolStripSeparator9.Visible = True
                ToolStripButtonAcercar.Visible = True
                ToolStripButtonAlejar.Visible = True
                ToolStripButtonZDinamico.Visible = True
                ToolStripButtonZventana.Visible = True
                ToolStripButtonZExtents.Visible = True
                ToolStripButtonPan.Visible = True
                ToolStripSeparator7.Visible = True
                ToolStripButtonMedirDist.Visible = True
                ToolStripSeparator33.Visible = True
                ToolStripButtonCopyMap.Visible = True
                ToolStripSeparator12.Visible = True
                ToolStripSeparator36.Visible = True
                ToolStripSeparator27.Visible = True
                ToolStripSeparator19.Visible = True

                Me.ToolStripButtonEjecutar.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                ' When leaving compact mode, the topography is reloaded from weltezo into the
                ' panel, but only if the panel already had topography.
                If (Me.ProjectHasData()) Then
                    panelTopografia.cargarArchivo(weltezo.darTopografia())
                End If

            End If
        End Set
    End Property
#End Region

#Region "PROGECT FILE TYPE (xml or File versioning)"
    Public Property ProjectIsXml() As Boolean
        Get
            Return _projectIsXml
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag; nothing else changes when it is set.
            _projectIsXml = value
        End Set
    End Property
#End Region

#Region "LANGUAGE SETTINGS"
    Public Property Language() As String
        Get
            ' Assigning to the property name inside Get sets the return value and does not call
            ' the setter. The stored value is read per user through GetSetting, and it is "" when
            ' nothing has been saved yet.
            Language = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", "")
        End Get
        Set(ByVal value As String)
            ' SaveSetting writes the value immediately, so it persists even if the form stays open
            ' afterwards.
            SaveSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", value)
        End Set
    End Property

#End Region

    Public Sub Start()
        ' weltezo has to exist first, because the lines below write the current country to it and
        ' read the volcano list from it.
        weltezo = New Evaluador
        Me.Text = My.Application.Info.Title
        panelVolcanes = New PanelVolcanes
        panelTopografia = New PanelTopografia
        panelTasaVei = New PanelTasaVEI
        panelUnicaVentosa = New PanelUnicaVentosa
        panelMultiplesVentosas = New PanelMultiplesVentosas
        panelGrillaSusceptibilidad = New PanelGrillaParcial
        panelFlujosLava = New PanelFlujosLava
        panelFlujosPiro = New PanelFlujosPiro
        panelCenizas = New PanelCenizas
        panelExportSurfer = New ExportSurfer
        DialogHazardMaps = New DialogHazardMap

        ' The country is taken from the combo text of the volcano panel just built, which is
        ' whatever that panel's constructor left there.
        weltezo.PasiActual = panelVolcanes.ComboBoxPais.Text
        panelVolcanes.inicializarVolcanes(weltezo.getListaVolcanes())
        PanelVol.Controls.Add(panelVolcanes)
        ' Takes the snapshot of the three calculation flags in their current state.
        setCalcConfig()
        Me.Metadata.ClearMetadata()

        RecentProjects.ListRecentProjects()
    End Sub
    Private Sub setCalcConfig()
        ' ReDim CalcConfig(2) allocates three elements, indexes 0 to 2. The Boolean values are
        ' copied, so a later change to CalcLava, CalcPiro or CalcCeniza does not update
        ' CalcConfig.
        ReDim CalcConfig(2)
        CalcConfig(0) = CalcLava
        CalcConfig(1) = CalcPiro
        CalcConfig(2) = CalcCeniza
    End Sub
    Private Sub setTreenodes()
        ' Each child is added under the most recently added top-level node through Nodes.Count -
        ' 1, so the order of the Add calls matters. The three vent children end up under the vents
        ' node and the three product children under the products node, giving five top-level nodes
        ' in all.
        TreeView1.Nodes.Add(My.Resources.NodeTextTopography)
        TreeView1.Nodes.Add(My.Resources.NodeTextAnalysis)
        TreeView1.Nodes.Add(My.Resources.NodeTextVents)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextSingleVent)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextMultipleVents)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextSuscepGrid)
        TreeView1.Nodes.Add(My.Resources.NodeTextVEI)
        TreeView1.Nodes.Add(My.Resources.NodeTextProducts)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextLava)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextPDC)
        TreeView1.Nodes(TreeView1.Nodes.Count - 1).Nodes.Add(My.Resources.NodeTextTephra)
    End Sub
End Class
