<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MetadataEditor
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MetadataEditor))
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ButtonAbrirCarpeta = New System.Windows.Forms.Button()
        Me.TextBoxRuta = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.DateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.TextBoxRestUse = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxRestAccess = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxKeywords = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxAbstract = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxProjVersion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxTitle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBoxFechaUltimaAct = New System.Windows.Forms.TextBox()
        Me.NumericUpDownVEI = New System.Windows.Forms.NumericUpDown()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ComboBoxErupStyle = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBoxLong = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBoxLat = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ComboBoxActType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxStructureType = New System.Windows.Forms.ComboBox()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxVolCountry = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxVolName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TextBoxEmail = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBoxIndConutry = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBoxZipcode = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxAdminArea = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBoxCity = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxAdress = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBoxFax = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxTel = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBoxPosition = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxOrganization = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxIndName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TextBoxVhastVersion = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBoxUrl = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.NumericUpDownVEI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCerrar
        '
        resources.ApplyResources(Me.ButtonCerrar, "ButtonCerrar")
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ToolTip1.SetToolTip(Me.ButtonCerrar, resources.GetString("ButtonCerrar.ToolTip"))
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.ToolTip1.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.ButtonAbrirCarpeta)
        Me.TabPage1.Controls.Add(Me.TextBoxRuta)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.DateTimePicker)
        Me.TabPage1.Controls.Add(Me.TextBoxRestUse)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.TextBoxRestAccess)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBoxKeywords)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBoxAbstract)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextBoxProjVersion)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBoxTitle)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Name = "TabPage1"
        Me.ToolTip1.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ButtonAbrirCarpeta
        '
        resources.ApplyResources(Me.ButtonAbrirCarpeta, "ButtonAbrirCarpeta")
        Me.ButtonAbrirCarpeta.Image = My.Resources.Resources.ExpFiles
        Me.ButtonAbrirCarpeta.Name = "ButtonAbrirCarpeta"
        Me.ToolTip1.SetToolTip(Me.ButtonAbrirCarpeta, resources.GetString("ButtonAbrirCarpeta.ToolTip"))
        Me.ButtonAbrirCarpeta.UseVisualStyleBackColor = True
        '
        'TextBoxRuta
        '
        resources.ApplyResources(Me.TextBoxRuta, "TextBoxRuta")
        Me.TextBoxRuta.Name = "TextBoxRuta"
        Me.ToolTip1.SetToolTip(Me.TextBoxRuta, resources.GetString("TextBoxRuta.ToolTip"))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.ToolTip1.SetToolTip(Me.Label32, resources.GetString("Label32.ToolTip"))
        '
        'DateTimePicker
        '
        resources.ApplyResources(Me.DateTimePicker, "DateTimePicker")
        Me.DateTimePicker.Name = "DateTimePicker"
        Me.ToolTip1.SetToolTip(Me.DateTimePicker, resources.GetString("DateTimePicker.ToolTip"))
        '
        'TextBoxRestUse
        '
        resources.ApplyResources(Me.TextBoxRestUse, "TextBoxRestUse")
        Me.TextBoxRestUse.Name = "TextBoxRestUse"
        Me.ToolTip1.SetToolTip(Me.TextBoxRestUse, resources.GetString("TextBoxRestUse.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'TextBoxRestAccess
        '
        resources.ApplyResources(Me.TextBoxRestAccess, "TextBoxRestAccess")
        Me.TextBoxRestAccess.Name = "TextBoxRestAccess"
        Me.ToolTip1.SetToolTip(Me.TextBoxRestAccess, resources.GetString("TextBoxRestAccess.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'TextBoxKeywords
        '
        resources.ApplyResources(Me.TextBoxKeywords, "TextBoxKeywords")
        Me.TextBoxKeywords.Name = "TextBoxKeywords"
        Me.ToolTip1.SetToolTip(Me.TextBoxKeywords, resources.GetString("TextBoxKeywords.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'TextBoxAbstract
        '
        resources.ApplyResources(Me.TextBoxAbstract, "TextBoxAbstract")
        Me.TextBoxAbstract.Name = "TextBoxAbstract"
        Me.ToolTip1.SetToolTip(Me.TextBoxAbstract, resources.GetString("TextBoxAbstract.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'TextBoxProjVersion
        '
        resources.ApplyResources(Me.TextBoxProjVersion, "TextBoxProjVersion")
        Me.TextBoxProjVersion.Name = "TextBoxProjVersion"
        Me.ToolTip1.SetToolTip(Me.TextBoxProjVersion, resources.GetString("TextBoxProjVersion.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'TextBoxTitle
        '
        resources.ApplyResources(Me.TextBoxTitle, "TextBoxTitle")
        Me.TextBoxTitle.Name = "TextBoxTitle"
        Me.ToolTip1.SetToolTip(Me.TextBoxTitle, resources.GetString("TextBoxTitle.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.TextBoxFechaUltimaAct)
        Me.TabPage2.Controls.Add(Me.NumericUpDownVEI)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.ComboBoxErupStyle)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.TextBoxLong)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.TextBoxLat)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.ComboBoxActType)
        Me.TabPage2.Controls.Add(Me.ComboBoxStructureType)
        Me.TabPage2.Controls.Add(Me.TextBoxDescription)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.TextBoxVolCountry)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.TextBoxVolName)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Name = "TabPage2"
        Me.ToolTip1.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TextBoxFechaUltimaAct
        '
        resources.ApplyResources(Me.TextBoxFechaUltimaAct, "TextBoxFechaUltimaAct")
        Me.TextBoxFechaUltimaAct.Name = "TextBoxFechaUltimaAct"
        Me.ToolTip1.SetToolTip(Me.TextBoxFechaUltimaAct, resources.GetString("TextBoxFechaUltimaAct.ToolTip"))
        '
        'NumericUpDownVEI
        '
        resources.ApplyResources(Me.NumericUpDownVEI, "NumericUpDownVEI")
        Me.NumericUpDownVEI.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDownVEI.Name = "NumericUpDownVEI"
        Me.ToolTip1.SetToolTip(Me.NumericUpDownVEI, resources.GetString("NumericUpDownVEI.ToolTip"))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.ToolTip1.SetToolTip(Me.Label31, resources.GetString("Label31.ToolTip"))
        '
        'ComboBoxErupStyle
        '
        resources.ApplyResources(Me.ComboBoxErupStyle, "ComboBoxErupStyle")
        Me.ComboBoxErupStyle.FormattingEnabled = True
        Me.ComboBoxErupStyle.Items.AddRange(New Object() {resources.GetString("ComboBoxErupStyle.Items"), resources.GetString("ComboBoxErupStyle.Items1"), resources.GetString("ComboBoxErupStyle.Items2"), resources.GetString("ComboBoxErupStyle.Items3"), resources.GetString("ComboBoxErupStyle.Items4"), resources.GetString("ComboBoxErupStyle.Items5")})
        Me.ComboBoxErupStyle.Name = "ComboBoxErupStyle"
        Me.ToolTip1.SetToolTip(Me.ComboBoxErupStyle, resources.GetString("ComboBoxErupStyle.ToolTip"))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.ToolTip1.SetToolTip(Me.Label30, resources.GetString("Label30.ToolTip"))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.ToolTip1.SetToolTip(Me.Label29, resources.GetString("Label29.ToolTip"))
        '
        'TextBoxLong
        '
        resources.ApplyResources(Me.TextBoxLong, "TextBoxLong")
        Me.TextBoxLong.Name = "TextBoxLong"
        Me.ToolTip1.SetToolTip(Me.TextBoxLong, resources.GetString("TextBoxLong.ToolTip"))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.ToolTip1.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'TextBoxLat
        '
        resources.ApplyResources(Me.TextBoxLat, "TextBoxLat")
        Me.TextBoxLat.Name = "TextBoxLat"
        Me.ToolTip1.SetToolTip(Me.TextBoxLat, resources.GetString("TextBoxLat.ToolTip"))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.ToolTip1.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
        '
        'ComboBoxActType
        '
        resources.ApplyResources(Me.ComboBoxActType, "ComboBoxActType")
        Me.ComboBoxActType.FormattingEnabled = True
        Me.ComboBoxActType.Items.AddRange(New Object() {resources.GetString("ComboBoxActType.Items"), resources.GetString("ComboBoxActType.Items1"), resources.GetString("ComboBoxActType.Items2")})
        Me.ComboBoxActType.Name = "ComboBoxActType"
        Me.ToolTip1.SetToolTip(Me.ComboBoxActType, resources.GetString("ComboBoxActType.ToolTip"))
        '
        'ComboBoxStructureType
        '
        resources.ApplyResources(Me.ComboBoxStructureType, "ComboBoxStructureType")
        Me.ComboBoxStructureType.FormattingEnabled = True
        Me.ComboBoxStructureType.Items.AddRange(New Object() {resources.GetString("ComboBoxStructureType.Items"), resources.GetString("ComboBoxStructureType.Items1"), resources.GetString("ComboBoxStructureType.Items2"), resources.GetString("ComboBoxStructureType.Items3")})
        Me.ComboBoxStructureType.Name = "ComboBoxStructureType"
        Me.ToolTip1.SetToolTip(Me.ComboBoxStructureType, resources.GetString("ComboBoxStructureType.ToolTip"))
        '
        'TextBoxDescription
        '
        resources.ApplyResources(Me.TextBoxDescription, "TextBoxDescription")
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.ToolTip1.SetToolTip(Me.TextBoxDescription, resources.GetString("TextBoxDescription.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.ToolTip1.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'TextBoxVolCountry
        '
        resources.ApplyResources(Me.TextBoxVolCountry, "TextBoxVolCountry")
        Me.TextBoxVolCountry.Name = "TextBoxVolCountry"
        Me.ToolTip1.SetToolTip(Me.TextBoxVolCountry, resources.GetString("TextBoxVolCountry.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'TextBoxVolName
        '
        resources.ApplyResources(Me.TextBoxVolName, "TextBoxVolName")
        Me.TextBoxVolName.Name = "TextBoxVolName"
        Me.ToolTip1.SetToolTip(Me.TextBoxVolName, resources.GetString("TextBoxVolName.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.TextBoxEmail)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.TextBoxIndConutry)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.TextBoxZipcode)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.TextBoxAdminArea)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.TabPage3.Controls.Add(Me.TextBoxCity)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.TextBoxAdress)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.TextBoxFax)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.TextBoxTel)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.TextBoxPosition)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.TextBoxOrganization)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.TextBoxIndName)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Name = "TabPage3"
        Me.ToolTip1.SetToolTip(Me.TabPage3, resources.GetString("TabPage3.ToolTip"))
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TextBoxEmail
        '
        resources.ApplyResources(Me.TextBoxEmail, "TextBoxEmail")
        Me.TextBoxEmail.Name = "TextBoxEmail"
        Me.ToolTip1.SetToolTip(Me.TextBoxEmail, resources.GetString("TextBoxEmail.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.ToolTip1.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'TextBoxIndConutry
        '
        resources.ApplyResources(Me.TextBoxIndConutry, "TextBoxIndConutry")
        Me.TextBoxIndConutry.Name = "TextBoxIndConutry"
        Me.ToolTip1.SetToolTip(Me.TextBoxIndConutry, resources.GetString("TextBoxIndConutry.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'TextBoxZipcode
        '
        resources.ApplyResources(Me.TextBoxZipcode, "TextBoxZipcode")
        Me.TextBoxZipcode.Name = "TextBoxZipcode"
        Me.ToolTip1.SetToolTip(Me.TextBoxZipcode, resources.GetString("TextBoxZipcode.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'TextBoxAdminArea
        '
        resources.ApplyResources(Me.TextBoxAdminArea, "TextBoxAdminArea")
        Me.TextBoxAdminArea.Name = "TextBoxAdminArea"
        Me.ToolTip1.SetToolTip(Me.TextBoxAdminArea, resources.GetString("TextBoxAdminArea.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.ToolTip1.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'TextBoxCity
        '
        resources.ApplyResources(Me.TextBoxCity, "TextBoxCity")
        Me.TextBoxCity.Name = "TextBoxCity"
        Me.ToolTip1.SetToolTip(Me.TextBoxCity, resources.GetString("TextBoxCity.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.ToolTip1.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'TextBoxAdress
        '
        resources.ApplyResources(Me.TextBoxAdress, "TextBoxAdress")
        Me.TextBoxAdress.Name = "TextBoxAdress"
        Me.ToolTip1.SetToolTip(Me.TextBoxAdress, resources.GetString("TextBoxAdress.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.ToolTip1.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'TextBoxFax
        '
        resources.ApplyResources(Me.TextBoxFax, "TextBoxFax")
        Me.TextBoxFax.Name = "TextBoxFax"
        Me.ToolTip1.SetToolTip(Me.TextBoxFax, resources.GetString("TextBoxFax.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.ToolTip1.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'TextBoxTel
        '
        resources.ApplyResources(Me.TextBoxTel, "TextBoxTel")
        Me.TextBoxTel.Name = "TextBoxTel"
        Me.ToolTip1.SetToolTip(Me.TextBoxTel, resources.GetString("TextBoxTel.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.ToolTip1.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'TextBoxPosition
        '
        resources.ApplyResources(Me.TextBoxPosition, "TextBoxPosition")
        Me.TextBoxPosition.Name = "TextBoxPosition"
        Me.ToolTip1.SetToolTip(Me.TextBoxPosition, resources.GetString("TextBoxPosition.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.ToolTip1.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'TextBoxOrganization
        '
        resources.ApplyResources(Me.TextBoxOrganization, "TextBoxOrganization")
        Me.TextBoxOrganization.Name = "TextBoxOrganization"
        Me.ToolTip1.SetToolTip(Me.TextBoxOrganization, resources.GetString("TextBoxOrganization.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'TextBoxIndName
        '
        resources.ApplyResources(Me.TextBoxIndName, "TextBoxIndName")
        Me.TextBoxIndName.Name = "TextBoxIndName"
        Me.ToolTip1.SetToolTip(Me.TextBoxIndName, resources.GetString("TextBoxIndName.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.ToolTip1.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.TextBoxVhastVersion)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.TextBoxUrl)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Name = "TabPage4"
        Me.ToolTip1.SetToolTip(Me.TabPage4, resources.GetString("TabPage4.ToolTip"))
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TextBoxVhastVersion
        '
        resources.ApplyResources(Me.TextBoxVhastVersion, "TextBoxVhastVersion")
        Me.TextBoxVhastVersion.Name = "TextBoxVhastVersion"
        Me.ToolTip1.SetToolTip(Me.TextBoxVhastVersion, resources.GetString("TextBoxVhastVersion.ToolTip"))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.ToolTip1.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
        '
        'TextBoxUrl
        '
        resources.ApplyResources(Me.TextBoxUrl, "TextBoxUrl")
        Me.TextBoxUrl.Name = "TextBoxUrl"
        Me.ToolTip1.SetToolTip(Me.TextBoxUrl, resources.GetString("TextBoxUrl.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.ToolTip1.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'MetadataEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MetadataEditor"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.NumericUpDownVEI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxKeywords As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAbstract As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxProjVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents DateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBoxRestUse As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRestAccess As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVolName As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVolCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxActType As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxStructureType As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBoxIndConutry As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZipcode As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdminArea As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCity As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdress As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFax As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTel As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPosition As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBoxOrganization As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBoxIndName As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVhastVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLong As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLat As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxErupStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownVEI As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonAbrirCarpeta As System.Windows.Forms.Button
    Friend WithEvents TextBoxRuta As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBoxFechaUltimaAct As System.Windows.Forms.TextBox
End Class
