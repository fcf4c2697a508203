<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelGrillaSusceptibilidad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelGrillaSusceptibilidad))
        Me.PanelGrillaParcial1 = New VHAST.PanelGrillaParcial()
        Me.SuspendLayout()
        '
        'PanelGrillaParcial1
        '
        resources.ApplyResources(Me.PanelGrillaParcial1, "PanelGrillaParcial1")
        Me.PanelGrillaParcial1.Name = "PanelGrillaParcial1"
        '
        'PanelGrillaSusceptibilidad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelGrillaParcial1)
        Me.Name = "PanelGrillaSusceptibilidad"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelGrillaParcial1 As VHAST.PanelGrillaParcial

End Class
