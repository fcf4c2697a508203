' Saves the current project to an XML file by filling in a copy of the BlankProject.vpr template
' with values from the form's panels. GuardarProyecto loads the template, sets each parameter
' element by tag name, and builds every list (production rates, vents, intensity tables, wind
' directions) by cloning a template row per data row and then removing the template row. If the
' susceptibility vent type is chosen, the susceptibility grid is also written as a .grd file next
' to the project. After saving, it records the file as the current project, writes metadata and
' adds it to the recent-project list.
Imports WELTEZO.SiteEffects
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports Crisis.GeneralFunctions
Imports System.Math
Imports WELTEZO.RandomFunctions
Imports ZedGraph
Imports Crisis.GeneralClasses
Imports System.Xml
Imports WELTEZO
Imports Crisis.Geometry
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Paneles


    Public Sub GuardarProyecto(ByVal archivo As String, Optional NoPath As Boolean = False)
        ' Reused as a cursor: each list section points it at its container element before cloning
        ' rows into it.
        Dim Vent As XmlElement
        Dim xmlProyecto As New XmlDocument

        ' Every later GetElementsByTagName(...)(0) assumes the template holds that tag; a missing
        ' tag yields Nothing from the node list and the assignment throws a
        ' NullReferenceException.
        xmlProyecto.Load(My.Application.Info.DirectoryPath & "\BlankProject.vpr")

        If NoPath Then
            ' With NoPath only the file name of the topography grid is stored, not the full path
            ' typed in the panel; the AME outputs follow the same rule.
            xmlProyecto.GetElementsByTagName("TopoGrid")(0).InnerText = IO.Path.GetFileName(panelTopografia.TextFileTopo.Text)
        Else
            xmlProyecto.GetElementsByTagName("TopoGrid")(0).InnerText = panelTopografia.TextFileTopo.Text
        End If

        xmlProyecto.GetElementsByTagName("AnalysisType")(0).InnerText = weltezo.TipoAnalisis

        '''''' Tasa VEI ''''''
        xmlProyecto.GetElementsByTagName("Mag")(0).ChildNodes(0).InnerText = panelTasaVei.TextBoxMagLava.Text
        ' The three Mag elements are matched by document order (lava, PDC, tephra); child 0 takes
        ' the magnitude text and child 1 its unit.
        xmlProyecto.GetElementsByTagName("Mag")(0).ChildNodes(1).InnerText = panelTasaVei.TextBoxUnitLava.Text
        xmlProyecto.GetElementsByTagName("Mag")(1).ChildNodes(0).InnerText = panelTasaVei.TextBoxMagPiro.Text
        xmlProyecto.GetElementsByTagName("Mag")(1).ChildNodes(1).InnerText = panelTasaVei.TextBoxUnitPiro.Text
        xmlProyecto.GetElementsByTagName("Mag")(2).ChildNodes(0).InnerText = panelTasaVei.TextBoxMagTefra.Text
        xmlProyecto.GetElementsByTagName("Mag")(2).ChildNodes(1).InnerText = panelTasaVei.TextBoxUnitTefra.Text

        ' The template row is removed only when at least one grid row was added, so an empty grid
        ' leaves the template's own ProdRate row in the file.
        If panelTasaVei.DataGridViewTasaLava.Rows.Count >= 1 Then
            Vent = xmlProyecto.GetElementsByTagName("ProdRate")(0)
            For h As Integer = 0 To panelTasaVei.DataGridViewTasaLava.Rows.Count - 1
                ' Cloning the last child keeps the template row's tag and attributes; for 3 grid
                ' rows the container holds template plus 3 clones, and removing child 0 afterwards
                ' leaves exactly the 3 rows.
                Dim newRow As XmlNode = Vent.LastChild.Clone()
                ' Cell values are joined as "col0,col1"; a cell holding Nothing becomes an empty
                ' field under VB's & operator.
                newRow.InnerText = panelTasaVei.DataGridViewTasaLava.Item(0, h).Value & "," & panelTasaVei.DataGridViewTasaLava.Item(1, h).Value
                Vent.InsertAfter(newRow, Vent.LastChild)
            Next
            Vent.RemoveChild(Vent.ChildNodes(0))
        End If
        If panelTasaVei.DataGridViewTasaPiro.Rows.Count >= 1 Then
            Vent = xmlProyecto.GetElementsByTagName("ProdRate")(1)
            For h As Integer = 0 To panelTasaVei.DataGridViewTasaPiro.Rows.Count - 1
                Dim newRow As XmlNode = Vent.LastChild.Clone()
                newRow.InnerText = panelTasaVei.DataGridViewTasaPiro.Item(0, h).Value & "," & panelTasaVei.DataGridViewTasaPiro.Item(1, h).Value
                Vent.InsertAfter(newRow, Vent.LastChild)
            Next
            Vent.RemoveChild(Vent.ChildNodes(0))
        End If
        If panelTasaVei.DataGridViewTasaTefra.Rows.Count >= 1 Then
            Vent = xmlProyecto.GetElementsByTagName("ProdRate")(2)
            For h As Integer = 0 To panelTasaVei.DataGridViewTasaTefra.Rows.Count - 1
                Dim newRow As XmlNode = Vent.LastChild.Clone()
                newRow.InnerText = panelTasaVei.DataGridViewTasaTefra.Item(0, h).Value & "," & panelTasaVei.DataGridViewTasaTefra.Item(1, h).Value
                Vent.InsertAfter(newRow, Vent.LastChild)
            Next
            Vent.RemoveChild(Vent.ChildNodes(0))
        End If
        '''''''''''''''''''''''''

        '''''''' UNICA VENTOSA ''''''''
        xmlProyecto.GetElementsByTagName("VentType")(0).InnerText = weltezo.TipoVentosa
        xmlProyecto.GetElementsByTagName("SingleVent")(0).InnerText = panelUnicaVentosa.TextBoxVentX.Text & "," & panelUnicaVentosa.TextBoxVentY.Text



        ''''''''' VARIAS VENTOSAS ''''''''''
        xmlProyecto.GetElementsByTagName("NVents")(0).InnerText = panelMultiplesVentosas.DataGridViewVents.Rows.Count
        Vent = xmlProyecto.GetElementsByTagName("MultipleVents")(0)
        For ID As Integer = 0 To panelMultiplesVentosas.DataGridViewVents.Rows.Count - 1
            Dim newRow As XmlNode = Vent.LastChild.Clone()
            newRow.InnerText = panelMultiplesVentosas.DataGridViewVents.Item(0, ID).Value & "," & panelMultiplesVentosas.DataGridViewVents.Item(1, ID).Value
            Vent.InsertAfter(newRow, Vent.LastChild)
        Next
        Vent.RemoveChild(Vent.ChildNodes(1))
        ''''''''' SUSCEPTIBILIDAD ''''''''''
        If weltezo.TipoVentosa = 3 Then
            ' The grid goes beside the project using the project name with a .grd extension, and
            ' only its file name is stored, so the project expects to find it in the same folder.
            weltezo.darSusceptibilidad().save_sgrid(ponerext(archivo, ".grd"))
            xmlProyecto.GetElementsByTagName("SuscepGrid")(0).InnerText = IO.Path.GetFileName(ponerext(archivo, ".grd"))
        End If

        ' The Det* values are written only when TipoAnalisis is 1; otherwise the template's values
        ' for these tags stay in the file.
        If weltezo.TipoAnalisis = 1 Then
            xmlProyecto.GetElementsByTagName("DetTopDistance")(0).InnerText = panelFlujosLava.getIntensidad()
        End If
        xmlProyecto.GetElementsByTagName("HeightCorrection")(0).InnerText = panelFlujosLava.TextBoxhc.Text


        Vent = xmlProyecto.GetElementsByTagName("Lava")(0)
        ' Three IntensityTable elements exist, so the search is scoped to the Lava element to pick
        ' the right one.
        Vent = Vent.GetElementsByTagName("IntensityTable")(0)

        ' Each intensity row stores three columns; with no grid rows the loop adds nothing and the
        ' RemoveChild below leaves the table empty.
        For h2 As Integer = 0 To panelFlujosLava.DataGridViewIntensidad.Rows.Count - 1
            Dim newRow As XmlNode = Vent.LastChild.Clone()
            newRow.InnerText = panelFlujosLava.DataGridViewIntensidad.Item(0, h2).Value & "," & panelFlujosLava.DataGridViewIntensidad.Item(1, h2).Value & "," & panelFlujosLava.DataGridViewIntensidad.Item(2, h2).Value
            Vent.InsertAfter(newRow, Vent.LastChild)
        Next
        Vent.RemoveChild(Vent.ChildNodes(0))
        xmlProyecto.GetElementsByTagName("LavaSimulations")(0).InnerText = panelFlujosLava.getIteraciones()
        xmlProyecto.GetElementsByTagName("DetLavaSimulations")(0).InnerText = panelFlujosLava.TextBoxIteracionesDet.Text
        xmlProyecto.GetElementsByTagName("LavaDirections")(0).InnerText = panelFlujosLava.TextBoxN.Text
        xmlProyecto.GetElementsByTagName("LavaAngle")(0).InnerText = panelFlujosLava.TextBoxAlpha.Text

        If weltezo.TipoAnalisis = 1 Then
            xmlProyecto.GetElementsByTagName("DetApexHeight")(0).InnerText = panelFlujosPiro.getIntensidad()
        End If
        xmlProyecto.GetElementsByTagName("ConeAngle")(0).InnerText = panelFlujosPiro.TextBoxalpha.Text
        xmlProyecto.GetElementsByTagName("VerifyAccess")(0).InnerText = panelFlujosPiro.ComboBoxA.Text
        xmlProyecto.GetElementsByTagName("Density")(0).InnerText = panelFlujosPiro.TextBoxDensidad.Text
        ' The index is saved, not the text, so a later load must map it back by position; it is -1
        ' when nothing is selected.
        xmlProyecto.GetElementsByTagName("OutputVariable")(0).InnerText = panelFlujosPiro.ComboBoxSalida.SelectedIndex

        Vent = xmlProyecto.GetElementsByTagName("PDC")(0)
        Vent = Vent.GetElementsByTagName("IntensityTable")(0)


        For h2 As Integer = 0 To panelFlujosPiro.DataGridViewIntensidad.Rows.Count - 1
            Dim newRow As XmlNode = Vent.LastChild.Clone()
            newRow.InnerText = panelFlujosPiro.DataGridViewIntensidad.Item(0, h2).Value & "," & panelFlujosPiro.DataGridViewIntensidad.Item(1, h2).Value & "," & panelFlujosPiro.DataGridViewIntensidad.Item(2, h2).Value
            Vent.InsertAfter(newRow, Vent.LastChild)
        Next
        Vent.RemoveChild(Vent.ChildNodes(0))
        xmlProyecto.GetElementsByTagName("PDCSimulations")(0).InnerText = panelFlujosPiro.getIteraciones()

        '''''''' TEPHRA ''''''''''
        If weltezo.TipoAnalisis = 1 Then
            xmlProyecto.GetElementsByTagName("DetColumnHeight")(0).InnerText = panelCenizas.getIntensidad()
        End If
        xmlProyecto.GetElementsByTagName("Nz")(0).InnerText = panelCenizas.TextBoxNz.Text
        xmlProyecto.GetElementsByTagName("Ke")(0).InnerText = panelCenizas.TextBoxke.Text
        xmlProyecto.GetElementsByTagName("A")(0).InnerText = panelCenizas.TextBoxShapeFactor.Text
        xmlProyecto.GetElementsByTagName("Volume")(0).InnerText = panelCenizas.TextBoxVTotal.Text
        xmlProyecto.GetElementsByTagName("mf")(0).InnerText = panelCenizas.TextBoxmPhi.Text
        xmlProyecto.GetElementsByTagName("sf")(0).InnerText = panelCenizas.TextBoxsPhi.Text
        xmlProyecto.GetElementsByTagName("SX")(0).InnerText = panelCenizas.TextBoxSX.Text
        xmlProyecto.GetElementsByTagName("SY")(0).InnerText = panelCenizas.TextBoxSY.Text
        xmlProyecto.GetElementsByTagName("PhiInf")(0).InnerText = panelCenizas.TextBoxFhiInf.Text
        xmlProyecto.GetElementsByTagName("PhiSup")(0).InnerText = panelCenizas.TextBoxPhiSup.Text
        xmlProyecto.GetElementsByTagName("ColumnRadius")(0).InnerText = panelCenizas.TextBoxR.Text

        If panelCenizas.VientoProb.IsProbabilistic = False Then
            ' 1 marks a fixed wind and 2 a probabilistic one; the integer is converted to text on
            ' assignment.
            xmlProyecto.GetElementsByTagName("WindType")(0).InnerText = 1
        Else
            xmlProyecto.GetElementsByTagName("WindType")(0).InnerText = 2
        End If

        ' Fixed winds overwrite existing FixedWind nodes by index instead of cloning, so the
        ' template must hold at least as many as the wind grid has rows; grid column 0 is skipped.
        Dim ListofNodes As XmlNodeList = xmlProyecto.GetElementsByTagName("FixedWind")
        For i As Integer = 0 To panelCenizas.VientoProb.DataGridViewWind.Rows.Count - 1
            ListofNodes(i).InnerText = panelCenizas.VientoProb.DataGridViewWind(1, i).Value & "," & panelCenizas.VientoProb.DataGridViewWind(2, i).Value & "," & panelCenizas.VientoProb.DataGridViewWind(3, i).Value
        Next

        xmlProyecto.GetElementsByTagName("NDir")(0).InnerText = panelCenizas.VientoProb.WindFields.Count
        Vent = xmlProyecto.GetElementsByTagName("Directions")(0)

        Dim w As WindField
        For Each w In panelCenizas.VientoProb.WindFields
            Dim newRow As XmlNode = Vent.LastChild.Clone()
            ' Direction is held in radians and saved in degrees to one decimal, e.g. PI/2 becomes
            ' "90.0"; the first child holds name, direction and frequency.
            newRow.FirstChild.InnerText = w.Name & "," & Format(180 * w.Direction / PI, "0.0") & "," & w.Frequency

            ' The row's last child must have five children, one velocity per height level,
            ' matching the five Height nodes filled below.
            For j As Integer = 0 To 4
                newRow.LastChild.ChildNodes.Item(j).InnerText = w.Velocidad(j)
            Next
            Vent.InsertAfter(newRow, Vent.LastChild)
        Next
        ' Removes the template direction; with no wind fields this leaves Directions empty.
        Vent.RemoveChild(Vent.FirstChild)


        Dim nodoAlturas As XmlNodeList = xmlProyecto.GetElementsByTagName("Height")
        For i As Integer = 0 To 4
            ' Heights are matched by document order to the five levels used for the velocities
            ' above.
            nodoAlturas(i).InnerText = panelCenizas.VientoProb.Altura(i)
        Next


        Vent = xmlProyecto.GetElementsByTagName("Tephra")(0)
        ' Scoped to Tephra for the same reason as the Lava and PDC tables.
        Vent = Vent.GetElementsByTagName("IntensityTable")(0)


        For h2 As Integer = 0 To panelCenizas.DataGridViewIntensidad.Rows.Count - 1
            Dim newRow As XmlNode = Vent.LastChild.Clone()
            newRow.InnerText = panelCenizas.DataGridViewIntensidad.Item(0, h2).Value & "," & panelCenizas.DataGridViewIntensidad.Item(1, h2).Value & "," & panelCenizas.DataGridViewIntensidad.Item(2, h2).Value
            Vent.InsertAfter(newRow, Vent.LastChild)
        Next
        Vent.RemoveChild(Vent.ChildNodes(0))
        xmlProyecto.GetElementsByTagName("TephraSimulations")(0).InnerText = panelCenizas.getIteraciones()


        ' outAmeName holds one output path per phenomenon (0 lava, 1 PDC, 2 tephra); a phenomenon
        ' with no output is written as the literal "Empty".
        If Not IsNothing(outAmeName(0)) Then
            If NoPath Then
                xmlProyecto.GetElementsByTagName("LavaAME")(0).InnerText = IO.Path.GetFileName(outAmeName(0))
            Else
                xmlProyecto.GetElementsByTagName("LavaAME")(0).InnerText = outAmeName(0)
            End If
        Else
            xmlProyecto.GetElementsByTagName("LavaAME")(0).InnerText = "Empty"
        End If
        If Not IsNothing(outAmeName(1)) Then
            If NoPath Then
                xmlProyecto.GetElementsByTagName("PDCAME")(0).InnerText = IO.Path.GetFileName(outAmeName(1))
            Else
                xmlProyecto.GetElementsByTagName("PDCAME")(0).InnerText = outAmeName(1)
            End If
        Else
            xmlProyecto.GetElementsByTagName("PDCAME")(0).InnerText = "Empty"
        End If
        If Not IsNothing(outAmeName(2)) Then
            If NoPath Then
                xmlProyecto.GetElementsByTagName("TephraAME")(0).InnerText = IO.Path.GetFileName(outAmeName(2))
            Else
                xmlProyecto.GetElementsByTagName("TephraAME")(0).InnerText = outAmeName(2)
            End If
        Else
            xmlProyecto.GetElementsByTagName("TephraAME")(0).InnerText = "Empty"
        End If

        ' The file is written before the project state is updated, so if Save throws,
        ' CurrentProject, metadata and the recent list are left unchanged.
        xmlProyecto.Save(archivo)
        Me.CurrentProject = archivo
        ' Runs after CurrentProject has been set to the newly saved path.
        Me.Metadata.WriteMetadataToXML()
        My.Forms.RecentProjects.AddRecentProject(archivo)

    End Sub



End Class
