<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VientoConfig
    Inherits System.Windows.Forms.UserControl

    'Control reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VientoConfig))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.TreeViewAltura = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxAltura = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewWind = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Hc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDownDir = New System.Windows.Forms.NumericUpDown()
        Me.DataGridViewDir = New System.Windows.Forms.DataGridView()
        Me.IdNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Direccion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frecuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxVel = New System.Windows.Forms.GroupBox()
        Me.DataGridViewVel = New System.Windows.Forms.DataGridView()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Velocidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ZedGraphControlRosa = New ZedGraph.ZedGraphControl()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButtonTipoGraph = New System.Windows.Forms.ToolStripDropDownButton()
        Me.PerfilcorteEnAlturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlantaRosaDeLosVientosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxDir = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxAlt = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxTipo = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButtonGuardar = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewWind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownDir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxVel.SuspendLayout()
        CType(Me.DataGridViewVel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer5
        '
        resources.ApplyResources(Me.SplitContainer5, "SplitContainer5")
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        resources.ApplyResources(Me.SplitContainer5.Panel1, "SplitContainer5.Panel1")
        Me.SplitContainer5.Panel1.Controls.Add(Me.TreeViewAltura)
        '
        'SplitContainer5.Panel2
        '
        resources.ApplyResources(Me.SplitContainer5.Panel2, "SplitContainer5.Panel2")
        Me.SplitContainer5.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer5.Panel2.Controls.Add(Me.TextBoxAltura)
        '
        'TreeViewAltura
        '
        resources.ApplyResources(Me.TreeViewAltura, "TreeViewAltura")
        Me.TreeViewAltura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewAltura.Name = "TreeViewAltura"
        Me.TreeViewAltura.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("TreeViewAltura.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("TreeViewAltura.Nodes1"), System.Windows.Forms.TreeNode), CType(resources.GetObject("TreeViewAltura.Nodes2"), System.Windows.Forms.TreeNode), CType(resources.GetObject("TreeViewAltura.Nodes3"), System.Windows.Forms.TreeNode), CType(resources.GetObject("TreeViewAltura.Nodes4"), System.Windows.Forms.TreeNode)})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBoxAltura
        '
        resources.ApplyResources(Me.TextBoxAltura, "TextBoxAltura")
        Me.TextBoxAltura.Name = "TextBoxAltura"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewWind)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'DataGridViewWind
        '
        resources.ApplyResources(Me.DataGridViewWind, "DataGridViewWind")
        Me.DataGridViewWind.AllowUserToAddRows = False
        Me.DataGridViewWind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewWind.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Hc, Me.Vel, Me.Dir})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewWind.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewWind.Name = "DataGridViewWind"
        Me.DataGridViewWind.RowHeadersVisible = False
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        '
        'Hc
        '
        Me.Hc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Hc, "Hc")
        Me.Hc.Name = "Hc"
        '
        'Vel
        '
        Me.Vel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Vel, "Vel")
        Me.Vel.Name = "Vel"
        '
        'Dir
        '
        Me.Dir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Dir, "Dir")
        Me.Dir.Name = "Dir"
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        resources.ApplyResources(Me.SplitContainer2.Panel1, "SplitContainer2.Panel1")
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox4)
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        resources.ApplyResources(Me.SplitContainer3.Panel1, "SplitContainer3.Panel1")
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer3.Panel2
        '
        resources.ApplyResources(Me.SplitContainer3.Panel2, "SplitContainer3.Panel2")
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBoxVel)
        '
        'SplitContainer4
        '
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        resources.ApplyResources(Me.SplitContainer4.Panel1, "SplitContainer4.Panel1")
        Me.SplitContainer4.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer4.Panel2
        '
        resources.ApplyResources(Me.SplitContainer4.Panel2, "SplitContainer4.Panel2")
        Me.SplitContainer4.Panel2.Controls.Add(Me.GroupBox2)
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.NumericUpDownDir)
        Me.GroupBox1.Controls.Add(Me.DataGridViewDir)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'NumericUpDownDir
        '
        resources.ApplyResources(Me.NumericUpDownDir, "NumericUpDownDir")
        Me.NumericUpDownDir.Name = "NumericUpDownDir"
        '
        'DataGridViewDir
        '
        resources.ApplyResources(Me.DataGridViewDir, "DataGridViewDir")
        Me.DataGridViewDir.AllowUserToAddRows = False
        Me.DataGridViewDir.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDir.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdNombre, Me.Direccion, Me.Frecuencia})
        Me.DataGridViewDir.MultiSelect = False
        Me.DataGridViewDir.Name = "DataGridViewDir"
        Me.DataGridViewDir.RowHeadersVisible = False
        '
        'IdNombre
        '
        Me.IdNombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.IdNombre, "IdNombre")
        Me.IdNombre.Name = "IdNombre"
        '
        'Direccion
        '
        Me.Direccion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Direccion, "Direccion")
        Me.Direccion.Name = "Direccion"
        '
        'Frecuencia
        '
        Me.Frecuencia.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Frecuencia, "Frecuencia")
        Me.Frecuencia.Name = "Frecuencia"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.SplitContainer5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'GroupBoxVel
        '
        resources.ApplyResources(Me.GroupBoxVel, "GroupBoxVel")
        Me.GroupBoxVel.Controls.Add(Me.DataGridViewVel)
        Me.GroupBoxVel.Name = "GroupBoxVel"
        Me.GroupBoxVel.TabStop = False
        '
        'DataGridViewVel
        '
        resources.ApplyResources(Me.DataGridViewVel, "DataGridViewVel")
        Me.DataGridViewVel.AllowUserToAddRows = False
        Me.DataGridViewVel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nombre, Me.Velocidad})
        Me.DataGridViewVel.MultiSelect = False
        Me.DataGridViewVel.Name = "DataGridViewVel"
        Me.DataGridViewVel.RowHeadersVisible = False
        '
        'Nombre
        '
        Me.Nombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Nombre, "Nombre")
        Me.Nombre.Name = "Nombre"
        '
        'Velocidad
        '
        Me.Velocidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Velocidad, "Velocidad")
        Me.Velocidad.Name = "Velocidad"
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.ZedGraphControlRosa)
        Me.GroupBox4.Controls.Add(Me.ToolStrip2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'ZedGraphControlRosa
        '
        resources.ApplyResources(Me.ZedGraphControlRosa, "ZedGraphControlRosa")
        Me.ZedGraphControlRosa.Name = "ZedGraphControlRosa"
        Me.ZedGraphControlRosa.ScrollGrace = 0R
        Me.ZedGraphControlRosa.ScrollMaxX = 0R
        Me.ZedGraphControlRosa.ScrollMaxY = 0R
        Me.ZedGraphControlRosa.ScrollMaxY2 = 0R
        Me.ZedGraphControlRosa.ScrollMinX = 0R
        Me.ZedGraphControlRosa.ScrollMinY = 0R
        Me.ZedGraphControlRosa.ScrollMinY2 = 0R
        '
        'ToolStrip2
        '
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonTipoGraph, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.ToolStripComboBoxDir, Me.ToolStripLabel3, Me.ToolStripComboBoxAlt})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripDropDownButtonTipoGraph
        '
        resources.ApplyResources(Me.ToolStripDropDownButtonTipoGraph, "ToolStripDropDownButtonTipoGraph")
        Me.ToolStripDropDownButtonTipoGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonTipoGraph.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PerfilcorteEnAlturaToolStripMenuItem, Me.PlantaRosaDeLosVientosToolStripMenuItem})
        Me.ToolStripDropDownButtonTipoGraph.Name = "ToolStripDropDownButtonTipoGraph"
        '
        'PerfilcorteEnAlturaToolStripMenuItem
        '
        resources.ApplyResources(Me.PerfilcorteEnAlturaToolStripMenuItem, "PerfilcorteEnAlturaToolStripMenuItem")
        Me.PerfilcorteEnAlturaToolStripMenuItem.Name = "PerfilcorteEnAlturaToolStripMenuItem"
        '
        'PlantaRosaDeLosVientosToolStripMenuItem
        '
        resources.ApplyResources(Me.PlantaRosaDeLosVientosToolStripMenuItem, "PlantaRosaDeLosVientosToolStripMenuItem")
        Me.PlantaRosaDeLosVientosToolStripMenuItem.Name = "PlantaRosaDeLosVientosToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripLabel2
        '
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        '
        'ToolStripComboBoxDir
        '
        resources.ApplyResources(Me.ToolStripComboBoxDir, "ToolStripComboBoxDir")
        Me.ToolStripComboBoxDir.Name = "ToolStripComboBoxDir"
        '
        'ToolStripLabel3
        '
        resources.ApplyResources(Me.ToolStripLabel3, "ToolStripLabel3")
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        '
        'ToolStripComboBoxAlt
        '
        resources.ApplyResources(Me.ToolStripComboBoxAlt, "ToolStripComboBoxAlt")
        Me.ToolStripComboBoxAlt.Items.AddRange(New Object() {resources.GetString("ToolStripComboBoxAlt.Items"), resources.GetString("ToolStripComboBoxAlt.Items1"), resources.GetString("ToolStripComboBoxAlt.Items2"), resources.GetString("ToolStripComboBoxAlt.Items3"), resources.GetString("ToolStripComboBoxAlt.Items4")})
        Me.ToolStripComboBoxAlt.Name = "ToolStripComboBoxAlt"
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBoxTipo, Me.ToolStripButtonGuardar})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'ToolStripComboBoxTipo
        '
        resources.ApplyResources(Me.ToolStripComboBoxTipo, "ToolStripComboBoxTipo")
        Me.ToolStripComboBoxTipo.Items.AddRange(New Object() {resources.GetString("ToolStripComboBoxTipo.Items"), resources.GetString("ToolStripComboBoxTipo.Items1")})
        Me.ToolStripComboBoxTipo.Name = "ToolStripComboBoxTipo"
        '
        'ToolStripButtonGuardar
        '
        resources.ApplyResources(Me.ToolStripButtonGuardar, "ToolStripButtonGuardar")
        Me.ToolStripButtonGuardar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonGuardar.Image = My.Resources.Aer8
        Me.ToolStripButtonGuardar.Name = "ToolStripButtonGuardar"
        '
        'VientoConfig
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "VientoConfig"
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewWind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownDir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBoxVel.ResumeLayout(False)
        CType(Me.DataGridViewVel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumericUpDownDir As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBoxTipo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButtonGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewVel As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewDir As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBoxVel As System.Windows.Forms.GroupBox
    Friend WithEvents TreeViewAltura As System.Windows.Forms.TreeView
    Friend WithEvents TextBoxAltura As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ZedGraphControlRosa As ZedGraph.ZedGraphControl
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButtonTipoGraph As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PerfilcorteEnAlturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlantaRosaDeLosVientosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBoxDir As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBoxAlt As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewWind As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Velocidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IdNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Direccion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Frecuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Hc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Vel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dir As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
