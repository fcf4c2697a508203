Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonRefMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRefMed As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRefMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabelLat As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabelLong As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ArchivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuevoProyectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuardarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CargarShapeDeReferenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarShapeDeReferenciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarProyectoADirectorioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents SalirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdiciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedibujarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomMasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMenosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomDinamicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomVentanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomExtenderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopiarImagenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnálisisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeleccionarTipoDeAnálisisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeterministaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProbabilistaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeVentosasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÚnicaVentosaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MúltiplesVentosasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrillaDeSusceptibilidadToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TasaDeExcedenciaDeVEIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlujosDeLavaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlujosPiroclásticosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
