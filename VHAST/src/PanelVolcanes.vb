' Shows the volcanoes of the chosen country in a list, fills text boxes and a photo for the
' selected one, and lets the user add, edit or delete volcano records. Records are kept in Vol.xml
' beside the executable, photos in its img folder, and country names one per line in the VPVA
' file. Every rebuild of the list goes through inicializarVolcanes, which binds the list and then
' calls setInfoVolcan to fill the detail view. Sample projects (.vpr) and .kmz files are looked up
' by volcano name, and their buttons are enabled only when the file exists.
Imports System.Xml
Public Class PanelVolcanes

#Region "Atributos"


    ''' <summary>
    ''' Supplies the volcano lists and the pais object that receives new volcanoes;
    ''' inicializarVolcanes replaces it with a fresh Evaluador each time it runs.
    ''' </summary>
    Private weltezo As Evaluador


#End Region

#Region "Metodos"
    ''' <summary>
    ''' Permite inicializar el panel de volcanes
    ''' </summary>
    ''' <param name="listaVolcanes">Lista de volcanes</param>
    Public Sub inicializarVolcanes(ByVal listaVolcanes As List(Of Volcan))
        ' DisplayMember is set before DataSource, so ListVolcanes.Text is the volcano's Nombre.
        ' That name is later used to build the Samples, kmz and XML lookups.
        Me.ListVolcanes.DisplayMember = "Nombre"
        Me.ListVolcanes.ValueMember = "Nombre"
        Me.ListVolcanes.DataSource = listaVolcanes
        weltezo = New Evaluador()
        GroupBoxVol.Text = My.Resources.ActiveVolcanos + ComboBoxPais.Text
        ' Called explicitly so the detail boxes match the first bound item right after binding.
        setInfoVolcan()
    End Sub

    Public Sub Redimensionar()
        ' Keeps a 25-pixel margin inside the host panel; for example, a PanelVol width of 800
        ' gives 775.
        Me.Width = Main.PanelVol.Width - 25
    End Sub
#End Region

