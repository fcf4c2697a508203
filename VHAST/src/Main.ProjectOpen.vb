' Loads a saved project file into the main form's panels and the weltezo model, and checks vent
' coordinates through weltezo. AbrirProyecto reads the file's first line to pick either the text
' loader or AbrirProyectoXML. AbrirProyectoXML reads elements by tag name in a fixed order:
' topography, analysis type, magnitudes and rates, vents, the lava, pyroclastic and tephra panels,
' and finally the result file names. Vent entries are read after the topography step, and
' CurrentProject is assigned only once every earlier step has returned. pathrel turns bare file
' names stored in the project into paths beside the project file.
Imports Crisis.Geometry.PointType
Imports System.Xml
Imports SELDATIX

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a point from PuntoNulo with the given coordinates and lets weltezo decide whether it
    ''' lies inside the grid. A False answer is reported to the user through showError here, so
    ''' callers only need the Boolean.
    ''' </summary>
    Public Function VerificarUnicaVentosa(coorx As Double, coory As Double) As Boolean
        'revisa si la ventosa esta dentro de la topografia
        Dim vent As New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
        vent.x = coorx
        vent.y = coory
        Dim VentInGrid As Boolean
        VentInGrid = weltezo.verificarUnicaVentosa(vent)
        If VentInGrid = True Then
            Return True
        Else
            Dim ex As New Exception(My.Resources.VentOutOfBounds)
            showError(ex)
            Return False
        End If
    End Function
    ''' <summary>
    ''' An empty vent list is reported as NoVentAdded before weltezo is asked anything, so a project
    ''' with zero vents never reaches verificarMultiplesVentosas.
    ''' </summary>
    Public Function VerificarMultiplesVentosas() As Boolean
        If weltezo.darVentosas().Length = 0 Then
            Dim ex As New Exception(My.Resources.NoVentAdded)
            showError(ex)
            Return False
        End If
        Dim ventIN As Integer
        ventIN = weltezo.verificarMultiplesVentosas()
        ' Zero from weltezo means the check passed; any other value is placed in front of the
        ' MultiVentOutOfBounds text of the error shown.
        If ventIN = 0 Then
            Return True
        Else
            Dim ex As New Exception(ventIN & My.Resources.MultiVentOutOfBounds)
            showError(ex)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passes a new point to weltezo without any bounds check; callers that need one call
    ''' VerificarUnicaVentosa first.
    ''' </summary>
    Public Sub agregarVentosa(coorx As Double, coory As Double)
        'agrega la ventosa al modelo
        Dim vent As New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
        vent.x = coorx
        vent.y = coory
        weltezo.agregarVentosa(vent)
    End Sub

    ''' <summary>
    ''' Only a bare name with no backslash and no root is joined to the project file's folder, so
    ''' "topo.grd" with a project at "C:\proj\a.vpr" gives "C:\proj\topo.grd". A name such as
    ''' "sub\topo.grd" contains a backslash and is returned unchanged.
    ''' </summary>
    Private Function pathrel(archivo As String, archivoVPR As String) As String
        ' Esta subrutina combina el path relativo del vpr con el nombre relativo de los
        ' archivos para crear un nombre absoluto.

        If (InStr(archivo, "\", CompareMethod.Text) = 0) And Not System.IO.Path.IsPathRooted(archivo) Then
            ' Revisa si el archivo no existe: ejemplo "Empty"
            If (archivo = "Empty") Then
                ' "Empty" marks an absent file and must come back unchanged, because
                ' AbrirProyectoXML compares the result against "Empty" afterwards.
                Return archivo
            End If

            ' Se asume que el nombre del archivo es relativo
            archivoVPR = System.IO.Path.GetDirectoryName(archivoVPR)
            Return archivoVPR & "\" & archivo
        Else
            Return archivo
        End If
    End Function

    Public Sub AbrirProyecto(archivo As String)
        ' Opening over a loaded project first resets the form through NuevoProyecto, so values
        ' from the old project do not survive into the new one.
        If CurrentProject <> Nothing Then
            ' Hay un proyecto abierto => crear un proyecto nuevo
            NuevoProyecto()
        End If

        ' Open and check for xml tags
        Dim filenum As Integer
        Dim FileLine As String
        filenum = FreeFile()
        FileOpen(filenum, archivo, OpenMode.Input)
        Try
        ' Only the first line is needed to tell the two formats apart; the Finally block closes
        ' the file even when LineInput fails.
        FileLine = LineInput(filenum)
        Finally
        ' FileClose with no argument closes every file opened through FileOpen, not just filenum.
        FileClose()
        End Try

        ' A "[" anywhere in the first line selects the bracketed text format; any other first line
        ' is treated as XML.
        If InStr(FileLine, "[", CompareMethod.Binary) > 0 Then
            ProjectIsXml = False
            AbrirProyectoTexto(archivo)
            ' The file is added to the recent list only after the loader returns without an
            ' exception.
            RecentProjects.AddRecentProject(archivo)
        Else
            ProjectIsXml = True
            AbrirProyectoXML(archivo)
            RecentProjects.AddRecentProject(archivo)
        End If
    End Sub
    Public Sub AbrirProyectoXML(archivo As String)
        Dim xmldoc As New XmlDocument
        ' With no resolver, external entities and DTDs referenced by the file are not fetched
        ' while loading.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(archivo)

        ' Check XML file version
        If xmldoc.GetElementsByTagName("VHASTVersion").Item(0).InnerText <> My.Application.Info.Version.ToString Then
            ' A version mismatch only warns; loading goes on with the file as it is.
            Dim message = My.Resources.PreviousVPRVersionError
            message += vbCrLf & vbCrLf & My.Resources.CurrentVersion & " " & My.Application.Info.Version.ToString
            message += vbCrLf & My.Resources.FileVersion & " " & xmldoc.GetElementsByTagName("VHASTVersion").Item(0).InnerText
            MessageBox.Show(message, "VHAST", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Abrir topografia
        If Not weltezo.cargarTopografia(pathrel(xmldoc.GetElementsByTagName("TopoGrid").Item(0).InnerText, archivo), False) Then
            ' A failed topography load is reported, but the rest of the project is still read into
            ' the panels.
            Dim ex As New Exception(My.Resources.TopoOutOfBounds)
            showError(ex)
            ToolStripStatusLabel2.Text = My.Resources.TopoOutOfBounds
        Else
            panelTopografia.cargarArchivo(weltezo.darTopografia())
            PanelActual.Controls.Clear()
            PanelActual.Controls.Add(panelTopografia)
            EnableControlsAfterTopo()
            ToolStripStatusLabel2.Text = My.Resources.StatusTopoOpen
            TreeView1.Nodes(0).Text = My.Resources.NodeTextTopography & " (" & System.IO.Path.GetFileName(weltezo.darTopografia.FileName) & ")"
            ' Lets the form repaint the topography panel before the longer parsing steps below.
            Application.DoEvents()
        End If


        ' Tipo de Analisis
        weltezo.TipoAnalisis = CInt(xmldoc.GetElementsByTagName("AnalysisType").Item(0).InnerText)
        ' Only 1 and 2 change the mode; any other number leaves the menu checks and mode as they
        ' were.
        If weltezo.TipoAnalisis = 2 Then
            setProbabilista()
            ProbabilistaToolStripMenuItem.Checked = True
        ElseIf weltezo.TipoAnalisis = 1 Then
            setDeterminista()
            DeterministaToolStripMenuItem.Checked = True
        End If

        ' Magnitud
        Try
            ' The three Mag elements are read in the order lava, pyroclastic flows, tephra, each
            ' with the value as child 0 and the unit as child 1. A missing element throws into the
            ' empty Catch, leaving the boxes filled so far and skipping SetMagnitudes.
            Dim xlist As XmlNodeList
            xlist = xmldoc.GetElementsByTagName("Mag")
            panelTasaVei.TextBoxMagLava.Text = xlist.Item(0).ChildNodes(0).InnerText
            panelTasaVei.TextBoxUnitLava.Text = xlist.Item(0).ChildNodes(1).InnerText
            panelTasaVei.TextBoxMagPiro.Text = xlist.Item(1).ChildNodes(0).InnerText
            panelTasaVei.TextBoxUnitPiro.Text = xlist.Item(1).ChildNodes(1).InnerText
            panelTasaVei.TextBoxMagTefra.Text = xlist.Item(2).ChildNodes(0).InnerText
            panelTasaVei.TextBoxUnitTefra.Text = xlist.Item(2).ChildNodes(1).InnerText
            panelTasaVei.SetMagnitudes()
        Catch ex As Exception
        End Try

        ' Tasa de ocurrencia
        Try
            Dim xlist As XmlNodeList
            Dim xElem As XmlElement
            Dim prodRates As XmlNodeList
            ' All three grids are emptied before any row is read, so a failure part way leaves
            ' some grids empty rather than holding rows from the previous project.
            panelTasaVei.DataGridViewTasaLava.Rows.Clear()
            panelTasaVei.DataGridViewTasaPiro.Rows.Clear()
            panelTasaVei.DataGridViewTasaTefra.Rows.Clear()
            prodRates = xmldoc.GetElementsByTagName("ProdRate")
            xElem = prodRates.Item(0)
            xlist = xElem.GetElementsByTagName("Rate")
            For Each xPob As XmlElement In xlist
                If xPob.InnerText <> "" Then
                    ' Each non-empty Rate is split on commas into one grid row, so "1,0.5" becomes
                    ' a row with cells "1" and "0.5".
                    Dim row() As Object = xPob.InnerText.Split(",")
                    panelTasaVei.DataGridViewTasaLava.Rows.Add(row)
                End If
            Next
            panelTasaVei.actualizarGrafica(Evaluador.FLUJOS_LAVA)

            ' The second ProdRate element holds the pyroclastic-flow rates; the search for Rate
            ' stays inside that element.
            xElem = prodRates.Item(1)
            xlist = xElem.GetElementsByTagName("Rate")
            For Each xPob As XmlElement In xlist
                If xPob.InnerText <> "" Then
                    Dim row() As Object = xPob.InnerText.Split(",")
                    panelTasaVei.DataGridViewTasaPiro.Rows.Add(row)
                End If
            Next
            panelTasaVei.actualizarGrafica(Evaluador.FLUJOS_PIROCLASTICOS)

            ' The third ProdRate element holds the tephra rates.
            xElem = prodRates.Item(2)
            xlist = xElem.GetElementsByTagName("Rate")
            For Each xPob As XmlElement In xlist
                If xPob.InnerText <> "" Then
                    Dim row() As Object = xPob.InnerText.Split(",")
                    panelTasaVei.DataGridViewTasaTefra.Rows.Add(row)
                End If
            Next
            panelTasaVei.actualizarGrafica(Evaluador.CAIDA_CENIZAS)
        Catch ex As Exception

        End Try

        ' Ventosa
        If xmldoc.GetElementsByTagName("VentType").Item(0).InnerText <> "" Then
            TipoVentosa = xmldoc.GetElementsByTagName("VentType").Item(0).InnerText
        Else
            ' An empty VentType stores 0, which matches none of the three vent branches below.
            TipoVentosa = 0
        End If

        ' Ventosa
        If weltezo.TipoVentosa = 1 Then
            ToolStripTextBoxVents.Text = My.Resources.NodeTextSingleVent
        ElseIf weltezo.TipoVentosa = 2 Then
            ToolStripTextBoxVents.Text = My.Resources.NodeTextMultipleVents
        ElseIf weltezo.TipoVentosa = 3 Then
            ToolStripTextBoxVents.Text = My.Resources.NodeTextSuscepGrid
        End If
        If weltezo.TipoVentosa = 1 Then
            ' A value of just "," is also treated as no vent, since it would split into two empty
            ' strings.
            If xmldoc.GetElementsByTagName("SingleVent").Item(0).InnerText <> "" AndAlso xmldoc.GetElementsByTagName("SingleVent").Item(0).InnerText <> "," Then
                Dim vents() As String
                vents = Split(xmldoc.GetElementsByTagName("SingleVent").Item(0).InnerText, ",")
                ' The two strings are converted to Double implicitly when passed in; the text
                ' boxes are filled only when the point lies inside the topography.
                If VerificarUnicaVentosa(vents(0), vents(1)) Then
                    panelUnicaVentosa.TextBoxVentX.Text = vents(0)
                    panelUnicaVentosa.TextBoxVentY.Text = vents(1)
                End If
            End If
        ElseIf weltezo.TipoVentosa = 2 Then
            If xmldoc.GetElementsByTagName("NVents").Item(0).InnerText <> "" Then
                Dim n_vents As Integer
                n_vents = xmldoc.GetElementsByTagName("NVents").Item(0).InnerText
                ' ReDim without Preserve discards the old vent array; an NVents of 0 gives ReDim
                ' to -1, a zero-length array, which VerificarMultiplesVentosas then reports as
                ' NoVentAdded.
                ReDim weltezo.vent(n_vents - 1)
                Dim y As XmlNodeList
                y = xmldoc.GetElementsByTagName("Vent")
                For i = 0 To n_vents - 1
                    ' Vent elements are taken in document order; an empty entry leaves its slot as
                    ' ReDim left it, and fewer Vent elements than NVents makes y(i) Nothing and
                    ' throws.
                    If y(i).InnerText <> "" Then
                        weltezo.vent(i) = Crisis.Geometry.PointType.PuntoNulo
                        Dim vents() As String
                        vents = Split(y(i).InnerText, ",")
                        weltezo.vent(i).x = vents(0)
                        weltezo.vent(i).y = vents(1)
                    End If
                Next i
                ' The vent grid is refreshed only when the check passes.
                If VerificarMultiplesVentosas() Then panelMultiplesVentosas.ActualizarDataGridVentosas(weltezo.darVentosas())
            End If
        ElseIf weltezo.TipoVentosa = 3 Then
            If xmldoc.GetElementsByTagName("SuscepGrid").Item(0).InnerText <> "" Then
                abrirSusceptibilidad(pathrel(xmldoc.GetElementsByTagName("SuscepGrid").Item(0).InnerText, archivo))
                ' buscarMaximos runs after the susceptibility grid has been opened.
                buscarMaximos()
            End If
        End If

        ' Flujos de lava
        panelFlujosLava.TextBoxhc.Text = xmldoc.GetElementsByTagName("HeightCorrection").Item(0).InnerText
        panelFlujosLava.TextBoxintensidadLava.Text = xmldoc.GetElementsByTagName("DetTopDistance").Item(0).InnerText
        panelFlujosLava.DataGridViewIntensidad.Rows.Clear()
        ' IntPDF elements also appear under PDC and Tephra, so the search is limited to the Lava
        ' element to keep each panel's rows separate.
        Dim LavaElement As XmlElement = xmldoc.GetElementsByTagName("Lava").Item(0)
        Dim LavaList As XmlNodeList = LavaElement.GetElementsByTagName("IntPDF")
        For Each prob As XmlElement In LavaList
            If prob.InnerText <> "" Then
                Dim row() As Object = prob.InnerText.Split(",")
                panelFlujosLava.DataGridViewIntensidad.Rows.Add(row)
            End If
        Next
        panelFlujosLava.actualizargrafica()

        panelFlujosLava.TextBoxIteraciones.Text = xmldoc.GetElementsByTagName("LavaSimulations").Item(0).InnerText
        panelFlujosLava.TextBoxIteracionesDet.Text = xmldoc.GetElementsByTagName("DetLavaSimulations").Item(0).InnerText
        ' These two elements are optional; when either is missing the exception is swallowed and
        ' the boxes keep their current text.
        Try
            panelFlujosLava.TextBoxN.Text = xmldoc.GetElementsByTagName("LavaDirections").Item(0).InnerText
            panelFlujosLava.TextBoxAlpha.Text = xmldoc.GetElementsByTagName("LavaAngle").Item(0).InnerText
        Catch ex As Exception
        End Try

        ' Flujos piroclasticos
        panelFlujosPiro.TextBoxalpha.Text = xmldoc.GetElementsByTagName("ConeAngle").Item(0).InnerText
        ' The stored text is compared with the localized Yes resource, so index 0 is chosen only
        ' when it matches that text exactly; anything else selects index 1.
        If xmldoc.GetElementsByTagName("VerifyAccess").Item(0).InnerText = My.Resources.Yes Then
            panelFlujosPiro.ComboBoxA.SelectedIndex = 0
        Else : panelFlujosPiro.ComboBoxA.SelectedIndex = 1
        End If
        panelFlujosPiro.TextBoxDensidad.Text = xmldoc.GetElementsByTagName("Density").Item(0).InnerText
        ' Files without OutputVariable take the output choice at index 2.
        panelFlujosPiro.ComboBoxSalida.SelectedIndex = 2
        Try
            ' A non-numeric value or an index outside the combo box's items also throws into the
            ' empty Catch and leaves index 2 selected.
            panelFlujosPiro.ComboBoxSalida.SelectedIndex = CInt(xmldoc.GetElementsByTagName("OutputVariable").Item(0).InnerText)
        Catch ex As Exception
        End Try
        panelFlujosPiro.TextBoxintensidadPiro.Text = xmldoc.GetElementsByTagName("DetApexHeight").Item(0).InnerText
        panelFlujosPiro.DataGridViewIntensidad.Rows.Clear()
        Dim PdcElement As XmlElement = xmldoc.GetElementsByTagName("PDC").Item(0)
        Dim PDClist As XmlNodeList = PdcElement.GetElementsByTagName("IntPDF")
        For Each prob As XmlElement In PDClist
            If prob.InnerText <> "" Then
                Dim row() As Object = prob.InnerText.Split(",")
                panelFlujosPiro.DataGridViewIntensidad.Rows.Add(row)
            End If
        Next
        panelFlujosPiro.actualizargrafica()

        panelFlujosPiro.TextBoxIteraciones.Text = xmldoc.GetElementsByTagName("PDCSimulations").Item(0).InnerText

        ' Cenizas
        If weltezo.TipoAnalisis = 1 Then panelCenizas.TextBoxHcTeprha.Text = xmldoc.GetElementsByTagName("DetColumnHeight").Item(0).InnerText
        panelCenizas.TextBoxNz.Text = xmldoc.GetElementsByTagName("Nz").Item(0).InnerText
        panelCenizas.TextBoxke.Text = xmldoc.GetElementsByTagName("Ke").Item(0).InnerText
        panelCenizas.TextBoxShapeFactor.Text = xmldoc.GetElementsByTagName("A").Item(0).InnerText
        panelCenizas.TextBoxVTotal.Text = xmldoc.GetElementsByTagName("Volume").Item(0).InnerText
        panelCenizas.TextBoxmPhi.Text = xmldoc.GetElementsByTagName("mf").Item(0).InnerText
        panelCenizas.TextBoxsPhi.Text = xmldoc.GetElementsByTagName("sf").Item(0).InnerText
        panelCenizas.TextBoxSX.Text = xmldoc.GetElementsByTagName("SX").Item(0).InnerText
        panelCenizas.TextBoxSY.Text = xmldoc.GetElementsByTagName("SY").Item(0).InnerText
        ' Grain-size limits and column radius are optional; if PhiInf is missing, PhiSup and
        ' ColumnRadius are skipped too.
        Try
            panelCenizas.TextBoxFhiInf.Text = xmldoc.GetElementsByTagName("PhiInf").Item(0).InnerText
            panelCenizas.TextBoxPhiSup.Text = xmldoc.GetElementsByTagName("PhiSup").Item(0).InnerText
            panelCenizas.TextBoxR.Text = xmldoc.GetElementsByTagName("ColumnRadius").Item(0).InnerText
        Catch ex As Exception
        End Try
        ' Item(0) is the first FixedWind element in the document; only when its text is non-empty
        ' is the table rebuilt from all FixedWind entries inside FixedWindTable.
        If xmldoc.GetElementsByTagName("FixedWind").Item(0).InnerText <> "" Then
            panelCenizas.VientoProb.DataGridViewWind.Rows.Clear()
            Dim element As XmlElement = xmldoc.GetElementsByTagName("FixedWindTable").Item(0)
            Dim list As XmlNodeList = element.GetElementsByTagName("FixedWind")
            For Each prob As XmlElement In list
                Dim vals() As String
                vals = Split(prob.InnerText, ",")
                Dim row() As Object = New Object(3) {}
                ' The first row is labelled as the surface and later rows as height levels.
                ' Addition binds tighter than &, so a grid already holding two rows gets the label
                ' number 2 + 1 = 3.
                If panelCenizas.VientoProb.DataGridViewWind.Rows.Count = 0 Then row(0) = My.Resources.Surface Else row(0) = My.Resources.HeightLevel & " " & panelCenizas.VientoProb.DataGridViewWind.Rows.Count + 1
                row(1) = vals(0)
                row(2) = vals(1)
                ' Each FixedWind entry must hold at least three comma-separated values; fewer
                ' makes the index throw, and no Catch surrounds this block.
                row(3) = vals(2)
                panelCenizas.VientoProb.DataGridViewWind.Rows.Add(row)
            Next
        End If
        ' AndAlso keeps the numeric comparison with 0 from running on an empty string, which could
        ' not be converted.
        If xmldoc.GetElementsByTagName("NDir").Item(0).InnerText <> "" AndAlso xmldoc.GetElementsByTagName("NDir").Item(0).InnerText <> 0 Then
            ' The direction count is set before the loops below, which write DataGridViewDir cells
            ' by (column, row) index and so need row i to exist.
            panelCenizas.VientoProb.NumericUpDownDir.Value = xmldoc.GetElementsByTagName("NDir").Item(0).InnerText
            Dim xelem As XmlElement
            xelem = xmldoc.GetElementsByTagName("UnFixedWindDef").Item(0)
            Dim Xlist As XmlNodeList
            Xlist = xelem.GetElementsByTagName("Def")
            Dim i As Integer = 0
            For Each xProb As XmlElement In Xlist
                Dim vals() As String
                vals = Split(xProb.InnerText, ",")
                panelCenizas.VientoProb.DataGridViewDir(0, i).Value = vals(0)
                panelCenizas.VientoProb.DataGridViewDir(1, i).Value = vals(1)
                panelCenizas.VientoProb.DataGridViewDir(2, i).Value = vals(2)
                i = i + 1
            Next
            ' Each Field element i fills WindFields(i) with its WF children in order, giving a
            ' jagged table of directions by values.
            Xlist = xmldoc.GetElementsByTagName("Field")
            i = 0
            For Each xProb As XmlElement In Xlist
                Dim xWList As XmlNodeList
                xWList = xProb.GetElementsByTagName("WF")
                Dim j As Integer = 0
                For Each xWProb As XmlElement In xWList
                    panelCenizas.VientoProb.WindFields(i)(j) = xWProb.InnerText
                    j = j + 1
                Next
                i = i + 1
            Next
            'Altura
            Xlist = xmldoc.GetElementsByTagName("Height")
            i = 0
            For Each xProb As XmlElement In Xlist
                panelCenizas.VientoProb.Altura(i) = xProb.InnerText
                i = i + 1
            Next
        End If
        ' The text is compared numerically with 1; any other value selects unfixed wind.
        If xmldoc.GetElementsByTagName("WindType").Item(0).InnerText = 1 Then
            panelCenizas.VientoProb.SetFixed()
        Else : panelCenizas.VientoProb.SetUnfixed()
        End If

        panelCenizas.DataGridViewIntensidad.Rows.Clear()
        Dim TephraElement As XmlElement = xmldoc.GetElementsByTagName("Tephra").Item(0)
        ' Limited to the Tephra element for the same reason as the Lava IntPDF search.
        Dim Tephralist As XmlNodeList = TephraElement.GetElementsByTagName("IntPDF")
        For Each prob As XmlElement In Tephralist
            If prob.InnerText <> "" Then
                Dim row() As Object = prob.InnerText.Split(",")
                panelCenizas.DataGridViewIntensidad.Rows.Add(row)
            End If
        Next
        panelCenizas.actualizargrafica()

        panelCenizas.TextBoxIteraciones.Text = xmldoc.GetElementsByTagName("TephraSimulations").Item(0).InnerText

        'Archivos AME
        outAmeName(0) = pathrel(xmldoc.GetElementsByTagName("LavaAME").Item(0).InnerText, archivo)
        outAmeName(1) = pathrel(xmldoc.GetElementsByTagName("PDCAME").Item(0).InnerText, archivo)
        outAmeName(2) = pathrel(xmldoc.GetElementsByTagName("TephraAME").Item(0).InnerText, archivo)

        If outAmeName(0) <> "Empty" Then
            ' Removing and reinserting at the same index keeps the lava, PDC and tephra entries in
            ' positions 0, 1 and 2 while changing only the label.
            ToolStripComboBoxAME.Items.RemoveAt(0)
            ToolStripComboBoxAME.Items.Insert(0, My.Resources.AMEShortNameLava & ": " & System.IO.Path.GetFileName(outAmeName(0)))
        End If
        If outAmeName(1) <> "Empty" Then
            ToolStripComboBoxAME.Items.RemoveAt(1)
            ToolStripComboBoxAME.Items.Insert(1, My.Resources.AMEShortNamePDC & ": " & System.IO.Path.GetFileName(outAmeName(1)))
        End If
        If outAmeName(2) <> "Empty" Then
            ToolStripComboBoxAME.Items.RemoveAt(2)
            ToolStripComboBoxAME.Items.Insert(2, My.Resources.AMEShortNameTephra & ": " & System.IO.Path.GetFileName(outAmeName(2)))
        End If
        ' A single existing result file is enough to enable the result tools and the controls for
        ' calculated results.
        If outAmeName(0) <> "Empty" Or outAmeName(1) <> "Empty" Or outAmeName(2) <> "Empty" Then
            ToolStripAME.Enabled = True
            EnableControlsAfterCalculation()
        End If
        ' An absent result is kept as Nothing, as after a new project.
        For i = 0 To 2
            If outAmeName(i) = "Empty" Then outAmeName(i) = Nothing
        Next

        PanelActual.Controls.Clear()
        PanelActual.Controls.Add(panelTopografia)
        ' CurrentProject is set only here, after every earlier step has returned, so an exception
        ' during parsing leaves it unassigned.
        CurrentProject = archivo
        Application.DoEvents()

        ' Runs once all panels hold the loaded values.
        Metadata.GetMetadata()
    End Sub

End Class
