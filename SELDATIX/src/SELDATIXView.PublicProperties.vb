' Holds the map view's drawing helpers and public properties: rubber-band distance measuring, the
' crosshair cursor, image export, zoom limits and tool selection. Overlays are drawn on the
' off-screen Graphics Graficos after the affected part is restored from the cached image ImaResp.
' Only the touched rectangles of pbAreaGraf are then invalidated and painted at once with Update.
' Pixel and map coordinates are converted through Dib2GeoX/Dib2GeoY and Geo2DibX/Geo2DibY. Most
' setters raise the change flag CamCONF, which Cambios exposes and lets the caller clear.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Imports Capra.IO
Imports WELTEZO.FileTypes

Partial Public Class SELDATIXView
    Inherits UserControl

#Region "Metodos auxiliares protegidos"


    ''' <summary>
    ''' Draws the measuring line from the anchor (XBase, YBase) to the last mouse position. The line
    ''' is labelled with its map length at its midpoint. Only the box covering the old and new line
    ''' is repainted, so the rest of the control is not redrawn on each mouse move.
    ''' </summary>
    Private Sub DibujarDistancia()

        Dim X As Integer, Y As Integer
        Dim AtbCur As New ImageAttributes
        Dim CajaRes As Rectangle

        Dim R As Double
        Dim A As Single
        Dim Tam As Rectangle

        ' t1/t2 end up as the smaller of the two coordinates on each axis, and X/Y as the absolute
        ' spans, so CajaRes is a valid top-left based rectangle whichever way the mouse was
        ' dragged.
        X = XBase - LastMousePosX
        Dim t1 As Single = XBase
        If X > 0 Then t1 = LastMousePosX
        X = Math.Abs(X)
        Y = YBase - LastMousePosY
        Dim t2 As Single = YBase
        If Y > 0 Then t2 = LastMousePosY
        Y = Math.Abs(Y)
        ' Nothing is drawn while the mouse is still on the anchor.
        If X = 0 And Y = 0 Then Exit Sub
        CajaRes = New Rectangle(CInt(t1), CInt(t2), X, Y)

        '###############  TEMA INVALIDATE  #############################
        If Not ImaResp Is Nothing Then
            ' Restoring the whole cached image erases the previous line and label before the new
            ' ones are drawn on top.
            Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
        End If


        Graficos.DrawLine(PenCur, XBase, YBase, LastMousePosX, LastMousePosY)
        Graficos.DrawEllipse(PenCur, XBase - 2, YBase - 2, 4, 4)
        Graficos.DrawEllipse(PenCur, LastMousePosX - 2, LastMousePosY - 2, 4, 4)

        ' The length is measured between the map coordinates of both ends, not in pixels, so it
        ' follows the current zoom.
        R = Math.Pow(Dib2GeoX(XBase) - Dib2GeoX(LastMousePosX), 2)
        R += Math.Pow(Dib2GeoY(YBase) - Dib2GeoY(LastMousePosY), 2)
        R = Math.Pow(R, 0.5)

        Dim Mensaje As String
        ' Short lengths are shown whole in m, longer ones in Km truncated to one decimal: R = 0.05
        ' gives "5556 m", R = 0.5 gives Fix(555.6) / 10 = "55.5 Km".
        If R < 0.1 Then
            Mensaje = CStr(Fix(R * 111120)) & " m"
        Else
            Mensaje = CStr(Fix(R * 1111.2) / 10) & " Km"
        End If
        Dim PalDeMen As SizeF = Graficos.MeasureString(Mensaje, pbAreaGraf.Font)

        Dim P1, P2 As PointF
        P1 = New PointF(CSng(XBase), CSng(YBase))
        P2 = New PointF(CSng(LastMousePosX), CSng(LastMousePosY))
        ' A is passed straight to Math.Cos/Math.Sin below, so CalAngulo has to return radians for
        ' the label to land on the line.
        A = CSng(CalAngulo(P1, P2))

        ' R is reused here as half the pixel length of the line, so stepping R along angle A from
        ' the anchor reaches the midpoint of the line.
        R = Math.Pow(XBase - LastMousePosX, 2)
        R += Math.Pow(YBase - LastMousePosY, 2)
        R = Math.Pow(R, 0.5) / 2

        ' The label box is centred on that midpoint by subtracting half the measured text size.
        Tam.X = CInt(XBase + R * Math.Cos(A) - PalDeMen.Width / 2)
        Tam.Y = CInt(YBase + R * Math.Sin(A) - PalDeMen.Height / 2)
        Tam.Width = CInt(PalDeMen.Width)
        Tam.Height = CInt(PalDeMen.Height)


        ' Filling the box with the background colour keeps the text readable over the map and the
        ' line.
        Using Fondo As New SolidBrush(pbAreaGraf.BackColor)
            Graficos.FillRectangle(Fondo, Tam)
        End Using
        Graficos.DrawString(Mensaje, pbAreaGraf.Font, Brushes.Black, Tam.X, Tam.Y)


        ' The dirty box is grown by the pen width plus 20 px on every side so the end circles and
        ' the label edges are repainted too.
        CajaRes.X = CInt(CajaRes.X - (PenCur.Width + 20))
        CajaRes.Y = CInt(CajaRes.Y - (PenCur.Width + 20))
        CajaRes.Width = CInt(CajaRes.Width + 2 * (PenCur.Width + 20))
        CajaRes.Height = CInt(CajaRes.Height + 2 * (PenCur.Width + 20))

        ' The previous box is invalidated as well, so the part of the old line outside the new box
        ' gets repainted; UltArea then keeps the current box for the next call.
        pbAreaGraf.Invalidate(UltArea)
        pbAreaGraf.Invalidate(CajaRes)
        UltArea = CajaRes
        ' The calculation point is drawn again because restoring ImaResp painted over it.
        DibPunCal()

        ' Update paints the invalidated areas immediately instead of waiting for the message
        ' queue, so the line tracks the mouse without lag.
        pbAreaGraf.Update()


    End Sub

    ''' <summary>
    ''' Moves the crosshair cursor from the old position (X, Y) to LastMousePosX/LastMousePosY. It
    ''' does nothing unless EditMouse is set.
    ''' </summary>
    Private Sub RefrescarVentana(ByVal X As Integer, ByVal Y As Integer)
        Dim CajX, CajY, CajC As Rectangle
        Dim R As Integer
        If Not EditMouse Then Exit Sub
        R = 5

        ' CajX is a full-height strip around the old vertical line, 2*(5 + pen width) wide; with a
        ' pen width of 1 it covers X-6 to X+6. CajY is the matching full-width strip around the
        ' old horizontal line.
        CajX.X = CInt(X - (R + PenCur.Width))
        CajX.Width = CInt(2 * (R + PenCur.Width))
        CajX.Y = 0
        CajX.Height = AltoGraf


        CajY.X = 0
        CajY.Width = AnchoGraf
        CajY.Y = CInt(Y - (R + PenCur.Width))
        CajY.Height = CInt(2 * (R + PenCur.Width))

        '###############  TEMA INVALIDATE  #############################
        If Not ImaResp Is Nothing Then
            ' Copying each strip and the old cursor box from ImaResp onto the same place erases
            ' the old crosshair without repainting the whole map.
            Graficos.DrawImage(ImaResp, CajX, CajX, GraphicsUnit.Pixel)
            Graficos.DrawImage(ImaResp, CajY, CajY, GraphicsUnit.Pixel)
            ' The restored box is twice CurMir on each side, larger than the CurMir box drawn at
            ' the new position, so the old square is fully covered.
            CajC = New Rectangle(X - CurMir, Y - CurMir, _
                                      2 * CurMir, 2 * CurMir)
            Graficos.DrawImage(ImaResp, CajC, CajC, GraphicsUnit.Pixel)

            pbAreaGraf.Invalidate(CajC)
        Else
            ' Without a cached image the whole surface is cleared instead, which also removes the
            ' old crosshair.
            Graficos.Clear(pbAreaGraf.BackColor)
        End If

        ' The new cursor square is centred on the current mouse position; the two lines then span
        ' the whole drawing area.
        CajC = New Rectangle(CInt(LastMousePosX - CurMir / 2), _
                             CInt(LastMousePosY - CurMir / 2), CurMir, CurMir)

        Graficos.DrawRectangle(PenCur, CajC)
        Graficos.DrawLine(PenCur, 0, LastMousePosY, AnchoGraf, LastMousePosY)
        Graficos.DrawLine(PenCur, LastMousePosX, 0, LastMousePosX, AltoGraf)

        ' Old strips are invalidated first, then strips of the same width around the new lines, so
        ' both the erased and the drawn crosshair reach the screen.
        pbAreaGraf.Invalidate(CajX)
        pbAreaGraf.Invalidate(CajY)

        CajC.X = CInt(LastMousePosX - (R + PenCur.Width))
        CajC.Width = CInt(2 * (R + PenCur.Width))
        CajC.Y = 0
        CajC.Height = AltoGraf
        pbAreaGraf.Invalidate(CajC)

        CajC.X = 0
        CajC.Width = AnchoGraf
        CajC.Y = CInt(LastMousePosY - (R + PenCur.Width))
        CajC.Height = CInt(2 * (R + PenCur.Width))

        ' The calculation point is drawn again because the restored strips may have covered it.
        DibPunCal()


        pbAreaGraf.Invalidate(CajC)

        pbAreaGraf.Update()


    End Sub




    ''' <summary>
    ''' Replaces every occurrence of Key in Cadena with Sal, by default turning decimal commas into
    ''' points: "1,5,2" becomes "1.5.2". Each match drops only one character (Pos + 1), so Key is
    ''' expected to be a single character.
    ''' </summary>
    Protected Shared Function BUSCAREEMPLAZA(ByVal Cadena As String, Optional ByVal Key As String = ",", Optional ByVal Sal As String = ".") As String
        Dim Pos As Long
        Pos = InStr(1, Cadena, Key)
        Do Until Pos <= 0
            Cadena = Mid(Cadena, 1, Pos - 1) & Sal & Mid(Cadena, Pos + 1)
            Pos = InStr(1, Cadena, Key)
        Loop
        Return Cadena
    End Function

    ''' <summary>
    ''' Refreshes AreaPlano and pumps pending window messages at most once per second, so long loops
    ''' can show progress without slowing down. RedAhora forces the refresh at once.
    ''' </summary>
    Protected Shared Sub CronosActual(Optional ByVal RedAhora As Boolean = False)
        ' Lapso is Static, so the time of the last refresh persists between calls and is shared by
        ' every caller.
        Static Lapso As Single

        If Microsoft.VisualBasic.DateAndTime.Timer - Lapso > 1 Or RedAhora Then
            AreaPlano.Refresh()
            ' DoEvents lets the refreshed picture and user input be processed while the calling
            ' loop keeps running.
            System.Windows.Forms.Application.DoEvents()

            Lapso = CSng(Microsoft.VisualBasic.DateAndTime.Timer)
        End If
    End Sub

