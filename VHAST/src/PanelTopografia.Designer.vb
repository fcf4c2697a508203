<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelTopografia
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelTopografia))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxZlo = New System.Windows.Forms.TextBox()
        Me.TextBoxYlo = New System.Windows.Forms.TextBox()
        Me.TextBoxYhi = New System.Windows.Forms.TextBox()
        Me.TextBoxZhi = New System.Windows.Forms.TextBox()
        Me.TextBoxXlo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxXhi = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextFileTopo = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBoxPasoX = New System.Windows.Forms.TextBox()
        Me.TextBoxPasoY = New System.Windows.Forms.TextBox()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.ButtonReduce = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxZlo, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxYlo, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxYhi, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxZhi, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxXlo, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxXhi, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'TextBoxZlo
        '
        resources.ApplyResources(Me.TextBoxZlo, "TextBoxZlo")
        Me.TextBoxZlo.Name = "TextBoxZlo"
        Me.ToolTip1.SetToolTip(Me.TextBoxZlo, resources.GetString("TextBoxZlo.ToolTip"))
        '
        'TextBoxYlo
        '
        resources.ApplyResources(Me.TextBoxYlo, "TextBoxYlo")
        Me.TextBoxYlo.Name = "TextBoxYlo"
        Me.ToolTip1.SetToolTip(Me.TextBoxYlo, resources.GetString("TextBoxYlo.ToolTip"))
        '
        'TextBoxYhi
        '
        resources.ApplyResources(Me.TextBoxYhi, "TextBoxYhi")
        Me.TextBoxYhi.Name = "TextBoxYhi"
        Me.ToolTip1.SetToolTip(Me.TextBoxYhi, resources.GetString("TextBoxYhi.ToolTip"))
        '
        'TextBoxZhi
        '
        resources.ApplyResources(Me.TextBoxZhi, "TextBoxZhi")
        Me.TextBoxZhi.Name = "TextBoxZhi"
        Me.ToolTip1.SetToolTip(Me.TextBoxZhi, resources.GetString("TextBoxZhi.ToolTip"))
        '
        'TextBoxXlo
        '
        resources.ApplyResources(Me.TextBoxXlo, "TextBoxXlo")
        Me.TextBoxXlo.Name = "TextBoxXlo"
        Me.ToolTip1.SetToolTip(Me.TextBoxXlo, resources.GetString("TextBoxXlo.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.ToolTip1.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'TextBoxXhi
        '
        resources.ApplyResources(Me.TextBoxXhi, "TextBoxXhi")
        Me.TextBoxXhi.Name = "TextBoxXhi"
        Me.ToolTip1.SetToolTip(Me.TextBoxXhi, resources.GetString("TextBoxXhi.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'TextFileTopo
        '
        resources.ApplyResources(Me.TextFileTopo, "TextFileTopo")
        Me.TextFileTopo.Name = "TextFileTopo"
        Me.TextFileTopo.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TextFileTopo, resources.GetString("TextFileTopo.ToolTip"))
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1")})
        Me.ComboBox1.Name = "ComboBox1"
        Me.ToolTip1.SetToolTip(Me.ComboBox1, resources.GetString("ComboBox1.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'TextBoxPasoX
        '
        resources.ApplyResources(Me.TextBoxPasoX, "TextBoxPasoX")
        Me.TextBoxPasoX.Name = "TextBoxPasoX"
        Me.ToolTip1.SetToolTip(Me.TextBoxPasoX, resources.GetString("TextBoxPasoX.ToolTip"))
        '
        'TextBoxPasoY
        '
        resources.ApplyResources(Me.TextBoxPasoY, "TextBoxPasoY")
        Me.TextBoxPasoY.Name = "TextBoxPasoY"
        Me.ToolTip1.SetToolTip(Me.TextBoxPasoY, resources.GetString("TextBoxPasoY.ToolTip"))
        '
        'ButtonReturn
        '
        resources.ApplyResources(Me.ButtonReturn, "ButtonReturn")
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ToolTip1.SetToolTip(Me.ButtonReturn, resources.GetString("ButtonReturn.ToolTip"))
        Me.ButtonReturn.UseVisualStyleBackColor = True
        '
        'ButtonReduce
        '
        resources.ApplyResources(Me.ButtonReduce, "ButtonReduce")
        Me.ButtonReduce.Name = "ButtonReduce"
        Me.ToolTip1.SetToolTip(Me.ButtonReduce, resources.GetString("ButtonReduce.ToolTip"))
        Me.ButtonReduce.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        resources.ApplyResources(Me.ButtonSave, "ButtonSave")
        Me.ButtonSave.Name = "ButtonSave"
        Me.ToolTip1.SetToolTip(Me.ButtonSave, resources.GetString("ButtonSave.ToolTip"))
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.TextFileTopo)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.LabelStatus)
        Me.GroupBox3.Controls.Add(Me.ButtonSave)
        Me.GroupBox3.Controls.Add(Me.ButtonReturn)
        Me.GroupBox3.Controls.Add(Me.ButtonReduce)
        Me.GroupBox3.Controls.Add(Me.TextBoxPasoY)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TextBoxPasoX)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'LabelStatus
        '
        resources.ApplyResources(Me.LabelStatus, "LabelStatus")
        Me.LabelStatus.Name = "LabelStatus"
        Me.ToolTip1.SetToolTip(Me.LabelStatus, resources.GetString("LabelStatus.ToolTip"))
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
        'PanelTopografia
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "PanelTopografia"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxZlo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYlo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYhi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxZhi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxXlo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxXhi As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextFileTopo As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents ButtonReduce As System.Windows.Forms.Button
    Friend WithEvents TextBoxPasoY As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPasoX As System.Windows.Forms.TextBox
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button

End Class
