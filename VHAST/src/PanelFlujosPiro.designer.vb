<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelFlujosPiro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelFlujosPiro))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBoxIntensidad = New System.Windows.Forms.GroupBox()
        Me.DataGridViewIntensidad = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonIntensidad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLimpiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraph = New System.Windows.Forms.ToolStripButton()
        Me.GraphIntensidad = New ZedGraph.ZedGraphControl()
        Me.GroupBoxPiro = New System.Windows.Forms.GroupBox()
        Me.TextBoxalpha = New System.Windows.Forms.TextBox()
        Me.TextBoxintensidadPiro = New System.Windows.Forms.TextBox()
        Me.ComboBoxA = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBoxIteraciones = New System.Windows.Forms.GroupBox()
        Me.TextBoxIteraciones = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBoxDensidad = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxSalida = New System.Windows.Forms.ComboBox()
        Me.GroupBoxIntensidad.SuspendLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBoxPiro.SuspendLayout()
        Me.GroupBoxIteraciones.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxIntensidad
        '
        resources.ApplyResources(Me.GroupBoxIntensidad, "GroupBoxIntensidad")
        Me.GroupBoxIntensidad.Controls.Add(Me.DataGridViewIntensidad)
        Me.GroupBoxIntensidad.Controls.Add(Me.ToolStrip1)
        Me.GroupBoxIntensidad.Controls.Add(Me.GraphIntensidad)
        Me.GroupBoxIntensidad.Name = "GroupBoxIntensidad"
        Me.GroupBoxIntensidad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxIntensidad, resources.GetString("GroupBoxIntensidad.ToolTip"))
        '
        'DataGridViewIntensidad
        '
        resources.ApplyResources(Me.DataGridViewIntensidad, "DataGridViewIntensidad")
        Me.DataGridViewIntensidad.AllowUserToAddRows = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewIntensidad.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewIntensidad.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewIntensidad.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewIntensidad.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.VeIntensidad, Me.DeIntensidad})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewIntensidad.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewIntensidad.Name = "DataGridViewIntensidad"
        Me.DataGridViewIntensidad.RowHeadersVisible = False
        Me.ToolTip1.SetToolTip(Me.DataGridViewIntensidad, resources.GetString("DataGridViewIntensidad.ToolTip"))
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'VeIntensidad
        '
        Me.VeIntensidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VeIntensidad.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.VeIntensidad, "VeIntensidad")
        Me.VeIntensidad.Name = "VeIntensidad"
        '
        'DeIntensidad
        '
        Me.DeIntensidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DeIntensidad.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.DeIntensidad, "DeIntensidad")
        Me.DeIntensidad.Name = "DeIntensidad"
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonIntensidad, Me.ToolStripButtonLimpiar, Me.ToolStripSeparator1, Me.ToolStripButtonVerGraph})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolTip1.SetToolTip(Me.ToolStrip1, resources.GetString("ToolStrip1.ToolTip"))
        '
        'ToolStripButtonIntensidad
        '
        resources.ApplyResources(Me.ToolStripButtonIntensidad, "ToolStripButtonIntensidad")
        Me.ToolStripButtonIntensidad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonIntensidad.Image = My.Resources.Resources._002
        Me.ToolStripButtonIntensidad.Name = "ToolStripButtonIntensidad"
        '
        'ToolStripButtonLimpiar
        '
        resources.ApplyResources(Me.ToolStripButtonLimpiar, "ToolStripButtonLimpiar")
        Me.ToolStripButtonLimpiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLimpiar.Image = My.Resources.Resources.eliminar
        Me.ToolStripButtonLimpiar.Name = "ToolStripButtonLimpiar"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripButtonVerGraph
        '
        resources.ApplyResources(Me.ToolStripButtonVerGraph, "ToolStripButtonVerGraph")
        Me.ToolStripButtonVerGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraph.Image = My.Resources.Resources.GraphVEI
        Me.ToolStripButtonVerGraph.Name = "ToolStripButtonVerGraph"
        '
        'GraphIntensidad
        '
        resources.ApplyResources(Me.GraphIntensidad, "GraphIntensidad")
        Me.GraphIntensidad.Name = "GraphIntensidad"
        Me.GraphIntensidad.ScrollGrace = 0.0R
        Me.GraphIntensidad.ScrollMaxX = 0.0R
        Me.GraphIntensidad.ScrollMaxY = 0.0R
        Me.GraphIntensidad.ScrollMaxY2 = 0.0R
        Me.GraphIntensidad.ScrollMinX = 0.0R
        Me.GraphIntensidad.ScrollMinY = 0.0R
        Me.GraphIntensidad.ScrollMinY2 = 0.0R
        Me.ToolTip1.SetToolTip(Me.GraphIntensidad, resources.GetString("GraphIntensidad.ToolTip"))
        '
        'GroupBoxPiro
        '
        resources.ApplyResources(Me.GroupBoxPiro, "GroupBoxPiro")
        Me.GroupBoxPiro.Controls.Add(Me.TextBoxalpha)
        Me.GroupBoxPiro.Controls.Add(Me.TextBoxintensidadPiro)
        Me.GroupBoxPiro.Controls.Add(Me.ComboBoxA)
        Me.GroupBoxPiro.Controls.Add(Me.Label3)
        Me.GroupBoxPiro.Controls.Add(Me.Label2)
        Me.GroupBoxPiro.Controls.Add(Me.Label1)
        Me.GroupBoxPiro.Name = "GroupBoxPiro"
        Me.GroupBoxPiro.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxPiro, resources.GetString("GroupBoxPiro.ToolTip"))
        '
        'TextBoxalpha
        '
        resources.ApplyResources(Me.TextBoxalpha, "TextBoxalpha")
        Me.TextBoxalpha.Name = "TextBoxalpha"
        Me.ToolTip1.SetToolTip(Me.TextBoxalpha, resources.GetString("TextBoxalpha.ToolTip"))
        '
        'TextBoxintensidadPiro
        '
        resources.ApplyResources(Me.TextBoxintensidadPiro, "TextBoxintensidadPiro")
        Me.TextBoxintensidadPiro.Name = "TextBoxintensidadPiro"
        Me.ToolTip1.SetToolTip(Me.TextBoxintensidadPiro, resources.GetString("TextBoxintensidadPiro.ToolTip"))
        '
        'ComboBoxA
        '
        resources.ApplyResources(Me.ComboBoxA, "ComboBoxA")
        Me.ComboBoxA.FormattingEnabled = True
        Me.ComboBoxA.Items.AddRange(New Object() {resources.GetString("ComboBoxA.Items"), resources.GetString("ComboBoxA.Items1")})
        Me.ComboBoxA.Name = "ComboBoxA"
        Me.ToolTip1.SetToolTip(Me.ComboBoxA, resources.GetString("ComboBoxA.ToolTip"))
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'GroupBoxIteraciones
        '
        resources.ApplyResources(Me.GroupBoxIteraciones, "GroupBoxIteraciones")
        Me.GroupBoxIteraciones.Controls.Add(Me.TextBoxIteraciones)
        Me.GroupBoxIteraciones.Name = "GroupBoxIteraciones"
        Me.GroupBoxIteraciones.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBoxIteraciones, resources.GetString("GroupBoxIteraciones.ToolTip"))
        '
        'TextBoxIteraciones
        '
        resources.ApplyResources(Me.TextBoxIteraciones, "TextBoxIteraciones")
        Me.TextBoxIteraciones.Name = "TextBoxIteraciones"
        Me.ToolTip1.SetToolTip(Me.TextBoxIteraciones, resources.GetString("TextBoxIteraciones.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TextBoxDensidad)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboBoxSalida)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'TextBoxDensidad
        '
        resources.ApplyResources(Me.TextBoxDensidad, "TextBoxDensidad")
        Me.TextBoxDensidad.Name = "TextBoxDensidad"
        Me.ToolTip1.SetToolTip(Me.TextBoxDensidad, resources.GetString("TextBoxDensidad.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'ComboBoxSalida
        '
        resources.ApplyResources(Me.ComboBoxSalida, "ComboBoxSalida")
        Me.ComboBoxSalida.FormattingEnabled = True
        Me.ComboBoxSalida.Items.AddRange(New Object() {resources.GetString("ComboBoxSalida.Items"), resources.GetString("ComboBoxSalida.Items1"), resources.GetString("ComboBoxSalida.Items2")})
        Me.ComboBoxSalida.Name = "ComboBoxSalida"
        Me.ToolTip1.SetToolTip(Me.ComboBoxSalida, resources.GetString("ComboBoxSalida.ToolTip"))
        '
        'PanelFlujosPiro
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxIntensidad)
        Me.Controls.Add(Me.GroupBoxIteraciones)
        Me.Controls.Add(Me.GroupBoxPiro)
        Me.Name = "PanelFlujosPiro"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBoxIntensidad.ResumeLayout(False)
        Me.GroupBoxIntensidad.PerformLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBoxPiro.ResumeLayout(False)
        Me.GroupBoxPiro.PerformLayout()
        Me.GroupBoxIteraciones.ResumeLayout(False)
        Me.GroupBoxIteraciones.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxIntensidad As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewIntensidad As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBoxPiro As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxIteraciones As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxIteraciones As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonIntensidad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonLimpiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents GraphIntensidad As ZedGraph.ZedGraphControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxSalida As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxalpha As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxintensidadPiro As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxA As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDensidad As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
