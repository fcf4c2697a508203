<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogVolume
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogVolume))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBoxmPhi = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxPhiSup = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBoxsPhi = New System.Windows.Forms.TextBox()
        Me.TextBoxFhiInf = New System.Windows.Forms.TextBox()
        Me.ZedGraphControlA = New ZedGraph.ZedGraphControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'GroupBox18
        '
        resources.ApplyResources(Me.GroupBox18, "GroupBox18")
        Me.GroupBox18.Controls.Add(Me.TableLayoutPanel10)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.TabStop = False
        '
        'TableLayoutPanel10
        '
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.Label36, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxmPhi, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label4, 6, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxPhiSup, 7, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label1, 4, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label37, 2, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxsPhi, 3, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxFhiInf, 5, 0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'TextBoxmPhi
        '
        resources.ApplyResources(Me.TextBoxmPhi, "TextBoxmPhi")
        Me.TextBoxmPhi.Name = "TextBoxmPhi"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TextBoxPhiSup
        '
        resources.ApplyResources(Me.TextBoxPhiSup, "TextBoxPhiSup")
        Me.TextBoxPhiSup.Name = "TextBoxPhiSup"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'TextBoxsPhi
        '
        resources.ApplyResources(Me.TextBoxsPhi, "TextBoxsPhi")
        Me.TextBoxsPhi.Name = "TextBoxsPhi"
        '
        'TextBoxFhiInf
        '
        resources.ApplyResources(Me.TextBoxFhiInf, "TextBoxFhiInf")
        Me.TextBoxFhiInf.Name = "TextBoxFhiInf"
        '
        'ZedGraphControlA
        '
        resources.ApplyResources(Me.ZedGraphControlA, "ZedGraphControlA")
        Me.ZedGraphControlA.Name = "ZedGraphControlA"
        Me.ZedGraphControlA.ScrollGrace = 0R
        Me.ZedGraphControlA.ScrollMaxX = 0R
        Me.ZedGraphControlA.ScrollMaxY = 0R
        Me.ZedGraphControlA.ScrollMaxY2 = 0R
        Me.ZedGraphControlA.ScrollMinX = 0R
        Me.ZedGraphControlA.ScrollMinY = 0R
        Me.ZedGraphControlA.ScrollMinY2 = 0R
        '
        'DialogVolume
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.ZedGraphControlA)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogVolume"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBoxmPhi As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBoxsPhi As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFhiInf As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPhiSup As System.Windows.Forms.TextBox
    Friend WithEvents ZedGraphControlA As ZedGraph.ZedGraphControl

End Class
