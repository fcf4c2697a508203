' Exports the current topography and up to three hazard layers (lava flows, pyroclastic flows, ash
' fall) as grid files in C:\VTemp, then runs an external scripter on a copied script to build a
' .srf plot. On load, SetForm reads each hazard file name held by the Main form, fills that
' layer's scenario list, and keeps one AMENormal open per hazard type. The scenario combo boxes
' then change which scenario that reader holds. On accept, SurferMap writes the topography grid
' and each checked layer's grid, optionally cropped to the bounds boxes, followed by MapConfig.dat
' and a batch file that launches the scripter. The scripter path is kept between sessions in
' scr\ScripterApp.dat beside the executable.
Imports System.IO
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports WELTEZO.FileTypes.Enumeraciones
Imports ZedGraph
Imports System.Drawing
Imports WELTEZO.SiteEffects
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports WELTEZO.RandomFunctions

Public Class ExportSurfer

#Region "Class Member Declarations"

    ''' <summary>
    ''' Passed unchanged as the fourth argument of every ComputeHazardMaps call in this form.
    ''' </summary>
    Const NINT As Integer = 20
    ''' <summary>
    ''' Scratch reader reused for every file in SetForm, only to learn its hazard type and scenario
    ''' names; LAme, PAme and CAme keep the file open per type for export.
    ''' </summary>
    Dim outAme As New AMENormal
    Dim LAme As New AMENormal
    Dim PAme As New AMENormal
    Dim CAme As New AMENormal
    ''' <summary>
    ''' These mirror the AU check boxes; when set, SurferMap writes a computed probability grid
    ''' instead of a stored scenario grid for that layer.
    ''' </summary>
    Dim isLavaProb As Boolean = False
    Dim isPyroProb As Boolean = False
    Dim isAshProb As Boolean = False
    ''' <summary>
    ''' Filled by ComputeHazardMaps on each export; only element 1 is written to disk.
    ''' </summary>
    Dim LavaGrid() As ModGRN
    Dim PyroGrid() As ModGRN
    Dim AshGrid() As ModGRN
    ''' <summary>
    ''' Set to the negation of CheckBoxLimites, so unchecking that box turns cropping to the typed
    ''' bounds on.
    ''' </summary>
    Dim CutGrid As Boolean = False
    ''' <summary>
    ''' Full path of the scripter executable, read from ScripterApp.dat and used to build the batch
    ''' file.
    ''' </summary>
    Dim SurferScripterPath As String

#End Region

#Region "Form"

    Private Sub ExportSurfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetForm()
    End Sub

    Public Sub SetForm()
        '' Se copian los nombres de todos los archivos de ame de Main
        TextBoxTopo.Text = My.Forms.Main.panelTopografia.TextFileTopo.Text
        Dim i As Integer = 0
        Dim sce As Integer
        ComboBoxLavaEsc.Items.Clear()
        ComboBoxPiroEsc.Items.Clear()
        ComboBoxCenizaEsc.Items.Clear()
        ' If several files share a hazard type, the later one wins, because each branch overwrites
        ' the text box and clears the combo again.
        For i = 0 To UBound(My.Forms.Main.outAmeName)
            If Not IsNothing(My.Forms.Main.outAmeName(i)) Then
                outAme.OpenRead(My.Forms.Main.outAmeName(i))
                If outAme.HazardType = TipoAmenaza.FlujosLava Then
                    TextBoxLavaAme.Text = outAme.FileName
                    ComboBoxLavaEsc.Items.Clear()
                    For sce = 1 To outAme.NumScenarios
                        ComboBoxLavaEsc.Items.Add(outAme.ScenarioName(sce))
                    Next
                    ' The type-specific reader is opened separately and loaded with scenario 1, so
                    ' a grid exists before any scenario is picked; combo index 0 matches scenario
                    ' 1.
                    LAme.OpenRead(My.Forms.Main.outAmeName(i))
                    LAme.ReadScenario(1)
                    ' When Checked changes, CheckBoxLava_CheckedChanged also enables the lava
                    ' group box.
                    CheckBoxLava.Enabled = True
                    CheckBoxLava.Checked = True
                ElseIf outAme.HazardType = TipoAmenaza.FlujosPiroclasticos Then
                    TextBoxPiroAme.Text = outAme.FileName
                    ComboBoxPiroEsc.Items.Clear()
                    For sce = 1 To outAme.NumScenarios
                        ComboBoxPiroEsc.Items.Add(outAme.ScenarioName(sce))
                    Next
                    PAme.OpenRead(My.Forms.Main.outAmeName(i))
                    PAme.ReadScenario(1)
                    CheckBoxPiro.Enabled = True
                    CheckBoxPiro.Checked = True
                ElseIf outAme.HazardType = TipoAmenaza.CaidaCeniza Then
                    TextBoxCenizaAme.Text = outAme.FileName
                    ComboBoxCenizaEsc.Items.Clear()
                    For sce = 1 To outAme.NumScenarios
                        ComboBoxCenizaEsc.Items.Add(outAme.ScenarioName(sce))
                    Next
                    CAme.OpenRead(My.Forms.Main.outAmeName(i))
                    CAme.ReadScenario(1)
                    CheckBoxCeniza.Enabled = True
                    CheckBoxCeniza.Checked = True
                End If
            End If
        Next i
        ' The path must be read first, because SetToolTips copies it into TextBoxScripter.
        GetScripterLocation()
        SetToolTips()
        ' Fills the bounds boxes from the map view currently shown in Main.
        EstablecerLimitesVizualizacion()
    End Sub

