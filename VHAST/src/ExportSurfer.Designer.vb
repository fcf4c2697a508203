<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportSurfer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportSurfer))
        Me.LabelTretCeniza = New System.Windows.Forms.Label()
        Me.TextBoxTopo = New System.Windows.Forms.TextBox()
        Me.ComboBoxCenizaMom = New System.Windows.Forms.ComboBox()
        Me.TextBoxTretCeniza = New System.Windows.Forms.TextBox()
        Me.GroupBoxCeniza = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBoxAUCeniza = New System.Windows.Forms.CheckBox()
        Me.ComboBoxCenizaEsc = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxCenizaAme = New System.Windows.Forms.TextBox()
        Me.TextBoxLavaAme = New System.Windows.Forms.TextBox()
        Me.LabelTretPiro = New System.Windows.Forms.Label()
        Me.GroupBoxPiro = New System.Windows.Forms.GroupBox()
        Me.ComboBoxPiroMom = New System.Windows.Forms.ComboBox()
        Me.TextBoxTretPiro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBoxAUPiro = New System.Windows.Forms.CheckBox()
        Me.ComboBoxPiroEsc = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxPiroAme = New System.Windows.Forms.TextBox()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.CheckBoxLava = New System.Windows.Forms.CheckBox()
        Me.CheckBoxPiro = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxCeniza = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBoxTopo = New System.Windows.Forms.GroupBox()
        Me.GroupBoxLimites = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxS = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxN = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxE = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxW = New System.Windows.Forms.TextBox()
        Me.CheckBoxLimites = New System.Windows.Forms.CheckBox()
        Me.GroupBoxLava = New System.Windows.Forms.GroupBox()
        Me.LabelTretLava = New System.Windows.Forms.Label()
        Me.TextBoxTretLava = New System.Windows.Forms.TextBox()
        Me.CheckBoxAULava = New System.Windows.Forms.CheckBox()
        Me.ComboBoxLavaMom = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxLavaEsc = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonScripter = New System.Windows.Forms.Button()
        Me.TextBoxScripter = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxCeniza.SuspendLayout()
        Me.GroupBoxPiro.SuspendLayout()
        Me.GroupBoxTopo.SuspendLayout()
        Me.GroupBoxLimites.SuspendLayout()
        Me.GroupBoxLava.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelTretCeniza
        '
        resources.ApplyResources(Me.LabelTretCeniza, "LabelTretCeniza")
        Me.LabelTretCeniza.Name = "LabelTretCeniza"
        Me.ToolTip1.SetToolTip(Me.LabelTretCeniza, resources.GetString("LabelTretCeniza.ToolTip"))
        '
        'TextBoxTopo
        '
        resources.ApplyResources(Me.TextBoxTopo, "TextBoxTopo")
        Me.TextBoxTopo.Name = "TextBoxTopo"
        Me.ToolTip1.SetToolTip(Me.TextBoxTopo, resources.GetString("TextBoxTopo.ToolTip"))
        '
        'ComboBoxCenizaMom
        '
        resources.ApplyResources(Me.ComboBoxCenizaMom, "ComboBoxCenizaMom")
        Me.ComboBoxCenizaMom.FormattingEnabled = True
        Me.ComboBoxCenizaMom.Items.AddRange(New Object() {resources.GetString("ComboBoxCenizaMom.Items"), resources.GetString("ComboBoxCenizaMom.Items1")})
        Me.ComboBoxCenizaMom.Name = "ComboBoxCenizaMom"
        Me.ToolTip1.SetToolTip(Me.ComboBoxCenizaMom, resources.GetString("ComboBoxCenizaMom.ToolTip"))
        '
        'TextBoxTretCeniza
        '
        resources.ApplyResources(Me.TextBoxTretCeniza, "TextBoxTretCeniza")
        Me.TextBoxTretCeniza.Name = "TextBoxTretCeniza"
        Me.ToolTip1.SetToolTip(Me.TextBoxTretCeniza, resources.GetString("TextBoxTretCeniza.ToolTip"))
        '
        'GroupBoxCeniza
        '
        resources.ApplyResources(Me.GroupBoxCeniza, "GroupBoxCeniza")
        Me.GroupBoxCeniza.Controls.Add(Me.LabelTretCeniza)
        Me.GroupBoxCeniza.Controls.Add(Me.ComboBoxCenizaMom)
        Me.GroupBoxCeniza.Controls.Add(Me.TextBoxTretCeniza)
        Me.GroupBoxCeniza.Controls.Add(Me.Label7)
        Me.GroupBoxCeniza.Controls.Add(Me.CheckBoxAUCeniza)
        Me.GroupBoxCeniza.Controls.Add(Me.ComboBoxCenizaEsc)
        Me.GroupBoxCeniza.Controls.Add(Me.Label8)
        Me.GroupBoxCeniza.Controls.Add(Me.Label9)
        Me.GroupBoxCeniza.Controls.Add(Me.TextBoxCenizaAme)
        Me.GroupBoxCeniza.Name = "GroupBoxCeniza"
        Me.GroupBoxCeniza.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxCeniza, resources.GetString("GroupBoxCeniza.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'CheckBoxAUCeniza
        '
        resources.ApplyResources(Me.CheckBoxAUCeniza, "CheckBoxAUCeniza")
        Me.CheckBoxAUCeniza.Name = "CheckBoxAUCeniza"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAUCeniza, resources.GetString("CheckBoxAUCeniza.ToolTip"))
        Me.CheckBoxAUCeniza.UseVisualStyleBackColor = True
        '
        'ComboBoxCenizaEsc
        '
        resources.ApplyResources(Me.ComboBoxCenizaEsc, "ComboBoxCenizaEsc")
        Me.ComboBoxCenizaEsc.FormattingEnabled = True
        Me.ComboBoxCenizaEsc.Name = "ComboBoxCenizaEsc"
        Me.ToolTip1.SetToolTip(Me.ComboBoxCenizaEsc, resources.GetString("ComboBoxCenizaEsc.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'TextBoxCenizaAme
        '
        resources.ApplyResources(Me.TextBoxCenizaAme, "TextBoxCenizaAme")
        Me.TextBoxCenizaAme.Name = "TextBoxCenizaAme"
        Me.ToolTip1.SetToolTip(Me.TextBoxCenizaAme, resources.GetString("TextBoxCenizaAme.ToolTip"))
        '
        'TextBoxLavaAme
        '
        resources.ApplyResources(Me.TextBoxLavaAme, "TextBoxLavaAme")
        Me.TextBoxLavaAme.Name = "TextBoxLavaAme"
        Me.ToolTip1.SetToolTip(Me.TextBoxLavaAme, resources.GetString("TextBoxLavaAme.ToolTip"))
        '
        'LabelTretPiro
        '
        resources.ApplyResources(Me.LabelTretPiro, "LabelTretPiro")
        Me.LabelTretPiro.Name = "LabelTretPiro"
        Me.ToolTip1.SetToolTip(Me.LabelTretPiro, resources.GetString("LabelTretPiro.ToolTip"))
        '
        'GroupBoxPiro
        '
        resources.ApplyResources(Me.GroupBoxPiro, "GroupBoxPiro")
        Me.GroupBoxPiro.Controls.Add(Me.LabelTretPiro)
        Me.GroupBoxPiro.Controls.Add(Me.ComboBoxPiroMom)
        Me.GroupBoxPiro.Controls.Add(Me.TextBoxTretPiro)
        Me.GroupBoxPiro.Controls.Add(Me.Label4)
        Me.GroupBoxPiro.Controls.Add(Me.CheckBoxAUPiro)
        Me.GroupBoxPiro.Controls.Add(Me.ComboBoxPiroEsc)
        Me.GroupBoxPiro.Controls.Add(Me.Label5)
        Me.GroupBoxPiro.Controls.Add(Me.Label6)
        Me.GroupBoxPiro.Controls.Add(Me.TextBoxPiroAme)
        Me.GroupBoxPiro.Name = "GroupBoxPiro"
        Me.GroupBoxPiro.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxPiro, resources.GetString("GroupBoxPiro.ToolTip"))
        '
        'ComboBoxPiroMom
        '
        resources.ApplyResources(Me.ComboBoxPiroMom, "ComboBoxPiroMom")
        Me.ComboBoxPiroMom.FormattingEnabled = True
        Me.ComboBoxPiroMom.Items.AddRange(New Object() {resources.GetString("ComboBoxPiroMom.Items"), resources.GetString("ComboBoxPiroMom.Items1")})
        Me.ComboBoxPiroMom.Name = "ComboBoxPiroMom"
        Me.ToolTip1.SetToolTip(Me.ComboBoxPiroMom, resources.GetString("ComboBoxPiroMom.ToolTip"))
        '
        'TextBoxTretPiro
        '
        resources.ApplyResources(Me.TextBoxTretPiro, "TextBoxTretPiro")
        Me.TextBoxTretPiro.Name = "TextBoxTretPiro"
        Me.ToolTip1.SetToolTip(Me.TextBoxTretPiro, resources.GetString("TextBoxTretPiro.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'CheckBoxAUPiro
        '
        resources.ApplyResources(Me.CheckBoxAUPiro, "CheckBoxAUPiro")
        Me.CheckBoxAUPiro.Name = "CheckBoxAUPiro"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAUPiro, resources.GetString("CheckBoxAUPiro.ToolTip"))
        Me.CheckBoxAUPiro.UseVisualStyleBackColor = True
        '
        'ComboBoxPiroEsc
        '
        resources.ApplyResources(Me.ComboBoxPiroEsc, "ComboBoxPiroEsc")
        Me.ComboBoxPiroEsc.FormattingEnabled = True
        Me.ComboBoxPiroEsc.Name = "ComboBoxPiroEsc"
        Me.ToolTip1.SetToolTip(Me.ComboBoxPiroEsc, resources.GetString("ComboBoxPiroEsc.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'TextBoxPiroAme
        '
        resources.ApplyResources(Me.TextBoxPiroAme, "TextBoxPiroAme")
        Me.TextBoxPiroAme.Name = "TextBoxPiroAme"
        Me.ToolTip1.SetToolTip(Me.TextBoxPiroAme, resources.GetString("TextBoxPiroAme.ToolTip"))
        '
        'ButtonAceptar
        '
        resources.ApplyResources(Me.ButtonAceptar, "ButtonAceptar")
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ToolTip1.SetToolTip(Me.ButtonAceptar, resources.GetString("ButtonAceptar.ToolTip"))
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'CheckBoxLava
        '
        resources.ApplyResources(Me.CheckBoxLava, "CheckBoxLava")
        Me.CheckBoxLava.Name = "CheckBoxLava"
        Me.ToolTip1.SetToolTip(Me.CheckBoxLava, resources.GetString("CheckBoxLava.ToolTip"))
        Me.CheckBoxLava.UseVisualStyleBackColor = True
        '
        'CheckBoxPiro
        '
        resources.ApplyResources(Me.CheckBoxPiro, "CheckBoxPiro")
        Me.CheckBoxPiro.Name = "CheckBoxPiro"
        Me.ToolTip1.SetToolTip(Me.CheckBoxPiro, resources.GetString("CheckBoxPiro.ToolTip"))
        Me.CheckBoxPiro.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'CheckBoxCeniza
        '
        resources.ApplyResources(Me.CheckBoxCeniza, "CheckBoxCeniza")
        Me.CheckBoxCeniza.Name = "CheckBoxCeniza"
        Me.ToolTip1.SetToolTip(Me.CheckBoxCeniza, resources.GetString("CheckBoxCeniza.ToolTip"))
        Me.CheckBoxCeniza.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'GroupBoxTopo
        '
        resources.ApplyResources(Me.GroupBoxTopo, "GroupBoxTopo")
        Me.GroupBoxTopo.Controls.Add(Me.GroupBoxLimites)
        Me.GroupBoxTopo.Controls.Add(Me.CheckBoxLimites)
        Me.GroupBoxTopo.Controls.Add(Me.TextBoxTopo)
        Me.GroupBoxTopo.Name = "GroupBoxTopo"
        Me.GroupBoxTopo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxTopo, resources.GetString("GroupBoxTopo.ToolTip"))
        '
        'GroupBoxLimites
        '
        resources.ApplyResources(Me.GroupBoxLimites, "GroupBoxLimites")
        Me.GroupBoxLimites.Controls.Add(Me.Label13)
        Me.GroupBoxLimites.Controls.Add(Me.TextBoxS)
        Me.GroupBoxLimites.Controls.Add(Me.Label12)
        Me.GroupBoxLimites.Controls.Add(Me.TextBoxN)
        Me.GroupBoxLimites.Controls.Add(Me.Label11)
        Me.GroupBoxLimites.Controls.Add(Me.TextBoxE)
        Me.GroupBoxLimites.Controls.Add(Me.Label10)
        Me.GroupBoxLimites.Controls.Add(Me.TextBoxW)
        Me.GroupBoxLimites.Name = "GroupBoxLimites"
        Me.GroupBoxLimites.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxLimites, resources.GetString("GroupBoxLimites.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'TextBoxS
        '
        resources.ApplyResources(Me.TextBoxS, "TextBoxS")
        Me.TextBoxS.Name = "TextBoxS"
        Me.ToolTip1.SetToolTip(Me.TextBoxS, resources.GetString("TextBoxS.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.ToolTip1.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'TextBoxN
        '
        resources.ApplyResources(Me.TextBoxN, "TextBoxN")
        Me.TextBoxN.Name = "TextBoxN"
        Me.ToolTip1.SetToolTip(Me.TextBoxN, resources.GetString("TextBoxN.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'TextBoxE
        '
        resources.ApplyResources(Me.TextBoxE, "TextBoxE")
        Me.TextBoxE.Name = "TextBoxE"
        Me.ToolTip1.SetToolTip(Me.TextBoxE, resources.GetString("TextBoxE.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'TextBoxW
        '
        resources.ApplyResources(Me.TextBoxW, "TextBoxW")
        Me.TextBoxW.Name = "TextBoxW"
        Me.ToolTip1.SetToolTip(Me.TextBoxW, resources.GetString("TextBoxW.ToolTip"))
        '
        'CheckBoxLimites
        '
        resources.ApplyResources(Me.CheckBoxLimites, "CheckBoxLimites")
        Me.CheckBoxLimites.Checked = True
        Me.CheckBoxLimites.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLimites.Name = "CheckBoxLimites"
        Me.ToolTip1.SetToolTip(Me.CheckBoxLimites, resources.GetString("CheckBoxLimites.ToolTip"))
        Me.CheckBoxLimites.UseVisualStyleBackColor = True
        '
        'GroupBoxLava
        '
        resources.ApplyResources(Me.GroupBoxLava, "GroupBoxLava")
        Me.GroupBoxLava.Controls.Add(Me.LabelTretLava)
        Me.GroupBoxLava.Controls.Add(Me.TextBoxTretLava)
        Me.GroupBoxLava.Controls.Add(Me.CheckBoxAULava)
        Me.GroupBoxLava.Controls.Add(Me.ComboBoxLavaMom)
        Me.GroupBoxLava.Controls.Add(Me.Label3)
        Me.GroupBoxLava.Controls.Add(Me.ComboBoxLavaEsc)
        Me.GroupBoxLava.Controls.Add(Me.Label2)
        Me.GroupBoxLava.Controls.Add(Me.Label1)
        Me.GroupBoxLava.Controls.Add(Me.TextBoxLavaAme)
        Me.GroupBoxLava.Name = "GroupBoxLava"
        Me.GroupBoxLava.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxLava, resources.GetString("GroupBoxLava.ToolTip"))
        '
        'LabelTretLava
        '
        resources.ApplyResources(Me.LabelTretLava, "LabelTretLava")
        Me.LabelTretLava.Name = "LabelTretLava"
        Me.ToolTip1.SetToolTip(Me.LabelTretLava, resources.GetString("LabelTretLava.ToolTip"))
        '
        'TextBoxTretLava
        '
        resources.ApplyResources(Me.TextBoxTretLava, "TextBoxTretLava")
        Me.TextBoxTretLava.Name = "TextBoxTretLava"
        Me.ToolTip1.SetToolTip(Me.TextBoxTretLava, resources.GetString("TextBoxTretLava.ToolTip"))
        '
        'CheckBoxAULava
        '
        resources.ApplyResources(Me.CheckBoxAULava, "CheckBoxAULava")
        Me.CheckBoxAULava.Name = "CheckBoxAULava"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAULava, resources.GetString("CheckBoxAULava.ToolTip"))
        Me.CheckBoxAULava.UseVisualStyleBackColor = True
        '
        'ComboBoxLavaMom
        '
        resources.ApplyResources(Me.ComboBoxLavaMom, "ComboBoxLavaMom")
        Me.ComboBoxLavaMom.FormattingEnabled = True
        Me.ComboBoxLavaMom.Items.AddRange(New Object() {resources.GetString("ComboBoxLavaMom.Items"), resources.GetString("ComboBoxLavaMom.Items1")})
        Me.ComboBoxLavaMom.Name = "ComboBoxLavaMom"
        Me.ToolTip1.SetToolTip(Me.ComboBoxLavaMom, resources.GetString("ComboBoxLavaMom.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'ComboBoxLavaEsc
        '
        resources.ApplyResources(Me.ComboBoxLavaEsc, "ComboBoxLavaEsc")
        Me.ComboBoxLavaEsc.FormattingEnabled = True
        Me.ComboBoxLavaEsc.Name = "ComboBoxLavaEsc"
        Me.ToolTip1.SetToolTip(Me.ComboBoxLavaEsc, resources.GetString("ComboBoxLavaEsc.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ButtonScripter)
        Me.GroupBox1.Controls.Add(Me.TextBoxScripter)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'ButtonScripter
        '
        resources.ApplyResources(Me.ButtonScripter, "ButtonScripter")
        Me.ButtonScripter.Name = "ButtonScripter"
        Me.ToolTip1.SetToolTip(Me.ButtonScripter, resources.GetString("ButtonScripter.ToolTip"))
        Me.ButtonScripter.UseVisualStyleBackColor = True
        '
        'TextBoxScripter
        '
        resources.ApplyResources(Me.TextBoxScripter, "TextBoxScripter")
        Me.TextBoxScripter.Name = "TextBoxScripter"
        Me.ToolTip1.SetToolTip(Me.TextBoxScripter, resources.GetString("TextBoxScripter.ToolTip"))
        '
        'ExportSurfer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxCeniza)
        Me.Controls.Add(Me.GroupBoxPiro)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.CheckBoxLava)
        Me.Controls.Add(Me.CheckBoxPiro)
        Me.Controls.Add(Me.CheckBoxCeniza)
        Me.Controls.Add(Me.GroupBoxTopo)
        Me.Controls.Add(Me.GroupBoxLava)
        Me.Name = "ExportSurfer"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBoxCeniza.ResumeLayout(False)
        Me.GroupBoxCeniza.PerformLayout()
        Me.GroupBoxPiro.ResumeLayout(False)
        Me.GroupBoxPiro.PerformLayout()
        Me.GroupBoxTopo.ResumeLayout(False)
        Me.GroupBoxTopo.PerformLayout()
        Me.GroupBoxLimites.ResumeLayout(False)
        Me.GroupBoxLimites.PerformLayout()
        Me.GroupBoxLava.ResumeLayout(False)
        Me.GroupBoxLava.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelTretCeniza As System.Windows.Forms.Label
    Friend WithEvents TextBoxTopo As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxCenizaMom As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTretCeniza As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxCeniza As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAUCeniza As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxCenizaEsc As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCenizaAme As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLavaAme As System.Windows.Forms.TextBox
    Friend WithEvents LabelTretPiro As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPiro As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxPiroMom As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTretPiro As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAUPiro As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxPiroEsc As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPiroAme As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents CheckBoxLava As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPiro As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxCeniza As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTopo As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxLimites As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxS As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxN As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxE As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxW As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxLimites As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxLava As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTretLava As System.Windows.Forms.Label
    Friend WithEvents TextBoxTretLava As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxAULava As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxLavaMom As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLavaEsc As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxScripter As System.Windows.Forms.TextBox
    Friend WithEvents ButtonScripter As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
