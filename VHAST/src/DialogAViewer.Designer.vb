<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogAViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogAViewer))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ZedGraphControlA = New ZedGraph.ZedGraphControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxA = New System.Windows.Forms.TextBox()
        Me.ComboBoxPhi = New System.Windows.Forms.ComboBox()
        Me.LabelTamaño = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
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
        'ZedGraphControlA
        '
        resources.ApplyResources(Me.ZedGraphControlA, "ZedGraphControlA")
        Me.ZedGraphControlA.Name = "ZedGraphControlA"
        Me.ZedGraphControlA.ScrollGrace = 0.0R
        Me.ZedGraphControlA.ScrollMaxX = 0.0R
        Me.ZedGraphControlA.ScrollMaxY = 0.0R
        Me.ZedGraphControlA.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlA.ScrollMinX = 0.0R
        Me.ZedGraphControlA.ScrollMinY = 0.0R
        Me.ZedGraphControlA.ScrollMinY2 = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBoxA
        '
        resources.ApplyResources(Me.TextBoxA, "TextBoxA")
        Me.TextBoxA.Name = "TextBoxA"
        '
        'ComboBoxPhi
        '
        resources.ApplyResources(Me.ComboBoxPhi, "ComboBoxPhi")
        Me.ComboBoxPhi.FormattingEnabled = True
        Me.ComboBoxPhi.Items.AddRange(New Object() {resources.GetString("ComboBoxPhi.Items"), resources.GetString("ComboBoxPhi.Items1"), resources.GetString("ComboBoxPhi.Items2"), resources.GetString("ComboBoxPhi.Items3"), resources.GetString("ComboBoxPhi.Items4"), resources.GetString("ComboBoxPhi.Items5"), resources.GetString("ComboBoxPhi.Items6"), resources.GetString("ComboBoxPhi.Items7"), resources.GetString("ComboBoxPhi.Items8"), resources.GetString("ComboBoxPhi.Items9"), resources.GetString("ComboBoxPhi.Items10"), resources.GetString("ComboBoxPhi.Items11"), resources.GetString("ComboBoxPhi.Items12"), resources.GetString("ComboBoxPhi.Items13"), resources.GetString("ComboBoxPhi.Items14")})
        Me.ComboBoxPhi.Name = "ComboBoxPhi"
        '
        'LabelTamaño
        '
        resources.ApplyResources(Me.LabelTamaño, "LabelTamaño")
        Me.LabelTamaño.Name = "LabelTamaño"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'DialogAViewer
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBoxA)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ZedGraphControlA)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ComboBoxPhi)
        Me.Controls.Add(Me.LabelTamaño)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogAViewer"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ZedGraphControlA As ZedGraph.ZedGraphControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxA As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxPhi As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTamaño As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
