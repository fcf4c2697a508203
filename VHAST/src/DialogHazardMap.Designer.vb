<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogHazardMap
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogHazardMap))
        Me.DomainUpDownNInt = New System.Windows.Forms.DomainUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAddTret = New System.Windows.Forms.Button()
        Me.ButtonInvertCheck = New System.Windows.Forms.Button()
        Me.ButtonCheckAll = New System.Windows.Forms.Button()
        Me.RadioButtonEsc = New System.Windows.Forms.RadioButton()
        Me.RadioButtonHaz = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckedListBoxTret = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DomainUpDownNInt
        '
        resources.ApplyResources(Me.DomainUpDownNInt, "DomainUpDownNInt")
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items1"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items2"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items3"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items4"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items5"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items6"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items7"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items8"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items9"))
        Me.DomainUpDownNInt.Items.Add(resources.GetString("DomainUpDownNInt.Items10"))
        Me.DomainUpDownNInt.Name = "DomainUpDownNInt"
        Me.ToolTip1.SetToolTip(Me.DomainUpDownNInt, resources.GetString("DomainUpDownNInt.ToolTip"))
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.ToolTip1.SetToolTip(Me.OK_Button, resources.GetString("OK_Button.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.ToolTip1.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'ButtonAddTret
        '
        resources.ApplyResources(Me.ButtonAddTret, "ButtonAddTret")
        Me.ButtonAddTret.Image = My.Resources.Resources.AddMax
        Me.ButtonAddTret.Name = "ButtonAddTret"
        Me.ToolTip1.SetToolTip(Me.ButtonAddTret, resources.GetString("ButtonAddTret.ToolTip"))
        Me.ButtonAddTret.UseVisualStyleBackColor = True
        '
        'ButtonInvertCheck
        '
        resources.ApplyResources(Me.ButtonInvertCheck, "ButtonInvertCheck")
        Me.ButtonInvertCheck.Image = My.Resources.Resources.CambiarSel
        Me.ButtonInvertCheck.Name = "ButtonInvertCheck"
        Me.ToolTip1.SetToolTip(Me.ButtonInvertCheck, resources.GetString("ButtonInvertCheck.ToolTip"))
        Me.ButtonInvertCheck.UseVisualStyleBackColor = True
        '
        'ButtonCheckAll
        '
        resources.ApplyResources(Me.ButtonCheckAll, "ButtonCheckAll")
        Me.ButtonCheckAll.Image = My.Resources.Resources.Aer8
        Me.ButtonCheckAll.Name = "ButtonCheckAll"
        Me.ToolTip1.SetToolTip(Me.ButtonCheckAll, resources.GetString("ButtonCheckAll.ToolTip"))
        Me.ButtonCheckAll.UseVisualStyleBackColor = True
        '
        'RadioButtonEsc
        '
        resources.ApplyResources(Me.RadioButtonEsc, "RadioButtonEsc")
        Me.RadioButtonEsc.Checked = True
        Me.RadioButtonEsc.Name = "RadioButtonEsc"
        Me.RadioButtonEsc.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButtonEsc, resources.GetString("RadioButtonEsc.ToolTip"))
        Me.RadioButtonEsc.UseVisualStyleBackColor = True
        '
        'RadioButtonHaz
        '
        resources.ApplyResources(Me.RadioButtonHaz, "RadioButtonHaz")
        Me.RadioButtonHaz.Name = "RadioButtonHaz"
        Me.ToolTip1.SetToolTip(Me.RadioButtonHaz, resources.GetString("RadioButtonHaz.ToolTip"))
        Me.RadioButtonHaz.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ButtonAddTret)
        Me.GroupBox1.Controls.Add(Me.ButtonInvertCheck)
        Me.GroupBox1.Controls.Add(Me.ButtonCheckAll)
        Me.GroupBox1.Controls.Add(Me.CheckedListBoxTret)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'CheckedListBoxTret
        '
        resources.ApplyResources(Me.CheckedListBoxTret, "CheckedListBoxTret")
        Me.CheckedListBoxTret.FormattingEnabled = True
        Me.CheckedListBoxTret.Items.AddRange(New Object() {resources.GetString("CheckedListBoxTret.Items"), resources.GetString("CheckedListBoxTret.Items1"), resources.GetString("CheckedListBoxTret.Items2"), resources.GetString("CheckedListBoxTret.Items3"), resources.GetString("CheckedListBoxTret.Items4"), resources.GetString("CheckedListBoxTret.Items5"), resources.GetString("CheckedListBoxTret.Items6")})
        Me.CheckedListBoxTret.Name = "CheckedListBoxTret"
        Me.ToolTip1.SetToolTip(Me.CheckedListBoxTret, resources.GetString("CheckedListBoxTret.ToolTip"))
        '
        'DialogHazardMap
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.DomainUpDownNInt)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.RadioButtonEsc)
        Me.Controls.Add(Me.RadioButtonHaz)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DialogHazardMap"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DomainUpDownNInt As System.Windows.Forms.DomainUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonAddTret As System.Windows.Forms.Button
    Friend WithEvents ButtonInvertCheck As System.Windows.Forms.Button
    Friend WithEvents ButtonCheckAll As System.Windows.Forms.Button
    Friend WithEvents RadioButtonEsc As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonHaz As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckedListBoxTret As System.Windows.Forms.CheckedListBox

End Class
