<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelVolcanes
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelVolcanes))
        Me.GroupBoxVol = New System.Windows.Forms.GroupBox
        Me.ComboBoxPais = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListVolcanes = New System.Windows.Forms.ListBox
        Me.GroupBoxCar = New System.Windows.Forms.GroupBox
        Me.TextBoxActividad = New System.Windows.Forms.TextBox
        Me.PictureBoxFotos = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxDesc = New System.Windows.Forms.TextBox
        Me.TextBoxFechaUlt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBoxMaxVEI = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBoxVolErup = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBoxVolEstruct = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ButtonGE = New System.Windows.Forms.Button
        Me.ButtonUpLoadVolcano = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonDelVol = New System.Windows.Forms.Button
        Me.ButtonAddVol = New System.Windows.Forms.Button
        Me.ButtonCopiarImagen = New System.Windows.Forms.Button
        Me.ButtonCopiarProps = New System.Windows.Forms.Button
        Me.ButtonEditarProps = New System.Windows.Forms.Button
        Me.ButtonActualizar = New System.Windows.Forms.Button
        Me.GroupBoxVol.SuspendLayout()
        Me.GroupBoxCar.SuspendLayout()
        CType(Me.PictureBoxFotos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxVol
        '
        resources.ApplyResources(Me.GroupBoxVol, "GroupBoxVol")
        Me.GroupBoxVol.Controls.Add(Me.ComboBoxPais)
        Me.GroupBoxVol.Controls.Add(Me.Label3)
        Me.GroupBoxVol.Controls.Add(Me.ListVolcanes)
        Me.GroupBoxVol.Name = "GroupBoxVol"
        Me.GroupBoxVol.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxVol, resources.GetString("GroupBoxVol.ToolTip"))
        '
        'ComboBoxPais
        '
        resources.ApplyResources(Me.ComboBoxPais, "ComboBoxPais")
        Me.ComboBoxPais.FormattingEnabled = True
        Me.ComboBoxPais.Items.AddRange(New Object() {resources.GetString("ComboBoxPais.Items"), resources.GetString("ComboBoxPais.Items1"), resources.GetString("ComboBoxPais.Items2"), resources.GetString("ComboBoxPais.Items3")})
        Me.ComboBoxPais.Name = "ComboBoxPais"
        Me.ToolTip1.SetToolTip(Me.ComboBoxPais, resources.GetString("ComboBoxPais.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'ListVolcanes
        '
        resources.ApplyResources(Me.ListVolcanes, "ListVolcanes")
        Me.ListVolcanes.FormattingEnabled = True
        Me.ListVolcanes.Name = "ListVolcanes"
        Me.ToolTip1.SetToolTip(Me.ListVolcanes, resources.GetString("ListVolcanes.ToolTip"))
        '
        'GroupBoxCar
        '
        resources.ApplyResources(Me.GroupBoxCar, "GroupBoxCar")
        Me.GroupBoxCar.Controls.Add(Me.TextBoxActividad)
        Me.GroupBoxCar.Controls.Add(Me.PictureBoxFotos)
        Me.GroupBoxCar.Controls.Add(Me.Label2)
        Me.GroupBoxCar.Controls.Add(Me.Label1)
        Me.GroupBoxCar.Controls.Add(Me.TextBoxDesc)
        Me.GroupBoxCar.Controls.Add(Me.TextBoxFechaUlt)
        Me.GroupBoxCar.Controls.Add(Me.Label10)
        Me.GroupBoxCar.Controls.Add(Me.TextBoxMaxVEI)
        Me.GroupBoxCar.Controls.Add(Me.Label9)
        Me.GroupBoxCar.Controls.Add(Me.TextBoxVolErup)
        Me.GroupBoxCar.Controls.Add(Me.Label8)
        Me.GroupBoxCar.Controls.Add(Me.TextBoxVolEstruct)
        Me.GroupBoxCar.Controls.Add(Me.Label7)
        Me.GroupBoxCar.Name = "GroupBoxCar"
        Me.GroupBoxCar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxCar, resources.GetString("GroupBoxCar.ToolTip"))
        '
        'TextBoxActividad
        '
        resources.ApplyResources(Me.TextBoxActividad, "TextBoxActividad")
        Me.TextBoxActividad.Name = "TextBoxActividad"
        Me.ToolTip1.SetToolTip(Me.TextBoxActividad, resources.GetString("TextBoxActividad.ToolTip"))
        '
        'PictureBoxFotos
        '
        resources.ApplyResources(Me.PictureBoxFotos, "PictureBoxFotos")
        Me.PictureBoxFotos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxFotos.Name = "PictureBoxFotos"
        Me.PictureBoxFotos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxFotos, resources.GetString("PictureBoxFotos.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'TextBoxDesc
        '
        resources.ApplyResources(Me.TextBoxDesc, "TextBoxDesc")
        Me.TextBoxDesc.Name = "TextBoxDesc"
        Me.ToolTip1.SetToolTip(Me.TextBoxDesc, resources.GetString("TextBoxDesc.ToolTip"))
        '
        'TextBoxFechaUlt
        '
        resources.ApplyResources(Me.TextBoxFechaUlt, "TextBoxFechaUlt")
        Me.TextBoxFechaUlt.Name = "TextBoxFechaUlt"
        Me.ToolTip1.SetToolTip(Me.TextBoxFechaUlt, resources.GetString("TextBoxFechaUlt.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'TextBoxMaxVEI
        '
        resources.ApplyResources(Me.TextBoxMaxVEI, "TextBoxMaxVEI")
        Me.TextBoxMaxVEI.Name = "TextBoxMaxVEI"
        Me.ToolTip1.SetToolTip(Me.TextBoxMaxVEI, resources.GetString("TextBoxMaxVEI.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'TextBoxVolErup
        '
        resources.ApplyResources(Me.TextBoxVolErup, "TextBoxVolErup")
        Me.TextBoxVolErup.Name = "TextBoxVolErup"
        Me.ToolTip1.SetToolTip(Me.TextBoxVolErup, resources.GetString("TextBoxVolErup.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'TextBoxVolEstruct
        '
        resources.ApplyResources(Me.TextBoxVolEstruct, "TextBoxVolEstruct")
        Me.TextBoxVolEstruct.Name = "TextBoxVolEstruct"
        Me.ToolTip1.SetToolTip(Me.TextBoxVolEstruct, resources.GetString("TextBoxVolEstruct.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'ButtonGE
        '
        resources.ApplyResources(Me.ButtonGE, "ButtonGE")
        Me.ButtonGE.Name = "ButtonGE"
        Me.ToolTip1.SetToolTip(Me.ButtonGE, resources.GetString("ButtonGE.ToolTip"))
        Me.ButtonGE.UseVisualStyleBackColor = True
        '
        'ButtonUpLoadVolcano
        '
        resources.ApplyResources(Me.ButtonUpLoadVolcano, "ButtonUpLoadVolcano")
        Me.ButtonUpLoadVolcano.Image = My.Resources.Resources.vhload
        Me.ButtonUpLoadVolcano.Name = "ButtonUpLoadVolcano"
        Me.ToolTip1.SetToolTip(Me.ButtonUpLoadVolcano, resources.GetString("ButtonUpLoadVolcano.ToolTip"))
        Me.ButtonUpLoadVolcano.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'ButtonDelVol
        '
        resources.ApplyResources(Me.ButtonDelVol, "ButtonDelVol")
        Me.ButtonDelVol.Image = My.Resources.Resources.Delvol
        Me.ButtonDelVol.Name = "ButtonDelVol"
        Me.ToolTip1.SetToolTip(Me.ButtonDelVol, resources.GetString("ButtonDelVol.ToolTip"))
        Me.ButtonDelVol.UseVisualStyleBackColor = True
        '
        'ButtonAddVol
        '
        resources.ApplyResources(Me.ButtonAddVol, "ButtonAddVol")
        Me.ButtonAddVol.Image = My.Resources.Resources.Addvol
        Me.ButtonAddVol.Name = "ButtonAddVol"
        Me.ToolTip1.SetToolTip(Me.ButtonAddVol, resources.GetString("ButtonAddVol.ToolTip"))
        Me.ButtonAddVol.UseVisualStyleBackColor = True
        '
        'ButtonCopiarImagen
        '
        resources.ApplyResources(Me.ButtonCopiarImagen, "ButtonCopiarImagen")
        Me.ButtonCopiarImagen.Image = My.Resources.Resources.Her4
        Me.ButtonCopiarImagen.Name = "ButtonCopiarImagen"
        Me.ToolTip1.SetToolTip(Me.ButtonCopiarImagen, resources.GetString("ButtonCopiarImagen.ToolTip"))
        Me.ButtonCopiarImagen.UseVisualStyleBackColor = True
        '
        'ButtonCopiarProps
        '
        resources.ApplyResources(Me.ButtonCopiarProps, "ButtonCopiarProps")
        Me.ButtonCopiarProps.Image = My.Resources.Resources.Her5
        Me.ButtonCopiarProps.Name = "ButtonCopiarProps"
        Me.ToolTip1.SetToolTip(Me.ButtonCopiarProps, resources.GetString("ButtonCopiarProps.ToolTip"))
        Me.ButtonCopiarProps.UseVisualStyleBackColor = True
        '
        'ButtonEditarProps
        '
        resources.ApplyResources(Me.ButtonEditarProps, "ButtonEditarProps")
        Me.ButtonEditarProps.Image = My.Resources.Resources.Savevol
        Me.ButtonEditarProps.Name = "ButtonEditarProps"
        Me.ToolTip1.SetToolTip(Me.ButtonEditarProps, resources.GetString("ButtonEditarProps.ToolTip"))
        Me.ButtonEditarProps.UseVisualStyleBackColor = True
        '
        'ButtonActualizar
        '
        resources.ApplyResources(Me.ButtonActualizar, "ButtonActualizar")
        Me.ButtonActualizar.Name = "ButtonActualizar"
        Me.ToolTip1.SetToolTip(Me.ButtonActualizar, resources.GetString("ButtonActualizar.ToolTip"))
        Me.ButtonActualizar.UseVisualStyleBackColor = True
        '
        'PanelVolcanes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ButtonActualizar)
        Me.Controls.Add(Me.ButtonEditarProps)
        Me.Controls.Add(Me.ButtonCopiarProps)
        Me.Controls.Add(Me.ButtonCopiarImagen)
        Me.Controls.Add(Me.ButtonAddVol)
        Me.Controls.Add(Me.ButtonDelVol)
        Me.Controls.Add(Me.GroupBoxVol)
        Me.Controls.Add(Me.GroupBoxCar)
        Me.Controls.Add(Me.ButtonGE)
        Me.Controls.Add(Me.ButtonUpLoadVolcano)
        Me.Name = "PanelVolcanes"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBoxVol.ResumeLayout(False)
        Me.GroupBoxVol.PerformLayout()
        Me.GroupBoxCar.ResumeLayout(False)
        Me.GroupBoxCar.PerformLayout()
        CType(Me.PictureBoxFotos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxVol As System.Windows.Forms.GroupBox
    Friend WithEvents ListVolcanes As System.Windows.Forms.ListBox
    Friend WithEvents GroupBoxCar As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxFechaUlt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMaxVEI As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVolErup As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVolEstruct As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBoxFotos As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxActividad As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonUpLoadVolcano As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonGE As System.Windows.Forms.Button
    Friend WithEvents ComboBoxPais As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonDelVol As System.Windows.Forms.Button
    Friend WithEvents ButtonAddVol As System.Windows.Forms.Button
    Friend WithEvents ButtonCopiarImagen As System.Windows.Forms.Button
    Friend WithEvents ButtonCopiarProps As System.Windows.Forms.Button
    Friend WithEvents ButtonEditarProps As System.Windows.Forms.Button
    Friend WithEvents ButtonActualizar As System.Windows.Forms.Button

End Class
