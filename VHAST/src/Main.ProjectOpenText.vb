' Loads a saved project from its line-based text file into the main form, reading values in a
' fixed order and pushing each one into the matching panel, grid or menu. The single method walks
' the file from top to bottom: topography, analysis type and VEI rates, vent definition, selected
' hazard, then lava, pyroclastic-flow and ash-fall parameters, and finally three result file
' paths. Which lines exist depends on values read earlier, chiefly the analysis type (1
' deterministic, 2 probabilistic) and the vent type, so every read must stay in step with that
' branching. Paths stored in the file are resolved against the project file's location through
' pathrel.
Imports WELTEZO.FileTypes
Imports Crisis.Geometry
Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions
Imports Crisis.Graph2
Imports SELDATIX
Imports ZedGraph
Imports System.IO
Imports WELTEZO.SiteEffects
Imports WELTEZO.HazardGrid
Imports WELTEZO.RandomFunctions
Imports WELTEZO.MetadatosCAPRA
Imports VHAST.My.Resources

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    '-------Variables CAPRA---------


    Public Sub AbrirProyectoTexto(ByVal archivo As String)
        Dim entradatasaVEI() As String, entradatopografia As String, entrada As String
        Dim fila As Integer
        ' The AME toolstrip starts disabled and is enabled again only if at least one result path
        ' is found near the end of the file.
        Me.ToolStripAME.Enabled = False
        'Abrir como archivo de texto  
        Dim arch As Integer
        ' FreeFile gives an unused file number for the legacy FileOpen/LineInput calls, which read
        ' the file one line at a time.
        arch = FreeFile()
        FileOpen(arch, ponerext(archivo, ".vpr"), OpenMode.Input)
        ' Any failure while parsing closes the file and rethrows, so a malformed line leaves the
        ' controls holding whatever was filled from earlier lines.
        Try
        entrada = LineInput(arch) 'encabezado
        'cargar topografia
        entradatopografia = LineInput(arch)
        Dim cargartopografia As Boolean
        ' The topography path is stored relative to the project file, so pathrel resolves it
        ' against the project's own location.
        cargartopografia = weltezo.cargarTopografia(pathrel(entradatopografia, archivo), False)
        If cargartopografia Then
            panelTopografia.cargarArchivo(weltezo.darTopografia)
            PanelActual.Controls.Clear()
            PanelActual.Controls.Add(panelTopografia)
            EnableControlsAfterTopo()
            Me.ToolStripStatusLabel2.Text = StatusTopoOpen
            Me.TreeView1.Nodes(0).Text = NodeTextTopography + " (" + Path.GetFileName(weltezo.darTopografia.FileName) + ")"
            ' DoEvents lets the form repaint the topography panel before the rest of the file is
            ' parsed.
            Application.DoEvents()
        Else
            ' A rejected topography is only reported; reading goes on, so the rest of the project
            ' still loads.
            Dim error1 As New Exception(TopoOutOfBounds)
            showError(error1)
            Me.ToolStripStatusLabel2.Text = TopoOutOfBounds
        End If

        'Tipo de analisis
        weltezo.TipoAnalisis = LineInput(arch)
        'Leer tasa VEI si el tipo de analisis es probabilista
        If weltezo.TipoAnalisis = 2 Then
            setProbabilista()
            Me.ProbabilistaToolStripMenuItem.Checked = True

            ' Header line of the VEI rate table, read and ignored.
            entrada = LineInput(arch)

            panelTasaVei.DataGridViewTasaLava.Rows.Clear()
            ' Exactly eight rows are created and filled, so a probabilistic file must hold eight
            ' comma-separated lines here; a line with fewer than two fields throws and aborts the
            ' load.
            panelTasaVei.DataGridViewTasaLava.Rows.Add(8)
       
            For fila = 0 To 7
                entrada = LineInput(arch)
                Dim entradatasa() As String = entrada.Split(",")
                panelTasaVei.DataGridViewTasaLava.Rows(fila).Cells(0).Value = entradatasa(0)
                panelTasaVei.DataGridViewTasaLava.Rows(fila).Cells(1).Value = entradatasa(1)

            Next
            ' The three hazard graphs are redrawn only after the whole rate table is in place.
            panelTasaVei.actualizarGrafica(Evaluador.FLUJOS_LAVA)
            panelTasaVei.actualizarGrafica(Evaluador.FLUJOS_PIROCLASTICOS)
            panelTasaVei.actualizarGrafica(Evaluador.CAIDA_CENIZAS)

        ElseIf weltezo.TipoAnalisis = 1 Then
            ' Deterministic projects have no rate table, so the next line read is the vent header.
            setDeterminista()
            Me.DeterministaToolStripMenuItem.Checked = True
        End If


        'tipo de ventosa
        entrada = LineInput(arch)
        ' The vent line packs the vent type in field 0 and type-specific values after it; an empty
        ' first field sets TipoVentosa to 0.
        entradatasaVEI = Split(LineInput(arch), ",")
        If entradatasaVEI(0) <> "" Then
            TipoVentosa = CInt(entradatasaVEI(0))
        Else
            TipoVentosa = 0
        End If
        Dim sintaxisGrilla As Integer
        Dim numeroPuntosFila As Integer
        If weltezo.TipoVentosa = 1 Then
            Me.ToolStripTextBoxVents.Text = NodeTextSingleVent
            'Leer vent unica
            sintaxisGrilla = CInt(entradatasaVEI(1))
            ' For a single vent the grid flag comes from field 1 of the previous line and the
            ' coordinates from this line.
            entradatasaVEI = Split(LineInput(arch), ",") 'X,Y
            ' The coordinates reach the panel only if VerificarUnicaVentosa accepts them, though
            ' the line is consumed either way; e.g. "1,1" then "500,300" fills X=500 and Y=300 and
            ' ticks the grid box.
            If VerificarUnicaVentosa(CDbl(entradatasaVEI(0)), CDbl(entradatasaVEI(1))) Then
                panelUnicaVentosa.TextBoxVentX.Text = entradatasaVEI(0)
                panelUnicaVentosa.TextBoxVentY.Text = entradatasaVEI(1)
                If sintaxisGrilla = 1 Then panelUnicaVentosa.CheckBoxGrilla.Checked = True
            End If

            '------------
        ElseIf weltezo.TipoVentosa = 2 Then
            Me.ToolStripTextBoxVents.Text = NodeTextMultipleVents
            'Leer vent multiple
            Dim numeroPuntosColumna As Integer
            'Leer vent multiple
            sintaxisGrilla = CInt(entradatasaVEI(2))
            ' For multiple vents field 1 is the point count and field 2 the grid flag, the reverse
            ' of the single-vent layout; e.g. "2,3,0" reads three coordinate lines and does not
            ' tick the grid box.
            numeroPuntosColumna = CInt(entradatasaVEI(1))
            ReDim weltezo.vent(numeroPuntosColumna - 1)
            For i = 0 To numeroPuntosColumna - 1
                entrada = LineInput(arch)
                ' Each point starts from PuntoNulo before its x and y are set from the line.
                weltezo.vent(i) = PointType.PuntoNulo()
                Dim entradaventosa() As String
                entradaventosa = Split(entrada, ",") 'X,Y
                weltezo.vent(i).x = CDbl(entradaventosa(0))
                weltezo.vent(i).y = CDbl(entradaventosa(1))
            Next
            ' Verification runs only after every point is stored in weltezo.vent, and the grid is
            ' refreshed from weltezo.darVentosas only when it passes.
            If VerificarMultiplesVentosas() Then
                panelMultiplesVentosas.ActualizarDataGridVentosas(weltezo.darVentosas)
                If sintaxisGrilla = 1 Then panelMultiplesVentosas.CheckBoxGrilla.Checked = True
            End If
        ElseIf weltezo.TipoVentosa = 3 Then
            Me.ToolStripTextBoxVents.Text = NodeTextSuscepGrid
            'Leer archivo de susceptibilidad
            abrirSusceptibilidad(pathrel(LineInput(arch), archivo))
            buscarMaximos()
        End If
        'Tipo de AME
        entrada = LineInput(arch)
        ' The selected hazard is 1 for lava, 2 for pyroclastic flows and 3 for ash fall; any other
        ' number ticks no menu item, and non-numeric text makes CDbl throw.
        If CDbl(entrada) = 1 Then
            FlujosDeLavaToolStripMenuItem.Checked = True
        ElseIf CDbl(entrada) = 2 Then
            FlujosPiroclasticosToolStripMenuItem.Checked = True
        ElseIf CDbl(entrada) = 3 Then
            CaidaDeCenizasToolStripMenuItem.Checked = True
        Else

        End If

        'cargar panel de flujos de lava
        entrada = LineInput(arch) 'encabezado
        ' The lava header is skipped, then hc is copied as raw text; a deterministic file follows
        ' it with one intensity line.
        panelFlujosLava.TextBoxhc.Text = LineInput(arch)
        If weltezo.TipoAnalisis = 1 Then
            panelFlujosLava.TextBoxintensidadLava.Text = LineInput(arch)
        ElseIf weltezo.TipoAnalisis = 2 Then
            panelFlujosLava.DataGridViewIntensidad.Rows.Clear()
            panelFlujosLava.DataGridViewIntensidad.Rows.Add(8)
            For fila = 0 To 7
                entrada = LineInput(arch)
                ' A ",," line ends the table early and leaves the later rows empty; the line after
                ' it is read as the iteration count, so rows "3,a,b", "4,c,d", ",," and "1000"
                ' fill two rows and set 1000 iterations.
                If entrada <> ",," Then
                    Dim entradatasa() As String = entrada.Split(",")
                    panelFlujosLava.DataGridViewIntensidad.Rows(fila).Cells(0).Value = entradatasa(0)
                    panelFlujosLava.DataGridViewIntensidad.Rows(fila).Cells(1).Value = entradatasa(1)
                    panelFlujosLava.DataGridViewIntensidad.Rows(fila).Cells(2).Value = entradatasa(2)

                    panelFlujosLava.actualizargrafica()
                Else
                    Exit For
                End If

            Next
            panelFlujosLava.TextBoxIteraciones.Text = LineInput(arch)
        End If

        'cargar panel de flujos piro
        Dim entradaPiro() As String
        entrada = LineInput(arch) 'encabezado
        ' Alpha and A share one comma-separated line.
        entradaPiro = Split(LineInput(arch), ",")
        panelFlujosPiro.TextBoxalpha.Text = entradaPiro(0)
        panelFlujosPiro.ComboBoxA.Text = entradaPiro(1)
        If weltezo.TipoAnalisis = 1 Then
            panelFlujosPiro.TextBoxintensidadPiro.Text = LineInput(arch)
        ElseIf weltezo.TipoAnalisis = 2 Then
            panelFlujosPiro.DataGridViewIntensidad.Rows.Clear()
            panelFlujosPiro.DataGridViewIntensidad.Rows.Add(8)
            For fila = 0 To 7
                entrada = LineInput(arch)
                ' Same early-end rule as the lava table: ",," stops the rows and the next line
                ' becomes the iteration count.
                If entrada <> ",," Then
                    Dim entradatasa() As String = entrada.Split(",")
                    panelFlujosPiro.DataGridViewIntensidad.Rows(fila).Cells(0).Value = entradatasa(0)
                    panelFlujosPiro.DataGridViewIntensidad.Rows(fila).Cells(1).Value = entradatasa(1)
                    panelFlujosPiro.DataGridViewIntensidad.Rows(fila).Cells(2).Value = entradatasa(2)

                    panelFlujosPiro.actualizargrafica()
                Else
                    Exit For
                End If

            Next
            panelFlujosPiro.TextBoxIteraciones.Text = LineInput(arch)
        End If

        'cargar panel de cenizas
        Dim entradaCe() As String
        entrada = LineInput(arch) 'encabezado
        If weltezo.TipoAnalisis = 1 Then
            ' Only deterministic projects store an ash hc line, so in probabilistic files the
            ' parameter line follows the header directly.
            panelCenizas.TextBoxHcTeprha.Text = LineInput(arch)
        End If
        ' The ash parameter line must have at least eight fields in this order; fewer fields
        ' throw.
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.TextBoxNz.Text = entradaCe(0)
        panelCenizas.TextBoxke.Text = entradaCe(1)
        panelCenizas.TextBoxShapeFactor.Text = entradaCe(2)
        panelCenizas.TextBoxVTotal.Text = entradaCe(3)
        panelCenizas.TextBoxmPhi.Text = entradaCe(4)
        panelCenizas.TextBoxsPhi.Text = entradaCe(5)
        panelCenizas.TextBoxSX.Text = entradaCe(6)
        panelCenizas.TextBoxSY.Text = entradaCe(7)

        ' Five wind lines follow, the first labelled as surface and the others as height levels,
        ' each giving three values for columns 1 to 3; the grid indexer takes column first, then
        ' row.
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.VientoProb.DataGridViewWind(0, 0).Value = Surface
        panelCenizas.VientoProb.DataGridViewWind(1, 0).Value = entradaCe(0)
        panelCenizas.VientoProb.DataGridViewWind(2, 0).Value = entradaCe(1)
        panelCenizas.VientoProb.DataGridViewWind(3, 0).Value = entradaCe(2)
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.VientoProb.DataGridViewWind(0, 1).Value = HeightLevel
        panelCenizas.VientoProb.DataGridViewWind(1, 1).Value = entradaCe(0)
        panelCenizas.VientoProb.DataGridViewWind(2, 1).Value = entradaCe(1)
        panelCenizas.VientoProb.DataGridViewWind(3, 1).Value = entradaCe(2)
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.VientoProb.DataGridViewWind(0, 2).Value = HeightLevel
        panelCenizas.VientoProb.DataGridViewWind(1, 2).Value = entradaCe(0)
        panelCenizas.VientoProb.DataGridViewWind(2, 2).Value = entradaCe(1)
        panelCenizas.VientoProb.DataGridViewWind(3, 2).Value = entradaCe(2)
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.VientoProb.DataGridViewWind(0, 3).Value = HeightLevel
        panelCenizas.VientoProb.DataGridViewWind(1, 3).Value = entradaCe(0)
        panelCenizas.VientoProb.DataGridViewWind(2, 3).Value = entradaCe(1)
        panelCenizas.VientoProb.DataGridViewWind(3, 3).Value = entradaCe(2)
        entradaCe = Split(LineInput(arch), ",")
        panelCenizas.VientoProb.DataGridViewWind(0, 4).Value = HeightLevel
        panelCenizas.VientoProb.DataGridViewWind(1, 4).Value = entradaCe(0)
        panelCenizas.VientoProb.DataGridViewWind(2, 4).Value = entradaCe(1)
        panelCenizas.VientoProb.DataGridViewWind(3, 4).Value = entradaCe(2)
       
        If weltezo.TipoAnalisis = 2 Then
            panelCenizas.DataGridViewIntensidad.Rows.Clear()
            panelCenizas.DataGridViewIntensidad.Rows.Add(8)

            For fila = 0 To 7
                entrada = LineInput(arch)
                If entrada <> ",," Then
                    Dim entradatasa() As String = entrada.Split(",")
                    panelCenizas.DataGridViewIntensidad.Rows(fila).Cells(0).Value = entradatasa(0)
                    panelCenizas.DataGridViewIntensidad.Rows(fila).Cells(1).Value = entradatasa(1)
                    panelCenizas.DataGridViewIntensidad.Rows(fila).Cells(2).Value = entradatasa(2)
                    ' The fourth column is not stored in the file; it is computed from the VEI in
                    ' the first column, and CInt throws if that text is not a number.
                    panelCenizas.DataGridViewIntensidad.Rows(fila).Cells(3).Value = VMath.vTephra(CInt(entradatasa(0)))
                    panelCenizas.actualizargrafica()
                Else
                    Exit For
                End If
            Next
            panelCenizas.TextBoxIteraciones.Text = LineInput(arch)
        End If
        'AME
        outAmeName(0) = pathrel(LineInput(arch), archivo)
        outAmeName(1) = pathrel(LineInput(arch), archivo)
        outAmeName(2) = pathrel(LineInput(arch), archivo)

        ' A path other than "Empty" replaces the combo item at the same index, keeping positions 0
        ' to 2 tied to the three hazards; e.g. a lava path ending in flow.grd shows as the lava
        ' short name followed by ": flow.grd".
        If outAmeName(0) <> "Empty" Then
            Me.ToolStripComboBoxAME.Items.RemoveAt(0)
            Me.ToolStripComboBoxAME.Items.Insert(0, AMEShortNameLava + ": " + Path.GetFileName(outAmeName(0)))
        End If
        If outAmeName(1) <> "Empty" Then
            Me.ToolStripComboBoxAME.Items.RemoveAt(1)
            Me.ToolStripComboBoxAME.Items.Insert(1, AMEShortNamePDC + ": " + Path.GetFileName(outAmeName(1)))
        End If
        If outAmeName(2) <> "Empty" Then
            Me.ToolStripComboBoxAME.Items.RemoveAt(2)
            Me.ToolStripComboBoxAME.Items.Insert(2, AMEShortNameTephra + ": " + Path.GetFileName(outAmeName(2)))
        End If
        ' One present result is enough to enable the AME toolstrip and the controls that depend on
        ' a finished calculation.
        If outAmeName(0) <> "Empty" Or outAmeName(1) <> "Empty" Or outAmeName(2) <> "Empty" Then
            Me.ToolStripAME.Enabled = True
            EnableControlsAfterCalculation()
        End If
        ' An absent result is kept as Nothing, as after a new project.
        For i = 0 To 2
            If outAmeName(i) = "Empty" Then outAmeName(i) = Nothing
        Next
     
        Catch
            ' The file is closed before rethrowing, so a failed load does not keep its file number
            ' open.
            FileClose(arch)
            Throw
        End Try
        ' FileClose without arguments closes every file opened through FileOpen; it runs only when
        ' parsing succeeded.
        FileClose() 'Cerrar archivo
        ' Whatever panel the branches above showed, the form ends on the topography panel.
        Me.PanelActual.Controls.Clear()
        Me.PanelActual.Controls.Add(panelTopografia)
        ' CurrentProject changes only after the whole file was read, so a load that throws leaves
        ' it as it was.
        CurrentProject = archivo
        Application.DoEvents()

    End Sub

End Class
