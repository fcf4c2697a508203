<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelTasaVEI
    Inherits System.Windows.Forms.UserControl

    'UserControl esta reemplazando a Dispose para limpiar la lista de componentes.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelTasaVEI))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTasaLava = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumnVEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumnTasa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonTasaLava = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphLava = New System.Windows.Forms.ToolStripButton()
        Me.GraphVei = New ZedGraph.ZedGraphControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainerLava = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewRangosLava = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxVentanaLava = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRangosLava = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphRangosLava = New System.Windows.Forms.ToolStripButton()
        Me.ZedGraphControlRangos = New ZedGraph.ZedGraphControl()
        Me.RadioButtonTasa = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRangos = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxUnitTefra = New System.Windows.Forms.TextBox()
        Me.TextBoxMagTefra = New System.Windows.Forms.TextBox()
        Me.TextBoxUnitPiro = New System.Windows.Forms.TextBox()
        Me.TextBoxMagPiro = New System.Windows.Forms.TextBox()
        Me.TextBoxUnitLava = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxMagLava = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonOKMag = New System.Windows.Forms.Button()
        Me.ButtonEditMag = New System.Windows.Forms.Button()
        Me.TabControlProducts = New System.Windows.Forms.TabControl()
        Me.TabPageLava = New System.Windows.Forms.TabPage()
        Me.TabPagePDC = New System.Windows.Forms.TabPage()
        Me.SplitContainerPiro = New System.Windows.Forms.SplitContainer()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTasaPiro = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonTasaPiro = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphPiro = New System.Windows.Forms.ToolStripButton()
        Me.ZedGraphControlTasaPiro = New ZedGraph.ZedGraphControl()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewRangosPiro = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxVentanaPiro = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRangosPiro = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphRangosPiro = New System.Windows.Forms.ToolStripButton()
        Me.ZedGraphControlRangosPiro = New ZedGraph.ZedGraphControl()
        Me.TabPageTefra = New System.Windows.Forms.TabPage()
        Me.SplitContainerTefra = New System.Windows.Forms.SplitContainer()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTasaTefra = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonTasaTefra = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphTefra = New System.Windows.Forms.ToolStripButton()
        Me.ZedGraphControlTasaTefra = New ZedGraph.ZedGraphControl()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewRangosTefra = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxVentanaTefra = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRangosTefra = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraphRangosTefra = New System.Windows.Forms.ToolStripButton()
        Me.ZedGraphControlRangosTefra = New ZedGraph.ZedGraphControl()
        Me.GroupBox13.SuspendLayout()
        CType(Me.DataGridViewTasaLava, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainerLava, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLava.Panel1.SuspendLayout()
        Me.SplitContainerLava.Panel2.SuspendLayout()
        Me.SplitContainerLava.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewRangosLava, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControlProducts.SuspendLayout()
        Me.TabPageLava.SuspendLayout()
        Me.TabPagePDC.SuspendLayout()
        CType(Me.SplitContainerPiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerPiro.Panel1.SuspendLayout()
        Me.SplitContainerPiro.Panel2.SuspendLayout()
        Me.SplitContainerPiro.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridViewTasaPiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridViewRangosPiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip4.SuspendLayout()
        Me.TabPageTefra.SuspendLayout()
        CType(Me.SplitContainerTefra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerTefra.Panel1.SuspendLayout()
        Me.SplitContainerTefra.Panel2.SuspendLayout()
        Me.SplitContainerTefra.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridViewTasaTefra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridViewRangosTefra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.DataGridViewTasaLava)
        Me.GroupBox13.Controls.Add(Me.ToolStrip1)
        Me.GroupBox13.Controls.Add(Me.GraphVei)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = False
        '
        'DataGridViewTasaLava
        '
        Me.DataGridViewTasaLava.AllowUserToAddRows = False
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewTasaLava.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTasaLava.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTasaLava.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumnVEI, Me.DataGridViewTextBoxColumnTasa})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTasaLava.DefaultCellStyle = DataGridViewCellStyle22
        resources.ApplyResources(Me.DataGridViewTasaLava, "DataGridViewTasaLava")
        Me.DataGridViewTasaLava.Name = "DataGridViewTasaLava"
        Me.DataGridViewTasaLava.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumnVEI
        '
        Me.DataGridViewTextBoxColumnVEI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumnVEI, "DataGridViewTextBoxColumnVEI")
        Me.DataGridViewTextBoxColumnVEI.Name = "DataGridViewTextBoxColumnVEI"
        Me.DataGridViewTextBoxColumnVEI.ReadOnly = True
        '
        'DataGridViewTextBoxColumnTasa
        '
        Me.DataGridViewTextBoxColumnTasa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumnTasa, "DataGridViewTextBoxColumnTasa")
        Me.DataGridViewTextBoxColumnTasa.Name = "DataGridViewTextBoxColumnTasa"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonTasaLava, Me.ToolStripSeparator1, Me.ToolStripButtonVerGraphLava})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButtonTasaLava
        '
        Me.ToolStripButtonTasaLava.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonTasaLava.Image = My.Resources.Resources._002_1
        resources.ApplyResources(Me.ToolStripButtonTasaLava, "ToolStripButtonTasaLava")
        Me.ToolStripButtonTasaLava.Name = "ToolStripButtonTasaLava"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButtonVerGraphLava
        '
        Me.ToolStripButtonVerGraphLava.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphLava.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphLava, "ToolStripButtonVerGraphLava")
        Me.ToolStripButtonVerGraphLava.Name = "ToolStripButtonVerGraphLava"
        '
        'GraphVei
        '
        resources.ApplyResources(Me.GraphVei, "GraphVei")
        Me.GraphVei.Name = "GraphVei"
        Me.GraphVei.ScrollGrace = 0.0R
        Me.GraphVei.ScrollMaxX = 0.0R
        Me.GraphVei.ScrollMaxY = 0.0R
        Me.GraphVei.ScrollMaxY2 = 0.0R
        Me.GraphVei.ScrollMinX = 0.0R
        Me.GraphVei.ScrollMinY = 0.0R
        Me.GraphVei.ScrollMinY2 = 0.0R
        '
        'SplitContainerLava
        '
        resources.ApplyResources(Me.SplitContainerLava, "SplitContainerLava")
        Me.SplitContainerLava.Name = "SplitContainerLava"
        '
        'SplitContainerLava.Panel1
        '
        Me.SplitContainerLava.Panel1.Controls.Add(Me.GroupBox13)
        '
        'SplitContainerLava.Panel2
        '
        Me.SplitContainerLava.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainerLava.Panel2Collapsed = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridViewRangosLava)
        Me.GroupBox1.Controls.Add(Me.ToolStrip2)
        Me.GroupBox1.Controls.Add(Me.ZedGraphControlRangos)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'DataGridViewRangosLava
        '
        Me.DataGridViewRangosLava.AllowUserToAddRows = False
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewRangosLava.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewRangosLava.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRangosLava.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewRangosLava.DefaultCellStyle = DataGridViewCellStyle20
        resources.ApplyResources(Me.DataGridViewRangosLava, "DataGridViewRangosLava")
        Me.DataGridViewRangosLava.Name = "DataGridViewRangosLava"
        Me.DataGridViewRangosLava.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripTextBoxVentanaLava, Me.ToolStripSeparator3, Me.ToolStripButtonRangosLava, Me.ToolStripSeparator2, Me.ToolStripButtonVerGraphRangosLava})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'ToolStripTextBoxVentanaLava
        '
        Me.ToolStripTextBoxVentanaLava.Name = "ToolStripTextBoxVentanaLava"
        resources.ApplyResources(Me.ToolStripTextBoxVentanaLava, "ToolStripTextBoxVentanaLava")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButtonRangosLava
        '
        Me.ToolStripButtonRangosLava.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonRangosLava, "ToolStripButtonRangosLava")
        Me.ToolStripButtonRangosLava.Image = My.Resources.Resources._002_1
        Me.ToolStripButtonRangosLava.Name = "ToolStripButtonRangosLava"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripButtonVerGraphRangosLava
        '
        Me.ToolStripButtonVerGraphRangosLava.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphRangosLava.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphRangosLava, "ToolStripButtonVerGraphRangosLava")
        Me.ToolStripButtonVerGraphRangosLava.Name = "ToolStripButtonVerGraphRangosLava"
        '
        'ZedGraphControlRangos
        '
        resources.ApplyResources(Me.ZedGraphControlRangos, "ZedGraphControlRangos")
        Me.ZedGraphControlRangos.Name = "ZedGraphControlRangos"
        Me.ZedGraphControlRangos.ScrollGrace = 0.0R
        Me.ZedGraphControlRangos.ScrollMaxX = 0.0R
        Me.ZedGraphControlRangos.ScrollMaxY = 0.0R
        Me.ZedGraphControlRangos.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlRangos.ScrollMinX = 0.0R
        Me.ZedGraphControlRangos.ScrollMinY = 0.0R
        Me.ZedGraphControlRangos.ScrollMinY2 = 0.0R
        '
        'RadioButtonTasa
        '
        resources.ApplyResources(Me.RadioButtonTasa, "RadioButtonTasa")
        Me.RadioButtonTasa.Checked = True
        Me.RadioButtonTasa.Name = "RadioButtonTasa"
        Me.RadioButtonTasa.TabStop = True
        Me.RadioButtonTasa.UseVisualStyleBackColor = True
        '
        'RadioButtonRangos
        '
        resources.ApplyResources(Me.RadioButtonRangos, "RadioButtonRangos")
        Me.RadioButtonRangos.Name = "RadioButtonRangos"
        Me.RadioButtonRangos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxUnitTefra, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxMagTefra, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxUnitPiro, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxMagPiro, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxUnitLava, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxMagLava, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TextBoxUnitTefra
        '
        resources.ApplyResources(Me.TextBoxUnitTefra, "TextBoxUnitTefra")
        Me.TextBoxUnitTefra.Name = "TextBoxUnitTefra"
        '
        'TextBoxMagTefra
        '
        resources.ApplyResources(Me.TextBoxMagTefra, "TextBoxMagTefra")
        Me.TextBoxMagTefra.Name = "TextBoxMagTefra"
        '
        'TextBoxUnitPiro
        '
        resources.ApplyResources(Me.TextBoxUnitPiro, "TextBoxUnitPiro")
        Me.TextBoxUnitPiro.Name = "TextBoxUnitPiro"
        '
        'TextBoxMagPiro
        '
        resources.ApplyResources(Me.TextBoxMagPiro, "TextBoxMagPiro")
        Me.TextBoxMagPiro.Name = "TextBoxMagPiro"
        '
        'TextBoxUnitLava
        '
        resources.ApplyResources(Me.TextBoxUnitLava, "TextBoxUnitLava")
        Me.TextBoxUnitLava.Name = "TextBoxUnitLava"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TextBoxMagLava
        '
        resources.ApplyResources(Me.TextBoxMagLava, "TextBoxMagLava")
        Me.TextBoxMagLava.Name = "TextBoxMagLava"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ButtonOKMag
        '
        resources.ApplyResources(Me.ButtonOKMag, "ButtonOKMag")
        Me.ButtonOKMag.Name = "ButtonOKMag"
        Me.ButtonOKMag.UseVisualStyleBackColor = True
        '
        'ButtonEditMag
        '
        resources.ApplyResources(Me.ButtonEditMag, "ButtonEditMag")
        Me.ButtonEditMag.Name = "ButtonEditMag"
        Me.ButtonEditMag.UseVisualStyleBackColor = True
        '
        'TabControlProducts
        '
        resources.ApplyResources(Me.TabControlProducts, "TabControlProducts")
        Me.TabControlProducts.Controls.Add(Me.TabPageLava)
        Me.TabControlProducts.Controls.Add(Me.TabPagePDC)
        Me.TabControlProducts.Controls.Add(Me.TabPageTefra)
        Me.TabControlProducts.Name = "TabControlProducts"
        Me.TabControlProducts.SelectedIndex = 0
        '
        'TabPageLava
        '
        Me.TabPageLava.Controls.Add(Me.SplitContainerLava)
        resources.ApplyResources(Me.TabPageLava, "TabPageLava")
        Me.TabPageLava.Name = "TabPageLava"
        Me.TabPageLava.UseVisualStyleBackColor = True
        '
        'TabPagePDC
        '
        Me.TabPagePDC.Controls.Add(Me.SplitContainerPiro)
        resources.ApplyResources(Me.TabPagePDC, "TabPagePDC")
        Me.TabPagePDC.Name = "TabPagePDC"
        Me.TabPagePDC.UseVisualStyleBackColor = True
        '
        'SplitContainerPiro
        '
        resources.ApplyResources(Me.SplitContainerPiro, "SplitContainerPiro")
        Me.SplitContainerPiro.Name = "SplitContainerPiro"
        '
        'SplitContainerPiro.Panel1
        '
        Me.SplitContainerPiro.Panel1.Controls.Add(Me.GroupBox3)
        '
        'SplitContainerPiro.Panel2
        '
        Me.SplitContainerPiro.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainerPiro.Panel2Collapsed = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridViewTasaPiro)
        Me.GroupBox3.Controls.Add(Me.ToolStrip3)
        Me.GroupBox3.Controls.Add(Me.ZedGraphControlTasaPiro)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'DataGridViewTasaPiro
        '
        Me.DataGridViewTasaPiro.AllowUserToAddRows = False
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewTasaPiro.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTasaPiro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTasaPiro.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTasaPiro.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.DataGridViewTasaPiro, "DataGridViewTasaPiro")
        Me.DataGridViewTasaPiro.Name = "DataGridViewTasaPiro"
        Me.DataGridViewTasaPiro.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonTasaPiro, Me.ToolStripSeparator4, Me.ToolStripButtonVerGraphPiro})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'ToolStripButtonTasaPiro
        '
        Me.ToolStripButtonTasaPiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonTasaPiro.Image = My.Resources.Resources._002_1
        resources.ApplyResources(Me.ToolStripButtonTasaPiro, "ToolStripButtonTasaPiro")
        Me.ToolStripButtonTasaPiro.Name = "ToolStripButtonTasaPiro"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButtonVerGraphPiro
        '
        Me.ToolStripButtonVerGraphPiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphPiro.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphPiro, "ToolStripButtonVerGraphPiro")
        Me.ToolStripButtonVerGraphPiro.Name = "ToolStripButtonVerGraphPiro"
        '
        'ZedGraphControlTasaPiro
        '
        resources.ApplyResources(Me.ZedGraphControlTasaPiro, "ZedGraphControlTasaPiro")
        Me.ZedGraphControlTasaPiro.Name = "ZedGraphControlTasaPiro"
        Me.ZedGraphControlTasaPiro.ScrollGrace = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMaxX = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMaxY = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMinX = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMinY = 0.0R
        Me.ZedGraphControlTasaPiro.ScrollMinY2 = 0.0R
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DataGridViewRangosPiro)
        Me.GroupBox4.Controls.Add(Me.ToolStrip4)
        Me.GroupBox4.Controls.Add(Me.ZedGraphControlRangosPiro)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'DataGridViewRangosPiro
        '
        Me.DataGridViewRangosPiro.AllowUserToAddRows = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewRangosPiro.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewRangosPiro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRangosPiro.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewRangosPiro.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridViewRangosPiro, "DataGridViewRangosPiro")
        Me.DataGridViewRangosPiro.Name = "DataGridViewRangosPiro"
        Me.DataGridViewRangosPiro.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'ToolStrip4
        '
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripTextBoxVentanaPiro, Me.ToolStripSeparator5, Me.ToolStripButtonRangosPiro, Me.ToolStripSeparator6, Me.ToolStripButtonVerGraphRangosPiro})
        resources.ApplyResources(Me.ToolStrip4, "ToolStrip4")
        Me.ToolStrip4.Name = "ToolStrip4"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'ToolStripTextBoxVentanaPiro
        '
        Me.ToolStripTextBoxVentanaPiro.Name = "ToolStripTextBoxVentanaPiro"
        resources.ApplyResources(Me.ToolStripTextBoxVentanaPiro, "ToolStripTextBoxVentanaPiro")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripButtonRangosPiro
        '
        Me.ToolStripButtonRangosPiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonRangosPiro, "ToolStripButtonRangosPiro")
        Me.ToolStripButtonRangosPiro.Image = My.Resources.Resources._002_1
        Me.ToolStripButtonRangosPiro.Name = "ToolStripButtonRangosPiro"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButtonVerGraphRangosPiro
        '
        Me.ToolStripButtonVerGraphRangosPiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphRangosPiro.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphRangosPiro, "ToolStripButtonVerGraphRangosPiro")
        Me.ToolStripButtonVerGraphRangosPiro.Name = "ToolStripButtonVerGraphRangosPiro"
        '
        'ZedGraphControlRangosPiro
        '
        resources.ApplyResources(Me.ZedGraphControlRangosPiro, "ZedGraphControlRangosPiro")
        Me.ZedGraphControlRangosPiro.Name = "ZedGraphControlRangosPiro"
        Me.ZedGraphControlRangosPiro.ScrollGrace = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMaxX = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMaxY = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMinX = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMinY = 0.0R
        Me.ZedGraphControlRangosPiro.ScrollMinY2 = 0.0R
        '
        'TabPageTefra
        '
        Me.TabPageTefra.Controls.Add(Me.SplitContainerTefra)
        resources.ApplyResources(Me.TabPageTefra, "TabPageTefra")
        Me.TabPageTefra.Name = "TabPageTefra"
        Me.TabPageTefra.UseVisualStyleBackColor = True
        '
        'SplitContainerTefra
        '
        resources.ApplyResources(Me.SplitContainerTefra, "SplitContainerTefra")
        Me.SplitContainerTefra.Name = "SplitContainerTefra"
        '
        'SplitContainerTefra.Panel1
        '
        Me.SplitContainerTefra.Panel1.Controls.Add(Me.GroupBox5)
        '
        'SplitContainerTefra.Panel2
        '
        Me.SplitContainerTefra.Panel2.Controls.Add(Me.GroupBox6)
        Me.SplitContainerTefra.Panel2Collapsed = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DataGridViewTasaTefra)
        Me.GroupBox5.Controls.Add(Me.ToolStrip5)
        Me.GroupBox5.Controls.Add(Me.ZedGraphControlTasaTefra)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'DataGridViewTasaTefra
        '
        Me.DataGridViewTasaTefra.AllowUserToAddRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewTasaTefra.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTasaTefra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTasaTefra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTasaTefra.DefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(Me.DataGridViewTasaTefra, "DataGridViewTasaTefra")
        Me.DataGridViewTasaTefra.Name = "DataGridViewTasaTefra"
        Me.DataGridViewTasaTefra.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn7, "DataGridViewTextBoxColumn7")
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn8, "DataGridViewTextBoxColumn8")
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'ToolStrip5
        '
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonTasaTefra, Me.ToolStripSeparator7, Me.ToolStripButtonVerGraphTefra})
        resources.ApplyResources(Me.ToolStrip5, "ToolStrip5")
        Me.ToolStrip5.Name = "ToolStrip5"
        '
        'ToolStripButtonTasaTefra
        '
        Me.ToolStripButtonTasaTefra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonTasaTefra.Image = My.Resources.Resources._002_1
        resources.ApplyResources(Me.ToolStripButtonTasaTefra, "ToolStripButtonTasaTefra")
        Me.ToolStripButtonTasaTefra.Name = "ToolStripButtonTasaTefra"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripButtonVerGraphTefra
        '
        Me.ToolStripButtonVerGraphTefra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphTefra.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphTefra, "ToolStripButtonVerGraphTefra")
        Me.ToolStripButtonVerGraphTefra.Name = "ToolStripButtonVerGraphTefra"
        '
        'ZedGraphControlTasaTefra
        '
        resources.ApplyResources(Me.ZedGraphControlTasaTefra, "ZedGraphControlTasaTefra")
        Me.ZedGraphControlTasaTefra.Name = "ZedGraphControlTasaTefra"
        Me.ZedGraphControlTasaTefra.ScrollGrace = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMaxX = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMaxY = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMinX = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMinY = 0.0R
        Me.ZedGraphControlTasaTefra.ScrollMinY2 = 0.0R
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DataGridViewRangosTefra)
        Me.GroupBox6.Controls.Add(Me.ToolStrip6)
        Me.GroupBox6.Controls.Add(Me.ZedGraphControlRangosTefra)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'DataGridViewRangosTefra
        '
        Me.DataGridViewRangosTefra.AllowUserToAddRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewRangosTefra.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewRangosTefra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewRangosTefra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewRangosTefra.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.DataGridViewRangosTefra, "DataGridViewRangosTefra")
        Me.DataGridViewRangosTefra.Name = "DataGridViewRangosTefra"
        Me.DataGridViewRangosTefra.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn9, "DataGridViewTextBoxColumn9")
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn10, "DataGridViewTextBoxColumn10")
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'ToolStrip6
        '
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripTextBoxVentanaTefra, Me.ToolStripSeparator8, Me.ToolStripButtonRangosTefra, Me.ToolStripSeparator9, Me.ToolStripButtonVerGraphRangosTefra})
        resources.ApplyResources(Me.ToolStrip6, "ToolStrip6")
        Me.ToolStrip6.Name = "ToolStrip6"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        resources.ApplyResources(Me.ToolStripLabel3, "ToolStripLabel3")
        '
        'ToolStripTextBoxVentanaTefra
        '
        Me.ToolStripTextBoxVentanaTefra.Name = "ToolStripTextBoxVentanaTefra"
        resources.ApplyResources(Me.ToolStripTextBoxVentanaTefra, "ToolStripTextBoxVentanaTefra")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButtonRangosTefra
        '
        Me.ToolStripButtonRangosTefra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonRangosTefra, "ToolStripButtonRangosTefra")
        Me.ToolStripButtonRangosTefra.Image = My.Resources.Resources._002_1
        Me.ToolStripButtonRangosTefra.Name = "ToolStripButtonRangosTefra"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'ToolStripButtonVerGraphRangosTefra
        '
        Me.ToolStripButtonVerGraphRangosTefra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraphRangosTefra.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraphRangosTefra, "ToolStripButtonVerGraphRangosTefra")
        Me.ToolStripButtonVerGraphRangosTefra.Name = "ToolStripButtonVerGraphRangosTefra"
        '
        'ZedGraphControlRangosTefra
        '
        resources.ApplyResources(Me.ZedGraphControlRangosTefra, "ZedGraphControlRangosTefra")
        Me.ZedGraphControlRangosTefra.Name = "ZedGraphControlRangosTefra"
        Me.ZedGraphControlRangosTefra.ScrollGrace = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMaxX = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMaxY = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMaxY2 = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMinX = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMinY = 0.0R
        Me.ZedGraphControlRangosTefra.ScrollMinY2 = 0.0R
        '
        'PanelTasaVEI
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControlProducts)
        Me.Controls.Add(Me.ButtonEditMag)
        Me.Controls.Add(Me.ButtonOKMag)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.RadioButtonRangos)
        Me.Controls.Add(Me.RadioButtonTasa)
        Me.Name = "PanelTasaVEI"
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.DataGridViewTasaLava, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainerLava.Panel1.ResumeLayout(False)
        Me.SplitContainerLava.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerLava, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLava.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridViewRangosLava, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabControlProducts.ResumeLayout(False)
        Me.TabPageLava.ResumeLayout(False)
        Me.TabPagePDC.ResumeLayout(False)
        Me.SplitContainerPiro.Panel1.ResumeLayout(False)
        Me.SplitContainerPiro.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerPiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerPiro.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridViewTasaPiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DataGridViewRangosPiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.TabPageTefra.ResumeLayout(False)
        Me.SplitContainerTefra.Panel1.ResumeLayout(False)
        Me.SplitContainerTefra.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerTefra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerTefra.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.DataGridViewTasaTefra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.DataGridViewRangosTefra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GraphVei As ZedGraph.ZedGraphControl
    Friend WithEvents DataGridViewTasaLava As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonTasaLava As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphLava As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewTextBoxColumnVEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumnTasa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainerLava As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewRangosLava As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxVentanaLava As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonRangosLava As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphRangosLava As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZedGraphControlRangos As ZedGraph.ZedGraphControl
    Friend WithEvents RadioButtonTasa As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRangos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxUnitTefra As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxMagTefra As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUnitPiro As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxMagPiro As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUnitLava As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMagLava As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOKMag As System.Windows.Forms.Button
    Friend WithEvents ButtonEditMag As System.Windows.Forms.Button
    Friend WithEvents TabControlProducts As System.Windows.Forms.TabControl
    Friend WithEvents TabPageLava As System.Windows.Forms.TabPage
    Friend WithEvents TabPagePDC As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainerPiro As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewTasaPiro As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonTasaPiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphPiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZedGraphControlTasaPiro As ZedGraph.ZedGraphControl
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewRangosPiro As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxVentanaPiro As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonRangosPiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphRangosPiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZedGraphControlRangosPiro As ZedGraph.ZedGraphControl
    Friend WithEvents TabPageTefra As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainerTefra As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewTasaTefra As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonTasaTefra As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphTefra As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZedGraphControlTasaTefra As ZedGraph.ZedGraphControl
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewRangosTefra As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxVentanaTefra As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonRangosTefra As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraphRangosTefra As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZedGraphControlRangosTefra As ZedGraph.ZedGraphControl

End Class
