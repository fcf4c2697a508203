' Writes the current project to a plain-text ".vpr" file, one value or comma-separated group per
' line, read from the form's panels, the weltezo object and the menu items. The layout has no
' keys, so a value's line position is what identifies it. After a version header and the
' topography file line, the layout branches on weltezo.TipoAnalisis: type 1 writes single
' intensity values, and type 2 adds a VEI table plus per-hazard intensity tables and iteration
' counts. Each branch ends with the three output names, and CurrentProject is updated only after
' the file has been closed without error.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Paneles

    'Evaluador

    'Resultados

    'Formato antiguo de guardar proyecto
    <Obsolete("Los proyectos de vhast se guardan ahora en formato XML")> _
    Private Sub GuardarProyectoTexto(ByVal archivo As String, Optional ByVal NoPath As Boolean = False)

        ' FreeFile returns a file number not currently in use, so this handle cannot collide with
        ' other files opened through the VB file functions.
        Dim filenumber As Integer = FreeFile()
        ' OpenMode.Output creates the file or truncates an existing one, so any earlier project
        ' with the same name is replaced. The name is the archivo argument after ponerext with
        ' ".vpr".
        FileOpen(filenumber, ponerext(archivo, ".vpr"), OpenMode.Output)
        ' The file is opened before the Try, so any exception from the writes below still reaches
        ' the Finally that closes it.
        Try

        ' The first line is a header that carries the running application's version.
        PrintLine(filenumber, "[VHAST 2010 v" + My.Application.Info.Version.ToString + " project file. Be careful when editing this file by hand]")

        ' With NoPath set, only the file name of the topography file is stored and its directory
        ' is dropped. Otherwise the text box contents are written unchanged.
        If NoPath = True Then
            PrintLine(filenumber, System.IO.Path.GetFileName(panelTopografia.TextFileTopo.Text))
        Else
            PrintLine(filenumber, panelTopografia.TextFileTopo.Text)
        End If

        'AMENAZAS POR VENTOSAS
        If weltezo.TipoAnalisis = 1 Then

            ' The analysis type gets its own line right after the topography line. For any type
            ' other than 1 or 2, no line follows the topography line at all.
            PrintLine(filenumber, weltezo.TipoAnalisis)

            PrintLine(filenumber, "****Vents****")

            ' The vent header line depends on the vent type. Type 1 gives "type,gridflag", for
            ' example "1,1" when the grid box is checked. Type 2 gives "type,count,gridflag", for
            ' example "2,3,0" for three vents with the box unchecked. Any other type gives
            ' "type,0", for example "3,0".
            If weltezo.TipoVentosa = 1 Then
                If panelUnicaVentosa.CheckBoxGrilla.Checked = True Then
                    PrintLine(filenumber, weltezo.TipoVentosa & ",1")
                Else
                    PrintLine(filenumber, weltezo.TipoVentosa & ",0")
                End If
            ElseIf weltezo.TipoVentosa = 2 Then
                If weltezo.darVentosas() Is Nothing Then
                    ' With no vent array, an empty line stands in for the header, and the
                    ' coordinate step below also writes nothing for this case.
                    PrintLine(filenumber, "")
                Else
                    If panelMultiplesVentosas.CheckBoxGrilla.Checked = True Then
                        PrintLine(filenumber, weltezo.TipoVentosa & "," & weltezo.darVentosas.Length & ",1")
                    Else
                        PrintLine(filenumber, weltezo.TipoVentosa & "," & weltezo.darVentosas.Length & ",0")
                    End If
                End If
            Else
                PrintLine(filenumber, weltezo.TipoVentosa & ",0")
            End If


            ' Coordinate lines follow the header. Type 1 writes one "x,y" line taken from the text
            ' boxes. Type 2 writes one line per vent, matching the count in the header. Type 3
            ' writes no coordinates.
            If weltezo.TipoVentosa = 1 Then
                PrintLine(filenumber, panelUnicaVentosa.TextBoxVentX.Text & "," & panelUnicaVentosa.TextBoxVentY.Text)
            ElseIf weltezo.TipoVentosa = 2 Then
                If Not weltezo.darVentosas() Is Nothing Then
                    For indice As Integer = 0 To UBound(weltezo.darVentosas, 1)
                        ' With two vents, the header is "2,2,flag" and then two "x,y" lines are
                        ' written, from index 0 up to UBound.
                        PrintLine(filenumber, weltezo.darVentosas(indice).x & "," & weltezo.darVentosas(indice).y)
                    Next
                End If
            ElseIf weltezo.TipoVentosa = 3 Then
                ' For type 3, the susceptibility grid is saved beside the project under the same
                ' name with ".grd". Only that file's name, with no directory, is recorded. If
                ' save_sgrid throws, the Finally still closes the project file and CurrentProject
                ' is left unchanged.
                weltezo.darSusceptibilidad.save_sgrid(ponerext(archivo, ".grd"))
                PrintLine(filenumber, System.IO.Path.GetFileName(ponerext(archivo, ".grd")))
            End If

            ' Only one hazard code is written. The menu items are tested in order lava (1),
            ' pyroclastic (2), ash (3), so the first checked item wins, and 0 means none is
            ' checked.
            If FlujosDeLavaToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 1)
            ElseIf FlujosPiroclasticosToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 2)
            ElseIf CaidaDeCenizasToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 3)
            Else
                PrintLine(filenumber, 0)
            End If

            'LAVA

            PrintLine(filenumber, "****Lava****")
            ' In analysis type 1, the lava section is just two lines: the TextBoxhc value and a
            ' single intensity from getIntensidad.
            PrintLine(filenumber, panelFlujosLava.TextBoxhc.Text)
            PrintLine(filenumber, panelFlujosLava.getIntensidad)

            'PDC

            PrintLine(filenumber, "****PDC****")
            ' alpha and the ComboBoxA selection share one comma-separated line, followed by the
            ' single PDC intensity.
            PrintLine(filenumber, panelFlujosPiro.TextBoxalpha.Text & "," & panelFlujosPiro.ComboBoxA.Text)
            PrintLine(filenumber, panelFlujosPiro.getIntensidad)

            'Ceniza

            PrintLine(filenumber, "****Tephra****")
            ' In type 1 the tephra intensity comes before the eight parameters. In type 2 the
            ' order differs, and the intensity table is written after the wind rows instead.
            PrintLine(filenumber, panelCenizas.getIntensidad)
            ' Eight parameters in a fixed order: Nz, ke, shape factor, total volume, mPhi, sPhi,
            ' SX, SY.
            PrintLine(filenumber, panelCenizas.TextBoxNz.Text & "," & panelCenizas.TextBoxke.Text & "," & panelCenizas.TextBoxShapeFactor.Text & "," & panelCenizas.TextBoxVTotal.Text & "," & panelCenizas.TextBoxmPhi.Text & "," & panelCenizas.TextBoxsPhi.Text & "," & panelCenizas.TextBoxSX.Text & "," & panelCenizas.TextBoxSY.Text)
            ' Exactly five wind rows (0 to 4) are written, each with columns 1 to 3. Column 0 of
            ' the wind grid is not saved.
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 0).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 0).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 0).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 1).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 1).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 1).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 2).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 2).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 2).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 3).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 3).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 3).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 4).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 4).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 4).Value)

            'OUT
            If Not IsNothing(outAmeName(0)) Then
                ' Each of the three output names takes one line, in index order 0, 1, 2. A missing
                ' name is written as the literal "Empty", so the line count stays fixed, and
                ' NoPath strips directories just as it does for the topography file.
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(0)))
                Else
                    PrintLine(filenumber, outAmeName(0))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If

            If Not IsNothing(outAmeName(1)) Then
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(1)))
                Else
                    PrintLine(filenumber, outAmeName(1))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If

            If Not IsNothing(outAmeName(2)) Then
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(2)))
                Else
                    PrintLine(filenumber, outAmeName(2))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If

        ElseIf weltezo.TipoAnalisis = 2 Then

            ' Analysis type 2 starts with the same type line, followed by a variable-length VEI
            ' table.
            PrintLine(filenumber, weltezo.TipoAnalisis)

            PrintLine(filenumber, "****VEI****")
            ' Each row of the VEI grid becomes a "col0,col1" line. The number of lines follows
            ' RowCount, so the table's length is set only by where the "****Vents****" marker
            ' appears.
            For indiceJ As Integer = 0 To panelTasaVei.DataGridViewTasaLava.RowCount - 1
                PrintLine(filenumber, panelTasaVei.DataGridViewTasaLava.Rows.Item(indiceJ).Cells(0).Value & "," & panelTasaVei.DataGridViewTasaLava.Rows.Item(indiceJ).Cells(1).Value)
            Next

            ' The vent header and coordinates use the same rules as in analysis type 1.
            PrintLine(filenumber, "****Vents****")
            If weltezo.TipoVentosa = 1 Then

                If panelUnicaVentosa.CheckBoxGrilla.Checked = True Then
                    PrintLine(filenumber, weltezo.TipoVentosa & ",1")
                Else
                    PrintLine(filenumber, weltezo.TipoVentosa & ",0")
                End If
            ElseIf weltezo.TipoVentosa = 2 Then
                If weltezo.darVentosas() Is Nothing Then
                    PrintLine(filenumber, "")
                Else
                    If panelMultiplesVentosas.CheckBoxGrilla.Checked = True Then
                        PrintLine(filenumber, weltezo.TipoVentosa & "," & weltezo.darVentosas.Length & ",1")
                    Else
                        PrintLine(filenumber, weltezo.TipoVentosa & "," & weltezo.darVentosas.Length & ",0")
                    End If
                End If
            Else
                PrintLine(filenumber, weltezo.TipoVentosa & ",0")
            End If

            If weltezo.TipoVentosa = 1 Then
                PrintLine(filenumber, panelUnicaVentosa.TextBoxVentX.Text & "," & panelUnicaVentosa.TextBoxVentY.Text)
            ElseIf weltezo.TipoVentosa = 2 Then
                If Not weltezo.darVentosas() Is Nothing Then
                    For indice As Integer = 0 To UBound(weltezo.darVentosas, 1)
                        PrintLine(filenumber, weltezo.darVentosas(indice).x & "," & weltezo.darVentosas(indice).y)
                    Next
                End If
            ElseIf weltezo.TipoVentosa = 3 Then
                weltezo.darSusceptibilidad.save_sgrid(ponerext(archivo, ".grd"))
                PrintLine(filenumber, System.IO.Path.GetFileName(ponerext(archivo, ".grd")))
            End If

            If FlujosDeLavaToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 1)
            ElseIf FlujosPiroclasticosToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 2)
            ElseIf CaidaDeCenizasToolStripMenuItem.Checked = True Then
                PrintLine(filenumber, 3)
            Else
                PrintLine(filenumber, 0)
            End If

            'LAVA

            PrintLine(filenumber, "****Lava****")
            PrintLine(filenumber, panelFlujosLava.TextBoxhc.Text)
            ' Every intensity row is written as three comma-separated cells, and the iteration
            ' count comes after the last row. The same pattern repeats for PDC and tephra.
            For indice As Integer = 0 To panelFlujosLava.DataGridViewIntensidad.RowCount - 1
                PrintLine(filenumber, panelFlujosLava.DataGridViewIntensidad.Rows.Item(indice).Cells(0).Value & "," & panelFlujosLava.DataGridViewIntensidad.Rows.Item(indice).Cells(1).Value & "," & panelFlujosLava.DataGridViewIntensidad.Rows.Item(indice).Cells(2).Value)
            Next
            PrintLine(filenumber, panelFlujosLava.getIteraciones)

            'PDC

            PrintLine(filenumber, "****PDC****")
            PrintLine(filenumber, panelFlujosPiro.TextBoxalpha.Text & "," & panelFlujosPiro.ComboBoxA.Text)


            For indice As Integer = 0 To panelFlujosPiro.DataGridViewIntensidad.RowCount - 1
                PrintLine(filenumber, panelFlujosPiro.DataGridViewIntensidad.Rows.Item(indice).Cells(0).Value & "," & panelFlujosPiro.DataGridViewIntensidad.Rows.Item(indice).Cells(1).Value & "," & panelFlujosPiro.DataGridViewIntensidad.Rows.Item(indice).Cells(2).Value)
            Next
            PrintLine(filenumber, panelFlujosPiro.getIteraciones)

            'CENIZAS

            PrintLine(filenumber, "****Tephra****")

            ' Here the tephra parameters and the wind rows come first, and the intensity table and
            ' the iteration count follow them.
            PrintLine(filenumber, panelCenizas.TextBoxNz.Text & "," & panelCenizas.TextBoxke.Text & "," & panelCenizas.TextBoxShapeFactor.Text & "," & panelCenizas.TextBoxVTotal.Text & "," & panelCenizas.TextBoxmPhi.Text & "," & panelCenizas.TextBoxsPhi.Text & "," & panelCenizas.TextBoxSX.Text & "," & panelCenizas.TextBoxSY.Text)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 0).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 0).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 0).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 1).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 1).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 1).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 2).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 2).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 2).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 3).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 3).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 3).Value)
            PrintLine(filenumber, panelCenizas.VientoProb.DataGridViewWind.Item(1, 4).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(2, 4).Value & "," & panelCenizas.VientoProb.DataGridViewWind.Item(3, 4).Value)

            For indice As Integer = 0 To panelCenizas.DataGridViewIntensidad.RowCount - 1
                PrintLine(filenumber, panelCenizas.DataGridViewIntensidad.Rows.Item(indice).Cells(0).Value & "," & panelCenizas.DataGridViewIntensidad.Rows.Item(indice).Cells(1).Value & "," & panelCenizas.DataGridViewIntensidad.Rows.Item(indice).Cells(2).Value)
            Next
            PrintLine(filenumber, panelCenizas.getIteraciones)

            'OUT
            If Not IsNothing(outAmeName(0)) Then
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(0)))
                Else
                    PrintLine(filenumber, outAmeName(0))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If

            If Not IsNothing(outAmeName(1)) Then
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(1)))
                Else
                    PrintLine(filenumber, outAmeName(1))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If

            If Not IsNothing(outAmeName(2)) Then
                If NoPath = True Then
                    PrintLine(filenumber, System.IO.Path.GetFileName(outAmeName(2)))
                Else
                    PrintLine(filenumber, outAmeName(2))
                End If
            Else
                PrintLine(filenumber, "Empty")
            End If
        End If

        Finally
        ' FileClose with no arguments closes every file opened through FileOpen, not only
        ' filenumber.
        FileClose()
        End Try

        ' This line runs only when no exception escaped the Try, so CurrentProject names a project
        ' whose file was written to the end.
        CurrentProject = archivo

    End Sub

End Class
