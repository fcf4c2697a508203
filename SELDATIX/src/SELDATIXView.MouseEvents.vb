' Handles all mouse and resize input on the map picture box and turns it into view changes, point
' picks and object queries in geographic coordinates via Dib2GeoX/Dib2GeoY. The active command in
' ComAct decides each event's effect: MouseDown records an anchor in XBase/YBase, MouseMove
' previews the drag on Graficos from the saved image ImaResp, and MouseUp commits it and resets
' the anchor to -1. Committed changes set VentVal, and EvenRed_Tick, driven by tmEvenRed, does the
' full redraw only when VentVal is set. A middle-button drag switches to MoverBotCentral for its
' duration and restores the saved command on release. While the pointer rests in Seleccion mode,
' tmEvenInfo_Tick counts ticks and then shows a tooltip describing the objects under it.
Option Explicit On

Imports System.Windows.Forms.PictureBox
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports WELTEZO.Capra
Imports SELDATIX.modManFiles

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl
#Region "Enventos de Usuario"
    ''' <summary>
    ''' Click carries no button data, so the button recorded in AreaGraf_MouseDown is used. WinForms
    ''' raises Click before MouseUp, so ActPCal is still set here until AreaGraf_MouseUp clears it.
    ''' A right click outside Seleccion opens the command menu. Otherwise a calculation point is set
    ''' when ActPCal is set, or on a right click in Seleccion over a grid cell that has data.
    ''' </summary>
    Private Sub AreaGraf_Click(ByVal sender As Object, ByVal Mouse As System.EventArgs) Handles pbAreaGraf.Click
        Dim Rojo As New Pen(Color.Red, 2)
        Dim Vacio As New Point(0, 0)
        Dim BrochaNegra As New SolidBrush(Color.Black)
        ' Static values persist between calls. The radius runs 40, 39.2, … down to about 2.4,
        ' which is 48 circles before it drops below 2.
        Static Paso As Single = -0.8
        Static AnchoSim As Integer = 40
        RaiseEvent ClickMouse(CSng(Dib2GeoX(LastMousePosX)), CSng(Dib2GeoY(LastMousePosY)), UltimoBoton)
        If UltimoBoton = MouseButtons.Right And ComAct <> Comandos.Seleccion Then
            mnuDin.Checked = False
            mnuVen.Checked = False
            mnuMovVent.Checked = False
            mnuModSel.Checked = False
            mnuModGraf.Checked = False
            mnuMedirDis.Checked = False
            ' Undo is enabled when there is an earlier state. Redo is enabled unless PosUnd is the
            ' last index. For example, with 5 entries and PosUnd = 4, redo is off.
            Dim PosX As Boolean = PosUnd > 0
            Dim PosY As Boolean = PosUnd <> Undos.Length - 1
            mnuDes.Enabled = PosX
            mnuRea.Enabled = PosY
            Select Case ComAct
                Case Comandos.Seleccion
                    mnuModSel.Checked = True
                Case Comandos.MoverVenta
                    mnuMovVent.Checked = True
                Case Comandos.Ninguno
                    mnuModGraf.Checked = True
                Case Comandos.ZoomVentana
                    mnuVen.Checked = True
                Case Comandos.ZoomDinamico
                    mnuDin.Checked = True
                Case Comandos.MedirDistancia
                    mnuMedirDis.Checked = True
            End Select
            ' Opens the menu 24 pixels right of and below the pointer so it does not cover the
            ' clicked spot.
            cmsMenuComandos.Show(Me, New Point(LastMousePosX + 24, LastMousePosY + 24))
        Else
            ' When ActPCal is set, none of these checks apply and the point is taken regardless of
            ' command or button.
            If Not ActPCal Then
                If ComAct <> Comandos.Seleccion Then
                    Exit Sub
                ElseIf UltimoBoton <> MouseButtons.Right Then
                    Exit Sub
                ElseIf IsNothing(GrillaActiva) Then
                    Exit Sub
                Else
                    ' The grid is read at the geographic position, and NaN marks a cell without
                    ' data. Picking such a cell leaves PCal unchanged.
                    Dim tmpVal As Double = GrillaActiva(CSng(Dib2GeoX(LastMousePosX)), CSng(Dib2GeoY(LastMousePosY)))
                    If Double.IsNaN(tmpVal) Then
                        Exit Sub
                    End If
                End If
            End If
            PCal.X = Dib2GeoX(LastMousePosX)
            PCal.Y = Dib2GeoY(LastMousePosY)
            ' The same pen is reused as a 1-pixel black pen for the animation.
            Rojo.Width = 1
            Rojo.Color = Color.Black
            Dim a As Double = AnchoSim
            ' Each frame draws one circle, shows it, then paints ImaResp back over the buffer so
            ' the next smaller circle appears alone.
            While a >= 2
                Graficos.DrawEllipse(Rojo, CInt(LastMousePosX - a), CInt(LastMousePosY - a), CInt(2 * a), CInt(2 * a))
                AreaPlano.Refresh()
                Graficos.DrawImage(ImaResp, Vacio)
                a += Paso
                Retardo(0.001, False)
            End While
            DibPunCal()
            RaiseEvent CambioPunto()
            AreaPlano.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Realiza el cambio de punto del los objetos del sistema
    ''' </summary>
    Private Sub AreaGraf_MouseMove(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles pbAreaGraf.MouseMove
        ' Repeats the anchor, drag and preview logic per command and reports every real pointer
        ' move through ChangeMouse.
        Dim Zo As Double
        Dim teclas As Short
        ' Modifier flags sit in the upper bits of Keys. Dividing by 65536 gives Shift = 1, Control
        ' = 2 and Alt = 4, so Ctrl+Shift gives 3.
        teclas = Control.ModifierKeys \ 65536
        If Not Me.Enabled Then Exit Sub
        ' The previous position is kept so RefrescarVentana can erase what was drawn at it.
        Dim PosX As Integer = LastMousePosX
        Dim PosY As Integer = LastMousePosY
        ' MouseMove can fire without any movement, and this skips that repeat work.
        If LastMousePosX = Mouse.X And LastMousePosY = Mouse.Y Then Exit Sub
        LastMousePosX = Mouse.X
        LastMousePosY = Mouse.Y
        If ComAct = Comandos.Ninguno Then RefrescarVentana(PosX, PosY)
        RaiseEvent ChangeMouse(CSng(Dib2GeoX(LastMousePosX)), CSng(Dib2GeoY(LastMousePosY)), teclas)
        Select Case ComAct
            Case Comandos.MedirDistancia
                ' An anchor of -1 means no drag is in progress. Anchors are only set by a
                ' left-button MouseDown.
                If XBase <> -1 And YBase <> -1 And Mouse.Button = MouseButtons.Left Then
                    DibujarDistancia()
                End If
            Case Comandos.ZoomVentana
                If XBase <> -1 And YBase <> -1 And Mouse.Button = MouseButtons.Left Then
                    DibujarVentana()
                End If
            Case Comandos.MoverVenta
                If XBase <> -1 And YBase <> -1 And Mouse.Button = MouseButtons.Left Then
                    ' The panning preview shifts the saved image by the drag offset. With anchor
                    ' (100,50) and pointer (130,40), it is drawn at (30,-10) and follows the
                    ' pointer.
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        Graficos.DrawImage(ImaResp, -(XBase - Mouse.X), -(YBase - Mouse.Y), AnchoImag, AltoImag)
                    End If
                    ' These are the pixel corners of the view as it would be after the pan. The
                    ' screen bottom is converted as the first Y, matching the order VistaDinamica
                    ' uses for the aerial view.
                    Dim XTemp1 As Double = XBase - Mouse.X
                    Dim YTemp1 As Double = YBase - Mouse.Y
                    Dim XTemp2 As Double = XTemp1 + AnchoGraf
                    Dim YTemp2 As Double = AltoGraf + YTemp1
                    If Not IsNothing(VistaAerea) Then
                        VistaAerea.DibAreaVis(Dib2GeoX(XTemp1), Dib2GeoY(YTemp2), Dib2GeoX(XTemp2), Dib2GeoY(YTemp1), False)
                    End If
                    pbAreaGraf.Refresh()
                End If
            Case Comandos.ZoomDinamico
                If Mouse.Button = MouseButtons.Left Then
                    If YBase >= 0 And XBase >= 0 Then
                        ' The zoom factor comes from the vertical distance to the anchor. With
                        ' AltoGraf 500 and the pointer 100 px above the anchor, Zo = 1 +
                        ' 0.05·100/500 = 1.01, which widens the window by 1%. It is applied again
                        ' on every move event, so holding the drag keeps zooming. Below the anchor
                        ' it zooms in.
                        Zo = YBase - Mouse.Y
                        Zo = 1 + (0.05 * Zo) / AltoGraf
                        ' False leaves tmEvenRed stopped. The redraw is started only when
                        ' AreaGraf_MouseUp sees the button released.
                        VistaDinamica(Zo, False)
                    End If
                End If
            Case Comandos.Seleccion
                ' Starts the hover timer that drives the object tooltip.
                If tmEvenInfo.Enabled = False Then tmEvenInfo.Enabled = True
        End Select
        ' Middle-button panning uses the same preview as MoverVenta, but keyed on the temporary
        ' command set in AreaGraf_MouseDown.
        If Mouse.Button = MouseButtons.Middle And ComAct = Comandos.MoverBotCentral Then
            If XBase <> -1 And YBase <> -1 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                If Not ImaResp Is Nothing Then
                    Graficos.DrawImage(ImaResp, -(XBase - Mouse.X), -(YBase - Mouse.Y), AnchoImag, AltoImag)
                End If
                Dim XTemp1 As Double = XBase - Mouse.X
                Dim YTemp1 As Double = YBase - Mouse.Y
                Dim XTemp2 As Double = XTemp1 + AnchoGraf
                Dim YTemp2 As Double = AltoGraf + YTemp1
                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(Dib2GeoX(XTemp1), Dib2GeoY(YTemp2), Dib2GeoX(XTemp2), Dib2GeoY(YTemp1), False)
                End If
                pbAreaGraf.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Evento que controla el posicionamiento inicial de mouse
    ''' </summary>
    Private Sub AreaGraf_MouseDown(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles pbAreaGraf.MouseDown
        ' Stored for AreaGraf_Click, whose arguments have no button. While EnVisDinamica is set,
        ' presses are ignored until EvenRed_Tick finishes the pending redraw and clears it.
        UltimoBoton = Mouse.Button
        If EnVisDinamica Then Exit Sub
        ApagarMensaje()
        Select Case ComAct
            Case Comandos.MedirDistancia
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                End If
            Case Comandos.ZoomVentana
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                End If
            Case Comandos.ZoomDinamico
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                    pbAreaGraf.Cursor = CurZoom
                    EnVisDinamica = False
                End If
            Case Comandos.MoverVenta
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                    pbAreaGraf.Cursor = MovVen
                End If
        End Select
        ' A middle press starts a temporary pan only when no other drag holds an anchor. The
        ' current command is saved in ComUlt for restoring on release.
        If Mouse.Button = MouseButtons.Middle And (ComAct = Comandos.Ninguno Or ComAct = Comandos.Seleccion) Then
            If XBase < 0 And YBase < 0 Then
                ComUlt = ComAct
                XBase = Mouse.X
                YBase = Mouse.Y
                pbAreaGraf.Cursor = MovVen
                ComAct = Comandos.MoverBotCentral
                Graficos.Clear(pbAreaGraf.BackColor)
                If Not ImaResp Is Nothing Then
                    Graficos.DrawImage(ImaResp, -(XBase - Mouse.X), -(YBase - Mouse.Y), AnchoImag, AltoImag)
                End If
                pbAreaGraf.Refresh()
            End If
        End If
        ' Focus on the picture box lets WinForms route wheel messages to it.
        If ComAct <> Comandos.Seleccion Then pbAreaGraf.Focus()
    End Sub
    Private Sub AreaGraf_MouseUp(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles pbAreaGraf.MouseUp
        ' While a dynamic-view redraw is pending, releases are ignored, except in ZoomDinamico,
        ' whose release is what schedules that redraw.
        If EnVisDinamica = True And ComAct <> Comandos.ZoomDinamico Then Exit Sub
        Dim NuevaVentana As RectangleF
        ' A right release with exactly Ctrl+Shift held shows a fixed information box.
        If Mouse.Button = MouseButtons.Right And Control.ModifierKeys = Keys.Control + Keys.Shift Then
            Dim Titulo As String = "SELDATIX - Sistema Autónomo de Información Geográfica" & vbCr
            Titulo += vbCr & "Sistema diseñado y programado por:"
            Titulo += vbCr & "                  Nombre del Autor"
            Titulo += vbCr & "                  [autor@correo.example]"
            Titulo += vbCr & "                  Bogotá, Colombia (2003-2009)"
            MsgBox(Titulo, MsgBoxStyle.Information, My.Resources.ContRes.ContSELDATIXTxt1)
        End If
        Dim NuevaVent As Boolean
        Select Case ComAct
            ' A distance-measure release does nothing, so its anchor stays until the next left
            ' press.
            Case Comandos.MedirDistancia
            Case Comandos.ZoomVentana
                If Mouse.Button = MouseButtons.Left Then
                    Dim Val3, Val4 As PointF
                    Val3.X = CSng(Dib2GeoX(XBase))
                    Val3.Y = CSng(Dib2GeoY(YBase))
                    Val4.X = CSng(Dib2GeoX(Mouse.X))
                    Val4.Y = CSng(Dib2GeoY(Mouse.Y))
                    ' Fits the view to the two dragged corners. The interval of 1 and VentVal make
                    ' the next tmEvenRed tick redraw, but the timer is not started here.
                    CentrarVentana(Val3, Val4)
                    XBase = -1
                    YBase = -1
                    tmEvenRed.Interval = 1
                    VentVal = True
                End If
            Case Comandos.Seleccion
                ' The query uses a zero-size rectangle at the release point. NumObj returns the
                ' last index found, or -1 for none. It is skipped while ActPCal is set, because
                ' the click is then used to set the calculation point.
                Dim PuntoXGeo As Single = Dib2GeoX(Mouse.X)
                Dim PuntoYGeo As Single = Dib2GeoY(Mouse.Y)
                If Mouse.Button = MouseButtons.Left And Not ActPCal Then
                    Dim Temp() As Object = Nothing
                    Dim NumObj As Integer = -1
                    ObjetoPunto(PuntoXGeo, PuntoYGeo, PuntoXGeo, PuntoYGeo, Temp, NumObj)
                    If NumObj >= 0 Then
                        RaiseEvent SelObj(NumObj, PuntoXGeo, PuntoYGeo, Temp)
                    End If
                End If
                pbAreaGraf.Cursor = Cursors.Hand
            Case Comandos.ZoomDinamico
                ' Ends the dynamic zoom, requests an undo entry and starts tmEvenRed with a 1 ms
                ' interval for a prompt redraw.
                If Mouse.Button = MouseButtons.Left Then
                    pbAreaGraf.Cursor = CurZoom
                    YBase = -1
                    XBase = -1
                    BoolSaveUndo = True
                    tmEvenRed.Interval = 1
                    VentVal = True
                    tmEvenRed.Enabled = True
                    tmEvenRed.Start()
                End If
            Case Comandos.MoverVenta
                If Mouse.Button = MouseButtons.Left Then
                    pbAreaGraf.Cursor = MovVen
                    If YBase <> -1 And XBase <> -1 Then
                        ' Shifts the origin by the geographic length of the drag. At 2 units per
                        ' pixel, a 10 px drag right gives Dib2GeoX(XBase) - Dib2GeoX(Mouse.X) =
                        ' -20, so the content follows the pointer.
                        OrigX = OrigX + Dib2GeoX(XBase) - Dib2GeoX(Mouse.X)
                        OrigY = OrigY + Dib2GeoY(YBase) - Dib2GeoY(Mouse.Y)
                        VentVal = True
                        BoolSaveUndo = True
                    End If
                    YBase = -1
                    XBase = -1
                End If
        End Select
        ' Ends the temporary pan and restores the saved command and its cursor. VentVal is cleared
        ' because the redraw is done directly below instead of through tmEvenRed.
        If Mouse.Button = MouseButtons.Middle And ComAct = Comandos.MoverBotCentral Then
            VentVal = False
            ComAct = ComUlt
            If ComAct = Comandos.Ninguno Then
                pbAreaGraf.Cursor = CurVacio
            Else
                pbAreaGraf.Cursor = Cursors.Hand
            End If
            If YBase <> -1 And XBase <> -1 Then
                OrigX = OrigX + Dib2GeoX(XBase) - Dib2GeoX(Mouse.X)
                OrigY = OrigY + Dib2GeoY(YBase) - Dib2GeoY(Mouse.Y)
                With NuevaVentana
                    .X = Dib2GeoX(0)
                    .Y = Dib2GeoY(AreaPlano.ClientSize.Height)
                    .Width = Dib2GeoX(AreaPlano.ClientSize.Width) - .X
                    .Height = Dib2GeoY(0) - .Y
                End With
                NuevaVent = NuevaVentana.X <> AreaVis.X Or NuevaVentana.Y <> AreaVis.Y Or NuevaVentana.Width <> AreaVis.Width Or NuevaVentana.Height <> AreaVis.Height
                BoolSaveUndo = True
                Redibujar(True, True, True)
                RedCoord(Nothing)
                If Not IsNothing(VistaAerea) Then
                    ' The aerial view gets the whole screen rectangle, bottom Y first.
                    VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
                End If
            End If
            YBase = -1
            XBase = -1
        End If
        If ComAct <> Comandos.Seleccion Then pbAreaGraf.Focus()
        ' CambioVentana is raised on every release, whatever the command. Clearing ActPCal limits
        ' the point-setting mode to a single click.
        RaiseEvent CambioVentana()
        ActPCal = False
    End Sub
    ''' <summary>
    ''' Scales the visible geographic window by AmpLoc about its centre and shows a scaled copy of
    ''' ImaResp as a quick preview. For example, with AmpLoc 1.1 and a width of 1000, XIni moves 50
    ''' left and the width becomes 1100. Stopping the timer and clearing VentVal keeps a pending
    ''' redraw from running mid-zoom.
    ''' </summary>
    Private Sub VistaDinamica(ByVal AmpLoc As Double, Optional ByVal ActRed As Boolean = True)
        VentVal = False
        tmEvenRed.Stop()
        tmEvenRed.Enabled = False
        EditMouse = False
        tmEvenRed.Interval = 500
        Dim AltoImg, AltoGeo, AnchoImg As Double
        Dim AnchoGeo As Double = Dib2GeoX(AnchoGraf) - Dib2GeoX(0)
        AltoGeo = Dib2GeoY(0) - Dib2GeoY(AltoGraf)
        Dim PosXImg As Double
        Dim XIni As Double = Dib2GeoX(0) + AnchoGeo * (1 - AmpLoc) / 2
        Dim PosYImg As Double
        Dim YIni As Double = Dib2GeoY(AltoGraf) + AltoGeo * (1 - AmpLoc) / 2
        If Not IsNothing(ImaResp) Then
            ' FacBAS accumulates the factor across calls until EvenRed_Tick resets it to 1. With 1
            ' unit per pixel on a 1000 px box, the image shrinks to about 909 px and is drawn at x
            ' = 45.
            FacBAS *= AmpLoc
            AnchoImg = Math.Abs(Geo2DibX(AnchoGeo / FacBAS) - Geo2DibX(0))
            AltoImg = Math.Abs(Geo2DibY(0) - Geo2DibY(AltoGeo / FacBAS))
            PosXImg = -(AnchoImg - pbAreaGraf.Width) / 2
            PosYImg = -(AltoImg - pbAreaGraf.Height) / 2
            Graficos.Clear(pbAreaGraf.BackColor)
            Graficos.DrawImage(ImaResp, CInt(PosXImg), CInt(PosYImg), CInt(AnchoImg), CInt(AltoImg))
            pbAreaGraf.Refresh()
        End If
        CentrarVentana(XIni, YIni, AnchoGeo * AmpLoc, AltoGeo * AmpLoc)
        If Not IsNothing(VistaAerea) Then
            VistaAerea.DibAreaVis(XIni, YIni, XIni + AnchoGeo * AmpLoc, YIni + AltoGeo * AmpLoc, False)
            VistaAerea.AreaDibujo.Refresh()
        End If
        ' The restart resets the 500 ms countdown, so a run of wheel notches redraws only after
        ' the wheel pauses.
        If ActRed Then
            VentVal = True
            tmEvenRed.Enabled = True
            tmEvenRed.Start()
        End If
        ' This flag blocks AreaGraf_MouseDown and most of AreaGraf_MouseUp until EvenRed_Tick
        ' runs.
        EnVisDinamica = True
    End Sub
    Private Sub AreaGraf_MouseWheel(ByVal sender As System.Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles pbAreaGraf.MouseWheel
        If ComAct = Comandos.MoverBotCentral Then Exit Sub
        If Mouse.Delta = 0 Then Exit Sub
        ' One wheel notch has a Delta of 120, giving a factor of 1.12 (12% wider, zooming out). A
        ' Delta of -120 gives 0.88. Panning with the middle button ignores the wheel.
        VistaDinamica(1 + Mouse.Delta / 1000)
        BoolSaveUndo = True
    End Sub
    ''' <summary>
    ''' Ajusta el Área de Dibujo cuando la ventana es redimensionada
    ''' </summary>
    Private Sub AreaGraf_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAreaGraf.Resize
        ' OpenForms(0) throws when no form is open, and the empty Catch lets the resize continue
        ' then.
        Try
            If Application.OpenForms(0).WindowState = FormWindowState.Minimized Then Exit Sub
        Catch : End Try
        AltoGraf = pbAreaGraf.ClientSize.Height
        AnchoGraf = pbAreaGraf.ClientSize.Width
        Try
            RedCoord(Nothing)
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Public entry that reruns the size-change logic, for example after the control becomes
    ''' visible.
    ''' </summary>
    Public Sub ActualizarTamaño()
        AreaGraf_SizeChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Rebuilds the drawing bitmap and scroll ranges for the new client size. Because VentVal is
    ''' cleared first, the EvenRed_Tick call skips its redraw and only sets the timer interval to
    ''' 100.
    ''' </summary>
    Private Sub AreaGraf_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAreaGraf.SizeChanged
        If Not Visible Then Exit Sub
        Try
            If Application.OpenForms(0).WindowState = FormWindowState.Minimized Then Exit Sub
        Catch : End Try
        Dim PicBoxTemp As PictureBox
        VentVal = False
        EvenRed_Tick(Nothing, Nothing)
        PicBoxTemp = pbAreaGraf
        AltoGraf = pbAreaGraf.ClientSize.Height
        AnchoGraf = pbAreaGraf.ClientSize.Width
        ' The scroll ranges are centred on the current view. With AltoGraf 400, Maximum is 760,
        ' LargeChange 20, SmallChange 4 and Value 380.
        ScrollVer.Maximum = 1.9 * AltoGraf
        ScrollHor.Maximum = 1.9 * AnchoGraf
        ScrollVer.LargeChange = AltoGraf / 20
        ScrollHor.LargeChange = AnchoGraf / 20
        ScrollVer.SmallChange = AltoGraf / 100
        ScrollHor.SmallChange = AnchoGraf / 100
        ScrollVer.Value = ScrollVer.Maximum / 2
        ScrollHor.Value = ScrollHor.Maximum / 2
        ' A Bitmap cannot have a zero width or height, so a collapsed box keeps its old image.
        If AltoGraf > 0 And AnchoGraf > 0 Then
            ' 32 bits: Mono's picture box shows a 24-bit image that Graficos keeps drawing on as it first was.
            If Graficos IsNot Nothing Then Graficos.Dispose() ' released while its image is alive; Mono frees them in any order
            PicBoxTemp.Image = New Bitmap(AnchoGraf, AltoGraf, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
            Graficos = Graphics.FromImage(PicBoxTemp.Image)
            Graficos.Clear(PicBoxTemp.BackColor)
        End If
        ' Marks the new, blank bitmap for a full redraw on the next tmEvenRed tick.
        VentVal = True
        PicBoxTemp = Nothing
    End Sub
    ''' <summary>
    ''' Desactivar = False hides the tooltip but keeps the hover timer running, so tmEvenInfo_Tick
    ''' can wait for the next pause.
    ''' </summary>
    Private Sub ApagarMensaje(Optional ByVal Desactivar As Boolean = True)
        If Desactivar Then tmEvenInfo.Enabled = False
        Try
            ttMensaje.Hide(pbAreaGraf)
        Catch : End Try
        ttMensaje.ToolTipTitle = ""
        ttMensaje.ToolTipIcon = ToolTipIcon.None
    End Sub
#End Region
    ''' <summary>
    ''' Pointer position at the last hover tick, and the number of consecutive ticks it has stayed
    ''' there.
    ''' </summary>
    Private PosInfoX, PosInfoY As Integer
    Private ContInfo As Integer
    ''' <summary>
    ''' The pointer must stay still for several ticks: the first tick records the spot, the next
    ''' three raise ContInfo to 3, and the fifth shows the tooltip. Leaving the control or Seleccion
    ''' mode hides it.
    ''' </summary>
    Private Sub tmEvenInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Salir As Boolean = ComAct <> Comandos.Seleccion Or LastMousePosX < 0 Or LastMousePosY < 0
        Salir = Salir Or LastMousePosX > pbAreaGraf.Width Or LastMousePosY > pbAreaGraf.Height
        Dim Puntero As Point = PointToClient(Control.MousePosition)
        Salir = Salir Or Puntero.X < 0 Or Puntero.X > Me.Width
        Salir = Salir Or Puntero.Y < 0 Or Puntero.Y > Me.Height
        If Salir Then
            ApagarMensaje()
        Else
            If LastMousePosX = PosInfoX And LastMousePosY = PosInfoY Then
                If ContInfo = 3 Then
                    ApagarMensaje()
                    ' Appending 50 spaces and taking 30 characters gives the title a fixed width
                    ' of 30, cutting off longer text.
                    ttMensaje.ToolTipTitle = Mid(My.Resources.ContRes.ContSELDATIXTxt3 & Space(50), 1, 30)
                    ttMensaje.ToolTipIcon = ToolTipIcon.Info
                    ttMensaje.Show(My.Resources.ContRes.ContSELDATIXTxt3, pbAreaGraf, LastMousePosX, LastMousePosY)
                    Dim VecCap() As Object = Nothing
                    Dim NumObj As Integer
                    ObjetoPunto(CSng(Dib2GeoX(LastMousePosX)), CSng(Dib2GeoY(LastMousePosY)), _
                                CSng(Dib2GeoX(LastMousePosX)), CSng(Dib2GeoY(LastMousePosY)), VecCap, NumObj)
                    ' The position is checked again after the query. If it changed meanwhile,
                    ' counting restarts and the message is hidden.
                    If LastMousePosX <> PosInfoX Or LastMousePosY <> PosInfoY Then
                        PosInfoX = LastMousePosX : PosInfoY = LastMousePosY
                        ContInfo = 0
                        Try
                            ApagarMensaje(False)
                        Catch : End Try
                        Exit Sub
                    End If
                    ' NumObj is the last index, so NumObj + 1 objects were found. Only the first
                    ' five are listed: for NumObj = 6 the title shows 7, with five entries
                    ' followed by "...".
                    If NumObj >= 0 Then
                        Dim Titulo As String = ""
                        ttMensaje.ToolTipTitle = Mid(My.Resources.ContRes.ContSELDATIXTxt4 & (NumObj + 1) & Space(50), 1, 30)
                        For I = 0 To NumObj
                            If I = 5 Then
                                Titulo += "..."
                                Exit For
                            End If
                            Dim Texto As String = ""
                            Dim CapaAct As Capa = VecCap(I).capapadre
                            Texto += NomDirCorto(CapaAct.Nombre, 15) & vbNewLine
                            Texto = Texto & vbTab & "Id: " & VecCap(I).id & vbNewLine
                            ' Up to five field names linked to the layer. Each non-empty one is
                            ' shown with that object's value.
                            Dim Dats() As String = {CapaAct.FondoAsoc, CapaAct.EscalaAsoc, CapaAct.CenXAsoc, CapaAct.CenYAsoc, CapaAct.BordeAsoc}
                            For J = 0 To 4
                                If Dats(J) <> "" Then
                                    Texto = Texto & vbTab & NomDirCorto(Dats(J), 15) & ": " & VecCap(I).Datos(Dats(J)) & vbNewLine
                                End If
                            Next
                            Titulo += vbNewLine & Texto & "     "
                        Next
                        ttMensaje.Show(Titulo, pbAreaGraf, LastMousePosX, LastMousePosY)
                    Else
                        Dim Titulo As String = My.Resources.ContRes.ContSELDATIXTxt5
                        ' When nothing is under the pointer, a notice is shown for 3000 ms.
                        ttMensaje.Show(Titulo, pbAreaGraf, LastMousePosX, LastMousePosY, 3000)
                    End If
                    tmEvenInfo.Enabled = True
                    ' A count of 4 never equals 3 again, so the tooltip appears only once per
                    ' resting spot until the pointer moves.
                    ContInfo = 4
                Else
                    ContInfo += 1
                End If
            Else
                ' A new position restarts the count and hides any tooltip.
                PosInfoX = LastMousePosX : PosInfoY = LastMousePosY
                ContInfo = 0
                Try
                    ApagarMensaje(False)
                Catch : End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deferred full redraw, run only when VentVal and ActivarREDIB are both set. VentVal is
    ''' cleared first so later ticks do not repeat the work. The timer keeps running afterwards at
    ''' 100 ms.
    ''' </summary>
    Private Sub EvenRed_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEvenRed.Tick
        Dim NuevaVentana As RectangleF
        If VentVal And ActivarREDIB Then 'Si es necesario redibujar
            VentVal = False 'Cambio del estado de la ventana por estar redibujada
            With NuevaVentana
                .X = Dib2GeoX(0)
                .Y = Dib2GeoY(AreaPlano.ClientSize.Height)
                .Width = Dib2GeoX(AreaPlano.ClientSize.Width) - .X
                .Height = Dib2GeoY(0) - .Y
            End With
            Dim NuevaVent As Boolean
            ' The visible rectangle is compared with AreaVis before Redibujar, so CambioVentana is
            ' raised only when the extent actually differs.
            NuevaVent = NuevaVentana.X <> AreaVis.X Or NuevaVentana.Y <> AreaVis.Y Or NuevaVentana.Width <> AreaVis.Width Or NuevaVentana.Height <> AreaVis.Height
            Redibujar(True, True, True) 'Redibujo las imágenes
            RedCoord(Nothing) 'Redibuja las coordenadas
            If NuevaVent Then RaiseEvent CambioVentana() 'Se genera el evento cambio de ventana
            pbAreaGraf.Focus()
            ScrollVer.Value = ScrollVer.Maximum / 2
            ScrollHor.Value = ScrollHor.Maximum / 2
            ' Resets the preview state: the accumulated preview factor returns to 1 and
            ' EnVisDinamica is cleared, which lets mouse presses and releases through again.
            FacBAS = 1
            EditMouse = True
            EnVisDinamica = False
        End If
        tmEvenRed.Interval = 100
    End Sub
End Class
