<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PanelGrillaParcial
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelGrillaParcial))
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
        Me.TextFileDistr = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxVentosas = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAdicionar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ToolStripSuscep = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButtonArchivo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NuevaGrillaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirGrillaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarGrillaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EliminarDelProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxDesv = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonGrilla = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStripSuscep.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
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
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TextBoxZlo
        '
        resources.ApplyResources(Me.TextBoxZlo, "TextBoxZlo")
        Me.TextBoxZlo.Name = "TextBoxZlo"
        '
        'TextBoxYlo
        '
        resources.ApplyResources(Me.TextBoxYlo, "TextBoxYlo")
        Me.TextBoxYlo.Name = "TextBoxYlo"
        '
        'TextBoxYhi
        '
        resources.ApplyResources(Me.TextBoxYhi, "TextBoxYhi")
        Me.TextBoxYhi.Name = "TextBoxYhi"
        '
        'TextBoxZhi
        '
        resources.ApplyResources(Me.TextBoxZhi, "TextBoxZhi")
        Me.TextBoxZhi.Name = "TextBoxZhi"
        '
        'TextBoxXlo
        '
        resources.ApplyResources(Me.TextBoxXlo, "TextBoxXlo")
        Me.TextBoxXlo.Name = "TextBoxXlo"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'TextBoxXhi
        '
        resources.ApplyResources(Me.TextBoxXhi, "TextBoxXhi")
        Me.TextBoxXhi.Name = "TextBoxXhi"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextFileDistr
        '
        resources.ApplyResources(Me.TextFileDistr, "TextFileDistr")
        Me.TextFileDistr.Name = "TextFileDistr"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TextBoxVentosas
        '
        resources.ApplyResources(Me.TextBoxVentosas, "TextBoxVentosas")
        Me.TextBoxVentosas.Name = "TextBoxVentosas"
        Me.TextBoxVentosas.ReadOnly = True
        '
        'ButtonAdicionar
        '
        resources.ApplyResources(Me.ButtonAdicionar, "ButtonAdicionar")
        Me.ButtonAdicionar.Image = My.Resources.Resources.AddMax
        Me.ButtonAdicionar.Name = "ButtonAdicionar"
        Me.ToolTip1.SetToolTip(Me.ButtonAdicionar, resources.GetString("ButtonAdicionar.ToolTip"))
        Me.ButtonAdicionar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.ButtonAdicionar)
        Me.GroupBox2.Controls.Add(Me.ToolStripSuscep)
        Me.GroupBox2.Controls.Add(Me.TextBoxVentosas)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TextFileDistr)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'ToolStripSuscep
        '
        resources.ApplyResources(Me.ToolStripSuscep, "ToolStripSuscep")
        Me.ToolStripSuscep.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripSuscep.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonArchivo, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.ToolStripTextBoxDesv, Me.ToolStripSeparator3, Me.ToolStripButtonGrilla})
        Me.ToolStripSuscep.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripSuscep.Name = "ToolStripSuscep"
        Me.ToolStripSuscep.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripDropDownButtonArchivo
        '
        Me.ToolStripDropDownButtonArchivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevaGrillaToolStripMenuItem, Me.AbrirGrillaToolStripMenuItem, Me.GuardarGrillaToolStripMenuItem, Me.ToolStripSeparator2, Me.EliminarDelProyectoToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButtonArchivo, "ToolStripDropDownButtonArchivo")
        Me.ToolStripDropDownButtonArchivo.Name = "ToolStripDropDownButtonArchivo"
        '
        'NuevaGrillaToolStripMenuItem
        '
        Me.NuevaGrillaToolStripMenuItem.Image = My.Resources.Resources._001
        Me.NuevaGrillaToolStripMenuItem.Name = "NuevaGrillaToolStripMenuItem"
        resources.ApplyResources(Me.NuevaGrillaToolStripMenuItem, "NuevaGrillaToolStripMenuItem")
        '
        'AbrirGrillaToolStripMenuItem
        '
        Me.AbrirGrillaToolStripMenuItem.Image = My.Resources.Resources._002
        Me.AbrirGrillaToolStripMenuItem.Name = "AbrirGrillaToolStripMenuItem"
        resources.ApplyResources(Me.AbrirGrillaToolStripMenuItem, "AbrirGrillaToolStripMenuItem")
        '
        'GuardarGrillaToolStripMenuItem
        '
        Me.GuardarGrillaToolStripMenuItem.Image = My.Resources.Resources._003
        Me.GuardarGrillaToolStripMenuItem.Name = "GuardarGrillaToolStripMenuItem"
        resources.ApplyResources(Me.GuardarGrillaToolStripMenuItem, "GuardarGrillaToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'EliminarDelProyectoToolStripMenuItem
        '
        Me.EliminarDelProyectoToolStripMenuItem.Image = My.Resources.Resources.eliminar
        resources.ApplyResources(Me.EliminarDelProyectoToolStripMenuItem, "EliminarDelProyectoToolStripMenuItem")
        Me.EliminarDelProyectoToolStripMenuItem.Name = "EliminarDelProyectoToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripLabel1
        '
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'ToolStripTextBoxDesv
        '
        Me.ToolStripTextBoxDesv.Name = "ToolStripTextBoxDesv"
        resources.ApplyResources(Me.ToolStripTextBoxDesv, "ToolStripTextBoxDesv")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButtonGrilla
        '
        Me.ToolStripButtonGrilla.Image = My.Resources.Resources.prob1
        resources.ApplyResources(Me.ToolStripButtonGrilla, "ToolStripButtonGrilla")
        Me.ToolStripButtonGrilla.Name = "ToolStripButtonGrilla"
        '
        'PanelGrillaParcial
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "PanelGrillaParcial"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ToolStripSuscep.ResumeLayout(False)
        Me.ToolStripSuscep.PerformLayout()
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
    Friend WithEvents TextFileDistr As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVentosas As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAdicionar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSuscep As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButtonArchivo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents NuevaGrillaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirGrillaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarGrillaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EliminarDelProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonGrilla As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxDesv As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class
