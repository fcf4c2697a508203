' A drawing control that keeps a 24-bit background bitmap and a Graphics object for it, and sizes
' an inner picture box to fit beside the scroll bars. Load applies the saved language, builds the
' bitmap, then runs the layout. Resizing recomputes coordinates through RedCoord. The Shared raise
' helpers let code with no instance forward grid, layer, message and progress notices to every
' subscriber. ActivarREDIB, GrafCon and CancelRedraw are Shared, so every instance reads and
' writes the same values.
Imports Crisis.Geometry

Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl


#Region "EVENTOS"

    ''' <summary>
    ''' All events are Shared: handlers get raises from every SELDATIXView instance and stay attached
    ''' whatever instance is disposed.
    ''' </summary>
    Public Shared Event ChangeMouse As ChangeMouseEventHandler

    Public Shared Event SelObj As SelObjEventHandler

    Public Shared Event EventoUndo As EventoUndoEventHandler

    Public Shared Event Avance As AvanceEventHandler

    Public Shared Event MensajeProceso As MensajeProcesoEventHandler

    Public Shared Event ClickMouse As ClickMouseEventHandler

    Public Shared Event CambioVentana As CambioVentanaEventHandler

    Public Shared Event CapaVisible As CapaVisibleEventHandler

    Public Shared Event CambioPunto As CambioPuntoEventHandler


    Public Shared Event CambioHerramienta As CambioHerramientaEventHandler


    Public Shared Event GrillaCAMBIO As GrillaCAMBIOEventHandler

    Public Shared Event GrillaOFF As GrillaOFFEventHandler

    Public Shared Event GrillaON As GrillaONEventHandler


    Public Shared Event CambioUbicación As CambioUbicaciónEventHandler

#End Region

#Region "AREA GRAFICA"
    Private WithEvents pbAreaGraf As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' When False, CambioCapa returns at once and no CapaVisible event is raised.
    ''' </summary>
    Protected Shared ActivarREDIB As Boolean
    ''' <summary>
    ''' Load replaces this Graphics on each call, so only the most recently loaded instance's
    ''' background image is drawn through it.
    ''' </summary>
    Protected Shared GrafCon As System.Drawing.Graphics
    ''' <summary>
    ''' Set to True when Escape is released over pbAreaGraf. Because it is Shared, a key press in
    ''' one instance is seen by every instance.
    ''' </summary>
    Protected Friend Shared CancelRedraw As Boolean

    ''' <summary>
    ''' This handler is bound to pbAreaGraf.KeyUp, so it fires only while the picture box has
    ''' keyboard focus.
    ''' </summary>
    Private Sub SELDATIXView_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pbAreaGraf.KeyUp
        If e.KeyCode = Keys.Escape Then
            CancelRedraw = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the current cursor position converted into pbAreaGraf coordinates rather than e, so the
    ''' test does not depend on which control raised the event. With Width 400, X = 401 hides the
    ''' message, but X = 400 still counts as inside.
    ''' </summary>
    Private Sub SELDATIXPlano_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim dX As Single
        dX = pbAreaGraf.PointToClient(MousePosition).X

        Dim dY As Single
        dY = pbAreaGraf.PointToClient(MousePosition).Y

        If dY < 0 Or dX < 0 Or _
            dY > pbAreaGraf.Height Or dX > pbAreaGraf.Width Then
            ApagarMensaje(True)
        End If

    End Sub

    Private Sub SELDATIXPlano_Load(ByVal sender As Object, ByVal e As System.EventArgs)

		Dim elCulture As Globalization.CultureInfo
		Dim elUI As Globalization.CultureInfo

		With Threading.Thread.CurrentThread
			elCulture = .CurrentCulture
			elUI = .CurrentUICulture

			' GetSetting falls back to the current culture's IETF tag when the stored key is
			' absent.
			Dim LENGUAJE As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", .CurrentCulture.IetfLanguageTag)
			My.Application.ChangeCulture(LENGUAJE)
			My.Application.ChangeUICulture(LENGUAJE)
			elUI = Nothing
		End With

		'Elige las opciones de lenguaje


		elUI = Nothing

        If GrafCon IsNot Nothing Then GrafCon.Dispose() ' released while its image is alive; Mono frees them in any order
        ' The bitmap matches the control's full Width and Height and has no alpha channel.
        Me.BackgroundImage = New System.Drawing.Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        GrafCon = System.Drawing.Graphics.FromImage(Me.BackgroundImage)

        GrafCon.Clear(BackColor)
        ' Runs the layout once now that the bitmap and Graphics exist.
        AreaGraf_SizeChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' These helpers are Shared, so code without an instance can raise events to all handlers of
    ''' all instances.
    ''' </summary>
    Protected Friend Shared Sub GrillaApagada(ByRef GrillaOrigen As Grilla)
        RaiseEvent GrillaOFF(GrillaOrigen)
    End Sub

    Protected Shared Sub GrillaEncendida(ByRef GrillaOrigen As Grilla)
        RaiseEvent GrillaON(GrillaOrigen)
    End Sub

    Protected Shared Sub CambioCapa(ByRef CapaOrigen As Capa)
        If Not ActivarREDIB Then Exit Sub
        RaiseEvent CapaVisible(CapaOrigen)
    End Sub

    Protected Shared Sub EnviarMensaje(ByVal Texto As String)
        RaiseEvent MensajeProceso(Texto)
    End Sub

    Protected Shared Sub EnviarAvance(ByVal Dato As Single)
        RaiseEvent Avance(Dato) ' Notifica que van avanzando los porcentajaes
    End Sub

    ''' <summary>
    ''' The Try covers the case where no form is open, in which case OpenForms(0) throws and the
    ''' resize goes ahead.
    ''' </summary>
    Private Sub SELDATIXView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Windows.Forms.Application.OpenForms(0).WindowState = FormWindowState.Minimized Then Exit Sub
        Catch ex As Exception
        End Try

        ' For example, a client width of 800 and a scroll bar 17 wide give 800 - 42.5 - 3 = 754.5,
        ' which VB rounds to the even integer 754.
        pbAreaGraf.Width = Me.ClientSize.Width - (2.5 * ScrollVer.Width) - 3.0
        pbAreaGraf.Height = Me.ClientSize.Height - (2.5 * ScrollHor.Height) - 1.0

        RedCoord(Nothing)
    End Sub

    ''' <summary>
    ''' Reuses the size handler so the layout is refreshed when visibility changes.
    ''' </summary>
    Private Sub ctrSELDATIXPlano_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AreaGraf_SizeChanged(Nothing, Nothing)
    End Sub
#End Region

#Region "COMPONENTES"



	Private WithEvents cmsMenuComandos As System.Windows.Forms.ContextMenuStrip


	Private WithEvents tmEvenRed As System.Windows.Forms.Timer
	Private WithEvents ttMensaje As System.Windows.Forms.ToolTip ' Componentes para manejar mensajes

	''' <summary>
	''' Being Shared, one icon list serves every instance.
	''' </summary>
	Private Shared WithEvents IconHer As System.Windows.Forms.ImageList ' Coleccion de iconos de las herramientas


#Region "MENU"
	''' <summary>
	''' The menu items are declared WithEvents so their events can be bound with Handles clauses.
	''' </summary>
	Private WithEvents mnuDes As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuRea As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuMas As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuMen As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuDin As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuVen As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuExt As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuMovVent As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuSep3 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuCan As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuSep4 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuSep5 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuModSel As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuModGraf As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents mnuRedibujar As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuMedirDis As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
	Private WithEvents mnuCopIma As System.Windows.Forms.ToolStripMenuItem
#End Region

#End Region

End Class
