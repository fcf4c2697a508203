<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelCenizas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelCenizas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBoxmPhi = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBoxsPhi = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxFhiInf = New System.Windows.Forms.TextBox()
        Me.TextBoxPhiSup = New System.Windows.Forms.TextBox()
        Me.ButtonVolumen = New System.Windows.Forms.Button()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxSX = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxSY = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.ButtonConfigViento = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBoxHcTeprha = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBoxke = New System.Windows.Forms.TextBox()
        Me.TextBoxVTotal = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBoxNz = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBoxShapeFactor = New System.Windows.Forms.TextBox()
        Me.ButtonA = New System.Windows.Forms.Button()
        Me.GroupBoxIteraciones = New System.Windows.Forms.GroupBox()
        Me.TextBoxIteraciones = New System.Windows.Forms.TextBox()
        Me.GroupBoxIntensidad = New System.Windows.Forms.GroupBox()
        Me.DataGridViewIntensidad = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeIntensidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VolTephra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonIntensidad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLimpiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonVerGraph = New System.Windows.Forms.ToolStripButton()
        Me.GraphIntensidad = New ZedGraph.ZedGraphControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBoxR = New System.Windows.Forms.TextBox()
        Me.TextBoxVentX = New System.Windows.Forms.TextBox()
        Me.TextBoxVentY = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelUnicaVentosa = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox18.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxIteraciones.SuspendLayout()
        Me.GroupBoxIntensidad.SuspendLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.PanelUnicaVentosa.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox18
        '
        resources.ApplyResources(Me.GroupBox18, "GroupBox18")
        Me.GroupBox18.Controls.Add(Me.TableLayoutPanel10)
        Me.GroupBox18.Controls.Add(Me.ButtonVolumen)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.TabStop = False
        '
        'TableLayoutPanel10
        '
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.Label36, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxmPhi, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label37, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxsPhi, 1, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label4, 2, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxFhiInf, 3, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.TextBoxPhiSup, 3, 1)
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
        Me.ToolTip1.SetToolTip(Me.TextBoxmPhi, resources.GetString("TextBoxmPhi.ToolTip"))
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
        Me.ToolTip1.SetToolTip(Me.TextBoxsPhi, resources.GetString("TextBoxsPhi.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TextBoxFhiInf
        '
        resources.ApplyResources(Me.TextBoxFhiInf, "TextBoxFhiInf")
        Me.TextBoxFhiInf.Name = "TextBoxFhiInf"
        Me.ToolTip1.SetToolTip(Me.TextBoxFhiInf, resources.GetString("TextBoxFhiInf.ToolTip"))
        '
        'TextBoxPhiSup
        '
        resources.ApplyResources(Me.TextBoxPhiSup, "TextBoxPhiSup")
        Me.TextBoxPhiSup.Name = "TextBoxPhiSup"
        Me.ToolTip1.SetToolTip(Me.TextBoxPhiSup, resources.GetString("TextBoxPhiSup.ToolTip"))
        '
        'ButtonVolumen
        '
        resources.ApplyResources(Me.ButtonVolumen, "ButtonVolumen")
        Me.ButtonVolumen.Name = "ButtonVolumen"
        Me.ButtonVolumen.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        resources.ApplyResources(Me.GroupBox17, "GroupBox17")
        Me.GroupBox17.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxSX, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxSY, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TextBoxSX
        '
        resources.ApplyResources(Me.TextBoxSX, "TextBoxSX")
        Me.TextBoxSX.Name = "TextBoxSX"
        Me.ToolTip1.SetToolTip(Me.TextBoxSX, resources.GetString("TextBoxSX.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'TextBoxSY
        '
        resources.ApplyResources(Me.TextBoxSY, "TextBoxSY")
        Me.TextBoxSY.Name = "TextBoxSY"
        Me.ToolTip1.SetToolTip(Me.TextBoxSY, resources.GetString("TextBoxSY.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'GroupBox15
        '
        resources.ApplyResources(Me.GroupBox15, "GroupBox15")
        Me.GroupBox15.Controls.Add(Me.ButtonConfigViento)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.TabStop = False
        '
        'ButtonConfigViento
        '
        resources.ApplyResources(Me.ButtonConfigViento, "ButtonConfigViento")
        Me.ButtonConfigViento.Name = "ButtonConfigViento"
        Me.ButtonConfigViento.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.TableLayoutPanel6)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.Label31, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label33, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label34, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxHcTeprha, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label35, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxke, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxVTotal, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.Label32, 0, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxNz, 1, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.Panel1, 1, 3)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'TextBoxHcTeprha
        '
        resources.ApplyResources(Me.TextBoxHcTeprha, "TextBoxHcTeprha")
        Me.TextBoxHcTeprha.Name = "TextBoxHcTeprha"
        Me.ToolTip1.SetToolTip(Me.TextBoxHcTeprha, resources.GetString("TextBoxHcTeprha.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'TextBoxke
        '
        resources.ApplyResources(Me.TextBoxke, "TextBoxke")
        Me.TextBoxke.Name = "TextBoxke"
        Me.ToolTip1.SetToolTip(Me.TextBoxke, resources.GetString("TextBoxke.ToolTip"))
        '
        'TextBoxVTotal
        '
        resources.ApplyResources(Me.TextBoxVTotal, "TextBoxVTotal")
        Me.TextBoxVTotal.Name = "TextBoxVTotal"
        Me.ToolTip1.SetToolTip(Me.TextBoxVTotal, resources.GetString("TextBoxVTotal.ToolTip"))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'TextBoxNz
        '
        resources.ApplyResources(Me.TextBoxNz, "TextBoxNz")
        Me.TextBoxNz.Name = "TextBoxNz"
        Me.ToolTip1.SetToolTip(Me.TextBoxNz, resources.GetString("TextBoxNz.ToolTip"))
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextBoxShapeFactor)
        Me.Panel1.Controls.Add(Me.ButtonA)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TextBoxShapeFactor
        '
        resources.ApplyResources(Me.TextBoxShapeFactor, "TextBoxShapeFactor")
        Me.TextBoxShapeFactor.Name = "TextBoxShapeFactor"
        Me.ToolTip1.SetToolTip(Me.TextBoxShapeFactor, resources.GetString("TextBoxShapeFactor.ToolTip"))
        '
        'ButtonA
        '
        resources.ApplyResources(Me.ButtonA, "ButtonA")
        Me.ButtonA.Image = My.Resources.Resources.Base10
        Me.ButtonA.Name = "ButtonA"
        Me.ToolTip1.SetToolTip(Me.ButtonA, resources.GetString("ButtonA.ToolTip"))
        Me.ButtonA.UseVisualStyleBackColor = True
        '
        'GroupBoxIteraciones
        '
        resources.ApplyResources(Me.GroupBoxIteraciones, "GroupBoxIteraciones")
        Me.GroupBoxIteraciones.Controls.Add(Me.TextBoxIteraciones)
        Me.GroupBoxIteraciones.Name = "GroupBoxIteraciones"
        Me.GroupBoxIteraciones.TabStop = False
        '
        'TextBoxIteraciones
        '
        resources.ApplyResources(Me.TextBoxIteraciones, "TextBoxIteraciones")
        Me.TextBoxIteraciones.Name = "TextBoxIteraciones"
        '
        'GroupBoxIntensidad
        '
        resources.ApplyResources(Me.GroupBoxIntensidad, "GroupBoxIntensidad")
        Me.GroupBoxIntensidad.Controls.Add(Me.DataGridViewIntensidad)
        Me.GroupBoxIntensidad.Controls.Add(Me.ToolStrip1)
        Me.GroupBoxIntensidad.Controls.Add(Me.GraphIntensidad)
        Me.GroupBoxIntensidad.Name = "GroupBoxIntensidad"
        Me.GroupBoxIntensidad.TabStop = False
        '
        'DataGridViewIntensidad
        '
        Me.DataGridViewIntensidad.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewIntensidad.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewIntensidad.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewIntensidad.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewIntensidad.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.VeIntensidad, Me.DeIntensidad, Me.VolTephra})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewIntensidad.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.DataGridViewIntensidad, "DataGridViewIntensidad")
        Me.DataGridViewIntensidad.Name = "DataGridViewIntensidad"
        Me.DataGridViewIntensidad.RowHeadersVisible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'VeIntensidad
        '
        Me.VeIntensidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VeIntensidad.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.VeIntensidad, "VeIntensidad")
        Me.VeIntensidad.Name = "VeIntensidad"
        '
        'DeIntensidad
        '
        Me.DeIntensidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DeIntensidad.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.DeIntensidad, "DeIntensidad")
        Me.DeIntensidad.Name = "DeIntensidad"
        '
        'VolTephra
        '
        DataGridViewCellStyle9.Format = "E2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.VolTephra.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.VolTephra, "VolTephra")
        Me.VolTephra.Name = "VolTephra"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonIntensidad, Me.ToolStripButtonLimpiar, Me.ToolStripSeparator1, Me.ToolStripButtonVerGraph})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripButtonIntensidad
        '
        Me.ToolStripButtonIntensidad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonIntensidad.Image = My.Resources.Resources._002
        resources.ApplyResources(Me.ToolStripButtonIntensidad, "ToolStripButtonIntensidad")
        Me.ToolStripButtonIntensidad.Name = "ToolStripButtonIntensidad"
        '
        'ToolStripButtonLimpiar
        '
        Me.ToolStripButtonLimpiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLimpiar.Image = My.Resources.Resources.eliminar
        resources.ApplyResources(Me.ToolStripButtonLimpiar, "ToolStripButtonLimpiar")
        Me.ToolStripButtonLimpiar.Name = "ToolStripButtonLimpiar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButtonVerGraph
        '
        Me.ToolStripButtonVerGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonVerGraph.Image = My.Resources.Resources.GraphVEI
        resources.ApplyResources(Me.ToolStripButtonVerGraph, "ToolStripButtonVerGraph")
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
        '
        'TextBoxR
        '
        resources.ApplyResources(Me.TextBoxR, "TextBoxR")
        Me.TextBoxR.Name = "TextBoxR"
        Me.ToolTip1.SetToolTip(Me.TextBoxR, resources.GetString("TextBoxR.ToolTip"))
        '
        'TextBoxVentX
        '
        resources.ApplyResources(Me.TextBoxVentX, "TextBoxVentX")
        Me.TextBoxVentX.Name = "TextBoxVentX"
        '
        'TextBoxVentY
        '
        resources.ApplyResources(Me.TextBoxVentY, "TextBoxVentY")
        Me.TextBoxVentY.Name = "TextBoxVentY"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PanelUnicaVentosa
        '
        Me.PanelUnicaVentosa.Controls.Add(Me.Label3)
        Me.PanelUnicaVentosa.Controls.Add(Me.Label2)
        Me.PanelUnicaVentosa.Controls.Add(Me.TextBoxVentY)
        Me.PanelUnicaVentosa.Controls.Add(Me.TextBoxVentX)
        resources.ApplyResources(Me.PanelUnicaVentosa, "PanelUnicaVentosa")
        Me.PanelUnicaVentosa.Name = "PanelUnicaVentosa"
        Me.PanelUnicaVentosa.TabStop = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TextBoxR)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'PanelCenizas
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxIntensidad)
        Me.Controls.Add(Me.GroupBoxIteraciones)
        Me.Controls.Add(Me.GroupBox17)
        Me.Controls.Add(Me.PanelUnicaVentosa)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.GroupBox11)
        Me.Name = "PanelCenizas"
        Me.GroupBox18.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBoxIteraciones.ResumeLayout(False)
        Me.GroupBoxIteraciones.PerformLayout()
        Me.GroupBoxIntensidad.ResumeLayout(False)
        Me.GroupBoxIntensidad.PerformLayout()
        CType(Me.DataGridViewIntensidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PanelUnicaVentosa.ResumeLayout(False)
        Me.PanelUnicaVentosa.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBoxsPhi As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBoxmPhi As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSY As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSX As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBoxHcTeprha As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNz As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxke As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxShapeFactor As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVTotal As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxIteraciones As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxIteraciones As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxIntensidad As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewIntensidad As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBoxVentX As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVentY As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelUnicaVentosa As System.Windows.Forms.GroupBox
    Friend WithEvents GraphIntensidad As ZedGraph.ZedGraphControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonIntensidad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonLimpiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonVerGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonConfigViento As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeIntensidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VolTephra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFhiInf As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPhiSup As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonA As System.Windows.Forms.Button
    Friend WithEvents ButtonVolumen As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxR As System.Windows.Forms.TextBox

End Class
