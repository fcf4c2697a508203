<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelUnicaVentosa
    Inherits System.Windows.Forms.UserControl

    'UserControl remplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelUnicaVentosa))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonUbicar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxVentY = New System.Windows.Forms.TextBox()
        Me.TextBoxVentX = New System.Windows.Forms.TextBox()
        Me.CheckBoxGrilla = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelGrillaParcial1 = New VHAST.PanelGrillaParcial()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ButtonUbicar)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBoxVentY)
        Me.GroupBox1.Controls.Add(Me.TextBoxVentX)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ButtonUbicar
        '
        Me.ButtonUbicar.Image = My.Resources.SelVent
        resources.ApplyResources(Me.ButtonUbicar, "ButtonUbicar")
        Me.ButtonUbicar.Name = "ButtonUbicar"
        Me.ToolTip1.SetToolTip(Me.ButtonUbicar, resources.GetString("ButtonUbicar.ToolTip"))
        Me.ButtonUbicar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextBoxVentY
        '
        resources.ApplyResources(Me.TextBoxVentY, "TextBoxVentY")
        Me.TextBoxVentY.Name = "TextBoxVentY"
        '
        'TextBoxVentX
        '
        resources.ApplyResources(Me.TextBoxVentX, "TextBoxVentX")
        Me.TextBoxVentX.Name = "TextBoxVentX"
        '
        'CheckBoxGrilla
        '
        resources.ApplyResources(Me.CheckBoxGrilla, "CheckBoxGrilla")
        Me.CheckBoxGrilla.Name = "CheckBoxGrilla"
        Me.CheckBoxGrilla.UseVisualStyleBackColor = True
        '
        'PanelGrillaParcial1
        '
        resources.ApplyResources(Me.PanelGrillaParcial1, "PanelGrillaParcial1")
        Me.PanelGrillaParcial1.Name = "PanelGrillaParcial1"
        '
        'PanelUnicaVentosa
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelGrillaParcial1)
        Me.Controls.Add(Me.CheckBoxGrilla)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "PanelUnicaVentosa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVentY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVentX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxGrilla As System.Windows.Forms.CheckBox
    Friend WithEvents PanelGrillaParcial1 As VHAST.PanelGrillaParcial
    Friend WithEvents ButtonUbicar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
