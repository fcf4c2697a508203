' Shows the shared Main.Metadata record in this form's controls and writes the edited values back
' into it. Loading copies each field into a control, first giving the record an empty volcano
' entry if it has none. The close button checks that both coordinates convert to numbers, then
' saves every field and closes; closing any other way writes nothing back. Load and save both
' report errors through Main.showError and stop at the field that failed.
Imports System.IO

Public Class MetadataEditor

  Private Sub MetadataEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.CenterToScreen()
    LoadMetadata()
  End Sub

  Private Sub CreateVolcano()
    ' Builds a volcano with empty text, zero and today's date; it runs only when Volcano is
    ' Nothing, and SaveMetadata then writes into Volcano without checking it first.
    Main.Metadata.Volcano = New Volcan("", "", "", "", "", 0, Today, "", "")
  End Sub

  Private Sub LoadMetadata()
    Try
      TextBoxTitle.Text = Main.Metadata.Project
      ' In Visual Basic, comparing a string to Nothing with = also matches an empty string, so
      ' either value disables the folder button.
      If Main.CurrentProject = Nothing Then
        TextBoxRuta.Text = ""
        ButtonAbrirCarpeta.Enabled = False
      Else
        TextBoxRuta.Text = Main.CurrentProject
        ButtonAbrirCarpeta.Enabled = True
      End If
      ' A date outside the picker's MinDate..MaxDate range is not shown, so the rest of the load still runs.
      If Main.Metadata.Creationdate >= DateTimePicker.MinDate AndAlso Main.Metadata.Creationdate <= DateTimePicker.MaxDate Then
        DateTimePicker.Value = Main.Metadata.Creationdate
      End If
      TextBoxProjVersion.Text = Main.Metadata.ProjectVersion
      TextBoxAbstract.Text = Main.Metadata.Abstract
      TextBoxKeywords.Text = Main.Metadata.Keyword
      TextBoxRestAccess.Text = Main.Metadata.AccConst
      TextBoxRestUse.Text = Main.Metadata.UseConst

      If IsNothing(Main.Metadata.Volcano) Then
        CreateVolcano()
      End If

      TextBoxVolName.Text = Main.Metadata.Volcano.Nombre
      TextBoxVolCountry.Text = Main.Metadata.Volcano.Pais
      ' CStr here and CDbl in SaveMetadata both use the current culture, so "-78.4" converts back
      ' the same way when the decimal separator is a period.
      TextBoxLong.Text = CStr(Main.Metadata.Location.x)
      TextBoxLat.Text = CStr(Main.Metadata.Location.y)
      TextBoxFechaUltimaAct.Text = Main.Metadata.Volcano.FechaUltimaActividad
      ComboBoxActType.Text = Main.Metadata.Volcano.TipoActividad
      ComboBoxStructureType.Text = Main.Metadata.Volcano.TipoEstructura
      ComboBoxErupStyle.Text = Main.Metadata.Volcano.TipoErupcion
      ' A value outside the control's range is limited to it, so the fields below still load.
      NumericUpDownVEI.Value = Math.Max(NumericUpDownVEI.Minimum, Math.Min(NumericUpDownVEI.Maximum, CDec(Main.Metadata.Volcano.MaximoVEI)))
      TextBoxDescription.Text = Main.Metadata.Volcano.Descripcion
      TextBoxIndName.Text = Main.Metadata.Name
      TextBoxOrganization.Text = Main.Metadata.Organization
      TextBoxPosition.Text = Main.Metadata.Position
      TextBoxTel.Text = Main.Metadata.Phone
      TextBoxFax.Text = Main.Metadata.Fax
      TextBoxAdress.Text = Main.Metadata.Adress
      TextBoxCity.Text = Main.Metadata.City
      TextBoxAdminArea.Text = Main.Metadata.AdminArea
      TextBoxZipcode.Text = Main.Metadata.ZipCode
      TextBoxIndConutry.Text = Main.Metadata.Country
      TextBoxEmail.Text = Main.Metadata.Email
      TextBoxUrl.Text = Main.Metadata.Url
      ' The box shows the version from the last save; SaveMetadata ignores it and writes the
      ' running application's version instead.
      TextBoxVhastVersion.Text = Main.Metadata.VHASTversion
    Catch ex As Exception
      ' A failure skips all remaining fields, so later controls keep whatever they held, while the
      ' earlier ones are already filled.
      Main.showError(ex)
    End Try
  End Sub

  Private Sub SaveMetadata()
    Try
      Main.Metadata.Project = TextBoxTitle.Text
      Main.Metadata.Creationdate = DateTimePicker.Value
      Main.Metadata.ProjectVersion = TextBoxProjVersion.Text
      Main.Metadata.Abstract = TextBoxAbstract.Text
      Main.Metadata.Keyword = TextBoxKeywords.Text
      Main.Metadata.AccConst = TextBoxRestAccess.Text
      Main.Metadata.UseConst = TextBoxRestUse.Text

      Main.Metadata.Volcano.Nombre = TextBoxVolName.Text
      Main.Metadata.Volcano.Pais = TextBoxVolCountry.Text
      Main.Metadata.Location.x = CDbl(TextBoxLong.Text)
      Main.Metadata.Location.y = CDbl(TextBoxLat.Text)
      Main.Metadata.Volcano.FechaUltimaActividad = TextBoxFechaUltimaAct.Text
      Main.Metadata.Volcano.TipoActividad = ComboBoxActType.Text
      Main.Metadata.Volcano.TipoEstructura = ComboBoxStructureType.Text
      Main.Metadata.Volcano.TipoErupcion = ComboBoxErupStyle.Text
      ' CInt rounds a fractional value to the nearest integer, with halves going to even, so 2.5
      ' becomes 2.
      Main.Metadata.Volcano.MaximoVEI = CInt(NumericUpDownVEI.Value)
      Main.Metadata.Volcano.Descripcion = TextBoxDescription.Text
      Main.Metadata.Name = TextBoxIndName.Text
      Main.Metadata.Organization = TextBoxOrganization.Text
      Main.Metadata.Position = TextBoxPosition.Text
      Main.Metadata.Phone = TextBoxTel.Text
      Main.Metadata.Fax = TextBoxFax.Text
      Main.Metadata.Adress = TextBoxAdress.Text
      Main.Metadata.City = TextBoxCity.Text
      Main.Metadata.AdminArea = TextBoxAdminArea.Text
      Main.Metadata.ZipCode = TextBoxZipcode.Text
      Main.Metadata.Country = TextBoxIndConutry.Text
      Main.Metadata.Email = TextBoxEmail.Text
      Main.Metadata.Url = TextBoxUrl.Text
      Main.Metadata.VHASTversion = My.Application.Info.Version.ToString()
    Catch ex As Exception
      ' Fields assigned before the failing line are already in Main.Metadata, and the form still
      ' closes, because ButtonCerrar_Click does not see the outcome.
      Main.showError(ex)
    End Try
  End Sub

  Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
    ' Coordinates are converted first, so unreadable ones keep the form open with nothing saved.
    Try
      Dim lon As Double = CDbl(TextBoxLong.Text)
      Dim lat As Double = CDbl(TextBoxLat.Text)
    Catch ex As Exception
      Main.showError(ex)
      Return
    End Try
    ' SaveMetadata converts the same texts again; the check above only decides whether saving may
    ' start.
    SaveMetadata()
    Me.Close()
  End Sub

  Private Sub ButtonAbrirCarpeta_Click(sender As Object, e As EventArgs) Handles ButtonAbrirCarpeta.Click
    ' The button is already disabled when there is no project path; this check repeats that guard
    ' so Path.GetDirectoryName only receives a set path.
    If Main.CurrentProject = Nothing Then
    Else
      System.Diagnostics.Process.Start(Path.GetDirectoryName(Main.CurrentProject))
    End If
  End Sub
End Class