#Region "Eventos"

    Private Sub ListVolcanes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListVolcanes.SelectedIndexChanged
        setInfoVolcan()
        ' ListVolcanes.Text is the Nombre of the new selection, so the caption names the selected
        ' volcano.
        GroupBoxCar.Text = My.Resources.ActiveVolcanoChar + ListVolcanes.Text

    End Sub

    ''' <summary>
    ''' Does nothing when no item is selected. Any failure, such as a missing photo file, is shown
    ''' in a critical message box and leaves the remaining boxes as they were.
    ''' </summary>
    Private Sub setInfoVolcan()
        Try
            If (ListVolcanes.SelectedItem IsNot Nothing) Then

                Dim vol As Volcan = CType(ListVolcanes.SelectedItem, Volcan)

                TextBoxVolEstruct.Text = vol.TipoEstructura
                TextBoxVolErup.Text = vol.TipoErupcion
                TextBoxActividad.Text = vol.TipoActividad
                TextBoxMaxVEI.Text = vol.MaximoVEI
                TextBoxFechaUlt.Text = vol.FechaUltimaActividad

                ' The photo is copied from a stream so the file is not kept open. If loading
                ' fails, the steps below do not run for this volcano.
                Dim fotoAnterior As Drawing.Image = PictureBoxFotos.Image
                Using fs As New IO.FileStream(vol.RutaFoto, IO.FileMode.Open, IO.FileAccess.Read), img As Drawing.Image = Drawing.Image.FromStream(fs)
                    PictureBoxFotos.Image = New Drawing.Bitmap(img)
                End Using
                ' The old image is disposed only after the new copy is assigned, so the picture
                ' box never shows a disposed image.
                If fotoAnterior IsNot Nothing Then fotoAnterior.Dispose()

                TextBoxDesc.Text = vol.Descripcion

                ' The sample path is built from the volcano name; a volcano named X enables the
                ' button only if Samples\X.vpr exists.
                If (System.IO.File.Exists(My.Application.Info.DirectoryPath + "\Samples\" + ListVolcanes.Text + ".vpr")) Then
                    ButtonUpLoadVolcano.Enabled = True
                Else
                    ButtonUpLoadVolcano.Enabled = False
                End If


                If (System.IO.File.Exists(My.Application.Info.DirectoryPath + "\kmz\" + ListVolcanes.Text + ".kmz")) Then
                    ButtonGE.Enabled = True
                Else
                    ButtonGE.Enabled = False
                End If


            End If
        Catch ex As Exception
            MsgBox(My.Resources.GeneralError & ex.Message, vbCritical + vbOKOnly, "VHAST")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the bundled sample project through Main.AbrirProyecto. Any exception is reported as a
    ''' missing sample for this volcano, whatever its real cause.
    ''' </summary>
    Private Sub ButtonUpLoadVolcano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpLoadVolcano.Click

        Try
            If (ListVolcanes.SelectedItem IsNot Nothing) Then

                Dim rutavpr As String
                rutavpr = My.Application.Info.DirectoryPath + "\Samples\" + ListVolcanes.Text + ".vpr"

                Main.AbrirProyecto(rutavpr)

            End If
        Catch
            Dim ex As New Exception(My.Resources.VPRSampleNotFound & ListVolcanes.Text & ". " & My.Resources.NotAvailableVPRSample)
            Main.showError(ex)
        End Try


    End Sub

    Private Sub ButtonGE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGE.Click
        Dim rutakmz As String
        rutakmz = My.Application.Info.DirectoryPath & "\kmz\" & ListVolcanes.Text & ".kmz"

        Try
            Dim p As Process = New Process()
            ' Starting a process with a document path lets the shell open the .kmz file with the
            ' program registered for that extension.
            Process.Start(rutakmz)
        Catch ex1 As System.Exception
            Main.showError(ex1)
        End Try

    End Sub

    Private Sub ComboBoxPais_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPais.SelectedIndexChanged
        ' A new Evaluador is given the chosen country in PasiActual, and its volcano list is
        ' rebound.
        weltezo = New Evaluador()
        weltezo.PasiActual = ComboBoxPais.Text
        inicializarVolcanes(weltezo.getListaVolcanes())
    End Sub

    ''' <summary>
    ''' Add flow: show the dialog, copy the photo into img, build a Volcan, add it to weltezo.pais,
    ''' append its country to VPVA if needed, append an XML record, then refresh the combo and the
    ''' list. Any exception shows a message and sets the status label, so steps after the failure do
    ''' not run.
    ''' </summary>
    Private Sub ButtonAddVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddVol.Click
        Dim docvol As New Xml.XmlDocument
        Dim auxnode As Xml.XmlNode

        Try
            Addvolcan.ShowDialog()

            If Addvolcan.Addresult Then
                Dim rutaimg As String
                ' Only the file name of the source is kept; for example, C:\pics\a.jpg becomes
                ' <app>\img\a.jpg. File.Copy without overwrite throws if that name is already
                ' present in img.
                rutaimg = IO.Path.Combine(My.Application.Info.DirectoryPath, "img", System.IO.Path.GetFileName(Addvolcan.TextBoxRuta.Text))

                System.IO.File.Copy(Addvolcan.TextBoxRuta.Text, rutaimg)
                Dim nvolcan As New Volcan(Addvolcan.ComboBoxPais.Text, Addvolcan.TextBoxNombre.Text, Addvolcan.TextBoxVolEstruct.Text, Addvolcan.TextBoxVolErup.Text, Addvolcan.TextBoxActividad.Text, Addvolcan.TextBoxMaxVEI.Text, Addvolcan.TextBoxFechaUlt.Text, rutaimg, Addvolcan.TextBoxDesc.Text)
                weltezo.pais.AddVolcan(nvolcan)
                ' If the dialog's country list has more items than this panel's, the country text
                ' from the dialog is appended to VPVA.
                If Main.panelVolcanes.ComboBoxPais.Items.Count < Addvolcan.ComboBoxPais.Items.Count Then
                    addPais(Addvolcan.ComboBoxPais.Text)
                End If


                docvol.Load(My.Application.Info.DirectoryPath + "\Vol.xml")
                ' A deep clone of an existing record is used as a template, so the new node has
                ' the same child elements in the same order. The index assignments below rely on
                ' that order, and at least one record must already exist.
                auxnode = docvol.LastChild.LastChild.FirstChild.CloneNode(True)

                ' The last entry of listaVolcanes is taken as the volcano just added.
                Dim mivol As Volcan = weltezo.pais.listaVolcanes(weltezo.pais.listaVolcanes.Count - 1)

                auxnode.ChildNodes(0).InnerText = mivol.Pais
                auxnode.ChildNodes(1).InnerText = mivol.Nombre
                auxnode.ChildNodes(2).InnerText = mivol.TipoEstructura
                auxnode.ChildNodes(3).InnerText = mivol.TipoErupcion
                auxnode.ChildNodes(4).InnerText = mivol.TipoActividad
                auxnode.ChildNodes(5).InnerText = mivol.MaximoVEI
                auxnode.ChildNodes(6).InnerText = mivol.FechaUltimaActividad
                ' Only the photo's file name is stored; the delete handler rebuilds the full path
                ' from the img folder.
                auxnode.ChildNodes(7).InnerText = IO.Path.GetFileName(mivol.RutaFoto)
                auxnode.ChildNodes(8).InnerText = mivol.Descripcion

                docvol.LastChild.LastChild.AppendChild(auxnode)
                docvol.Save(My.Application.Info.DirectoryPath + "\Vol.xml")

                ' Reloads the combo from VPVA so a country just written by addPais appears.
                UpdateCountryList()

                ' Shows the country of the new volcano so it is visible in the rebuilt list.
                weltezo.PasiActual = nvolcan.Pais
                inicializarVolcanes(weltezo.getListaVolcanes())

            End If
        Catch ex As Exception
            MsgBox(My.Resources.GeneralError & " " & ex.Message, vbCritical + vbOKOnly, "VHAST")

            Main.ToolStripStatusLabel2.Text = My.Resources.StatusVolcanoError

        End Try
    End Sub

    ''' <summary>
    ''' Reads VPVA line by line, growing the array by one slot per line, then replaces all combo
    ''' items with those lines in file order.
    ''' </summary>
    Public Sub UpdateCountryList()
        Dim unpais() As String

        Dim StreamRead As Integer
        StreamRead = FreeFile()

        ' FreeFile returns an unused file number. FileClose with no arguments closes every file
        ' opened with FileOpen.
        FileOpen(StreamRead, My.Application.Info.DirectoryPath & "\VPVA", OpenMode.Input)
        Dim i As Integer
        i = 0
        Do Until EOF(StreamRead)
            ReDim Preserve unpais(0 To i)
            unpais(i) = LineInput(StreamRead)
            i += 1
        Loop
        FileClose()
        ComboBoxPais.Items.Clear()

        For i = 0 To UBound(unpais)
            ComboBoxPais.Items.Add(unpais(i))
        Next

    End Sub

    ''' <summary>
    ''' Rewrites VPVA with the new country at the end. With lines A and B, the loop leaves i = 2,
    ''' slot 2 gets pais, and three lines are written. No duplicate check is made.
    ''' </summary>
    Private Sub addPais(ByVal pais As String)
        Dim unpais() As String
        Dim StreamRead As Integer
        StreamRead = FreeFile()
        Dim i As Integer
        i = 0

        'Carga de la lista
        FileOpen(StreamRead, My.Application.Info.DirectoryPath & "\VPVA", OpenMode.Input)
        Do Until EOF(StreamRead)
            ReDim Preserve unpais(0 To i)
            unpais(i) = LineInput(StreamRead)
            i += 1
        Loop

        'Agrega el pais a la lista
        ReDim Preserve unpais(0 To i)
        unpais(i) = pais
        FileClose()

        'Guarda el arreglo
        FileOpen(StreamRead, My.Application.Info.DirectoryPath & "\VPVA", OpenMode.Output)

        For i = 0 To UBound(unpais)
            PrintLine(StreamRead, unpais(i))
        Next

        FileClose()

    End Sub

    ''' <summary>
    ''' Rewrites VPVA without every line equal to pais. For example, A, B, A with pais A leaves only
    ''' B.
    ''' </summary>
    Private Sub RemovePais(ByVal pais As String)
        Dim unpais() As String
        Dim unpais2() As String
        Dim StreamRead As Integer
        StreamRead = FreeFile()
        Dim i As Integer
        Dim j As Integer
        i = 0


        FileOpen(StreamRead, My.Application.Info.DirectoryPath & "\VPVA", OpenMode.Input)
        'Paso los datos a la variable
        Do Until EOF(StreamRead)
            ReDim Preserve unpais(0 To i)
            unpais(i) = LineInput(StreamRead)
            i += 1
        Loop

        'Guardo nuevamente todo menos los cambios
        j = 0
        For i = 0 To UBound(unpais)
            If unpais(i) <> pais Then
                ReDim Preserve unpais2(0 To j)
                unpais2(j) = unpais(i)
                j += 1
            End If
        Next

        FileClose()

        'Abro para escritura
        FileOpen(StreamRead, My.Application.Info.DirectoryPath & "\VPVA", OpenMode.Output)
        For i = 0 To UBound(unpais2)
            PrintLine(StreamRead, unpais2(i))
        Next

        FileClose()

    End Sub

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because ComboBoxPais only exists after that call.
        UpdateCountryList()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' After confirmation, the first Volcan element whose second child matches the selected name is
    ''' removed, and its photo is deleted from img. The file is saved, and the list is rebuilt for
    ''' the country shown in the combo.
    ''' </summary>
    Private Sub ButtonDelVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelVol.Click

        Dim volrem As Volcan = CType(ListVolcanes.SelectedItem, Volcan)
        If volrem Is Nothing Then Exit Sub
        Dim resultad As DialogResult

        Dim nodoobjetivo As Xml.XmlElement

        resultad = MessageBox.Show(My.Resources.DeleteCurrentVolcano & " " & volrem.Nombre & "?", "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If resultad = Windows.Forms.DialogResult.Yes Then

            If Not (ListVolcanes.SelectedItem Is Nothing) Then

                Dim docvol As New Xml.XmlDocument
                Dim i As Integer
                Dim n As Xml.XmlNodeList
                i = 0

                docvol.Load(My.Application.Info.DirectoryPath + "\Vol.xml")

                n = docvol.GetElementsByTagName("Volcan")

                Dim auxel As Xml.XmlElement

                For Each auxel In n
                    ' Records are matched by name alone (child index 1), so only the first record
                    ' with a given name is found.
                    If auxel.ChildNodes(1).InnerText = volrem.Nombre Then
                        nodoobjetivo = auxel
                        Exit For
                    End If
                    i += 1
                Next

                If Not IsNothing(nodoobjetivo) Then
                    Dim ruta As String
                    ruta = My.Application.Info.DirectoryPath & "\img\" & nodoobjetivo.ChildNodes(7).InnerText
                    Try
                        ' Errors are swallowed so a missing or locked photo does not stop the
                        ' record from being removed.
                        System.IO.File.Delete(ruta)
                    Catch a As Exception
                    End Try

                    ' Removal happens under docvol.LastChild.LastChild, the same parent that
                    ' ButtonAddVol appends to.
                    docvol.LastChild.LastChild.RemoveChild(nodoobjetivo)
                End If
                docvol.Save(My.Application.Info.DirectoryPath + "\Vol.xml")

                weltezo = New Evaluador()
                weltezo.PasiActual = ComboBoxPais.Text
                inicializarVolcanes(weltezo.getListaVolcanes())

            End If
        End If

    End Sub


    ''' <summary>
    ''' Copies the edited text boxes into the selected Volcan object, which changes the bound list
    ''' item in memory. It then writes all nine fields to the XML record with the same name and
    ''' saves. Country, name and photo are written back unchanged, since no box here edits them.
    ''' </summary>
    Private Sub ButtonEditarProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditarProps.Click
        Dim volact As Volcan = CType(ListVolcanes.SelectedItem, Volcan)
        If volact Is Nothing Then Exit Sub
        Dim resultad As DialogResult

        Dim nodoobjetivo As Xml.XmlElement
        Dim nodoreemplazar As Xml.XmlElement
        resultad = MessageBox.Show(My.Resources.ModifyCurrentVolcano & " " & volact.Nombre & "?", "VHAST", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If resultad = Windows.Forms.DialogResult.Yes Then


            If Not (ListVolcanes.SelectedItem Is Nothing) Then

                'Cargar los cambios de la interfaz
                volact.Descripcion = TextBoxDesc.Text
                volact.FechaUltimaActividad = TextBoxFechaUlt.Text
                volact.MaximoVEI = TextBoxMaxVEI.Text
                volact.TipoActividad = TextBoxActividad.Text
                volact.TipoErupcion = TextBoxVolErup.Text
                volact.TipoEstructura = TextBoxVolEstruct.Text

                Dim docvol As New Xml.XmlDocument
                Dim i As Integer
                Dim n As Xml.XmlNodeList
                i = 0

                docvol.Load(My.Application.Info.DirectoryPath + "\Vol.xml")
                n = docvol.GetElementsByTagName("Volcan")
                Dim auxel As Xml.XmlElement

                For Each auxel In n
                    If auxel.ChildNodes(1).InnerText = volact.Nombre Then
                        nodoreemplazar = auxel
                        nodoobjetivo = auxel
                        Exit For
                    End If
                    i += 1
                Next

                nodoobjetivo.ChildNodes(0).InnerText = volact.Pais
                nodoobjetivo.ChildNodes(1).InnerText = volact.Nombre
                nodoobjetivo.ChildNodes(2).InnerText = volact.TipoEstructura
                nodoobjetivo.ChildNodes(3).InnerText = volact.TipoErupcion
                nodoobjetivo.ChildNodes(4).InnerText = volact.TipoActividad
                nodoobjetivo.ChildNodes(5).InnerText = volact.MaximoVEI
                nodoobjetivo.ChildNodes(6).InnerText = volact.FechaUltimaActividad
                nodoobjetivo.ChildNodes(7).InnerText = IO.Path.GetFileName(volact.RutaFoto)
                nodoobjetivo.ChildNodes(8).InnerText = volact.Descripcion

                ' Both arguments refer to the element already edited in place above.
                docvol.LastChild.LastChild.ReplaceChild(nodoobjetivo, nodoreemplazar)

                docvol.Save(My.Application.Info.DirectoryPath + "\Vol.xml")

            End If
        End If

    End Sub



    ''' <summary>
    ''' Builds a plain-text summary with CRLF line breaks: a header with the assembly version, then
    ''' the volcano's name, country, properties and description.
    ''' </summary>
    Private Sub ButtonCopiarProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopiarProps.Click
        Dim volact As Volcan = CType(ListVolcanes.SelectedItem, Volcan)
        Dim Cadena As String
        Cadena = "VHAST 2010" & vbCrLf & My.Resources.Version & " " & My.Application.Info.Version.ToString
        Cadena = Cadena & vbCrLf & vbCrLf & My.Resources.ActiveVolcanoChar & " " & volact.Nombre & " - " & volact.Pais
        Cadena = Cadena & vbCrLf & vbCrLf & My.Resources.StructureType & " " & volact.TipoEstructura
        Cadena = Cadena & vbCrLf & My.Resources.EruptiveStyle & " " & volact.TipoErupcion
        Cadena = Cadena & vbCrLf & My.Resources.ActivityType & " " & volact.TipoActividad
        Cadena = Cadena & vbCrLf & My.Resources.MaxVEI & " " & volact.MaximoVEI
        Cadena = Cadena & vbCrLf & My.Resources.LastActivityYear & " " & volact.FechaUltimaActividad
        Cadena = Cadena & vbCrLf & vbCrLf & My.Resources.GeneralOverview & vbCrLf & volact.Descripcion

        ' Without the copy flag, SetDataObject does not keep the text on the clipboard after the
        ' application exits.
        Clipboard.SetDataObject(Cadena)

    End Sub

    Private Sub ButtonCopiarImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopiarImagen.Click
        ' Places the displayed photo on the clipboard as image data.
        Clipboard.SetDataObject(PictureBoxFotos.Image)
    End Sub

    ''' <summary>
    ''' Delegates saving of the currently open project to Main.GuardarProyecto.
    ''' </summary>
    Private Sub ButtonActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonActualizar.Click
        'Guarda el proyecto actual
        Main.GuardarProyecto(Main.CurrentProject, True)

    End Sub
End Class
