' Holds a project's descriptive metadata in public fields and moves it between memory and the
' project's XML file. GetMetadata is the entry point: with no current project it does nothing, and
' for a non-XML project it first asks the user to save it as a .vpr file before reading.
' ReadMetadataFormXML and WriteMetadataToXML both load Main.CurrentProject and reach each value
' through the first element with a given tag, so every tag must already exist in the file. Dates
' pass through GetDate and SetDate as day/month/year text, and Location is stored as "x,y" in the
' invariant culture. ClearMetadata and CAPRAMetadata only fill the fields in memory; nothing
' reaches the file until WriteMetadataToXML runs.
Imports System.Xml.Serialization
Imports System.Xml
Public Class Metadata
    Public Project As String
    Public Creationdate As Date
    Public ProjectVersion As String
    Public Abstract As String
    Public Keyword As String
    Public AccConst As String
    Public UseConst As String
    ''' <summary>
    ''' Starts with empty texts and a maximum VEI of 0, and stays that way until a read,
    ''' ClearMetadata or CAPRAMetadata replaces it.
    ''' </summary>
    Public Volcano As New Volcan("", "", "", "", "", 0, "", "", "") '(PaisM, NombreM, TipoEstructuraM, TipoErupcionM, TipoActividadM, MaximoVEIM,FechaUltimaActividad)
    ''' <summary>
    ''' Built from PuntoNulo; ReadMetadataFormXML replaces it only when the Location element holds
    ''' coordinates, while ClearMetadata and CAPRAMetadata change x and y in place.
    ''' </summary>
    Public Location As New Crisis.Geometry.PointType(Crisis.Geometry.PointType.PuntoNulo)
    Public Name As String
    Public Organization As String
    Public Position As String
    Public Phone As String
    Public Fax As String
    Public Adress As String
    Public City As String
    Public AdminArea As String
    Public ZipCode As String
    Public Country As String
    Public Email As String
    Public Url As String
    Public VHASTversion As String


