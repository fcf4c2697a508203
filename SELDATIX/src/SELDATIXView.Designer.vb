Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region "Campos de estado"
    Private WithEvents tmEvenInfo As System.Windows.Forms.Timer ' Espera del mensaje de identificación
    Private FacBAS As Double = 1                    'Escala acumulada de la vista dinámica
    Private UltimoBoton As MouseButtons             'Último botón pulsado sobre el área gráfica
    Private ActPCal As Boolean                      'Colocar el punto de cálculo con el siguiente clic
    Private EditMouse As Boolean                    'La vista está redibujada y admite edición con el ratón
    Private ComUlt As Comandos                      'Herramienta antes del desplazamiento con el botón central
    Private ConGrup As Integer                      'Total de grupos del árbol de capas
    Protected Friend Shared ValPos() As String      'Valores posibles que ofrece la lista de la propiedad en edición
    Protected Friend Shared ControlBase As Control  'Control que aloja las leyendas
    Protected Friend Shared LapSelec As Pen         'Borde de los objetos seleccionados
    Protected Friend Shared BrocSelec As Brush      'Relleno de los objetos seleccionados
    Protected Friend Shared attr As Imaging.ImageAttributes 'Transparencia del fondo de las imágenes
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        pbAreaGraf = New PictureBox With {.Location = New Point(40, 25), .Size = New Size(100, 100), .BackColor = Color.White, .TabStop = True}
        ScrollVer = New VScrollBar With {.Dock = DockStyle.Right}
        ScrollHor = New HScrollBar With {.Dock = DockStyle.Bottom}
        tmEvenRed = New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        tmEvenInfo = New System.Windows.Forms.Timer With {.Interval = 300}
        ttMensaje = New ToolTip
        IconHer = New ImageList
        cmsMenuComandos = New ContextMenuStrip
        mnuDes = New ToolStripMenuItem("Deshacer") : mnuRea = New ToolStripMenuItem("Rehacer")
        mnuMas = New ToolStripMenuItem("Acercar") : mnuMen = New ToolStripMenuItem("Alejar")
        mnuDin = New ToolStripMenuItem("Zoom dinámico") : mnuVen = New ToolStripMenuItem("Zoom ventana")
        mnuExt = New ToolStripMenuItem("Ver todo") : mnuMovVent = New ToolStripMenuItem("Desplazar")
        mnuCan = New ToolStripMenuItem("Cancelar") : mnuModSel = New ToolStripMenuItem("Seleccionar")
        mnuModGraf = New ToolStripMenuItem("Sin herramienta") : mnuRedibujar = New ToolStripMenuItem("Redibujar")
        mnuMedirDis = New ToolStripMenuItem("Medir distancia") : mnuCopIma = New ToolStripMenuItem("Copiar imagen")
        mnuSep2 = New ToolStripSeparator : mnuSep3 = New ToolStripSeparator : mnuSep4 = New ToolStripSeparator
        mnuSep5 = New ToolStripSeparator : ToolStripMenuItem1 = New ToolStripSeparator
        ToolStripMenuItem2 = New ToolStripSeparator : ToolStripMenuItem3 = New ToolStripSeparator
        cmsMenuComandos.Items.AddRange(New ToolStripItem() {mnuDes, mnuRea, mnuSep2, mnuMas, mnuMen, mnuDin, mnuVen, mnuExt, mnuSep3,
            mnuMovVent, ToolStripMenuItem1, mnuMedirDis, mnuSep4, mnuModSel, mnuModGraf, mnuSep5, mnuRedibujar, ToolStripMenuItem2, mnuCopIma, ToolStripMenuItem3, mnuCan})
        Controls.Add(pbAreaGraf) : Controls.Add(ScrollVer) : Controls.Add(ScrollHor)
        Size = New Size(200, 200)

        ' Estado compartido de la vista: una sola vista activa a la vez
        AreaPlano = pbAreaGraf : ControlBase = Me
        CurVacio = Cursors.Default : CurZoom = Cursors.Cross : MovVen = Cursors.SizeAll
        PenCur = New Pen(Color.Black) : CurMir = 20
        LapSelec = New Pen(Color.Red, 2) : BrocSelec = New SolidBrush(Color.FromArgb(128, Color.Yellow))
        attr = New Imaging.ImageAttributes
        Capas = New ColeccionCapas : Grillas = New ColeccionGrillas : CapObjs = New Capa
        ReDim Undos(-1) : PosUnd = -1 : ReDim DirBusqueda(-1) : ReDim ValPos(-1)
        PCal = New PointF(-1, -1) : Esc = 1 : ZMax = 1.0E+15 : ZMin = 1.0E-15
        ComAct = Comandos.Ninguno : ActivarREDIB = True
        VerificarArea()

        AddHandler Load, AddressOf SELDATIXPlano_Load
        AddHandler MouseMove, AddressOf SELDATIXPlano_MouseMove
        AddHandler SizeChanged, AddressOf SELDATIXView_SizeChanged
        AddHandler VisibleChanged, AddressOf ctrSELDATIXPlano_VisibleChanged
        AddHandler tmEvenInfo.Tick, AddressOf tmEvenInfo_Tick
    End Sub

End Class