#End Region

#Region "Funciones Protegidas"

    ''' <summary>
    ''' The Static dialog is created once and handed out on each access, so its folder, filter and
    ''' file name carry over from one use to the next.
    ''' </summary>
    Protected Shared ReadOnly Property AbrirArchivo() As OpenFileDialog
        Get
            Static Ventana As New OpenFileDialog
            Return Ventana
        End Get
    End Property

#End Region

#Region "Propiedades Publicas"

    <SRCategory("CatVisual"), _
    SRDisplayName("ProGriTxt1"), _
    SRDescription("ProGriTxt2"), _
    Browsable(False)> Public ReadOnly Property GrillaActiva() As Grilla
        Get
            Dim I As Integer

            ' Returns the first visible grid in Grillas order, or Nothing when none is visible.
            For I = 0 To Grillas.Count
                If Grillas(I).Visible Then Return Grillas(I)
            Next

            Return Nothing

        End Get
    End Property

    <SRDisplayName("ProGriTxt3"), _
    SRDescription("ProGriTxt4"), _
    SRCategory("CatVisual"), _
    Browsable(True)> Public Property BackColorPlano() As Color
        Get
            Return pbAreaGraf.BackColor
        End Get
        Set(ByVal value As Color)
            pbAreaGraf.BackColor = value
            CamCONF = True
            ' Pixels of exactly the background colour become transparent wherever attr is applied,
            ' so a colour change keeps layers transparent over the new background.
            attr.SetColorKey(pbAreaGraf.BackColor, pbAreaGraf.BackColor)
        End Set
    End Property

    <SRDisplayName("ProGriTxt5"), _
    SRCategory("CatVisual"), _
    SRDescription("ProGriTxt6"), _
    Browsable(False)> Public ReadOnly Property CapaEst() As AsocArbol
        Get
            ' AgruOBJS is returned as is, not as a copy.
            CapaEst = AgruOBJS
        End Get
    End Property

    <SRDisplayName("ProGriTxt7"), _
    SRCategory("CatVisual"), _
    SRDescription("ProGriTxt8"), _
    Browsable(False)> Public ReadOnly Property TotalArbol() As Integer
        Get
            TotalArbol = ConGrup
        End Get
    End Property

    <SRDisplayName("ProGriTxt9"), _
    SRCategory("CatVisual"), _
    SRDescription("ProGriTxt10"), _
    Browsable(False)> Public Property PuntoCalculo() As PointF
        Get
            PuntoCalculo = PCal
        End Get
        Set(ByVal value As PointF)
            PCal = value
            CamCONF = True
        End Set
    End Property

    <SRDisplayName("ProGriTxt11"), _
    SRCategory("CatVisual"), _
    SRDescription("ProGriTxt12"), _
    Browsable(False)> Public Property ActivarPunto() As Boolean
        Get
            ActivarPunto = ActPCal
        End Get
        Set(ByVal value As Boolean)
            ActPCal = value
        End Set
    End Property


    ''' <summary>
    ''' The getter composes the current map with its background into a new 24 bpp bitmap the size of
    ''' the map image. When PalVisibles is True, the active grid palette and each visible layer
    ''' colour palette are drawn at their on-screen positions. The caller owns the returned bitmap.
    ''' </summary>
    <SRDisplayName("ProGriTxt13"), _
    SRCategory("General"), _
    SRDescription("ProGriTxt14"), _
    Browsable(False)> Public Property Picture(Optional ByVal PalVisibles As Boolean = True) As Image
        Get

            Dim Lapiz As New Pen(Color.White, 1)
            Dim ImaThu As Image

            ' The source is cloned, so disposing ImaThu at the end does not touch the control's
            ' own image.
            If IsNothing(ImaResp) Then
                ImaThu = CType(AreaPlano.Image.Clone, Image)
            Else : ImaThu = CType(ImaResp.Clone, Image)
            End If

            ' A 24 bpp bitmap has no alpha, so the background clear gives every exported pixel a
            ' solid colour.
            Dim BaseMap As New Bitmap(ImaThu.Width, ImaThu.Height, PixelFormat.Format24bppRgb)
            Dim Lienzo As Graphics = Graphics.FromImage(BaseMap)

            Lienzo.Clear(pbAreaGraf.BackColor)
            Lienzo.DrawImage(ImaThu, 0, 0)
            Lapiz.Color = Color.FromArgb(200, 200, 200)
            Lapiz.Color = Color.White

            If PalVisibles Then
                Dim Grillin As Grilla = GrillaActiva
                If Not IsNothing(Grillin) Then
                    Dim D1, D2 As Rectangle
                    D1.X = Grillin.GrillPal.Left
                    D1.Y = Grillin.GrillPal.Top
                    D1.Height = Grillin.GrillPal.Height
                    D1.Width = Grillin.GrillPal.Width

                    D2.X = 0
                    D2.Y = 0
                    D2.Height = D1.Height
                    D2.Width = D1.Width
                    Lienzo.DrawImage(Grillin.GrillPal.Imagen, D1, D2, GraphicsUnit.Pixel)
                    Lienzo.DrawRectangle(Pens.Black, D1)
                End If


                For I As Integer = 0 To Capas.Count
                    If Capas(I).PalCOLOR.Visible Then
                        Dim D1, D2 As Rectangle
                        D1.X = Capas(I).PalCOLOR.Left
                        D1.Y = Capas(I).PalCOLOR.Top
                        D1.Height = Capas(I).PalCOLOR.Height
                        D1.Width = Capas(I).PalCOLOR.Width

                        D2.X = 0
                        D2.Y = 0
                        D2.Height = D1.Height
                        D2.Width = D1.Width
                        Lienzo.DrawImage(Capas(I).PalCOLOR.Imagen, D1, D2, GraphicsUnit.Pixel)
                        Lienzo.DrawRectangle(Pens.Black, D1)
                    End If

                Next
            End If
            Lienzo.Dispose()
            ImaThu.Dispose()
            Lapiz.Dispose()
            Return BaseMap
        End Get
        Set(ByVal Value As Image)
            Dim I As Integer
            ' With PalVisibles False every layer colour and scale palette and every grid palette
            ' is hidden before the image is drawn.
            If Not PalVisibles Then
                For I = 0 To Capas.Count
                    Capas(I).PalCOLOR.Visible = SiNO.No
                    Capas(I).PalESCALA.Visible = SiNO.No
                Next
                For I = 0 To Grillas.Count
                    Grillas(I).Paleta.Visible = SiNO.No
                Next
            End If
            ' Value is drawn at the origin at its own size onto the off-screen surface and then
            ' shown by Refresh.
            Graficos.DrawImage(Value, New PointF(0, 0))
            pbAreaGraf.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Builds an export image the size of the whole control. It holds the map at its offset, the
    ''' grid palette, the layer colour and scale palettes, an optional aerial-view inset, a text
    ''' mark and an optional calculation point. The caller owns the result.
    ''' </summary>
    Public ReadOnly Property Imagen(Optional ByVal EXPAer As Boolean = True, Optional ByVal DibPunto As Boolean = True) As Image
        Get
            Dim D1, D2 As Rectangle
            Dim Pincel As SolidBrush
            Dim FonCr As Font
            Dim Lienzo As Graphics
            Dim Grillin As Grilla
            Dim I As Integer
            Dim ImaThu, BaseMap As Image
            Dim Lapiz As New Pen(Color.White, 1)
            Pincel = New SolidBrush(Color.Red)
            Dim PX, PY As Single
            Dim S As String
            Dim TamS As SizeF

            ' The aerial view first gets the map extent now on screen, from the bottom-left to the
            ' top-right pixel corner.
            If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)

            If IsNothing(ImaResp) Then
                ImaThu = CType(AreaPlano.Image.Clone, Image)
            Else : ImaThu = CType(ImaResp.Clone, Image)
            End If

            BaseMap = New Bitmap(Me.Width, Me.Height, PixelFormat.Format24bppRgb)
            RedCoord(BaseMap)
            Lienzo = Graphics.FromImage(BaseMap)

            ' Every overlay is shifted by pbAreaGraf.Left/Top so it sits where it appears inside
            ' the control.
            Lienzo.DrawImage(ImaThu, pbAreaGraf.Left, pbAreaGraf.Top)
            Lapiz.Color = Color.FromArgb(200, 200, 200)
            Lienzo.DrawRectangle(Lapiz, pbAreaGraf.Left, pbAreaGraf.Top, ImaThu.Width, ImaThu.Height)
            Lapiz.Color = Color.White

            Grillin = GrillaActiva
            If Not IsNothing(Grillin) Then
                D1.X = Grillin.GrillPal.Left + pbAreaGraf.Left
                D1.Y = Grillin.GrillPal.Top + pbAreaGraf.Top
                D1.Height = Grillin.GrillPal.Height
                D1.Width = Grillin.GrillPal.Width

                D2.X = 0
                D2.Y = 0
                D2.Height = D1.Height
                D2.Width = D1.Width
                Lienzo.DrawImage(Grillin.GrillPal.Imagen, D1, D2, GraphicsUnit.Pixel)
                Lienzo.DrawRectangle(Pens.Black, D1)
            End If

            For I = 0 To Capas.Count
                If Capas(I).PalCOLOR.Visible Then
                    D1.X = Capas(I).PalCOLOR.Left + pbAreaGraf.Left
                    D1.Y = Capas(I).PalCOLOR.Top + pbAreaGraf.Top
                    D1.Height = Capas(I).PalCOLOR.Height
                    D1.Width = Capas(I).PalCOLOR.Width

                    D2.X = 0
                    D2.Y = 0
                    D2.Height = D1.Height
                    D2.Width = D1.Width
                    Lienzo.DrawImage(Capas(I).PalCOLOR.Imagen, D1, D2, GraphicsUnit.Pixel)
                    Lienzo.DrawRectangle(Pens.Black, D1)
                End If

                If Capas(I).PalESCALA.Visible Then
                    D1.X = Capas(I).PalESCALA.Left + pbAreaGraf.Left
                    D1.Y = Capas(I).PalESCALA.Top + pbAreaGraf.Top
                    D1.Height = Capas(I).PalESCALA.Height
                    D1.Width = Capas(I).PalESCALA.Width

                    D2.X = 0
                    D2.Y = 0
                    D2.Height = D1.Height
                    D2.Width = D1.Width
                    Lienzo.DrawImage(Capas(I).PalESCALA.Imagen, D1, D2, GraphicsUnit.Pixel)
                    Lienzo.DrawRectangle(Pens.Black, D1)
                End If
            Next

            ' The inset takes a third of the bitmap's shorter side and keeps the aerial image's
            ' aspect ratio. For a 900x600 bitmap and a 300x150 aerial image: height 200, width 300
            ' / (150 / 200) = 400.
            If EXPAer And Not IsNothing(VistaAerea) Then
                If BaseMap.Width > BaseMap.Height Then
                    D1.Height = CInt(BaseMap.Height / 3)
                    If D1.Height > 0 Then
                        D1.Width = CInt(VistaAerea.Imagen.Width / (VistaAerea.Imagen.Height / D1.Height))
                    Else
                        D1.Width = 0
                    End If
                Else
                    D1.Width = CInt(BaseMap.Width / 3)
                    If D1.Width > 0 Then
                        D1.Height = CInt(VistaAerea.Imagen.Height / (VistaAerea.Imagen.Width / D1.Width))
                    Else
                        D1.Height = 0
                    End If
                End If
                ' The inset sits 5 px below the top of the map, with a right margin equal to
                ' pbAreaGraf.Left plus 5 px.
                D1.X = BaseMap.Width - D1.Width - pbAreaGraf.Left - 5
                D1.Y = pbAreaGraf.Top + 5
                Lienzo.DrawImage(VistaAerea.Imagen, D1)
                Lienzo.DrawRectangle(Pens.Black, D1)
            End If

            FonCr = New Font("Arial", 12, FontStyle.Bold)
            S = "CAPRA-GIS"
            TamS = Lienzo.MeasureString(S, FonCr)
            ' The mark is drawn along the bottom edge, lined up with the map's left side.
            Lienzo.DrawString(S, FonCr, Brushes.Silver, CSng(pbAreaGraf.Left), BaseMap.Height - TamS.Height)

            ' PCal is held in map coordinates, so it is converted to pixels and offset like the
            ' map before the red dot with a white outline is drawn.
            If DibPunto Then
                PX = CSng(Geo2DibX(PCal.X))
                PY = CSng(Geo2DibY(PCal.Y))
                PX += pbAreaGraf.Left
                PY += pbAreaGraf.Top
                Lienzo.FillEllipse(Pincel, PX - 2, PY - 2, 4, 4)
                Lienzo.DrawEllipse(Lapiz, PX - 2, PY - 2, 4, 4)
            End If

            Lapiz.Dispose()
            Pincel.Dispose()
            FonCr.Dispose()
            Lienzo.Dispose()
            ImaThu.Dispose()
            Return BaseMap
        End Get
    End Property

    <SRDisplayName("ProGriTxt17"), _
    SRCategory("General"), _
    SRDescription("ProGriTxt18"), _
    Browsable(True)> Public Property EscalaPlano() As EscPlano
        Get
            Return TipEsc
        End Get
        Set(ByVal value As EscPlano)
            TipEsc = value
            CamCONF = True
        End Set
    End Property

    <SRDisplayName("ProGriTxt19"), _
    SRCategory("General"), _
    SRDescription("ProGriTxt20"), _
    Browsable(False)> Public Property ZoomMaximo() As Single
        Get
            Return ZMax
        End Get
        Set(ByVal value As Single)

            ZMax = value
            CamCONF = True

        End Set
    End Property

    <SRDisplayName("ProGriTxt21"), _
    SRCategory("General"), _
    SRDescription("ProGriTxt22"), _
    Browsable(False)> Public Property ZoomMinimo() As Single
        Get
            Return ZMin
        End Get
        Set(ByVal value As Single)

            ZMin = value
            CamCONF = True

        End Set
    End Property

    <SRDisplayName("ProGriTxt23"), _
    SRDescription("ProGriTxt24"), _
    SRCategory("General"), _
    Browsable(True)> Public ReadOnly Property MinX() As Single
        Get
            ' MinX and MaxX are the map X values at the left and right pixel edges. MinY comes
            ' from the bottom row (AltoGraf) and MaxY from the top row, so the Y axis runs
            ' opposite to the screen.
            Return CSng(Dib2GeoX(0))
        End Get
    End Property

    <SRDisplayName("ProGriTxt25"), _
    SRDescription("ProGriTxt26"), _
    SRCategory("General"), _
    Browsable(True)> Public ReadOnly Property MinY() As Single
        Get
            Return CSng(Dib2GeoY(AltoGraf))
        End Get
    End Property

    <SRDisplayName("ProGriTxt27"), _
    SRDescription("ProGriTxt28"), _
    SRCategory("General"), _
    Browsable(True)> Public ReadOnly Property MaxX() As Single
        Get
            Return CSng(Dib2GeoX(AnchoGraf))
        End Get
    End Property

    <SRDisplayName("ProGriTxt29"), _
    SRDescription("ProGriTxt30"), _
    SRCategory("General"), _
    Browsable(True)> Public ReadOnly Property MaxY() As Single
        Get
            Return CSng(Dib2GeoY(0))
        End Get
    End Property

    <SRDisplayName("ProGriTxt31A"), _
    SRDescription("ProGriTxt32A"), _
    SRCategory("General"), _
    Browsable(True)> Public Property HabilitarRedibujado() As Boolean
        Get
            ' Reports True only while both the flag and the redraw timer are on.
            HabilitarRedibujado = ActivarREDIB And tmEvenRed.Enabled
        End Get
        Set(ByVal value As Boolean)
            ActivarREDIB = value
            tmEvenRed.Enabled = value
            ' Each assignment also sets the timer to 100 ms, whether it enables or disables it.
            tmEvenRed.Interval = 100
        End Set
    End Property

    <SRDisplayName("ProGriTxt31"), _
    SRDescription("ProGriTxt32"), _
    SRCategory("General"), _
    Browsable(True)> _
    Public Property Herramienta() As Comandos
        Get
            Return ComAct
        End Get
        Set(ByVal value As Comandos)
            Dim FactAmp As Single
            Dim A1, A2, X0, Y0 As Single
            Dim Min, Max As PointF

            ' Any tool change drops the measuring anchor (-1) and clears the valid-window flag and
            ' the message before the new tool is set up.
            XBase = -1
            YBase = -1
            VentVal = False
            ApagarMensaje(True)

            Select Case value

                Case Comandos.ZoomMas

                    ' Zooms in by 20% around the current centre: with a width of 100 starting at
                    ' 0, X0 = 0 + 100 * 0.2 / 2 = 10 and the new width is 80, so the centre stays
                    ' at 50. ComAct is left unchanged, so the previous tool stays active.
                    FactAmp = 0.8
                    A1 = CSng(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
                    A2 = CSng(Dib2GeoY(0) - Dib2GeoY(AltoGraf))
                    X0 = CSng(Dib2GeoX(0) + A1 * (1 - FactAmp) / 2)
                    Y0 = CSng(Dib2GeoY(AltoGraf) + A2 * (1 - FactAmp) / 2)
                    CentrarVentana(X0, Y0, A1 * FactAmp, A2 * FactAmp)
                    VentVal = True

                Case Comandos.ZoomMenos

                    ' Same as ZoomMas with a factor of 1.2: (1 - 1.2) / 2 moves the origin back by
                    ' 10% of the width, so the window grows by 20% around the same centre.
                    FactAmp = 1.2
                    A1 = CSng(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
                    A2 = CSng(Dib2GeoY(0) - Dib2GeoY(AltoGraf))
                    X0 = CSng(Dib2GeoX(0) + A1 * (1 - FactAmp) / 2)
                    Y0 = CSng(Dib2GeoY(AltoGraf) + A2 * (1 - FactAmp) / 2)
                    CentrarVentana(X0, Y0, A1 * FactAmp, A2 * FactAmp)
                    VentVal = True

                Case Comandos.MoverVenta

                    ' Each interactive tool sets its cursor, redraws the cached image and
                    ' calculation point on a cleared surface, and only then becomes ComAct.
                    pbAreaGraf.Cursor = MovVen

                    Graficos.Clear(pbAreaGraf.BackColor)

                    If Not IsNothing(ImaResp) Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If

                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = value



                Case Comandos.ZoomVentana, Comandos.ZoomDinamico

                    pbAreaGraf.Cursor = CurZoom
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = value

                Case Comandos.ModifInfo

                    pbAreaGraf.Cursor = Cursors.Hand
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = value
                    ' The information tool also starts the tmEvenInfo timer.
                    tmEvenInfo.Enabled = True

                Case Comandos.EditarPuntosMouse, Comandos.MedirDistancia

                    pbAreaGraf.Cursor = Cursors.Cross
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = value


                Case Comandos.Seleccion


                    pbAreaGraf.Cursor = Cursors.Cross
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                    End If
                    DibPunCal()
                    pbAreaGraf.Refresh()
                    ComAct = value

                ' Fits the window to the union of the extents of every layer that is visible and
                ' not hidden, and of every visible grid. Min starts at +infinity and Max at
                ' -infinity, so the first item sets both.
                Case Comandos.ZoomExtender

                    Min.X = Single.PositiveInfinity
                    Min.Y = Single.PositiveInfinity
                    Dim HayAlgo As Boolean = False
                    Max.X = -Min.X
                    Max.Y = -Min.Y

                    For I As Integer = 0 To Capas.Count
                        If (Capas(I).Visible And Not Capas(I).Ocultar) Then
                            If Capas(I).LMinX < Min.X Then Min.X = Capas(I).LMinX : HayAlgo = True
                            If Capas(I).LMinY < Min.Y Then Min.Y = Capas(I).LMinY : HayAlgo = True
                            If Capas(I).LMaxX > Max.X Then Max.X = Capas(I).LMaxX : HayAlgo = True
                            If Capas(I).LMaxY > Max.Y Then Max.Y = Capas(I).LMaxY : HayAlgo = True
                        End If
                    Next

                    For I As Integer = 0 To Grillas.Count

                        If Grillas(I).Visible Then
                            If Grillas(I).LMinX < Min.X Then Min.X = Grillas(I).LMinX : HayAlgo = True
                            If Grillas(I).LMinY < Min.Y Then Min.Y = Grillas(I).LMinY : HayAlgo = True
                            If Grillas(I).LMaxX > Max.X Then Max.X = Grillas(I).LMaxX : HayAlgo = True
                            If Grillas(I).LMaxY > Max.Y Then Max.Y = Grillas(I).LMaxY : HayAlgo = True
                        End If
                    Next

                    ' HayAlgo stays False when nothing qualifies, and the window is then left as
                    ' it was.
                    If HayAlgo Then
                        ' A zero-width or zero-height extent, such as a single point, is widened
                        ' by one map unit so CentrarVentana gets a non-empty window.
                        If Min.X = Max.X Then Max.X = Min.X + 1
                        If Min.Y = Max.Y Then Max.Y = Min.Y + 1
                        CentrarVentana(Min, Max)
                        VentVal = True
                    End If


                Case Comandos.Ninguno

                    pbAreaGraf.Cursor = CurVacio

                    ComAct = value
                    ' Redrawing the crosshair at the last mouse position refreshes the view under
                    ' the plain cursor.
                    RefrescarVentana(LastMousePosX, LastMousePosY)

            End Select

            ' Every tool choice, including zooms that leave ComAct unchanged, marks the
            ' configuration as changed and raises CambioHerramienta.
            CamCONF = True

            RaiseEvent CambioHerramienta()
        End Set
    End Property

    <SRDisplayName("ProGriTxt33"), _
    SRDescription("ProGriTxt34"), _
    SRCategory("Archivo"), _
    Browsable(False)> Public Overloads Property Cambios() As Boolean
        Get
            Return CamCONF
        End Get
        Set(ByVal value As Boolean)
            ' Lets the caller clear the change flag, for example after the configuration has been
            ' saved.
            CamCONF = value
        End Set
    End Property

#End Region


    Private Sub mnuModSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModSel.Click
        ' Going through Herramienta runs the same cursor and redraw setup as any other tool
        ' change.
        Herramienta = Comandos.Seleccion
    End Sub
End Class
