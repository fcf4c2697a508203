<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelVentosasProbabilistico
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonGrilla = New System.Windows.Forms.RadioButton
        Me.RadioButtonMultiple = New System.Windows.Forms.RadioButton
        Me.RadioButtonUnica = New System.Windows.Forms.RadioButton
        Me.PanelMultiplesVentosas = New System.Windows.Forms.GroupBox
        Me.ButtonLimpiar = New System.Windows.Forms.Button
        Me.DataGridViewVents = New System.Windows.Forms.DataGridView
        Me.ColumnE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ButtonVents = New System.Windows.Forms.Button
        Me.PanelGrillaSusceptibilidad = New VHAST.PanelGrillaParcial
        Me.PanelUnicaVentosa = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxVentY = New System.Windows.Forms.TextBox
        Me.TextBoxVentX = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.PanelMultiplesVentosas.SuspendLayout()
        CType(Me.DataGridViewVents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUnicaVentosa.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonGrilla)
        Me.GroupBox1.Controls.Add(Me.RadioButtonMultiple)
        Me.GroupBox1.Controls.Add(Me.RadioButtonUnica)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 136)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ventosas"
        '
        'RadioButtonGrilla
        '
        Me.RadioButtonGrilla.AutoSize = True
        Me.RadioButtonGrilla.Location = New System.Drawing.Point(6, 98)
        Me.RadioButtonGrilla.Name = "RadioButtonGrilla"
        Me.RadioButtonGrilla.Size = New System.Drawing.Size(162, 17)
        Me.RadioButtonGrilla.TabIndex = 37
        Me.RadioButtonGrilla.Text = "Grilla de Susceptibilidad"
        Me.RadioButtonGrilla.UseVisualStyleBackColor = True
        '
        'RadioButtonMultiple
        '
        Me.RadioButtonMultiple.AutoSize = True
        Me.RadioButtonMultiple.Location = New System.Drawing.Point(6, 66)
        Me.RadioButtonMultiple.Name = "RadioButtonMultiple"
        Me.RadioButtonMultiple.Size = New System.Drawing.Size(131, 17)
        Me.RadioButtonMultiple.TabIndex = 36
        Me.RadioButtonMultiple.Text = "Múltiples Ventosas"
        Me.RadioButtonMultiple.UseVisualStyleBackColor = True
        '
        'RadioButtonUnica
        '
        Me.RadioButtonUnica.AutoSize = True
        Me.RadioButtonUnica.Checked = True
        Me.RadioButtonUnica.Location = New System.Drawing.Point(6, 31)
        Me.RadioButtonUnica.Name = "RadioButtonUnica"
        Me.RadioButtonUnica.Size = New System.Drawing.Size(108, 17)
        Me.RadioButtonUnica.TabIndex = 35
        Me.RadioButtonUnica.TabStop = True
        Me.RadioButtonUnica.Text = "Única Ventosa"
        Me.RadioButtonUnica.UseVisualStyleBackColor = True
        '
        'PanelMultiplesVentosas
        '
        Me.PanelMultiplesVentosas.Controls.Add(Me.ButtonLimpiar)
        Me.PanelMultiplesVentosas.Controls.Add(Me.DataGridViewVents)
        Me.PanelMultiplesVentosas.Controls.Add(Me.ButtonVents)
        Me.PanelMultiplesVentosas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelMultiplesVentosas.Location = New System.Drawing.Point(236, 55)
        Me.PanelMultiplesVentosas.Name = "PanelMultiplesVentosas"
        Me.PanelMultiplesVentosas.Size = New System.Drawing.Size(266, 251)
        Me.PanelMultiplesVentosas.TabIndex = 35
        Me.PanelMultiplesVentosas.TabStop = False
        Me.PanelMultiplesVentosas.Text = "Multiples ventosas"
        Me.PanelMultiplesVentosas.Visible = False
        '
        'ButtonLimpiar
        '
        Me.ButtonLimpiar.Image = Global.VHAST.My.Resources.Resources.Elim
        Me.ButtonLimpiar.Location = New System.Drawing.Point(10, 52)
        Me.ButtonLimpiar.Name = "ButtonLimpiar"
        Me.ButtonLimpiar.Size = New System.Drawing.Size(24, 23)
        Me.ButtonLimpiar.TabIndex = 35
        Me.ButtonLimpiar.UseVisualStyleBackColor = True
        '
        'DataGridViewVents
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridViewVents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewVents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnE, Me.ColumnNo})
        Me.DataGridViewVents.Location = New System.Drawing.Point(40, 23)
        Me.DataGridViewVents.Name = "DataGridViewVents"
        Me.DataGridViewVents.RowHeadersVisible = False
        Me.DataGridViewVents.Size = New System.Drawing.Size(206, 222)
        Me.DataGridViewVents.TabIndex = 34
        '
        'ColumnE
        '
        Me.ColumnE.HeaderText = "Este"
        Me.ColumnE.Name = "ColumnE"
        '
        'ColumnNo
        '
        Me.ColumnNo.HeaderText = "Norte"
        Me.ColumnNo.Name = "ColumnNo"
        '
        'ButtonVents
        '
        Me.ButtonVents.Image = Global.VHAST.My.Resources.Resources.Cap16
        Me.ButtonVents.Location = New System.Drawing.Point(10, 23)
        Me.ButtonVents.Name = "ButtonVents"
        Me.ButtonVents.Size = New System.Drawing.Size(24, 23)
        Me.ButtonVents.TabIndex = 31
        Me.ButtonVents.UseVisualStyleBackColor = True
        '
        'PanelGrillaSusceptibilidad
        '
        Me.PanelGrillaSusceptibilidad.Location = New System.Drawing.Point(198, 21)
        Me.PanelGrillaSusceptibilidad.Name = "PanelGrillaSusceptibilidad"
        Me.PanelGrillaSusceptibilidad.Size = New System.Drawing.Size(710, 407)
        Me.PanelGrillaSusceptibilidad.TabIndex = 37
        Me.PanelGrillaSusceptibilidad.Visible = False
        '
        'PanelUnicaVentosa
        '
        Me.PanelUnicaVentosa.Controls.Add(Me.Label3)
        Me.PanelUnicaVentosa.Controls.Add(Me.Label2)
        Me.PanelUnicaVentosa.Controls.Add(Me.TextBoxVentY)
        Me.PanelUnicaVentosa.Controls.Add(Me.TextBoxVentX)
        Me.PanelUnicaVentosa.Location = New System.Drawing.Point(338, 183)
        Me.PanelUnicaVentosa.Name = "PanelUnicaVentosa"
        Me.PanelUnicaVentosa.Size = New System.Drawing.Size(250, 64)
        Me.PanelUnicaVentosa.TabIndex = 38
        Me.PanelUnicaVentosa.TabStop = False
        Me.PanelUnicaVentosa.Text = "Única ventosa"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(133, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Coordenada Norte"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Coordenada Este"
        '
        'TextBoxVentY
        '
        Me.TextBoxVentY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxVentY.Location = New System.Drawing.Point(136, 35)
        Me.TextBoxVentY.Name = "TextBoxVentY"
        Me.TextBoxVentY.Size = New System.Drawing.Size(62, 20)
        Me.TextBoxVentY.TabIndex = 4
        '
        'TextBoxVentX
        '
        Me.TextBoxVentX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxVentX.Location = New System.Drawing.Point(7, 35)
        Me.TextBoxVentX.Name = "TextBoxVentX"
        Me.TextBoxVentX.Size = New System.Drawing.Size(62, 20)
        Me.TextBoxVentX.TabIndex = 3
        '
        'PanelVentosasProbabilistico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelUnicaVentosa)
        Me.Controls.Add(Me.PanelMultiplesVentosas)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PanelGrillaSusceptibilidad)
        Me.Name = "PanelVentosasProbabilistico"
        Me.Size = New System.Drawing.Size(926, 431)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelMultiplesVentosas.ResumeLayout(False)
        CType(Me.DataGridViewVents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUnicaVentosa.ResumeLayout(False)
        Me.PanelUnicaVentosa.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelMultiplesVentosas As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewVents As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonVents As System.Windows.Forms.Button
    Friend WithEvents PanelGrillaSusceptibilidad As VHAST.PanelGrillaParcial
    Friend WithEvents RadioButtonGrilla As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonMultiple As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUnica As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonLimpiar As System.Windows.Forms.Button
    Friend WithEvents PanelUnicaVentosa As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVentY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVentX As System.Windows.Forms.TextBox

End Class