#End Region

#Region "Methods"

#Region "Scripter Location"


    ''' <summary>
    ''' Only the first line of ScripterApp.dat is used.
    ''' </summary>
    Private Sub GetScripterLocation()

        Dim LFNSrc As Integer

        'lee la dirección donde se encuentra el ejecutable
        LFNSrc = FreeFile()
        FileOpen(LFNSrc, My.Application.Info.DirectoryPath + "\scr\ScripterApp.dat", OpenMode.Input)
        SurferScripterPath = LineInput(LFNSrc)
        ' FileClose with no argument closes every file opened through FileOpen.
        FileClose()

    End Sub

    ''' <summary>
    ''' Overwrites ScripterApp.dat with a single line, which GetScripterLocation reads back on the
    ''' next load.
    ''' </summary>
    Private Sub SetScripterLocation()

        Dim LFNSrc As Integer

        'Escribe la dirección escogida por el usuario para poder ejecutar el scripter en el archivo ..\scr\ScripterApp.dat
        LFNSrc = FreeFile()
        FileOpen(LFNSrc, My.Application.Info.DirectoryPath + "\scr\ScripterApp.dat", OpenMode.Output)
        PrintLine(LFNSrc, SurferScripterPath)
        FileClose()

    End Sub

#End Region

    ''' <summary>
    ''' The same Checked flag decides in SurferMap whether this layer is written and what
    ''' MapConfig.dat reports for it.
    ''' </summary>
    Private Sub CheckBoxLava_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLava.CheckedChanged
        If CheckBoxLava.Checked Then
            GroupBoxLava.Enabled = True
        Else
            GroupBoxLava.Enabled = False
        End If
    End Sub

    Private Sub CheckBoxPiro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxPiro.CheckedChanged
        If CheckBoxPiro.Checked Then
            GroupBoxPiro.Enabled = True
        Else
            GroupBoxPiro.Enabled = False
        End If
    End Sub

    Private Sub CheckBoxCeniza_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxCeniza.CheckedChanged
        If CheckBoxCeniza.Checked Then
            GroupBoxCeniza.Enabled = True
        Else
            GroupBoxCeniza.Enabled = False
        End If
    End Sub

    Private Sub ButtonAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAceptar.Click
        Dim PlotFileSave As New SaveFileDialog
        PlotFileSave.Filter = "Surfer plot document (*.srf)|*.srf"
        PlotFileSave.RestoreDirectory = True
        ' The chosen path is passed through to MapConfig.dat for the script.
        If PlotFileSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SurferMap(PlotFileSave.FileName)
        End If

    End Sub

    ''' <summary>Deletes a file of C:\VTemp if it is there. Mono writes "C:\VTemp\x" as C:/VTemp/x but looks it
    ''' up and deletes it with the backslashes.</summary>
    Private Shared Sub BorrarDeVTemp(ByVal nombre As String)
        Dim archivo As String = ("C:\VTemp\" & nombre).Replace("\"c, IO.Path.DirectorySeparatorChar)
        If IO.File.Exists(archivo) Then IO.File.Delete(archivo)
    End Sub

    Private Sub SurferMap(ByVal PlotFileName As String)
        ' The bounds boxes are reloaded from the map view here unless custom bounds are in use, so
        ' a crop uses either the typed bounds or the extent visible at the moment of export.
        If Not CutGrid Then EstablecerLimitesVizualizacion()
        Dim LFN As Integer
        ' Each stage has its own Try, so a failure is shown through Main.showError and the export
        ' carries on. The batch file still runs with whatever files exist.
        Try
            BorrarDeVTemp("SurferMap.bas")
            ' File.Copy does not overwrite, hence the delete just before.
            IO.File.Copy(My.Application.Info.DirectoryPath + "\scr\SurferMap.bas", "C:\VTemp\SurferMap.bas")
        Catch ex As Exception
            My.Forms.Main.showError(ex)
        End Try
        Try
            BorrarDeVTemp("3DSurfaceTopo.grd")
            If CutGrid Then
                Dim topo As New ModGRN(TipoVariable.Topo)
                ' The topography is read from the copy in C:\VTemp that has the same file name as
                ' the path in Main's topography box.
                topo.ReadGRNFromFile("C:\VTemp\" & IO.Path.GetFileName(My.Forms.Main.panelTopografia.TextFileTopo.Text))
                DoCutGrid(topo, "C:\VTemp\3DSurfaceTopo.grd")
            Else
                IO.File.Copy("C:\VTemp\" & IO.Path.GetFileName(My.Forms.Main.panelTopografia.TextFileTopo.Text), "C:\VTemp\3DSurfaceTopo.grd")
            End If
        Catch ex As Exception
            My.Forms.Main.showError(ex)
        End Try
        Try
            ' A layer is written only when its box is checked and SetForm found a file of that
            ' type, i.e. its name box is not empty.
            If CheckBoxLava.Checked And TextBoxLavaAme.Text <> "" Then
                BorrarDeVTemp("ContourL.grd")
                ' The probability grid is recomputed on every export, so the threshold typed at
                ' that moment is the one used.
                If isLavaProb Then
                    FillLavaProbGrid()
                    If CutGrid Then
                        DoCutGrid(LavaGrid(1), "C:\VTemp\ContourL.grd")
                    Else
                        LavaGrid(1).WriteGRNToFile("C:\VTemp\ContourL.grd")
                    End If
                Else
                    If CutGrid Then
                        ' The second index is Val of the moment combo text; an empty or
                        ' non-numeric text gives 0.
                        DoCutGrid(LAme.CurrentScenario.mvarGrids(1, Val(ComboBoxLavaMom.Text)), "C:\VTemp\ContourL.grd")
                    Else
                        LAme.CurrentScenario.mvarGrids(1, Val(ComboBoxLavaMom.Text)).WriteGRNToFile("C:\VTemp\ContourL.grd")
                    End If
                End If
            End If
            If CheckBoxPiro.Checked And TextBoxPiroAme.Text <> "" Then
                BorrarDeVTemp("ContourP.grd")
                If isPyroProb Then
                    FillPyroProbGrid()
                    If CutGrid Then
                        DoCutGrid(PyroGrid(1), "C:\VTemp\ContourP.grd")
                    Else
                        PyroGrid(1).WriteGRNToFile("C:\VTemp\ContourP.grd")
                    End If
                Else
                    If CutGrid Then
                        DoCutGrid(PAme.CurrentScenario.mvarGrids(1, Val(ComboBoxPiroMom.Text)), "C:\VTemp\ContourP.grd")
                    Else
                        PAme.CurrentScenario.mvarGrids(1, Val(ComboBoxPiroMom.Text)).WriteGRNToFile("C:\VTemp\ContourP.grd")
                    End If
                End If
            End If
            If CheckBoxCeniza.Checked And TextBoxCenizaAme.Text <> "" Then
                BorrarDeVTemp("ContourC.grd")
                If isAshProb Then
                    FillAshProbGrid()
                    If CutGrid Then
                        DoCutGrid(AshGrid(1), "C:\VTemp\ContourC.grd")
                    Else
                        AshGrid(1).WriteGRNToFile("C:\VTemp\ContourC.grd")
                    End If
                Else
                    If CutGrid Then
                        DoCutGrid(CAme.CurrentScenario.mvarGrids(1, Val(ComboBoxCenizaMom.Text)), "C:\VTemp\ContourC.grd")
                    Else
                        CAme.CurrentScenario.mvarGrids(1, Val(ComboBoxCenizaMom.Text)).WriteGRNToFile("C:\VTemp\ContourC.grd")
                    End If
                End If
            End If

        Catch ex As Exception
            My.Forms.Main.showError(ex)
        End Try


        '' Write map configuration file
        LFN = FreeFile()
        ' Line order is lava, pyroclastic, ash, then the plot path. The flags follow only the
        ' check boxes, not whether a grid was written above.
        FileOpen(LFN, "C:\VTemp\MapConfig.dat", OpenMode.Output)
        If CheckBoxLava.Checked Then PrintLine(LFN, "True") Else PrintLine(LFN, "False")
        If CheckBoxPiro.Checked Then PrintLine(LFN, "True") Else PrintLine(LFN, "False")
        If CheckBoxCeniza.Checked Then PrintLine(LFN, "True") Else PrintLine(LFN, "False")
        PrintLine(LFN, PlotFileName)
        FileClose()

        '' Write batch file
        LFN = FreeFile()
        Dim path As String = "C:\VTemp\3DSurfaceTopo.bat"
        FileOpen(LFN, path, OpenMode.Output)
        ' The batch file switches to drive C:, changes into the scripter's folder and runs it with
        ' -x on the copied script.
        PrintLine(LFN, "C:")
        PrintLine(LFN, "cd """ & IO.Path.GetDirectoryName(SurferScripterPath) & """")
        PrintLine(LFN, """" & IO.Path.GetFileName(SurferScripterPath) & """" & " " & "-x C:\VTemp\SurferMap.bas")
        FileClose()
        ' Shell returns without waiting, so this method ends while the scripter may still be
        ' running.
        Shell(path, AppWinStyle.MinimizedFocus)

    End Sub

    Private Sub ComboBoxLavaEsc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLavaEsc.SelectedIndexChanged
        ' SelectedIndex is 0-based and scenarios are 1-based; for example, index 2 reads scenario
        ' 3.
        LAme.ReadScenario(ComboBoxLavaEsc.SelectedIndex + 1)
    End Sub

    Private Sub ComboBoxPiroEsc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPiroEsc.SelectedIndexChanged
        PAme.ReadScenario(ComboBoxPiroEsc.SelectedIndex + 1)
    End Sub

    Private Sub ComboBoxCenizaEsc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCenizaEsc.SelectedIndexChanged
        CAme.ReadScenario(ComboBoxCenizaEsc.SelectedIndex + 1)
    End Sub

    Private Sub CheckBoxAULava_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAULava.CheckedChanged
        ' Probability mode disables the scenario and moment pickers, which it does not use, and
        ' shows the threshold box that FillLavaProbGrid reads.
        isLavaProb = CheckBoxAULava.Checked
        ComboBoxLavaEsc.Enabled = Not CheckBoxAULava.Checked
        ComboBoxLavaMom.Enabled = Not CheckBoxAULava.Checked
        LabelTretLava.Visible = CheckBoxAULava.Checked
        TextBoxTretLava.Visible = CheckBoxAULava.Checked
    End Sub

    Private Sub CheckBoxAUPiro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAUPiro.CheckedChanged
        isPyroProb = CheckBoxAUPiro.Checked
        ComboBoxPiroEsc.Enabled = Not CheckBoxAUPiro.Checked
        ComboBoxPiroMom.Enabled = Not CheckBoxAUPiro.Checked
        LabelTretPiro.Visible = CheckBoxAUPiro.Checked
        TextBoxTretPiro.Visible = CheckBoxAUPiro.Checked
    End Sub

    Private Sub CheckBoxAUCeniza_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAUCeniza.CheckedChanged
        isAshProb = CheckBoxAUCeniza.Checked
        ComboBoxCenizaEsc.Enabled = Not CheckBoxAUCeniza.Checked
        ComboBoxCenizaMom.Enabled = Not CheckBoxAUCeniza.Checked
        LabelTretCeniza.Visible = CheckBoxAUCeniza.Checked
        TextBoxTretCeniza.Visible = CheckBoxAUCeniza.Checked
    End Sub

    ''' <summary>
    ''' Builds a calculation mesh with the same origin, node counts and spacing as grid (1,1) of the
    ''' lava reader's current scenario. It then asks for a hazard map at a single threshold.
    ''' </summary>
    Private Sub FillLavaProbGrid()
        Dim mc As New MallaCalculo
        Dim grid As New GridHeader
        ' Only element 1 is filled; element 0 stays 0.
        Dim thresholds(1) As Double
        grid = LAme.GetBoundsXYZ(1, 1)
        mc.LlenaMalla(TipoSitios.Rejilla, grid.Xlo, grid.Ylo, grid.Nx, grid.Ny, grid.Dx, grid.Dy, "")
        ' The text is converted to Double implicitly, so a non-numeric entry throws, and
        ' SurferMap's Try catches it.
        thresholds(1) = TextBoxTretLava.Text
        ' The z range of the same header is passed as the value range.
        LavaGrid = LAme.ComputeHazardMaps(mc, 1, thresholds, NINT, grid.Zlo, grid.Zhi, Nothing)
    End Sub

    Private Sub FillPyroProbGrid()
        Dim mc As New MallaCalculo
        Dim grid As New GridHeader
        Dim thresholds(1) As Double
        grid = PAme.GetBoundsXYZ(1, 1)
        mc.LlenaMalla(TipoSitios.Rejilla, grid.Xlo, grid.Ylo, grid.Nx, grid.Ny, grid.Dx, grid.Dy, "")
        thresholds(1) = TextBoxTretPiro.Text
        PyroGrid = PAme.ComputeHazardMaps(mc, 1, thresholds, NINT, grid.Zlo, grid.Zhi, Nothing)
    End Sub

    Private Sub FillAshProbGrid()
        Dim mc As New MallaCalculo
        Dim grid As New GridHeader
        Dim thresholds(1) As Double
        grid = CAme.GetBoundsXYZ(1, 1)
        mc.LlenaMalla(TipoSitios.Rejilla, grid.Xlo, grid.Ylo, grid.Nx, grid.Ny, grid.Dx, grid.Dy, "")
        thresholds(1) = TextBoxTretCeniza.Text
        AshGrid = CAme.ComputeHazardMaps(mc, 1, thresholds, NINT, grid.Zlo, grid.Zhi, Nothing)
    End Sub

    ''' <summary>
    ''' Checked means the map-view extent is used and the bounds boxes are locked; unchecked allows
    ''' typed bounds and cropping.
    ''' </summary>
    Private Sub CheckBoxLimites_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLimites.CheckedChanged
        GroupBoxLimites.Enabled = Not CheckBoxLimites.Checked
        CutGrid = Not CheckBoxLimites.Checked
    End Sub

    ''' <summary>
    ''' Resamples grd onto a new grid spanning the typed bounds and writes it to filename. The east
    ''' and north edges snap down to whole source cells. For example, W=100, E=1050, Dx=100 gives
    ''' xtot=9 and xf=1000.
    ''' </summary>
    Private Sub DoCutGrid(ByVal grd As ModGRN, ByVal filename As String)
        Dim xtot As Integer = Int((TextBoxE.Text - TextBoxW.Text) / grd.Dx)
        Dim ytot As Integer = Int((TextBoxN.Text - TextBoxS.Text) / grd.Dy)
        Dim x0 As Double = TextBoxW.Text
        Dim y0 As Double = TextBoxS.Text
        Dim xf As Double = TextBoxW.Text + xtot * grd.Dx
        Dim yf As Double = TextBoxS.Text + ytot * grd.Dy
        ' The new grid keeps the source z range, whatever the layer type.
        Dim newtopo As New ModGRN(TipoVariable.Topo, xtot, ytot, x0, xf, y0, yf, grd.Zlo, grd.Zhi)
        Dim i As Integer, j As Integer
        For i = 1 To newtopo.Nx
            For j = 1 To newtopo.Ny
                Dim coordP As New Crisis.Geometry.PointType
                coordP.x = Me.coorX(i, newtopo)
                coordP.y = Me.coorY(j, newtopo)
                ' Every new node takes the value of bicubic spline interpolation of the source
                ' grid at that node's coordinates.
                newtopo.SetZValue(i, j, grd.GetZValue(coordP, TipoInterpolacion.SplinesBicubicos))
            Next
        Next
        newtopo.WriteGRNToFile(filename)
    End Sub

    ''' <summary>
    ''' Maps node index 1..Nx linearly onto Xlo..Xhi. For example, Xlo=0, Xhi=1000, Nx=11 and x=3
    ''' gives 1000 - 8*100 = 200.
    ''' </summary>
    Private Function coorX(ByVal x As Integer, ByVal topo As ModGRN) As Double
        Return topo.Xhi - (topo.Nx - x) * (topo.Xhi - topo.Xlo) / (topo.Nx - 1)
    End Function

    ''' <summary>
    ''' Same mapping as coorX along y, from Ylo at index 1 to Yhi at index Ny.
    ''' </summary>
    Private Function coorY(ByVal y As Integer, ByVal topo As ModGRN) As Double
        Return topo.Yhi - (topo.Ny - y) * (topo.Yhi - topo.Ylo) / (topo.Ny - 1)
    End Function

    ''' <summary>
    ''' Copies the visible map extent into the bounds boxes, rounded to 3 decimals. It runs at load
    ''' and on each export without custom bounds.
    ''' </summary>
    Sub EstablecerLimitesVizualizacion()
        Dim xmin, xmax, ymin, ymax As Double
        xmin = My.Forms.Main.SELDATIXView1.MinX
        xmax = My.Forms.Main.SELDATIXView1.MaxX
        ymin = My.Forms.Main.SELDATIXView1.MinY
        ymax = My.Forms.Main.SELDATIXView1.MaxY
        TextBoxW.Text = Math.Round(xmin, 3)
        TextBoxS.Text = Math.Round(ymin, 3)
        TextBoxN.Text = Math.Round(ymax, 3)
        TextBoxE.Text = Math.Round(xmax, 3)
    End Sub

#End Region

    Private Sub ButtonScripter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonScripter.Click
        Dim ScripterFile As New OpenFileDialog
        ScripterFile.Filter = My.Resources.EXEFileFilter + " (*.exe)|*.exe"
        ScripterFile.Title = My.Resources.ScripterSeachTitle
        ' A picked executable replaces the path, refreshes its box and tooltip, and is saved to
        ' ScripterApp.dat for later sessions.
        If ScripterFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SurferScripterPath = ScripterFile.FileName
            SetToolTips()
            SetScripterLocation()
        End If

    End Sub

    ''' <summary>
    ''' Tooltips show the full paths, which may be too long to read inside the text boxes.
    ''' </summary>
    Private Sub SetToolTips()
        TextBoxScripter.Text = SurferScripterPath
        ToolTip1.SetToolTip(TextBoxScripter, TextBoxScripter.Text)
        ToolTip1.SetToolTip(TextBoxTopo, TextBoxTopo.Text)
        ToolTip1.SetToolTip(TextBoxLavaAme, TextBoxLavaAme.Text)
        ToolTip1.SetToolTip(TextBoxPiroAme, TextBoxPiroAme.Text)
        ToolTip1.SetToolTip(TextBoxCenizaAme, TextBoxCenizaAme.Text)

    End Sub

End Class
