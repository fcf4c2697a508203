<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EMail))
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxMail = New System.Windows.Forms.PictureBox()
        Me.PictureBoxName = New System.Windows.Forms.PictureBox()
        Me.TextBoxMailContacto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxUsuario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Enviar = New System.Windows.Forms.Button()
        Me.Cancelar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxCopia = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMensaje = New System.Windows.Forms.PictureBox()
        Me.PictureBoxAsunto = New System.Windows.Forms.PictureBox()
        Me.Mensaje = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Asunto = New System.Windows.Forms.TextBox()
        Me.Copia = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBoxMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxCopia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAsunto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelStatus
        '
        resources.ApplyResources(Me.LabelStatus, "LabelStatus")
        Me.LabelStatus.Name = "LabelStatus"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.PictureBoxMail)
        Me.GroupBox2.Controls.Add(Me.PictureBoxName)
        Me.GroupBox2.Controls.Add(Me.TextBoxMailContacto)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBoxUsuario)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'PictureBoxMail
        '
        resources.ApplyResources(Me.PictureBoxMail, "PictureBoxMail")
        Me.PictureBoxMail.Name = "PictureBoxMail"
        Me.PictureBoxMail.TabStop = False
        '
        'PictureBoxName
        '
        resources.ApplyResources(Me.PictureBoxName, "PictureBoxName")
        Me.PictureBoxName.Image = My.Resources.Resources.Cap37
        Me.PictureBoxName.Name = "PictureBoxName"
        Me.PictureBoxName.TabStop = False
        '
        'TextBoxMailContacto
        '
        resources.ApplyResources(Me.TextBoxMailContacto, "TextBoxMailContacto")
        Me.TextBoxMailContacto.Name = "TextBoxMailContacto"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'TextBoxUsuario
        '
        resources.ApplyResources(Me.TextBoxUsuario, "TextBoxUsuario")
        Me.TextBoxUsuario.Name = "TextBoxUsuario"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Enviar
        '
        resources.ApplyResources(Me.Enviar, "Enviar")
        Me.Enviar.Name = "Enviar"
        '
        'Cancelar
        '
        resources.ApplyResources(Me.Cancelar, "Cancelar")
        Me.Cancelar.Name = "Cancelar"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.PictureBoxCopia)
        Me.GroupBox1.Controls.Add(Me.PictureBoxMensaje)
        Me.GroupBox1.Controls.Add(Me.PictureBoxAsunto)
        Me.GroupBox1.Controls.Add(Me.Mensaje)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Asunto)
        Me.GroupBox1.Controls.Add(Me.Copia)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'PictureBoxCopia
        '
        resources.ApplyResources(Me.PictureBoxCopia, "PictureBoxCopia")
        Me.PictureBoxCopia.Name = "PictureBoxCopia"
        Me.PictureBoxCopia.TabStop = False
        '
        'PictureBoxMensaje
        '
        resources.ApplyResources(Me.PictureBoxMensaje, "PictureBoxMensaje")
        Me.PictureBoxMensaje.Name = "PictureBoxMensaje"
        Me.PictureBoxMensaje.TabStop = False
        '
        'PictureBoxAsunto
        '
        resources.ApplyResources(Me.PictureBoxAsunto, "PictureBoxAsunto")
        Me.PictureBoxAsunto.Name = "PictureBoxAsunto"
        Me.PictureBoxAsunto.TabStop = False
        '
        'Mensaje
        '
        resources.ApplyResources(Me.Mensaje, "Mensaje")
        Me.Mensaje.Name = "Mensaje"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'Asunto
        '
        resources.ApplyResources(Me.Asunto, "Asunto")
        Me.Asunto.Name = "Asunto"
        '
        'Copia
        '
        resources.ApplyResources(Me.Copia, "Copia")
        Me.Copia.Name = "Copia"
        '
        'EMail
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Enviar)
        Me.Controls.Add(Me.Cancelar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EMail"
        Me.ShowInTaskbar = False
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBoxMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBoxCopia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAsunto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxMail As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxName As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxMailContacto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Enviar As System.Windows.Forms.Button
    Friend WithEvents Cancelar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxCopia As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMensaje As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxAsunto As System.Windows.Forms.PictureBox
    Friend WithEvents Mensaje As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Asunto As System.Windows.Forms.TextBox
    Friend WithEvents Copia As System.Windows.Forms.TextBox
End Class