#Region "LECTURA DE METADATOS DE PROYECTO"

    Public Sub GetMetadata()
        Try

            ' With no current project there is no file to load, so it returns without prompting.
            If Main.CurrentProject = vbNullString Then
                Exit Sub
            End If

            ' For a non-XML project, only the Yes answer leads to the save dialog and the read.
            ' No and Cancel do nothing further.
            If Main.ProjectIsXml = False Then

                Dim Resp As DialogResult, Save As SaveFileDialog

                Resp = MessageBox.Show(My.Resources.MetadataOpeningQuestion, _
                    "VHAST", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If Resp = Windows.Forms.DialogResult.Yes Then
                    Save = New SaveFileDialog
                    Save.Filter = My.Resources.ProjectFileFilter + " (*.vpr)|*.vpr"
                    Save.RestoreDirectory = True
                    ' Cancelling the save dialog skips both the save and the read, so the fields
                    ' keep their current values.
                    If Save.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Main.GuardarProyecto(Save.FileName, False)
                        Main.ToolStripStatusLabel2.Text = My.Resources.StatusFileSave
                        ReadMetadataFormXML()
                    End If
                End If

            Else
                ReadMetadataFormXML()
            End If

        Catch ex As Exception
            ' Exceptions from the dialog, the save or the XML read are shown here and not
            ' rethrown. Because the read assigns fields one after another, a failure partway
            ' leaves earlier fields updated and later ones unchanged.
            Main.showError(ex)
        End Try


    End Sub


    ''' <summary>
    ''' Function that gets a date string (DD/MM/YYYY  format) and transform it 
    ''' into a Date
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    Private Function GetDate(ByVal text As String) As Date
        Dim sdate() As String, FDate As Date

        ' Parts are taken as day, month and year in that order. Text with fewer than three parts
        ' throws on sdate(2), and a day or month out of range makes the Date constructor throw.
        sdate = Split(text, "/")
        FDate = New Date(CInt(sdate(2)), CInt(sdate(1)), CInt(sdate(0)))
        Return FDate

    End Function

    ''' <summary>
    ''' Function that gets a Date and transforms it into a date string
    ''' (DD/MM/YYYY  format)
    ''' </summary>
    ''' <param name="D"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function SetDate(ByVal D As Date) As String
        Dim DFormatString As String

        ' Pads the day and month to two digits and the year to four, so the text splits back in
        ' GetDate in the same day/month/year order.
        DFormatString = Format(D.Day, "00")
        DFormatString += "/" + Format(D.Month, "00")
        DFormatString += "/" + Format(D.Year, "0000")

        Return DFormatString

    End Function

    Public Sub ReadMetadataFormXML()

        Dim xmldoc As New XmlDocument, ActDate As String, MaxVEI As Integer, Coord() As Object


        ' Each lookup below takes item (0) of GetElementsByTagName. A missing tag gives Nothing
        ' there, and reading InnerText then throws; GetMetadata catches that.
        xmldoc.Load(Main.CurrentProject)

        'Project Information'
        Project = xmldoc.GetElementsByTagName("ProjectTitle")(0).InnerText
        ' An empty CreationDate falls back to today instead of going through GetDate, which would
        ' fail on empty text.
        If xmldoc.GetElementsByTagName("CreationDate")(0).InnerText = "" Then
            Creationdate = Today
        Else
            Creationdate = GetDate(xmldoc.GetElementsByTagName("CreationDate")(0).InnerText)
        End If
        ProjectVersion = xmldoc.GetElementsByTagName("ProjectVersion")(0).InnerText
        Abstract = xmldoc.GetElementsByTagName("Abstract")(0).InnerText
        Keyword = xmldoc.GetElementsByTagName("Keywords")(0).InnerText
        AccConst = xmldoc.GetElementsByTagName("AccessConstrains")(0).InnerText
        UseConst = xmldoc.GetElementsByTagName("UseConstrains")(0).InnerText

        'Volcano Information'
        If xmldoc.GetElementsByTagName("LastActivityDate")(0).InnerText = "" Then
            ' An empty LastActivityDate becomes today's date through CStr, so it is in the current
            ' culture's format. A value that is present keeps the file's own text.
            ActDate = CStr(Today)
        Else
            ActDate = xmldoc.GetElementsByTagName("LastActivityDate")(0).InnerText
        End If
        MaxVEI = 0
        ' MaxVEI stays 0 when the element is empty, and non-numeric text makes CInt throw.
        If xmldoc.GetElementsByTagName("MaxVEI")(0).InnerText <> "" Then
            MaxVEI = CInt(xmldoc.GetElementsByTagName("MaxVEI")(0).InnerText)
        End If

        Volcano = New Volcan(xmldoc.GetElementsByTagName("VolcanoCountry")(0).InnerText, _
                    xmldoc.GetElementsByTagName("VolcanoName")(0).InnerText, _
                    xmldoc.GetElementsByTagName("StructureType")(0).InnerText, _
                    xmldoc.GetElementsByTagName("EruptiveStyle")(0).InnerText, _
                    xmldoc.GetElementsByTagName("ActivityType")(0).InnerText, MaxVEI, _
                    ActDate, "", xmldoc.GetElementsByTagName("Description")(0).InnerText)

        ' Empty text or a bare "," means no coordinates, so Location keeps whatever value it
        ' already had.
        If xmldoc.GetElementsByTagName("Location")(0).InnerText = "" OrElse xmldoc.GetElementsByTagName("Location")(0).InnerText = "," Then
            Coord = Nothing
        Else
            Coord = Split(xmldoc.GetElementsByTagName("Location")(0).InnerText, ",")
        End If
        If Coord IsNot Nothing Then
            ' Both parts are parsed with the invariant culture, so "-84.5,10.2" must use a dot as
            ' the decimal separator. Text without a comma throws on Coord(1).
            Location = New Crisis.Geometry.PointType(Double.Parse(CStr(Coord(0)), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(CStr(Coord(1)), System.Globalization.CultureInfo.InvariantCulture), 0)
        End If

        'Contact Information'
        Name = xmldoc.GetElementsByTagName("IndividualName")(0).InnerText
        Organization = xmldoc.GetElementsByTagName("Organization")(0).InnerText
        Position = xmldoc.GetElementsByTagName("Position")(0).InnerText
        Phone = xmldoc.GetElementsByTagName("Phone")(0).InnerText
        Fax = xmldoc.GetElementsByTagName("Fax")(0).InnerText
        Adress = xmldoc.GetElementsByTagName("Adress")(0).InnerText
        City = xmldoc.GetElementsByTagName("City")(0).InnerText
        AdminArea = xmldoc.GetElementsByTagName("AdminArea")(0).InnerText
        ZipCode = xmldoc.GetElementsByTagName("ZipCode")(0).InnerText
        Country = xmldoc.GetElementsByTagName("IndividualCountry")(0).InnerText
        Email = xmldoc.GetElementsByTagName("Email")(0).InnerText
        Url = xmldoc.GetElementsByTagName("Url")(0).InnerText

        'Project Information'
        VHASTversion = xmldoc.GetElementsByTagName("VHASTVersion")(0).InnerText
    End Sub
#End Region

#Region "ESCRITURA DE METADATOS DE PROYECTOS"
    Public Sub WriteMetadataToXML()

        Dim xmldoc As New XmlDocument

        ' Loads the existing file and overwrites only the text of the listed elements, so every
        ' tag must already be present; anything else in the file is kept when it is saved.
        xmldoc.Load(Main.CurrentProject)

        'Project Information'
        xmldoc.GetElementsByTagName("ProjectTitle")(0).InnerText = Project
        ' Written through SetDate so that GetDate can parse it on the next read.
        xmldoc.GetElementsByTagName("CreationDate")(0).InnerText = SetDate(Creationdate)
        xmldoc.GetElementsByTagName("ProjectVersion")(0).InnerText = ProjectVersion
        xmldoc.GetElementsByTagName("Abstract")(0).InnerText = Abstract
        xmldoc.GetElementsByTagName("Keywords")(0).InnerText = Keyword
        xmldoc.GetElementsByTagName("AccessConstrains")(0).InnerText = AccConst
        xmldoc.GetElementsByTagName("UseConstrains")(0).InnerText = UseConst

        'Volcano Information'
        xmldoc.GetElementsByTagName("VolcanoCountry")(0).InnerText = Volcano.Pais
        xmldoc.GetElementsByTagName("VolcanoName")(0).InnerText = Volcano.Nombre
        xmldoc.GetElementsByTagName("StructureType")(0).InnerText = Volcano.TipoEstructura
        xmldoc.GetElementsByTagName("EruptiveStyle")(0).InnerText = Volcano.TipoErupcion
        xmldoc.GetElementsByTagName("ActivityType")(0).InnerText = Volcano.TipoActividad
        ' Stored as text; the read turns it back into a number with CInt.
        xmldoc.GetElementsByTagName("MaxVEI")(0).InnerText = CStr(Volcano.MaximoVEI)
        ' Written as the stored text without SetDate formatting, which mirrors the read keeping
        ' this value as text.
        xmldoc.GetElementsByTagName("LastActivityDate")(0).InnerText = Volcano.FechaUltimaActividad
        xmldoc.GetElementsByTagName("Description")(0).InnerText = Volcano.Descripcion
        ' Joined with a comma to match the split in ReadMetadataFormXML. The numbers are formatted
        ' with the invariant culture.
        xmldoc.GetElementsByTagName("Location")(0).InnerText = Convert.ToString(Location.x, System.Globalization.CultureInfo.InvariantCulture) & "," & Convert.ToString(Location.y, System.Globalization.CultureInfo.InvariantCulture)

        'Contact Information'
        xmldoc.GetElementsByTagName("IndividualName")(0).InnerText = Name
        xmldoc.GetElementsByTagName("Organization")(0).InnerText = Organization
        xmldoc.GetElementsByTagName("Position")(0).InnerText = Position
        xmldoc.GetElementsByTagName("Phone")(0).InnerText = Phone
        xmldoc.GetElementsByTagName("Fax")(0).InnerText = Fax
        xmldoc.GetElementsByTagName("Adress")(0).InnerText = Adress
        xmldoc.GetElementsByTagName("City")(0).InnerText = City
        xmldoc.GetElementsByTagName("AdminArea")(0).InnerText = AdminArea
        xmldoc.GetElementsByTagName("ZipCode")(0).InnerText = ZipCode
        xmldoc.GetElementsByTagName("IndividualCountry")(0).InnerText = Country
        xmldoc.GetElementsByTagName("Email")(0).InnerText = Email
        xmldoc.GetElementsByTagName("Url")(0).InnerText = Url

        xmldoc.GetElementsByTagName("VHASTVersion")(0).InnerText = VHASTversion

        ' Saves over the same path it loaded from.
        xmldoc.Save(Main.CurrentProject)

    End Sub

#End Region

    ''' <summary>
    ''' Project Summary 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Summary() As String

        Dim smm As String

        ' Builds multi-line text: a summary heading, the abstract, a volcano heading, "name,
        ' country", and then the activity, structure and eruption types joined by commas. The last
        ' line has no trailing line break.
        smm = My.Resources.MDProjectSummary + " " + vbCrLf
        smm = smm + Abstract + vbCrLf
        smm = smm + My.Resources.MDVolcano + vbCrLf
        smm = smm + Volcano.Nombre + ", " + Volcano.Pais + vbCrLf
        smm = smm + Volcano.TipoActividad + ", " + Volcano.TipoEstructura + ", " + Volcano.TipoErupcion
        Return smm

    End Function

    Public Sub ClearMetadata()
        Me.Project = ""
        ' Resets the fields in memory only, with the creation date set to today. The file does not
        ' change until WriteMetadataToXML runs.
        Me.Creationdate = Today
        Me.ProjectVersion = ""
        Me.Abstract = ""
        Me.Keyword = ""
        Me.AccConst = ""
        Me.UseConst = ""
        ' Unlike the field's initial value, the last activity date here is today's date in
        ' current-culture text.
        Me.Volcano = New Volcan("", "", "", "", "", 0, CStr(Today), "", "") '(PaisM, NombreM, TipoEstructuraM, TipoErupcionM, TipoActividadM, MaximoVEIM,FechaUltimaActividad)
        ' Location is changed in place instead of being replaced.
        Me.Location.x = 0
        Me.Location.y = 0
        Me.Name = ""
        Me.Organization = ""
        Me.Position = ""
        Me.Phone = ""
        Me.Fax = ""
        Me.Adress = ""
        Me.City = ""
        Me.AdminArea = ""
        Me.ZipCode = ""
        Me.Country = ""
        Me.Email = ""
        Me.Url = ""
        Me.VHASTversion = My.Application.Info.Version.ToString
    End Sub

    ''' <summary>
    ''' Añade los metadatos del volcán seleccionado para su exportación a CAPRA 
    ''' </summary>
    ''' <param name="volcan">volcán seleccionado</param>
    ''' <remarks></remarks>
    Public Sub CAPRAMetadata(ByVal volcan As Volcan)
        ' Fills the project and contact fields with fixed texts and builds a new Volcan from the
        ' given one. Like ClearMetadata, it writes nothing to the file.
        Me.Project = "Central America Probabilistic Risk Assessment - CAPRA"
        ' CDate reads this fixed text with the current culture, so whether the first number is
        ' taken as day or month depends on the system settings.
        Me.Creationdate = CDate("1/12/2009")
        Me.ProjectVersion = "1.0"
        Me.Abstract = "Evaluación de la amenaza volcánica en Centro América. Para consultar información detallada visite el sitio web de CAPRA www.ecapra.org"
        Me.Keyword = "Amenaza volcánica, CAPRA"
        Me.AccConst = "Ninguna"
        Me.UseConst = "Ninguna"
        ' Every field of the passed volcano is carried over, including RutaFoto, which
        ' ReadMetadataFormXML always sets to "".
        Me.Volcano = New Volcan(volcan.Pais, volcan.Nombre, volcan.TipoEstructura, volcan.TipoErupcion, volcan.TipoActividad, volcan.MaximoVEI, volcan.FechaUltimaActividad, volcan.RutaFoto, volcan.Descripcion) '(PaisM, NombreM, TipoEstructuraM, TipoErupcionM, TipoActividadM, MaximoVEIM,FechaUltimaActividad)
        Me.Location.x = 0
        Me.Location.y = 0
        Me.Name = "Laura Gómez"
        Me.Organization = "Consultores Ejemplo"
        Me.Position = "Modelador de amenazas naturales"
        Me.Phone = "+57 1 5550100"
        Me.Fax = "+57 1 5550101"
        Me.Adress = "Calle 1 # 2-3 Of 100"
        Me.City = "Bogotá"
        Me.AdminArea = "Bogotá"
        Me.ZipCode = ""
        Me.Country = "Colombia"
        Me.Email = "contacto@consultores.example"
        Me.Url = "www.ecapra.org"
        ' Records the version of the running application, as ClearMetadata does.
        Me.VHASTversion = My.Application.Info.Version.ToString
    End Sub
End Class
