<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelFlujosLava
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelFlujosLava))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBoxIntensidad = New System.Windows.Forms.GroupBox()
        Me.DataGridViewIntensidad = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonIntensidad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLimpiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraph = New System.Windows.Forms.ToolStripButton()
        Me.GraphIntensidad = New ZedGraph.ZedGraphControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBoxN = New System.Windows.Forms.DomainUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxAlpha = New System.Windows.Forms.TextBox()
        Me.GroupBoxIteraciones = New System.Windows.Forms.GroupBox()
        Me.TextBoxIteraciones = New System.Windows.Forms.TextBox()
        Me.TextBoxIteracionesDet = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxhc = New System.Windows.Forms.TextBox()
        Me.TextBoxintensidadLava = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBoxIntensidad.SuspendLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxIteraciones.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewIntensidad.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewIntensidad.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewIntensidad.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewIntensidad.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.VeIntensidad, Me.DeIntensidad})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewIntensidad.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewIntensidad.Name = "DataGridViewIntensidad"
        Me.DataGridViewIntensidad.RowHeadersVisible = False
        Me.ToolTip1.SetToolTip(Me.DataGridViewIntensidad, resources.GetString("DataGridViewIntensidad.ToolTip"))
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
        Me.ToolStripButtonIntensidad.Image = My.Resources._002
        Me.ToolStripButtonIntensidad.Name = "ToolStripButtonIntensidad"
        '
        'ToolStripButtonLimpiar
        '
        resources.ApplyResources(Me.ToolStripButtonLimpiar, "ToolStripButtonLimpiar")
        Me.ToolStripButtonLimpiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLimpiar.Image = My.Resources.eliminar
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
        Me.ToolStripButtonVerGraph.Image = My.Resources.GraphVEI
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TextBoxN)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBoxAlpha)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'TextBoxN
        '
        resources.ApplyResources(Me.TextBoxN, "TextBoxN")
        Me.TextBoxN.Items.Add(resources.GetString("TextBoxN.Items"))
        Me.TextBoxN.Items.Add(resources.GetString("TextBoxN.Items1"))
        Me.TextBoxN.Items.Add(resources.GetString("TextBoxN.Items2"))
        Me.TextBoxN.Items.Add(resources.GetString("TextBoxN.Items3"))
        Me.TextBoxN.Items.Add(resources.GetString("TextBoxN.Items4"))
        Me.TextBoxN.Name = "TextBoxN"
        Me.ToolTip1.SetToolTip(Me.TextBoxN, resources.GetString("TextBoxN.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'TextBoxAlpha
        '
        resources.ApplyResources(Me.TextBoxAlpha, "TextBoxAlpha")
        Me.TextBoxAlpha.Name = "TextBoxAlpha"
        Me.ToolTip1.SetToolTip(Me.TextBoxAlpha, resources.GetString("TextBoxAlpha.ToolTip"))
        '
        'GroupBoxIteraciones
        '
        resources.ApplyResources(Me.GroupBoxIteraciones, "GroupBoxIteraciones")
        Me.GroupBoxIteraciones.Controls.Add(Me.TextBoxIteraciones)
        Me.GroupBoxIteraciones.Controls.Add(Me.TextBoxIteracionesDet)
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
        'TextBoxIteracionesDet
        '
        resources.ApplyResources(Me.TextBoxIteracionesDet, "TextBoxIteracionesDet")
        Me.TextBoxIteracionesDet.Name = "TextBoxIteracionesDet"
        Me.ToolTip1.SetToolTip(Me.TextBoxIteracionesDet, resources.GetString("TextBoxIteracionesDet.ToolTip"))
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
        'TextBoxhc
        '
        resources.ApplyResources(Me.TextBoxhc, "TextBoxhc")
        Me.TextBoxhc.Name = "TextBoxhc"
        Me.ToolTip1.SetToolTip(Me.TextBoxhc, resources.GetString("TextBoxhc.ToolTip"))
        '
        'TextBoxintensidadLava
        '
        resources.ApplyResources(Me.TextBoxintensidadLava, "TextBoxintensidadLava")
        Me.TextBoxintensidadLava.Name = "TextBoxintensidadLava"
        Me.ToolTip1.SetToolTip(Me.TextBoxintensidadLava, resources.GetString("TextBoxintensidadLava.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBoxintensidadLava)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TextBoxhc)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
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
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VeIntensidad.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.VeIntensidad, "VeIntensidad")
        Me.VeIntensidad.Name = "VeIntensidad"
        '
        'DeIntensidad
        '
        Me.DeIntensidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DeIntensidad.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.DeIntensidad, "DeIntensidad")
        Me.DeIntensidad.Name = "DeIntensidad"
        '
        'PanelFlujosLava
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBoxIntensidad)
        Me.Controls.Add(Me.GroupBoxIteraciones)
        Me.Name = "PanelFlujosLava"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBoxIntensidad.ResumeLayout(False)
        Me.GroupBoxIntensidad.PerformLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxIteraciones.ResumeLayout(False)
        Me.GroupBoxIteraciones.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxIntensidad As System.Windows.Forms.GroupBox
    Friend WithEvents GraphIntensidad As ZedGraph.ZedGraphControl
    Friend WithEvents DataGridViewIntensidad As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBoxIteraciones As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxIteraciones As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonIntensidad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonLimpiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBoxAlpha As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxN As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxhc As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxintensidadLava As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxIteracionesDet As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
