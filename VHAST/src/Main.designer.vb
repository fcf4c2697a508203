Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerTools = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonCerrarArbol = New System.Windows.Forms.ToolStripButton()
        Me.PanelActual = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonCerrarProps = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerVol = New System.Windows.Forms.SplitContainer()
        Me.PanelVol = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelVol = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonCerrarVolcanes = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarComoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarProyectoADirectorioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComprimirProyectoAZIPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.MetadatosDeProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CargarShapeDeReferenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarShapeDeReferenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProyectosRecientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdministradorDeProyectosRecientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnálisisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarTopografíaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionarTipoDeAnálisisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeterministaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProbabilistaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeVentosasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÚnicaVentosaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MúltiplesVentosasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrillaDeSusceptibilidadToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TasaDeExcedenciaDeVEIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlujosDeLavaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlujosPiroclásticosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaídaDeCenizaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalcularAmenazaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdiciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedibujarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModoDeVisualizaciónNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeshacerAcciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepetirAcciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomMasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomMenosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomDinamicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomVentanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomExtenderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.MedirDistanciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopiarImagenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmenazaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarMapaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarMapasDeAmenazaUniformeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerMetadatosDeArchivoAMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpcionesDeAmenazaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerramientasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÁrbolDeConfiguraciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PánelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.VolcanesActivosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.GenerarMapaEnSurferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.EjecutarCAPRAGISToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModoDeEjecuciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompactoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AyudaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.SoporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoporteTécnicoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.IdiomaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InglésToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspañolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.AcercaDeWELTEZOVolcánToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAbreTopo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelTipoAnalisis = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DeterministaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProbabilistaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelVentosas = New System.Windows.Forms.ToolStripDropDownButton()
        Me.UnicaVentosaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiplesVentosasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrillaDeSusceptibilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxVents = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonTasaVEI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelTipoProducto = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FlujosDeLavaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlujosPiroclasticosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaidaDeCenizasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBoxProd = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonEjecutar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRedibujar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonModoNormal = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAcercar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonAlejar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonZDinamico = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonZventana = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonZExtents = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPan = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonMedirDist = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCopyMap = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRefMin = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRefMed = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRefMax = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripAME = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxAME = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxEsc = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxMom = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxFreq = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonUpdate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonHazardMaps = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonMetadata = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelLat = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelLong = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripButtonCancelRun = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStripTipo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeterministaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProbabilistaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripTopo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CargarTopografíaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripRunHazard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CalcularAmenazaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.SplitContainerTools, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerTools.Panel1.SuspendLayout()
        Me.SplitContainerTools.Panel2.SuspendLayout()
        Me.SplitContainerTools.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        CType(Me.SplitContainerVol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerVol.Panel2.SuspendLayout()
        Me.SplitContainerVol.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStripAME.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStripTipo.SuspendLayout()
        Me.ContextMenuStripTopo.SuspendLayout()
        Me.ContextMenuStripRunHazard.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        resources.ApplyResources(Me.SplitContainerMain, "SplitContainerMain")
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerTools)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerVol)
        '
        'SplitContainerTools
        '
        Me.SplitContainerTools.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.SplitContainerTools, "SplitContainerTools")
        Me.SplitContainerTools.Name = "SplitContainerTools"
        '
        'SplitContainerTools.Panel1
        '
        Me.SplitContainerTools.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainerTools.Panel1.Controls.Add(Me.ToolStrip3)
        '
        'SplitContainerTools.Panel2
        '
        Me.SplitContainerTools.Panel2.Controls.Add(Me.PanelActual)
        Me.SplitContainerTools.Panel2.Controls.Add(Me.ToolStrip4)
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Name = "TreeView1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "prob.ico")
        Me.ImageList1.Images.SetKeyName(1, "Svent.ico")
        Me.ImageList1.Images.SetKeyName(2, "TVEI.ico")
        Me.ImageList1.Images.SetKeyName(3, "v002.ico")
        Me.ImageList1.Images.SetKeyName(4, "vhlv.ico")
        Me.ImageList1.Images.SetKeyName(5, "vhpf.ico")
        Me.ImageList1.Images.SetKeyName(6, "vhtf.ico")
        Me.ImageList1.Images.SetKeyName(7, "vhvents.ico")
        Me.ImageList1.Images.SetKeyName(8, "ADet.ico")
        Me.ImageList1.Images.SetKeyName(9, "AProb.ico")
        Me.ImageList1.Images.SetKeyName(10, "ATipo.ico")
        Me.ImageList1.Images.SetKeyName(11, "Mvent.ico")
        Me.ImageList1.Images.SetKeyName(12, "vh.ico")
        Me.ImageList1.Images.SetKeyName(13, "vhtfG.ico")
        Me.ImageList1.Images.SetKeyName(14, "ADetG.ico")
        Me.ImageList1.Images.SetKeyName(15, "AProbG.ico")
        Me.ImageList1.Images.SetKeyName(16, "ATipoG.ico")
        Me.ImageList1.Images.SetKeyName(17, "MventG.ico")
        Me.ImageList1.Images.SetKeyName(18, "probG.ico")
        Me.ImageList1.Images.SetKeyName(19, "SventG.ico")
        Me.ImageList1.Images.SetKeyName(20, "TVEIG.ico")
        Me.ImageList1.Images.SetKeyName(21, "vhG.ico")
        Me.ImageList1.Images.SetKeyName(22, "vhlvG.ico")
        Me.ImageList1.Images.SetKeyName(23, "vhpfG.ico")
        Me.ImageList1.Images.SetKeyName(24, "vhventsG.ico")
        '
        'ToolStrip3
        '
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.BackColor = System.Drawing.Color.Navy
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripButtonCerrarArbol})
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'ToolStripButtonCerrarArbol
        '
        Me.ToolStripButtonCerrarArbol.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonCerrarArbol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonCerrarArbol, "ToolStripButtonCerrarArbol")
        Me.ToolStripButtonCerrarArbol.Name = "ToolStripButtonCerrarArbol"
        '
        'PanelActual
        '
        resources.ApplyResources(Me.PanelActual, "PanelActual")
        Me.PanelActual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelActual.Name = "PanelActual"
        '
        'ToolStrip4
        '
        resources.ApplyResources(Me.ToolStrip4, "ToolStrip4")
        Me.ToolStrip4.BackColor = System.Drawing.Color.Navy
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripButtonCerrarProps})
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'ToolStripButtonCerrarProps
        '
        Me.ToolStripButtonCerrarProps.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonCerrarProps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonCerrarProps, "ToolStripButtonCerrarProps")
        Me.ToolStripButtonCerrarProps.Name = "ToolStripButtonCerrarProps"
        '
        'SplitContainerVol
        '
        resources.ApplyResources(Me.SplitContainerVol, "SplitContainerVol")
        Me.SplitContainerVol.Name = "SplitContainerVol"
        '
        'SplitContainerVol.Panel2
        '
        Me.SplitContainerVol.Panel2.Controls.Add(Me.PanelVol)
        Me.SplitContainerVol.Panel2.Controls.Add(Me.ToolStrip5)
        '
        'PanelVol
        '
        resources.ApplyResources(Me.PanelVol, "PanelVol")
        Me.PanelVol.Name = "PanelVol"
        '
        'ToolStrip5
        '
        resources.ApplyResources(Me.ToolStrip5, "ToolStrip5")
        Me.ToolStrip5.BackColor = System.Drawing.Color.Navy
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelVol, Me.ToolStripButtonCerrarVolcanes})
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripLabelVol
        '
        Me.ToolStripLabelVol.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabelVol.Name = "ToolStripLabelVol"
        resources.ApplyResources(Me.ToolStripLabelVol, "ToolStripLabelVol")
        '
        'ToolStripButtonCerrarVolcanes
        '
        Me.ToolStripButtonCerrarVolcanes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonCerrarVolcanes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButtonCerrarVolcanes, "ToolStripButtonCerrarVolcanes")
        Me.ToolStripButtonCerrarVolcanes.Name = "ToolStripButtonCerrarVolcanes"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.AnálisisToolStripMenuItem, Me.EdiciónToolStripMenuItem, Me.AmenazaToolStripMenuItem, Me.HerramientasToolStripMenuItem, Me.AyudaToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoProyectoToolStripMenuItem, Me.AbrirToolStripMenuItem, Me.GuardarToolStripMenuItem, Me.GuardarComoToolStripMenuItem, Me.ExportarProyectoADirectorioToolStripMenuItem, Me.ToolStripSeparator32, Me.ComprimirProyectoAZIPToolStripMenuItem, Me.ToolStripSeparator28, Me.MetadatosDeProyectoToolStripMenuItem, Me.ToolStripSeparator12, Me.CargarShapeDeReferenciaToolStripMenuItem, Me.EliminarShapeDeReferenciaToolStripMenuItem, Me.ToolStripSeparator13, Me.ProyectosRecientesToolStripMenuItem, Me.AdministradorDeProyectosRecientesToolStripMenuItem, Me.ToolStripSeparator15, Me.SalirToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        resources.ApplyResources(Me.ArchivoToolStripMenuItem, "ArchivoToolStripMenuItem")
        '
        'NuevoProyectoToolStripMenuItem
        '
        Me.NuevoProyectoToolStripMenuItem.Image = My.Resources.Resources._001
        Me.NuevoProyectoToolStripMenuItem.Name = "NuevoProyectoToolStripMenuItem"
        resources.ApplyResources(Me.NuevoProyectoToolStripMenuItem, "NuevoProyectoToolStripMenuItem")
        '
        'AbrirToolStripMenuItem
        '
        Me.AbrirToolStripMenuItem.Image = My.Resources.Resources._002
        Me.AbrirToolStripMenuItem.Name = "AbrirToolStripMenuItem"
        resources.ApplyResources(Me.AbrirToolStripMenuItem, "AbrirToolStripMenuItem")
        '
        'GuardarToolStripMenuItem
        '
        Me.GuardarToolStripMenuItem.Image = My.Resources.Resources._003
        Me.GuardarToolStripMenuItem.Name = "GuardarToolStripMenuItem"
        resources.ApplyResources(Me.GuardarToolStripMenuItem, "GuardarToolStripMenuItem")
        '
        'GuardarComoToolStripMenuItem
        '
        Me.GuardarComoToolStripMenuItem.Name = "GuardarComoToolStripMenuItem"
        resources.ApplyResources(Me.GuardarComoToolStripMenuItem, "GuardarComoToolStripMenuItem")
        '
        'ExportarProyectoADirectorioToolStripMenuItem
        '
        resources.ApplyResources(Me.ExportarProyectoADirectorioToolStripMenuItem, "ExportarProyectoADirectorioToolStripMenuItem")
        Me.ExportarProyectoADirectorioToolStripMenuItem.Name = "ExportarProyectoADirectorioToolStripMenuItem"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        resources.ApplyResources(Me.ToolStripSeparator32, "ToolStripSeparator32")
        '
        'ComprimirProyectoAZIPToolStripMenuItem
        '
        resources.ApplyResources(Me.ComprimirProyectoAZIPToolStripMenuItem, "ComprimirProyectoAZIPToolStripMenuItem")
        Me.ComprimirProyectoAZIPToolStripMenuItem.Image = My.Resources.Resources.Comprimir
        Me.ComprimirProyectoAZIPToolStripMenuItem.Name = "ComprimirProyectoAZIPToolStripMenuItem"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        resources.ApplyResources(Me.ToolStripSeparator28, "ToolStripSeparator28")
        '
        'MetadatosDeProyectoToolStripMenuItem
        '
        Me.MetadatosDeProyectoToolStripMenuItem.Name = "MetadatosDeProyectoToolStripMenuItem"
        resources.ApplyResources(Me.MetadatosDeProyectoToolStripMenuItem, "MetadatosDeProyectoToolStripMenuItem")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'CargarShapeDeReferenciaToolStripMenuItem
        '
        Me.CargarShapeDeReferenciaToolStripMenuItem.Name = "CargarShapeDeReferenciaToolStripMenuItem"
        resources.ApplyResources(Me.CargarShapeDeReferenciaToolStripMenuItem, "CargarShapeDeReferenciaToolStripMenuItem")
        '
        'EliminarShapeDeReferenciaToolStripMenuItem
        '
        Me.EliminarShapeDeReferenciaToolStripMenuItem.Name = "EliminarShapeDeReferenciaToolStripMenuItem"
        resources.ApplyResources(Me.EliminarShapeDeReferenciaToolStripMenuItem, "EliminarShapeDeReferenciaToolStripMenuItem")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'ProyectosRecientesToolStripMenuItem
        '
        Me.ProyectosRecientesToolStripMenuItem.Name = "ProyectosRecientesToolStripMenuItem"
        resources.ApplyResources(Me.ProyectosRecientesToolStripMenuItem, "ProyectosRecientesToolStripMenuItem")
        '
        'AdministradorDeProyectosRecientesToolStripMenuItem
        '
        Me.AdministradorDeProyectosRecientesToolStripMenuItem.Name = "AdministradorDeProyectosRecientesToolStripMenuItem"
        resources.ApplyResources(Me.AdministradorDeProyectosRecientesToolStripMenuItem, "AdministradorDeProyectosRecientesToolStripMenuItem")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        resources.ApplyResources(Me.SalirToolStripMenuItem, "SalirToolStripMenuItem")
        '
        'AnálisisToolStripMenuItem
        '
        Me.AnálisisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargarTopografíaToolStripMenuItem, Me.SeleccionarTipoDeAnálisisToolStripMenuItem, Me.TipoDeVentosasToolStripMenuItem, Me.TasaDeExcedenciaDeVEIToolStripMenuItem, Me.ProductosToolStripMenuItem, Me.ToolStripSeparator18, Me.CalcularAmenazaToolStripMenuItem})
        Me.AnálisisToolStripMenuItem.Name = "AnálisisToolStripMenuItem"
        resources.ApplyResources(Me.AnálisisToolStripMenuItem, "AnálisisToolStripMenuItem")
        '
        'CargarTopografíaToolStripMenuItem
        '
        Me.CargarTopografíaToolStripMenuItem.Image = My.Resources.Resources.v001
        Me.CargarTopografíaToolStripMenuItem.Name = "CargarTopografíaToolStripMenuItem"
        resources.ApplyResources(Me.CargarTopografíaToolStripMenuItem, "CargarTopografíaToolStripMenuItem")
        '
        'SeleccionarTipoDeAnálisisToolStripMenuItem
        '
        Me.SeleccionarTipoDeAnálisisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeterministaToolStripMenuItem2, Me.ProbabilistaToolStripMenuItem2})
        resources.ApplyResources(Me.SeleccionarTipoDeAnálisisToolStripMenuItem, "SeleccionarTipoDeAnálisisToolStripMenuItem")
        Me.SeleccionarTipoDeAnálisisToolStripMenuItem.Image = My.Resources.Resources.ATipo
        Me.SeleccionarTipoDeAnálisisToolStripMenuItem.Name = "SeleccionarTipoDeAnálisisToolStripMenuItem"
        '
        'DeterministaToolStripMenuItem2
        '
        Me.DeterministaToolStripMenuItem2.Name = "DeterministaToolStripMenuItem2"
        resources.ApplyResources(Me.DeterministaToolStripMenuItem2, "DeterministaToolStripMenuItem2")
        '
        'ProbabilistaToolStripMenuItem2
        '
        Me.ProbabilistaToolStripMenuItem2.Name = "ProbabilistaToolStripMenuItem2"
        resources.ApplyResources(Me.ProbabilistaToolStripMenuItem2, "ProbabilistaToolStripMenuItem2")
        '
        'TipoDeVentosasToolStripMenuItem
        '
        Me.TipoDeVentosasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÚnicaVentosaToolStripMenuItem, Me.MúltiplesVentosasToolStripMenuItem, Me.GrillaDeSusceptibilidadToolStripMenuItem1})
        resources.ApplyResources(Me.TipoDeVentosasToolStripMenuItem, "TipoDeVentosasToolStripMenuItem")
        Me.TipoDeVentosasToolStripMenuItem.Image = My.Resources.Resources.vhvents
        Me.TipoDeVentosasToolStripMenuItem.Name = "TipoDeVentosasToolStripMenuItem"
        '
        'ÚnicaVentosaToolStripMenuItem
        '
        Me.ÚnicaVentosaToolStripMenuItem.Name = "ÚnicaVentosaToolStripMenuItem"
        resources.ApplyResources(Me.ÚnicaVentosaToolStripMenuItem, "ÚnicaVentosaToolStripMenuItem")
        '
        'MúltiplesVentosasToolStripMenuItem
        '
        Me.MúltiplesVentosasToolStripMenuItem.Name = "MúltiplesVentosasToolStripMenuItem"
        resources.ApplyResources(Me.MúltiplesVentosasToolStripMenuItem, "MúltiplesVentosasToolStripMenuItem")
        '
        'GrillaDeSusceptibilidadToolStripMenuItem1
        '
        Me.GrillaDeSusceptibilidadToolStripMenuItem1.Name = "GrillaDeSusceptibilidadToolStripMenuItem1"
        resources.ApplyResources(Me.GrillaDeSusceptibilidadToolStripMenuItem1, "GrillaDeSusceptibilidadToolStripMenuItem1")
        '
        'TasaDeExcedenciaDeVEIToolStripMenuItem
        '
        resources.ApplyResources(Me.TasaDeExcedenciaDeVEIToolStripMenuItem, "TasaDeExcedenciaDeVEIToolStripMenuItem")
        Me.TasaDeExcedenciaDeVEIToolStripMenuItem.Image = My.Resources.Resources.TVEI
        Me.TasaDeExcedenciaDeVEIToolStripMenuItem.Name = "TasaDeExcedenciaDeVEIToolStripMenuItem"
        '
        'ProductosToolStripMenuItem
        '
        Me.ProductosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FlujosDeLavaToolStripMenuItem1, Me.FlujosPiroclásticosToolStripMenuItem, Me.CaídaDeCenizaToolStripMenuItem})
        resources.ApplyResources(Me.ProductosToolStripMenuItem, "ProductosToolStripMenuItem")
        Me.ProductosToolStripMenuItem.Image = My.Resources.Resources.vh
        Me.ProductosToolStripMenuItem.Name = "ProductosToolStripMenuItem"
        '
        'FlujosDeLavaToolStripMenuItem1
        '
        Me.FlujosDeLavaToolStripMenuItem1.Name = "FlujosDeLavaToolStripMenuItem1"
        resources.ApplyResources(Me.FlujosDeLavaToolStripMenuItem1, "FlujosDeLavaToolStripMenuItem1")
        '
        'FlujosPiroclásticosToolStripMenuItem
        '
        Me.FlujosPiroclásticosToolStripMenuItem.Name = "FlujosPiroclásticosToolStripMenuItem"
        resources.ApplyResources(Me.FlujosPiroclásticosToolStripMenuItem, "FlujosPiroclásticosToolStripMenuItem")
        '
        'CaídaDeCenizaToolStripMenuItem
        '
        Me.CaídaDeCenizaToolStripMenuItem.Name = "CaídaDeCenizaToolStripMenuItem"
        resources.ApplyResources(Me.CaídaDeCenizaToolStripMenuItem, "CaídaDeCenizaToolStripMenuItem")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'CalcularAmenazaToolStripMenuItem
        '
        resources.ApplyResources(Me.CalcularAmenazaToolStripMenuItem, "CalcularAmenazaToolStripMenuItem")
        Me.CalcularAmenazaToolStripMenuItem.Image = My.Resources.Resources.ejecutar
        Me.CalcularAmenazaToolStripMenuItem.Name = "CalcularAmenazaToolStripMenuItem"
        '
        'EdiciónToolStripMenuItem
        '
        Me.EdiciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedibujarToolStripMenuItem, Me.ModoDeVisualizaciónNormalToolStripMenuItem, Me.ToolStripSeparator16, Me.DeshacerAcciónToolStripMenuItem, Me.RepetirAcciónToolStripMenuItem, Me.ToolStripSeparator30, Me.ZoomMasToolStripMenuItem, Me.ZoomMenosToolStripMenuItem, Me.ZoomDinamicoToolStripMenuItem, Me.ZoomVentanaToolStripMenuItem, Me.ZoomExtenderToolStripMenuItem, Me.MoverToolStripMenuItem, Me.ToolStripSeparator17, Me.MedirDistanciaToolStripMenuItem, Me.ToolStripSeparator31, Me.CopiarImagenToolStripMenuItem})
        Me.EdiciónToolStripMenuItem.Name = "EdiciónToolStripMenuItem"
        resources.ApplyResources(Me.EdiciónToolStripMenuItem, "EdiciónToolStripMenuItem")
        '
        'RedibujarToolStripMenuItem
        '
        Me.RedibujarToolStripMenuItem.Image = My.Resources.Resources.Be_Paint1
        Me.RedibujarToolStripMenuItem.Name = "RedibujarToolStripMenuItem"
        resources.ApplyResources(Me.RedibujarToolStripMenuItem, "RedibujarToolStripMenuItem")
        '
        'ModoDeVisualizaciónNormalToolStripMenuItem
        '
        Me.ModoDeVisualizaciónNormalToolStripMenuItem.Image = My.Resources.Resources.Cap20
        Me.ModoDeVisualizaciónNormalToolStripMenuItem.Name = "ModoDeVisualizaciónNormalToolStripMenuItem"
        resources.ApplyResources(Me.ModoDeVisualizaciónNormalToolStripMenuItem, "ModoDeVisualizaciónNormalToolStripMenuItem")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'DeshacerAcciónToolStripMenuItem
        '
        Me.DeshacerAcciónToolStripMenuItem.Image = My.Resources.Resources.Her7
        Me.DeshacerAcciónToolStripMenuItem.Name = "DeshacerAcciónToolStripMenuItem"
        resources.ApplyResources(Me.DeshacerAcciónToolStripMenuItem, "DeshacerAcciónToolStripMenuItem")
        '
        'RepetirAcciónToolStripMenuItem
        '
        Me.RepetirAcciónToolStripMenuItem.Image = My.Resources.Resources.Her8
        Me.RepetirAcciónToolStripMenuItem.Name = "RepetirAcciónToolStripMenuItem"
        resources.ApplyResources(Me.RepetirAcciónToolStripMenuItem, "RepetirAcciónToolStripMenuItem")
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        resources.ApplyResources(Me.ToolStripSeparator30, "ToolStripSeparator30")
        '
        'ZoomMasToolStripMenuItem
        '
        Me.ZoomMasToolStripMenuItem.Image = My.Resources.Resources.Her11
        Me.ZoomMasToolStripMenuItem.Name = "ZoomMasToolStripMenuItem"
        resources.ApplyResources(Me.ZoomMasToolStripMenuItem, "ZoomMasToolStripMenuItem")
        '
        'ZoomMenosToolStripMenuItem
        '
        Me.ZoomMenosToolStripMenuItem.Image = My.Resources.Resources.Her12
        Me.ZoomMenosToolStripMenuItem.Name = "ZoomMenosToolStripMenuItem"
        resources.ApplyResources(Me.ZoomMenosToolStripMenuItem, "ZoomMenosToolStripMenuItem")
        '
        'ZoomDinamicoToolStripMenuItem
        '
        Me.ZoomDinamicoToolStripMenuItem.Image = My.Resources.Resources.Her13
        Me.ZoomDinamicoToolStripMenuItem.Name = "ZoomDinamicoToolStripMenuItem"
        resources.ApplyResources(Me.ZoomDinamicoToolStripMenuItem, "ZoomDinamicoToolStripMenuItem")
        '
        'ZoomVentanaToolStripMenuItem
        '
        Me.ZoomVentanaToolStripMenuItem.Image = My.Resources.Resources.Her14
        Me.ZoomVentanaToolStripMenuItem.Name = "ZoomVentanaToolStripMenuItem"
        resources.ApplyResources(Me.ZoomVentanaToolStripMenuItem, "ZoomVentanaToolStripMenuItem")
        '
        'ZoomExtenderToolStripMenuItem
        '
        Me.ZoomExtenderToolStripMenuItem.Image = My.Resources.Resources.Her15
        Me.ZoomExtenderToolStripMenuItem.Name = "ZoomExtenderToolStripMenuItem"
        resources.ApplyResources(Me.ZoomExtenderToolStripMenuItem, "ZoomExtenderToolStripMenuItem")
        '
        'MoverToolStripMenuItem
        '
        Me.MoverToolStripMenuItem.Image = My.Resources.Resources.Her17
        Me.MoverToolStripMenuItem.Name = "MoverToolStripMenuItem"
        resources.ApplyResources(Me.MoverToolStripMenuItem, "MoverToolStripMenuItem")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'MedirDistanciaToolStripMenuItem
        '
        Me.MedirDistanciaToolStripMenuItem.Image = My.Resources.Resources._302
        Me.MedirDistanciaToolStripMenuItem.Name = "MedirDistanciaToolStripMenuItem"
        resources.ApplyResources(Me.MedirDistanciaToolStripMenuItem, "MedirDistanciaToolStripMenuItem")
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        resources.ApplyResources(Me.ToolStripSeparator31, "ToolStripSeparator31")
        '
        'CopiarImagenToolStripMenuItem
        '
        Me.CopiarImagenToolStripMenuItem.Image = My.Resources.Resources.Her4
        Me.CopiarImagenToolStripMenuItem.Name = "CopiarImagenToolStripMenuItem"
        resources.ApplyResources(Me.CopiarImagenToolStripMenuItem, "CopiarImagenToolStripMenuItem")
        '
        'AmenazaToolStripMenuItem
        '
        Me.AmenazaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizarMapaToolStripMenuItem, Me.ExportarMapasDeAmenazaUniformeToolStripMenuItem, Me.ToolStripSeparator36, Me.VerMetadatosDeArchivoAMEToolStripMenuItem, Me.ToolStripSeparator37, Me.OpcionesDeAmenazaToolStripMenuItem})
        Me.AmenazaToolStripMenuItem.Name = "AmenazaToolStripMenuItem"
        resources.ApplyResources(Me.AmenazaToolStripMenuItem, "AmenazaToolStripMenuItem")
        '
        'ActualizarMapaToolStripMenuItem
        '
        Me.ActualizarMapaToolStripMenuItem.Image = My.Resources.Resources.Aer8
        Me.ActualizarMapaToolStripMenuItem.Name = "ActualizarMapaToolStripMenuItem"
        resources.ApplyResources(Me.ActualizarMapaToolStripMenuItem, "ActualizarMapaToolStripMenuItem")
        '
        'ExportarMapasDeAmenazaUniformeToolStripMenuItem
        '
        resources.ApplyResources(Me.ExportarMapasDeAmenazaUniformeToolStripMenuItem, "ExportarMapasDeAmenazaUniformeToolStripMenuItem")
        Me.ExportarMapasDeAmenazaUniformeToolStripMenuItem.Image = My.Resources.Resources.ExportGRID
        Me.ExportarMapasDeAmenazaUniformeToolStripMenuItem.Name = "ExportarMapasDeAmenazaUniformeToolStripMenuItem"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        resources.ApplyResources(Me.ToolStripSeparator36, "ToolStripSeparator36")
        '
        'VerMetadatosDeArchivoAMEToolStripMenuItem
        '
        Me.VerMetadatosDeArchivoAMEToolStripMenuItem.Image = My.Resources.Resources.Her33
        Me.VerMetadatosDeArchivoAMEToolStripMenuItem.Name = "VerMetadatosDeArchivoAMEToolStripMenuItem"
        resources.ApplyResources(Me.VerMetadatosDeArchivoAMEToolStripMenuItem, "VerMetadatosDeArchivoAMEToolStripMenuItem")
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        resources.ApplyResources(Me.ToolStripSeparator37, "ToolStripSeparator37")
        '
        'OpcionesDeAmenazaToolStripMenuItem
        '
        Me.OpcionesDeAmenazaToolStripMenuItem.Name = "OpcionesDeAmenazaToolStripMenuItem"
        resources.ApplyResources(Me.OpcionesDeAmenazaToolStripMenuItem, "OpcionesDeAmenazaToolStripMenuItem")
        '
        'HerramientasToolStripMenuItem
        '
        Me.HerramientasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÁrbolDeConfiguraciónToolStripMenuItem, Me.PánelToolStripMenuItem, Me.ToolStripSeparator27, Me.VolcanesActivosToolStripMenuItem1, Me.ToolStripSeparator19, Me.GenerarMapaEnSurferToolStripMenuItem, Me.ToolStripSeparator20, Me.EjecutarCAPRAGISToolStripMenuItem, Me.ToolStripSeparator35, Me.ModoDeEjecuciónToolStripMenuItem})
        Me.HerramientasToolStripMenuItem.Name = "HerramientasToolStripMenuItem"
        resources.ApplyResources(Me.HerramientasToolStripMenuItem, "HerramientasToolStripMenuItem")
        '
        'ÁrbolDeConfiguraciónToolStripMenuItem
        '
        Me.ÁrbolDeConfiguraciónToolStripMenuItem.Image = My.Resources.Resources.Arbol
        Me.ÁrbolDeConfiguraciónToolStripMenuItem.Name = "ÁrbolDeConfiguraciónToolStripMenuItem"
        resources.ApplyResources(Me.ÁrbolDeConfiguraciónToolStripMenuItem, "ÁrbolDeConfiguraciónToolStripMenuItem")
        '
        'PánelToolStripMenuItem
        '
        Me.PánelToolStripMenuItem.Image = My.Resources.Resources.Cap9
        Me.PánelToolStripMenuItem.Name = "PánelToolStripMenuItem"
        resources.ApplyResources(Me.PánelToolStripMenuItem, "PánelToolStripMenuItem")
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        resources.ApplyResources(Me.ToolStripSeparator27, "ToolStripSeparator27")
        '
        'VolcanesActivosToolStripMenuItem1
        '
        Me.VolcanesActivosToolStripMenuItem1.Image = My.Resources.Resources.vhl
        Me.VolcanesActivosToolStripMenuItem1.Name = "VolcanesActivosToolStripMenuItem1"
        resources.ApplyResources(Me.VolcanesActivosToolStripMenuItem1, "VolcanesActivosToolStripMenuItem1")
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'GenerarMapaEnSurferToolStripMenuItem
        '
        resources.ApplyResources(Me.GenerarMapaEnSurferToolStripMenuItem, "GenerarMapaEnSurferToolStripMenuItem")
        Me.GenerarMapaEnSurferToolStripMenuItem.Image = My.Resources.Resources.Surf
        Me.GenerarMapaEnSurferToolStripMenuItem.Name = "GenerarMapaEnSurferToolStripMenuItem"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'EjecutarCAPRAGISToolStripMenuItem
        '
        Me.EjecutarCAPRAGISToolStripMenuItem.Image = My.Resources.Resources.CAPRA
        Me.EjecutarCAPRAGISToolStripMenuItem.Name = "EjecutarCAPRAGISToolStripMenuItem"
        resources.ApplyResources(Me.EjecutarCAPRAGISToolStripMenuItem, "EjecutarCAPRAGISToolStripMenuItem")
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        resources.ApplyResources(Me.ToolStripSeparator35, "ToolStripSeparator35")
        '
        'ModoDeEjecuciónToolStripMenuItem
        '
        Me.ModoDeEjecuciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalToolStripMenuItem, Me.CompactoToolStripMenuItem})
        Me.ModoDeEjecuciónToolStripMenuItem.Name = "ModoDeEjecuciónToolStripMenuItem"
        resources.ApplyResources(Me.ModoDeEjecuciónToolStripMenuItem, "ModoDeEjecuciónToolStripMenuItem")
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Checked = True
        Me.NormalToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        resources.ApplyResources(Me.NormalToolStripMenuItem, "NormalToolStripMenuItem")
        '
        'CompactoToolStripMenuItem
        '
        Me.CompactoToolStripMenuItem.Name = "CompactoToolStripMenuItem"
        resources.ApplyResources(Me.CompactoToolStripMenuItem, "CompactoToolStripMenuItem")
        '
        'AyudaToolStripMenuItem
        '
        Me.AyudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AyudaToolStripMenuItem1, Me.ToolStripSeparator34, Me.SoporteToolStripMenuItem, Me.SoporteTécnicoToolStripMenuItem, Me.ToolStripSeparator21, Me.IdiomaToolStripMenuItem, Me.ToolStripSeparator14, Me.AcercaDeWELTEZOVolcánToolStripMenuItem})
        Me.AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        resources.ApplyResources(Me.AyudaToolStripMenuItem, "AyudaToolStripMenuItem")
        '
        'AyudaToolStripMenuItem1
        '
        Me.AyudaToolStripMenuItem1.Image = My.Resources.Resources.HPIcon
        Me.AyudaToolStripMenuItem1.Name = "AyudaToolStripMenuItem1"
        resources.ApplyResources(Me.AyudaToolStripMenuItem1, "AyudaToolStripMenuItem1")
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        resources.ApplyResources(Me.ToolStripSeparator34, "ToolStripSeparator34")
        '
        'SoporteToolStripMenuItem
        '
        Me.SoporteToolStripMenuItem.Image = My.Resources.Resources.Her23
        Me.SoporteToolStripMenuItem.Name = "SoporteToolStripMenuItem"
        resources.ApplyResources(Me.SoporteToolStripMenuItem, "SoporteToolStripMenuItem")
        '
        'SoporteTécnicoToolStripMenuItem
        '
        Me.SoporteTécnicoToolStripMenuItem.Name = "SoporteTécnicoToolStripMenuItem"
        resources.ApplyResources(Me.SoporteTécnicoToolStripMenuItem, "SoporteTécnicoToolStripMenuItem")
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
        '
        'IdiomaToolStripMenuItem
        '
        Me.IdiomaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InglésToolStripMenuItem, Me.EspañolToolStripMenuItem})
        Me.IdiomaToolStripMenuItem.Name = "IdiomaToolStripMenuItem"
        resources.ApplyResources(Me.IdiomaToolStripMenuItem, "IdiomaToolStripMenuItem")
        '
        'InglésToolStripMenuItem
        '
        Me.InglésToolStripMenuItem.Name = "InglésToolStripMenuItem"
        resources.ApplyResources(Me.InglésToolStripMenuItem, "InglésToolStripMenuItem")
        '
        'EspañolToolStripMenuItem
        '
        Me.EspañolToolStripMenuItem.Checked = True
        Me.EspañolToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EspañolToolStripMenuItem.Name = "EspañolToolStripMenuItem"
        resources.ApplyResources(Me.EspañolToolStripMenuItem, "EspañolToolStripMenuItem")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'AcercaDeWELTEZOVolcánToolStripMenuItem
        '
        Me.AcercaDeWELTEZOVolcánToolStripMenuItem.Name = "AcercaDeWELTEZOVolcánToolStripMenuItem"
        resources.ApplyResources(Me.AcercaDeWELTEZOVolcánToolStripMenuItem, "AcercaDeWELTEZOVolcánToolStripMenuItem")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonNew, Me.ToolStripButtonOpen, Me.ToolStripButtonSave, Me.ToolStripSeparator1, Me.ToolStripButtonAbreTopo, Me.ToolStripLabelTipoAnalisis, Me.ToolStripSeparator2, Me.ToolStripLabelVentosas, Me.ToolStripTextBoxVents, Me.ToolStripSeparator3, Me.ToolStripButtonTasaVEI, Me.ToolStripSeparator4, Me.ToolStripLabelTipoProducto, Me.ToolStripTextBoxProd, Me.ToolStripSeparator5, Me.ToolStripButtonEjecutar, Me.ToolStripSeparator6, Me.ToolStripButtonRedibujar, Me.ToolStripButtonModoNormal, Me.ToolStripSeparator9, Me.ToolStripButtonAcercar, Me.ToolStripButtonAlejar, Me.ToolStripButtonZDinamico, Me.ToolStripButtonZventana, Me.ToolStripButtonZExtents, Me.ToolStripButtonPan, Me.ToolStripSeparator7, Me.ToolStripButtonMedirDist, Me.ToolStripSeparator33, Me.ToolStripButtonCopyMap, Me.ToolStripSeparator8, Me.ToolStripButtonRefMin, Me.ToolStripButtonRefMed, Me.ToolStripButtonRefMax})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButtonNew
        '
        Me.ToolStripButtonNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNew.Image = My.Resources.Resources._001
        resources.ApplyResources(Me.ToolStripButtonNew, "ToolStripButtonNew")
        Me.ToolStripButtonNew.Name = "ToolStripButtonNew"
        '
        'ToolStripButtonOpen
        '
        Me.ToolStripButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOpen.Image = My.Resources.Resources._002
        resources.ApplyResources(Me.ToolStripButtonOpen, "ToolStripButtonOpen")
        Me.ToolStripButtonOpen.Name = "ToolStripButtonOpen"
        '
        'ToolStripButtonSave
        '
        Me.ToolStripButtonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSave.Image = My.Resources.Resources._003
        resources.ApplyResources(Me.ToolStripButtonSave, "ToolStripButtonSave")
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButtonAbreTopo
        '
        Me.ToolStripButtonAbreTopo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAbreTopo.Image = My.Resources.Resources.v001
        resources.ApplyResources(Me.ToolStripButtonAbreTopo, "ToolStripButtonAbreTopo")
        Me.ToolStripButtonAbreTopo.Name = "ToolStripButtonAbreTopo"
        '
        'ToolStripLabelTipoAnalisis
        '
        Me.ToolStripLabelTipoAnalisis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabelTipoAnalisis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeterministaToolStripMenuItem, Me.ProbabilistaToolStripMenuItem})
        Me.ToolStripLabelTipoAnalisis.Image = My.Resources.Resources.ATipo
        resources.ApplyResources(Me.ToolStripLabelTipoAnalisis, "ToolStripLabelTipoAnalisis")
        Me.ToolStripLabelTipoAnalisis.Name = "ToolStripLabelTipoAnalisis"
        '
        'DeterministaToolStripMenuItem
        '
        Me.DeterministaToolStripMenuItem.Name = "DeterministaToolStripMenuItem"
        resources.ApplyResources(Me.DeterministaToolStripMenuItem, "DeterministaToolStripMenuItem")
        '
        'ProbabilistaToolStripMenuItem
        '
        Me.ProbabilistaToolStripMenuItem.Name = "ProbabilistaToolStripMenuItem"
        resources.ApplyResources(Me.ProbabilistaToolStripMenuItem, "ProbabilistaToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripLabelVentosas
        '
        Me.ToolStripLabelVentosas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabelVentosas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UnicaVentosaToolStripMenuItem, Me.MultiplesVentosasToolStripMenuItem, Me.GrillaDeSusceptibilidadToolStripMenuItem})
        Me.ToolStripLabelVentosas.Image = My.Resources.Resources.vhvents
        resources.ApplyResources(Me.ToolStripLabelVentosas, "ToolStripLabelVentosas")
        Me.ToolStripLabelVentosas.Name = "ToolStripLabelVentosas"
        '
        'UnicaVentosaToolStripMenuItem
        '
        Me.UnicaVentosaToolStripMenuItem.Name = "UnicaVentosaToolStripMenuItem"
        resources.ApplyResources(Me.UnicaVentosaToolStripMenuItem, "UnicaVentosaToolStripMenuItem")
        '
        'MultiplesVentosasToolStripMenuItem
        '
        Me.MultiplesVentosasToolStripMenuItem.Name = "MultiplesVentosasToolStripMenuItem"
        resources.ApplyResources(Me.MultiplesVentosasToolStripMenuItem, "MultiplesVentosasToolStripMenuItem")
        '
        'GrillaDeSusceptibilidadToolStripMenuItem
        '
        Me.GrillaDeSusceptibilidadToolStripMenuItem.Name = "GrillaDeSusceptibilidadToolStripMenuItem"
        resources.ApplyResources(Me.GrillaDeSusceptibilidadToolStripMenuItem, "GrillaDeSusceptibilidadToolStripMenuItem")
        '
        'ToolStripTextBoxVents
        '
        resources.ApplyResources(Me.ToolStripTextBoxVents, "ToolStripTextBoxVents")
        Me.ToolStripTextBoxVents.Name = "ToolStripTextBoxVents"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButtonTasaVEI
        '
        Me.ToolStripButtonTasaVEI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonTasaVEI.Image = My.Resources.Resources.TVEI
        resources.ApplyResources(Me.ToolStripButtonTasaVEI, "ToolStripButtonTasaVEI")
        Me.ToolStripButtonTasaVEI.Name = "ToolStripButtonTasaVEI"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripLabelTipoProducto
        '
        Me.ToolStripLabelTipoProducto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripLabelTipoProducto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FlujosDeLavaToolStripMenuItem, Me.FlujosPiroclasticosToolStripMenuItem, Me.CaidaDeCenizasToolStripMenuItem})
        Me.ToolStripLabelTipoProducto.Image = My.Resources.Resources.vh
        resources.ApplyResources(Me.ToolStripLabelTipoProducto, "ToolStripLabelTipoProducto")
        Me.ToolStripLabelTipoProducto.Name = "ToolStripLabelTipoProducto"
        '
        'FlujosDeLavaToolStripMenuItem
        '
        Me.FlujosDeLavaToolStripMenuItem.Name = "FlujosDeLavaToolStripMenuItem"
        resources.ApplyResources(Me.FlujosDeLavaToolStripMenuItem, "FlujosDeLavaToolStripMenuItem")
        '
        'FlujosPiroclasticosToolStripMenuItem
        '
        Me.FlujosPiroclasticosToolStripMenuItem.Name = "FlujosPiroclasticosToolStripMenuItem"
        resources.ApplyResources(Me.FlujosPiroclasticosToolStripMenuItem, "FlujosPiroclasticosToolStripMenuItem")
        '
        'CaidaDeCenizasToolStripMenuItem
        '
        Me.CaidaDeCenizasToolStripMenuItem.Name = "CaidaDeCenizasToolStripMenuItem"
        resources.ApplyResources(Me.CaidaDeCenizasToolStripMenuItem, "CaidaDeCenizasToolStripMenuItem")
        '
        'ToolStripTextBoxProd
        '
        resources.ApplyResources(Me.ToolStripTextBoxProd, "ToolStripTextBoxProd")
        Me.ToolStripTextBoxProd.Name = "ToolStripTextBoxProd"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripButtonEjecutar
        '
        Me.ToolStripButtonEjecutar.Image = My.Resources.Resources.ejecutar
        resources.ApplyResources(Me.ToolStripButtonEjecutar, "ToolStripButtonEjecutar")
        Me.ToolStripButtonEjecutar.Name = "ToolStripButtonEjecutar"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButtonRedibujar
        '
        Me.ToolStripButtonRedibujar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRedibujar.Image = My.Resources.Resources.Be_Paint
        resources.ApplyResources(Me.ToolStripButtonRedibujar, "ToolStripButtonRedibujar")
        Me.ToolStripButtonRedibujar.Name = "ToolStripButtonRedibujar"
        '
        'ToolStripButtonModoNormal
        '
        Me.ToolStripButtonModoNormal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonModoNormal.Image = My.Resources.Resources.Cap20
        resources.ApplyResources(Me.ToolStripButtonModoNormal, "ToolStripButtonModoNormal")
        Me.ToolStripButtonModoNormal.Name = "ToolStripButtonModoNormal"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'ToolStripButtonAcercar
        '
        Me.ToolStripButtonAcercar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAcercar.Image = My.Resources.Resources.Her11
        resources.ApplyResources(Me.ToolStripButtonAcercar, "ToolStripButtonAcercar")
        Me.ToolStripButtonAcercar.Name = "ToolStripButtonAcercar"
        '
        'ToolStripButtonAlejar
        '
        Me.ToolStripButtonAlejar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAlejar.Image = My.Resources.Resources.Her12
        resources.ApplyResources(Me.ToolStripButtonAlejar, "ToolStripButtonAlejar")
        Me.ToolStripButtonAlejar.Name = "ToolStripButtonAlejar"
        '
        'ToolStripButtonZDinamico
        '
        Me.ToolStripButtonZDinamico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZDinamico.Image = My.Resources.Resources.Her13
        resources.ApplyResources(Me.ToolStripButtonZDinamico, "ToolStripButtonZDinamico")
        Me.ToolStripButtonZDinamico.Name = "ToolStripButtonZDinamico"
        '
        'ToolStripButtonZventana
        '
        Me.ToolStripButtonZventana.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZventana.Image = My.Resources.Resources.Her14
        resources.ApplyResources(Me.ToolStripButtonZventana, "ToolStripButtonZventana")
        Me.ToolStripButtonZventana.Name = "ToolStripButtonZventana"
        '
        'ToolStripButtonZExtents
        '
        Me.ToolStripButtonZExtents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZExtents.Image = My.Resources.Resources.Her15
        resources.ApplyResources(Me.ToolStripButtonZExtents, "ToolStripButtonZExtents")
        Me.ToolStripButtonZExtents.Name = "ToolStripButtonZExtents"
        '
        'ToolStripButtonPan
        '
        Me.ToolStripButtonPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPan.Image = My.Resources.Resources.Her17
        resources.ApplyResources(Me.ToolStripButtonPan, "ToolStripButtonPan")
        Me.ToolStripButtonPan.Name = "ToolStripButtonPan"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripButtonMedirDist
        '
        Me.ToolStripButtonMedirDist.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMedirDist.Image = My.Resources.Resources._302
        resources.ApplyResources(Me.ToolStripButtonMedirDist, "ToolStripButtonMedirDist")
        Me.ToolStripButtonMedirDist.Name = "ToolStripButtonMedirDist"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        resources.ApplyResources(Me.ToolStripSeparator33, "ToolStripSeparator33")
        '
        'ToolStripButtonCopyMap
        '
        Me.ToolStripButtonCopyMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCopyMap.Image = My.Resources.Resources.Her4
        resources.ApplyResources(Me.ToolStripButtonCopyMap, "ToolStripButtonCopyMap")
        Me.ToolStripButtonCopyMap.Name = "ToolStripButtonCopyMap"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButtonRefMin
        '
        Me.ToolStripButtonRefMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRefMin.Image = My.Resources.Resources.BajaRES
        resources.ApplyResources(Me.ToolStripButtonRefMin, "ToolStripButtonRefMin")
        Me.ToolStripButtonRefMin.Name = "ToolStripButtonRefMin"
        '
        'ToolStripButtonRefMed
        '
        Me.ToolStripButtonRefMed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRefMed.Image = My.Resources.Resources.MediaRES
        resources.ApplyResources(Me.ToolStripButtonRefMed, "ToolStripButtonRefMed")
        Me.ToolStripButtonRefMed.Name = "ToolStripButtonRefMed"
        '
        'ToolStripButtonRefMax
        '
        Me.ToolStripButtonRefMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRefMax.Image = My.Resources.Resources.AltaRES
        resources.ApplyResources(Me.ToolStripButtonRefMax, "ToolStripButtonRefMax")
        Me.ToolStripButtonRefMax.Name = "ToolStripButtonRefMax"
        '
        'ToolStripAME
        '
        resources.ApplyResources(Me.ToolStripAME, "ToolStripAME")
        Me.ToolStripAME.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.ToolStripComboBoxAME, Me.ToolStripSeparator22, Me.ToolStripLabel5, Me.ToolStripComboBoxEsc, Me.ToolStripSeparator23, Me.ToolStripLabel6, Me.ToolStripComboBoxMom, Me.ToolStripSeparator29, Me.ToolStripLabel3, Me.ToolStripTextBoxFreq, Me.ToolStripSeparator24, Me.ToolStripButtonUpdate, Me.ToolStripSeparator25, Me.ToolStripButtonHazardMaps, Me.ToolStripSeparator26, Me.ToolStripButtonMetadata})
        Me.ToolStripAME.Name = "ToolStripAME"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        resources.ApplyResources(Me.ToolStripLabel4, "ToolStripLabel4")
        '
        'ToolStripComboBoxAME
        '
        Me.ToolStripComboBoxAME.Items.AddRange(New Object() {resources.GetString("ToolStripComboBoxAME.Items"), resources.GetString("ToolStripComboBoxAME.Items1"), resources.GetString("ToolStripComboBoxAME.Items2")})
        Me.ToolStripComboBoxAME.Name = "ToolStripComboBoxAME"
        resources.ApplyResources(Me.ToolStripComboBoxAME, "ToolStripComboBoxAME")
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        resources.ApplyResources(Me.ToolStripLabel5, "ToolStripLabel5")
        '
        'ToolStripComboBoxEsc
        '
        Me.ToolStripComboBoxEsc.Name = "ToolStripComboBoxEsc"
        resources.ApplyResources(Me.ToolStripComboBoxEsc, "ToolStripComboBoxEsc")
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        resources.ApplyResources(Me.ToolStripSeparator23, "ToolStripSeparator23")
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        resources.ApplyResources(Me.ToolStripLabel6, "ToolStripLabel6")
        '
        'ToolStripComboBoxMom
        '
        resources.ApplyResources(Me.ToolStripComboBoxMom, "ToolStripComboBoxMom")
        Me.ToolStripComboBoxMom.Name = "ToolStripComboBoxMom"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        resources.ApplyResources(Me.ToolStripSeparator29, "ToolStripSeparator29")
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        resources.ApplyResources(Me.ToolStripLabel3, "ToolStripLabel3")
        '
        'ToolStripTextBoxFreq
        '
        resources.ApplyResources(Me.ToolStripTextBoxFreq, "ToolStripTextBoxFreq")
        Me.ToolStripTextBoxFreq.Name = "ToolStripTextBoxFreq"
        ' Mono lays a tool-strip text box out as wide as its text (none while empty): the set width is kept as the least.
        Me.ToolStripTextBoxFreq.TextBox.MinimumSize = New System.Drawing.Size(Me.ToolStripTextBoxFreq.Width, 0)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'ToolStripButtonUpdate
        '
        Me.ToolStripButtonUpdate.Image = My.Resources.Resources.Aer8
        resources.ApplyResources(Me.ToolStripButtonUpdate, "ToolStripButtonUpdate")
        Me.ToolStripButtonUpdate.Name = "ToolStripButtonUpdate"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        resources.ApplyResources(Me.ToolStripSeparator25, "ToolStripSeparator25")
        '
        'ToolStripButtonHazardMaps
        '
        Me.ToolStripButtonHazardMaps.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonHazardMaps.Image = My.Resources.Resources.ExportGRID
        resources.ApplyResources(Me.ToolStripButtonHazardMaps, "ToolStripButtonHazardMaps")
        Me.ToolStripButtonHazardMaps.Name = "ToolStripButtonHazardMaps"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        resources.ApplyResources(Me.ToolStripSeparator26, "ToolStripSeparator26")
        '
        'ToolStripButtonMetadata
        '
        Me.ToolStripButtonMetadata.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMetadata.Image = My.Resources.Resources.Her33
        resources.ApplyResources(Me.ToolStripButtonMetadata, "ToolStripButtonMetadata")
        Me.ToolStripButtonMetadata.Name = "ToolStripButtonMetadata"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2, Me.ToolStripLabelLat, Me.ToolStripSeparator10, Me.ToolStripLabelLong, Me.ToolStripSeparator11, Me.ToolStripProgressBar1, Me.ToolStripButtonCancelRun})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        '
        'ToolStripLabelLat
        '
        Me.ToolStripLabelLat.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelLat.Name = "ToolStripLabelLat"
        resources.ApplyResources(Me.ToolStripLabelLat, "ToolStripLabelLat")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'ToolStripLabelLong
        '
        Me.ToolStripLabelLong.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelLong.Name = "ToolStripLabelLong"
        resources.ApplyResources(Me.ToolStripLabelLong, "ToolStripLabelLong")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        '
        'ToolStripButtonCancelRun
        '
        Me.ToolStripButtonCancelRun.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.ToolStripButtonCancelRun, "ToolStripButtonCancelRun")
        Me.ToolStripButtonCancelRun.Image = My.Resources.Resources.cerrarwin_red
        Me.ToolStripButtonCancelRun.Name = "ToolStripButtonCancelRun"
        '
        'ContextMenuStripTipo
        '
        Me.ContextMenuStripTipo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeterministaToolStripMenuItem1, Me.ProbabilistaToolStripMenuItem1})
        Me.ContextMenuStripTipo.Name = "ContextMenuStripTipo"
        resources.ApplyResources(Me.ContextMenuStripTipo, "ContextMenuStripTipo")
        '
        'DeterministaToolStripMenuItem1
        '
        Me.DeterministaToolStripMenuItem1.Name = "DeterministaToolStripMenuItem1"
        resources.ApplyResources(Me.DeterministaToolStripMenuItem1, "DeterministaToolStripMenuItem1")
        '
        'ProbabilistaToolStripMenuItem1
        '
        Me.ProbabilistaToolStripMenuItem1.Name = "ProbabilistaToolStripMenuItem1"
        resources.ApplyResources(Me.ProbabilistaToolStripMenuItem1, "ProbabilistaToolStripMenuItem1")
        '
        'ContextMenuStripTopo
        '
        Me.ContextMenuStripTopo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargarTopografíaToolStripMenuItem1})
        Me.ContextMenuStripTopo.Name = "ContextMenuStripTopo"
        resources.ApplyResources(Me.ContextMenuStripTopo, "ContextMenuStripTopo")
        '
        'CargarTopografíaToolStripMenuItem1
        '
        Me.CargarTopografíaToolStripMenuItem1.Name = "CargarTopografíaToolStripMenuItem1"
        resources.ApplyResources(Me.CargarTopografíaToolStripMenuItem1, "CargarTopografíaToolStripMenuItem1")
        '
        'ContextMenuStripRunHazard
        '
        Me.ContextMenuStripRunHazard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalcularAmenazaToolStripMenuItem1})
        Me.ContextMenuStripRunHazard.Name = "ContextMenuStripRunHazard"
        resources.ApplyResources(Me.ContextMenuStripRunHazard, "ContextMenuStripRunHazard")
        '
        'CalcularAmenazaToolStripMenuItem1
        '
        Me.CalcularAmenazaToolStripMenuItem1.Name = "CalcularAmenazaToolStripMenuItem1"
        resources.ApplyResources(Me.CalcularAmenazaToolStripMenuItem1, "CalcularAmenazaToolStripMenuItem1")
        '
        'Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStripAME)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Main"
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.SplitContainerTools.Panel1.ResumeLayout(False)
        Me.SplitContainerTools.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerTools.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.SplitContainerVol.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerVol.ResumeLayout(False)
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStripAME.ResumeLayout(False)
        Me.ToolStripAME.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStripTipo.ResumeLayout(False)
        Me.ContextMenuStripTopo.ResumeLayout(False)
        Me.ContextMenuStripRunHazard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
