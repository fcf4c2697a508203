''' <summary>
''' Configuración de una leyenda: muestra en PropVisual las propiedades del objeto que se edita.
''' </summary>
Public Class frmCONFOBJ
    Inherits System.Windows.Forms.Form

    Friend WithEvents PropVisual As New PropertyGrid With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Configuración"
        Size = New Size(320, 480)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(PropVisual)
    End Sub
End Class
