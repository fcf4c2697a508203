<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelMultiplesVentosas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelMultiplesVentosas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxSelVents = New System.Windows.Forms.CheckBox()
        Me.ButtonLimpiar = New System.Windows.Forms.Button()
        Me.DataGridViewVents = New System.Windows.Forms.DataGridView()
        Me.ColumnE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonVents = New System.Windows.Forms.Button()
        Me.CheckBoxGrilla = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelGrillaParcial1 = New VHAST.PanelGrillaParcial()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewVents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.CheckBoxSelVents)
        Me.GroupBox1.Controls.Add(Me.ButtonLimpiar)
        Me.GroupBox1.Controls.Add(Me.DataGridViewVents)
        Me.GroupBox1.Controls.Add(Me.ButtonVents)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CheckBoxSelVents
        '
        resources.ApplyResources(Me.CheckBoxSelVents, "CheckBoxSelVents")
        Me.CheckBoxSelVents.Image = Global.VHAST.My.Resources.Resources.SelVent
        Me.CheckBoxSelVents.Name = "CheckBoxSelVents"
        Me.ToolTip1.SetToolTip(Me.CheckBoxSelVents, resources.GetString("CheckBoxSelVents.ToolTip"))
        Me.CheckBoxSelVents.UseVisualStyleBackColor = True
        '
        'ButtonLimpiar
        '
        Me.ButtonLimpiar.Image = Global.VHAST.My.Resources.Resources.eliminar
        resources.ApplyResources(Me.ButtonLimpiar, "ButtonLimpiar")
        Me.ButtonLimpiar.Name = "ButtonLimpiar"
        Me.ToolTip1.SetToolTip(Me.ButtonLimpiar, resources.GetString("ButtonLimpiar.ToolTip"))
        Me.ButtonLimpiar.UseVisualStyleBackColor = True
        '
        'DataGridViewVents
        '
        Me.DataGridViewVents.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewVents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridViewVents, "DataGridViewVents")
        Me.DataGridViewVents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnE, Me.ColumnNo})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewVents.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewVents.Name = "DataGridViewVents"
        Me.DataGridViewVents.RowHeadersVisible = False
        '
        'ColumnE
        '
        Me.ColumnE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.ColumnE, "ColumnE")
        Me.ColumnE.Name = "ColumnE"
        Me.ColumnE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ColumnNo
        '
        Me.ColumnNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.ColumnNo, "ColumnNo")
        Me.ColumnNo.Name = "ColumnNo"
        Me.ColumnNo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ButtonVents
        '
        Me.ButtonVents.Image = Global.VHAST.My.Resources.Resources._002_1
        resources.ApplyResources(Me.ButtonVents, "ButtonVents")
        Me.ButtonVents.Name = "ButtonVents"
        Me.ToolTip1.SetToolTip(Me.ButtonVents, resources.GetString("ButtonVents.ToolTip"))
        Me.ButtonVents.UseVisualStyleBackColor = True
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
        'PanelMultiplesVentosas
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelGrillaParcial1)
        Me.Controls.Add(Me.CheckBoxGrilla)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "PanelMultiplesVentosas"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridViewVents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonLimpiar As System.Windows.Forms.Button
    Friend WithEvents DataGridViewVents As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonVents As System.Windows.Forms.Button
    Friend WithEvents CheckBoxGrilla As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelGrillaParcial1 As VHAST.PanelGrillaParcial
    Friend WithEvents CheckBoxSelVents As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnNo As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
