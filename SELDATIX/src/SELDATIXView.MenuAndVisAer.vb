' Menu handlers of SELDATIXView either choose the active tool by setting Herramienta or start an
' action such as undo, redo, regenerate or copying the image. The nested VisAer class keeps an
' overview map in a PictureBox. CrearVisAerea fits the combined extents of the layers flagged
' Aerea into the control. GenerarVista then renders those layers once by temporarily swapping the
' view's shared drawing state (OrigX, OrigY, Esc, Graficos, AltoGraf, AnchoGraf) and caches the
' result as PlanoAereo. DibAreaVis repaints from that cache and overlays the main view's visible
' area. Mouse handlers preview pans and zoom windows and print coordinates, and the right-click
' menu toggles which layers take part before rebuilding.
Option Strict Off
Option Explicit On
Imports WELTEZO_GRID.TIPOS_LR.SIMB_LR
Imports System.Math
Imports WELTEZO_GRID.TIPOS_LR
Imports WELTEZO_GRID.Expresiones
Imports CrisisGeometry
Imports WELTEZO_GRID.FIG_LR
Imports WELTEZO_GRID
Imports WELTEZO_GRID.ModExtGeoCiclP
Imports WELTEZO_GRID.ModCapaHeridas
Imports WELTEZO_GRID.ModCapaIncremental
Imports WELTEZO_GRID.ModCapaIncpuntal
Imports WELTEZO_GRID.ModCapaPoblados
Imports WELTEZO_GRID.ModCapaTransporte
Imports WELTEZO_GRID.ModSIMG
Imports WELTEZO_GRID.ModFigLinea
Imports WELTEZO_GRID.ModIconosGrid
Imports WELTEZO_GRID.ModGrlGrid

Partial Public Class SELDATIXView
    Inherits UserControl

    ''' <summary>
    ''' Clears the active tool, with the same effect as mnuCan_Click.
    ''' </summary>
    Private Sub mnuModGraf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModGraf.Click
        Herramienta = Comandos.Ninguno
    End Sub

    Private Sub mnuVen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVen.Click
        Herramienta = Comandos.ZoomVentana
    End Sub

    Private Sub mnuDes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDes.Click
        Deshacer()
    End Sub

    Private Sub mnuRea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRea.Click
        ReaHacer()
    End Sub

    Private Sub mnuMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMas.Click
        Herramienta = Comandos.ZoomMas
    End Sub

    Private Sub mnuMen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMen.Click
        Herramienta = Comandos.ZoomMenos
    End Sub

    Private Sub mnuDin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDin.Click
        Herramienta = Comandos.ZoomDinamico
    End Sub

    Private Sub mnuExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExt.Click
        Herramienta = Comandos.ZoomExtender
    End Sub

    Private Sub mnuMovVent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMovVent.Click
        Herramienta = Comandos.MoverVenta
    End Sub

    Private Sub mnuCopIma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopIma.Click
        ' Puts the rendered view on the clipboard, then raises MensajeProceso so the host can show
        ' the resource message.
        Clipboard.SetDataObject(Imagen(True, True))
        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSELDATIXTxt46)
    End Sub

    Private Sub mnuCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCan.Click
        Herramienta = Comandos.Ninguno
    End Sub

    Private Sub mnuRedibujar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedibujar.Click
        Regenerar()
    End Sub

    Private Sub mnuMedirDis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedirDis.Click
        Herramienta = Comandos.MedirDistancia
    End Sub

    Partial Public Class VisAer

        ''' <summary>
        ''' Declared WithEvents so the MouseMove and MouseDown handlers bind to it; assigning
        ''' another control through AreaDibujo moves those handlers to the new control.
        ''' </summary>
        Dim WithEvents ControlGraf As PictureBox
        ''' <summary>
        ''' Pixels per geographic unit for the aerial view, set by CrearVisAerea; it stays 1 until a
        ''' valid extent is found.
        ''' </summary>
        Dim EscAer As Double = 1
        ''' <summary>
        ''' Geographic coordinates mapped to the aerial origin: the minimum X and Y of the fitted
        ''' extent, shifted to centre it.
        ''' </summary>
        Dim Orx As Double = 0
        Dim Ory As Double = 0
        ''' <summary>
        ''' Map height in pixels: the client height minus a 10-pixel strip at the bottom reserved
        ''' for the coordinate readout.
        ''' </summary>
        Dim AltGraf As Integer
        Dim AncGraf As Integer
        ''' <summary>
        ''' Cached rendering of the aerial layers; DibAreaVis pastes it back before each overlay, so
        ''' layers are not re-rendered on every mouse move.
        ''' </summary>
        Dim PlanoAereo As Image
        Dim GrafAereo As Graphics

        Dim ComAer As ComandosAerea = ComandosAerea.Ninguno
        ''' <summary>
        ''' A value of -1 means no drag is in progress; MouseMove only previews when both values are
        ''' 0 or more.
        ''' </summary>
        Dim PosIniX As Double = -1
        Dim PosIniY As Double = -1
        ''' <summary>
        ''' Rebuilt from scratch on every right click, so it always reflects the current layer list.
        ''' </summary>
        Dim MenuConVis As ContextMenuStrip

        Public Sub New(ByVal VistaAerea As PictureBox)
            ControlGraf = VistaAerea
            ' With no control, every other field stays unset, and DibAreaVis and CrearVisAerea
            ' also exit on a missing control.
            If IsNothing(ControlGraf) Then Exit Sub
            ControlGraf.Font = New Font("Arial", 7)

            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width
            ' The bitmap covers the full client height, strip included. For a collapsed control no
            ' bitmap is made and GrafAereo stays Nothing.
            If AltGraf > 0 And AncGraf > 0 Then
                ControlGraf.Image = _
                    New Bitmap(AncGraf, AltGraf + 10, Imaging.PixelFormat.Format24bppRgb)

                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If
            CrearVisAerea()
            MenuConVis = New ContextMenuStrip
            MenuConVis.ImageList = IconHer
        End Sub
        ''' <summary>
        ''' Same setup as the other constructor, but it uses the supplied font instead of Arial 7
        ''' for the coordinate readout.
        ''' </summary>
        Public Sub New(ByVal VistaAerea As PictureBox, ByVal Fuente As Font)
            ControlGraf = VistaAerea
            If IsNothing(ControlGraf) Then Exit Sub
            ControlGraf.Font = Fuente
            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width
            If AltGraf > 0 And AncGraf > 0 Then
                ControlGraf.Image = _
                    New Bitmap(AncGraf, AltGraf + 10, Imaging.PixelFormat.Format24bppRgb)

                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If
            CrearVisAerea()
            MenuConVis = New ContextMenuStrip
            MenuConVis.ImageList = IconHer
        End Sub

        Public Sub CrearVisAerea()
            Dim e As Integer
            ' Sentinels far outside any real coordinate, so the first Aerea layer always replaces
            ' them.
            Dim MinXAer As Double = 1.0E+50
            Dim MinYAer As Double = 1.0E+50
            Dim MaxXAer As Double = -1.0E+50
            Dim MaxYAer As Double = -1.0E+50
            Dim DatoCorrecto As Boolean = False
            If IsNothing(ControlGraf) Then Exit Sub
            ' Capas.Count is used as the last index here, as it is throughout this class.
            For e = 0 To Capas.Count
                If Capas.Item(e).Aerea Then
                    If Capas.Item(e).LMinX < MinXAer Then
                        MinXAer = Capas.Item(e).LMinX
                        DatoCorrecto = True
                    End If
                    If Capas.Item(e).LMinY < MinYAer Then
                        MinYAer = Capas.Item(e).LMinY
                        DatoCorrecto = True
                    End If
                    If Capas.Item(e).LMaxX > MaxXAer Then
                        MaxXAer = Capas.Item(e).LMaxX
                        DatoCorrecto = True
                    End If
                    If Capas.Item(e).LMaxY > MaxYAer Then
                        MaxYAer = Capas.Item(e).LMaxY
                        DatoCorrecto = True
                    End If
                End If
            Next
            ' When no layer is flagged Aerea, the previous origin and scale are kept; right after
            ' construction that means scale 1 and origin 0,0.
            If Not DatoCorrecto Then
                GenerarVista()
                Exit Sub
            End If
            Orx = MinXAer
            Ory = MinYAer
            ' Picks the smaller of the two ratios so the whole extent fits. Example: a 200x100
            ' pixel area and a 10x10 extent give 20 and 10, so EscAer becomes 10.
            If (AncGraf / (MaxXAer - MinXAer)) < (AltGraf / (MaxYAer - MinYAer)) Then
                EscAer = AncGraf / (MaxXAer - MinXAer)
            Else
                EscAer = AltGraf / (MaxYAer - MinYAer)
            End If
            ' A zero-width or zero-height extent makes one ratio infinite under Double division;
            ' the scale then falls back to 1.
            If (MaxYAer - MinYAer) = 0 Or (MaxXAer - MinXAer) = 0 Then EscAer = 1
            ' Centres the extent in the spare space. Continuing the example with the minimum at 0:
            ' Orx = 0 - (200/10 - 10)/2 = -5, and Ory = 0 - (100/10 - 10)/2 = 0.
            Orx = Orx - ((AncGraf / EscAer) - (MaxXAer - MinXAer)) / 2
            Ory = Ory - ((AltGraf / EscAer) - (MaxYAer - MinYAer)) / 2
            GenerarVista()
        End Sub
        Public Sub RedibujarAerea()
            CrearVisAerea()
        End Sub
        ''' <summary>
        ''' Renders the aerial layers into GrafAereo by borrowing the main view's drawing routine.
        ''' It saves the global origin, scale, Graphics, sizes, mouse position, backup image and
        ''' per-layer visibility and palette positions, substitutes the aerial values, calls
        ''' Redibujar, caches the result, then restores everything in reverse. Any exit between the
        ''' swap and the restore would leave the main view drawing into the aerial bitmap.
        ''' </summary>
        Private Sub GenerarVista()
            Dim ActivarREDIBOLD As Boolean
            Dim Paleta As Paleta
            CancelarUndo = True
            If IsNothing(ImaResp) Then Exit Sub
            Dim ImaResplOLD As Image
            Dim OrigenXOLD As Double
            Dim OrigeYOLD As Double
            Dim EscOLD As Double
            Dim LastYOLD As Double
            Dim LastXOLD As Double
            Dim GrafOLD As Graphics
            Dim Visible() As Boolean
            Dim VisCOLOR() As Boolean
            Dim VisESCALA() As Boolean
            Dim PosCOLOR() As Point
            Dim PosESCALA() As Point
            ' ImaResp is cloned here and reassigned at the end, so whatever Redibujar does to it
            ' during the aerial pass is discarded.
            ImaResplOLD = CType(ImaResp.Clone, Image)
            ActivarREDIBOLD = ActivarREDIB
            ' With no layers (Count below 0), the arrays stay unallocated, and the loops below do
            ' not run.
            If Capas.Count >= 0 Then
                ReDim Visible(Capas.Count), PosCOLOR(Capas.Count), VisCOLOR(Capas.Count), _
                    VisESCALA(Capas.Count), PosESCALA(Capas.Count)
            End If
            'Ajuste de capas visibles para aérea
            ActivarREDIB = False
            Dim i As Integer
            For i = 0 To Capas.Count

                Visible(i) = Capas.Item(i).Visible
                VisCOLOR(i) = Capas.Item(i).PalCOLOR.Visible
                VisESCALA(i) = Capas.Item(i).PalESCALA.Visible
                PosCOLOR(i).Y = Capas.Item(i).PalCOLOR.Top
                PosCOLOR(i).X = Capas.Item(i).PalCOLOR.Left
                PosESCALA(i).Y = Capas.Item(i).PalESCALA.Top
                PosESCALA(i).X = Capas.Item(i).PalESCALA.Left

                ' During this pass, only layers flagged Aerea are drawn, whatever their normal
                ' visibility.
                Capas.Item(i).Visible = Capas.Item(i).Aerea

            Next
            ActivarREDIB = True
            'Ajuste de parámetros generales
            OrigenXOLD = OrigX
            OrigeYOLD = OrigY
            EscOLD = Esc
            LastYOLD = LastMousePosY
            LastXOLD = LastMousePosX
            OrigX = Orx
            OrigY = Ory
            Esc = EscAer
            GrafOLD = Graficos
            ' The sizes become the aerial map size so Redibujar fills the aerial bitmap instead of
            ' the main area.
            AltoGraf = AltGraf
            AnchoGraf = AncGraf
            ' Off-control mouse coordinates for the duration of the aerial render.
            LastMousePosX = -100
            LastMousePosY = -100
            ' From here Redibujar draws into the aerial bitmap instead of the main view's
            ' Graphics.
            Graficos = GrafAereo
            Graficos.Clear(ControlGraf.BackColor)
            CancelUndo = True
            Redibujar(False, False, False)
            ' Taken right after the render, before any viewport overlay, so PlanoAereo holds only
            ' the layers.
            PlanoAereo = CType(ControlGraf.Image.Clone, Image)

            CancelUndo = False
            ActivarREDIB = False

            'Regreso otras cosas a lo que estaban
            For i = 0 To Capas.Count
                Capas.Item(i).Visible = Visible(i)
                Capas.Item(i).PalCOLOR.Visible = VisCOLOR(i)
                Capas.Item(i).PalESCALA.Visible = VisESCALA(i)
                Capas.Item(i).PalCOLOR.Top = (PosCOLOR(i).Y)
                Capas.Item(i).PalCOLOR.Left = (PosCOLOR(i).X)
                Capas.Item(i).PalESCALA.Top = (PosESCALA(i).Y)
                Capas.Item(i).PalESCALA.Left = (PosESCALA(i).X)
            Next
            ActivarREDIB = True
            If Not IsNothing(Paleta) Then Paleta.Visible = SiNO.Si
            OrigX = OrigenXOLD
            OrigY = OrigeYOLD
            Esc = EscOLD
            LastMousePosY = LastYOLD
            LastMousePosX = LastXOLD
            ' The main view sizes are re-read from AreaPlano rather than from saved values.
            AltoGraf = AreaPlano.ClientSize.Height
            AnchoGraf = AreaPlano.ClientSize.Width
            Graficos = GrafOLD

            'Generación del área de visualización en la vista aérea
            DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0))

            ActivarREDIB = ActivarREDIBOLD
            LastMousePosX = LastXOLD
            LastMousePosY = LastYOLD
            ImaResp = ImaResplOLD
            ImaResplOLD = Nothing
            CancelarUndo = False
        End Sub
        ''' <summary>
        ''' Redraws only the viewport overlay on the cached plan, through the VistaAerea instance,
        ''' without re-rendering layers; use it after pans or zooms of the main view.
        ''' </summary>
        Public Sub RedibujarSeccionAerea()
            If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0))
        End Sub
        ''' <summary>
        ''' Paints PlanoAereo and then marks the geographic rectangle given in main-view
        ''' coordinates. A box of more than 8 pixels per side, or any box when Dinamica is True, is
        ''' drawn as a translucent blue fill with a black outline. Anything smaller becomes an
        ''' 8-pixel dot at its top-left corner. The readout strip is blanked afterwards.
        ''' </summary>
        Protected Friend Sub DibAreaVis(ByVal PosIniX As Double, ByVal PosIniY As Double, ByVal PosFinX As Double, ByVal PosFinY As Double, Optional ByVal Dinamica As Boolean = False)
            Dim lpen As New Pen(Color.Black)
            Dim cm As New System.Drawing.Imaging.ColorMatrix()
            Dim ia As New System.Drawing.Imaging.ImageAttributes()
            Dim WImagen As Bitmap

            If IsNothing(ControlGraf) Then Exit Sub
            If IsNothing(PlanoAereo) Then Exit Sub
            If AltGraf <= 0 Or AncGraf <= 0 Then Exit Sub
            GrafAereo.Clear(ControlGraf.BackColor)
            GrafAereo.DrawImage(PlanoAereo, 0, 0)
            ' Y is swapped because the pixel Y axis grows downward: the maximum latitude gives the
            ' top pixel row.
            Dim DestImaXIni As Double = AerGeo2DibX(PosIniX)
            Dim DestImaYIni As Double = AerGeo2DibY(PosFinY)
            Dim DestImaXFin As Double = AerGeo2DibX(PosFinX)
            Dim DestImaYFin As Double = AerGeo2DibY(PosIniY)
            ' Clamping is applied only to the side each corner can overflow: the start corner
            ' against 0 and the end corner against the map size.
            If (DestImaXIni < 0) Then DestImaXIni = 0
            If (DestImaXFin > AncGraf) Then DestImaXFin = AncGraf
            If (DestImaYIni < 0) Then DestImaYIni = 0
            If (DestImaYFin > AltGraf) Then DestImaYFin = AltGraf

            Dim DestRect As New Rectangle(DestImaXIni, DestImaYIni, _
                Abs(DestImaXIni - DestImaXFin), Abs(DestImaYIni - DestImaYFin))
            Dim lbrush As Brush = New System.Drawing.SolidBrush(Color.FromArgb(99, 117, 222))
            ' Example: a view that is 20 pixels wide but 5 tall fails the test, so only the dot is
            ' drawn unless Dinamica is set.
            If (Abs(DestImaYIni - DestImaYFin) > 8 And Abs(DestImaXIni - DestImaXFin) > 8) Or Dinamica Then
                ' The fill is painted on a scratch bitmap so it can be composited with partial
                ' transparency below.
                WImagen = New Bitmap(AncGraf, AltGraf)
                Dim WGraf As Graphics = Graphics.FromImage(WImagen)
                WGraf.FillRectangle(lbrush, DestRect)

                ' Matrix33 scales alpha, so the fill is drawn at 60% opacity over the map.
                cm.Matrix33 = 0.6
                ia.SetColorMatrix(cm)
                Dim DestX As Integer = DestImaXIni
                Dim DestY As Integer = DestImaYIni
                Dim Ancho As Integer = Abs(DestImaXIni - DestImaXFin)
                ' Caps the source region at twice the map size when the rectangle is far larger
                ' than the map.
                If Ancho > 2 * AncGraf Then Ancho = 2 * AncGraf
                Dim Alto As Integer = Abs(DestImaYIni - DestImaYFin)
                If Alto > 2 * AltGraf Then Alto = 2 * AltGraf

                ' The source region equals the destination origin, so the scratch fill lands pixel
                ' for pixel where it was painted.
                GrafAereo.DrawImage(WImagen, DestRect, DestX, DestY, Ancho, Alto, GraphicsUnit.Pixel, ia)
                GrafAereo.DrawRectangle(lpen, DestRect)
                WGraf.Dispose()
                WImagen.Dispose()
                ia.Dispose()
            Else
                GrafAereo.FillEllipse(lbrush, CSng(DestImaXIni), CSng(DestImaYIni), 8, 8)
                GrafAereo.DrawEllipse(lpen, CSng(DestImaXIni), CSng(DestImaYIni), 8, 8)
            End If
            ' Blanks the 10-pixel readout strip below the map so stale coordinates do not remain.
            lbrush = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 255))
            DestRect = New Rectangle(0, AltGraf, AncGraf, 10)
            GrafAereo.FillRectangle(lbrush, DestRect)
            lpen.Dispose()
            lbrush.Dispose()
            ControlGraf.Refresh()
        End Sub
        ''' <summary>
        ''' Exposes the control's image directly; GrafAereo is not recreated here.
        ''' </summary>
        <SRDescription("ProGriTxt38"), System.ComponentModel.Browsable(False), SRCategory("General"), SRDisplayName("ProGriTxt15")> _
        Public Property Imagen() As Image
            Get
                Return ControlGraf.Image
            End Get
            Set(ByVal value As Image)
                ControlGraf.Image = value
            End Set
        End Property


        ''' <summary>
        ''' The setter recomputes the map size from the new control and, when that size is positive,
        ''' makes a new 24-bit bitmap and Graphics; otherwise the previous GrafAereo is kept.
        ''' </summary>
        Public Property AreaDibujo() As PictureBox
            Get
                Return ControlGraf
            End Get
            Set(ByVal value As PictureBox)
                ControlGraf = value
                AltGraf = ControlGraf.ClientSize.Height - 10
                AncGraf = ControlGraf.ClientSize.Width

                If AltGraf > 0 And AncGraf > 0 Then
                    ControlGraf.Image = _
                        New Bitmap(AncGraf, AltGraf, Imaging.PixelFormat.Format24bppRgb)

                    GrafAereo = Graphics.FromImage(ControlGraf.Image)
                    GrafAereo.Clear(ControlGraf.BackColor)
                End If

            End Set
        End Property

        ''' <summary>
        ''' Updates the drag preview for the current aerial command, then writes the pointer's
        ''' longitude and latitude in the bottom strip.
        ''' </summary>
        Private Sub ControlGraf_MouseMove(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles ControlGraf.MouseMove
            Dim lbrush As Brush = New System.Drawing.SolidBrush(Color.Black)
            Dim lback As Brush = New System.Drawing.SolidBrush(ControlGraf.BackColor)
            Dim StrCoor As String
            Dim FormatoCoorX As String
            Dim FormatoCoorY As String
            Dim TamTmpX As SizeF
            Dim RectCoor As Rectangle
            Dim MinimaX, MaximaX, MinimaY, MaximaY As Double

            ' Pointer positions inside the readout strip are ignored.
            If Mouse.Y > AltGraf Then Exit Sub
            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    If Mouse.Button = Windows.Forms.MouseButtons.Left And _
                            PosIniX >= 0 And PosIniY >= 0 Then
                        ' Starts from the main view's current geographic extent, so the preview
                        ' box has the main view's size.
                        MinimaX = Dib2GeoX(0)
                        MaximaX = Dib2GeoX(AnchoGraf)
                        MinimaY = Dib2GeoY(AltoGraf)
                        MaximaY = Dib2GeoY(0)

                        ' Shifts by the geographic distance dragged since the press, so the box
                        ' follows the pointer.
                        MinimaX -= AerDib2GeoX(PosIniX) - AerDib2GeoX(Mouse.X)
                        MaximaX -= AerDib2GeoX(PosIniX) - AerDib2GeoX(Mouse.X)
                        ' Y uses the X conversion on the pixel difference, and adds instead of
                        ' subtracting, because pixel Y runs opposite to latitude.
                        MinimaY += AerDib2GeoX(PosIniY) - AerDib2GeoX(Mouse.Y)
                        MaximaY += AerDib2GeoX(PosIniY) - AerDib2GeoX(Mouse.Y)

                        'Dibujando área de visualización actual
                        DibAreaVis(MinimaX, MinimaY, MaximaX, MaximaY)
                    End If
                Case ComandosAerea.ZoomVentana
                    If Mouse.Button = Windows.Forms.MouseButtons.Left And _
                              PosIniX >= 0 And PosIniY >= 0 Then
                        ' Orders the corners whichever way the user drags; the smaller pixel Y
                        ' maps to the larger latitude.
                        If PosIniX > Mouse.X Then MinimaX = AerDib2GeoX(Mouse.X) Else _
                            MinimaX = AerDib2GeoX(PosIniX)
                        If PosIniX > Mouse.X Then MaximaX = AerDib2GeoX(PosIniX) Else _
                            MaximaX = AerDib2GeoX(Mouse.X)
                        If PosIniY > Mouse.Y Then MaximaY = AerDib2GeoY(Mouse.Y) Else _
                            MaximaY = AerDib2GeoY(PosIniY)
                        If PosIniY > Mouse.Y Then MinimaY = AerDib2GeoY(PosIniY) Else _
                            MinimaY = AerDib2GeoY(Mouse.Y)

                        'Dibujando área de visualización actual
                        DibAreaVis(MinimaX, MinimaY, MaximaX, MaximaY, True)
                    End If
            End Select

            Dim NumDecX, NumDecY As Single
            ' Sets the decimal places from the span covered by AnchoGraf pixels. Example: a span
            ' of 0.5 gives 100/0.5 = 200, Log10 = 2.30, CInt = 2, plus 1 = 3 decimals; a span of
            ' 360 gives -1 + 1 = 0, which is raised to 1.
            NumDecX = 100 / Abs(AerDib2GeoX(AnchoGraf) - AerDib2GeoX(0))
            NumDecX = CInt(Log10(NumDecX)) + 1
            If NumDecX < 1 Then NumDecX = 1


            FormatoCoorX = "0." & New String("0", NumDecX)
            ' A zero vertical span would make the decimal count infinite, so no readout is drawn.
            If AerDib2GeoY(AltoGraf) - AerDib2GeoY(0) = 0 Then Exit Sub
            NumDecY = 100 / Abs(AerDib2GeoY(AltoGraf) - AerDib2GeoY(0))
            NumDecY = CInt(Log10(NumDecY)) + 1
            If NumDecY < 1 Then NumDecY = 1

            FormatoCoorY = "0." & New String("0", NumDecY)

            StrCoor = "LON: " & Format(AerDib2GeoX(Mouse.X), FormatoCoorX) & _
                "  LAT: " & Format(AerDib2GeoY(Mouse.Y), FormatoCoorY)
            TamTmpX = GrafAereo.MeasureString(StrCoor, ControlGraf.Font)
            RectCoor = New Rectangle(0, AltGraf, AncGraf, 10)
            GrafAereo.FillRectangle(lback, RectCoor)
            ' Centres the text vertically within the 10-pixel strip under the map.
            GrafAereo.DrawString(StrCoor, ControlGraf.Font, lbrush, 0, AltGraf + (10 - TamTmpX.Height) / 2)
            ControlGraf.Refresh()
            lbrush.Dispose()
            lback.Dispose()
        End Sub
        ''' <summary>
        ''' Records the press point and sets the cursor for the active aerial command; a right click
        ''' also opens the layer menu.
        ''' </summary>
        Private Sub ControlGraf_MouseDown(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles ControlGraf.MouseDown
            Dim o As ToolStripItem
            Dim NomArc As String
            Dim i As Integer
            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    ControlGraf.Cursor = MovVen
                    If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                        PosIniX = Mouse.X
                        PosIniY = Mouse.Y
                    End If
                Case ComandosAerea.ZoomVentana, ComandosAerea.PuntoVisual
                    ControlGraf.Cursor = Cursors.Cross
                    If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                        PosIniX = Mouse.X
                        PosIniY = Mouse.Y
                        ' Restores the clean cached map so a previous overlay does not stay under
                        ' the new zoom window.
                        If Not IsNothing(PlanoAereo) Then GrafAereo.DrawImage(PlanoAereo, 0, 0)
                        ControlGraf.Refresh()
                    End If
                Case ComandosAerea.Ninguno
                    ' Resetting to -1 disables the drag logic in MouseMove.
                    PosIniX = -1
                    PosIniY = -1
                    ControlGraf.Cursor = Cursors.Arrow
            End Select
            If Mouse.Button = Windows.Forms.MouseButtons.Right Then

                ' Items are cleared and rebuilt on each right click: a disabled bold title, a
                ' separator, then one entry per layer.
                MenuConVis.Items.Clear()
                o = MenuConVis.Items.Add(My.Resources.ContRes.ContSELDATIXTxt18)
                o.Name = "Titulo"
                o.Text = My.Resources.ContRes.ContSELDATIXTxt18
                o.Font = New Font(o.Font, FontStyle.Bold)
                o.Enabled = False
                o = MenuConVis.Items.Add("-")
                o.Name = "Sep1"
                o.Text = "-"
                For i = 0 To Capas.Count
                    NomArc = LCase(NomDirCorto(Capas.Item(i).Nombre, 25))
                    ' Lower-cases the name shortened by NomDirCorto, then capitalises the first
                    ' letter, so "RIVERS" becomes "Rivers".
                    NomArc = UCase(Mid(NomArc, 1, 1)) & Mid(NomArc, 2)
                    o = MenuConVis.Items.Add(NomArc)
                    ' The "Menu" prefix is four characters long; mnuVisAer_Click reads the layer
                    ' index from the fifth character onward, so the two must stay in step.
                    o.Name = "Menu" & i
                    o.Text = NomArc
                    o.ToolTipText = Capas.Item(i).Descripcion
                    If (Capas.Item(i).Aerea) Then
                        ' Icon 13 marks a layer included in the aerial view and 14 one left out.
                        o.ImageIndex = 13
                    Else
                        o.ImageIndex = 14
                    End If
                    AddHandler o.Click, AddressOf mnuVisAer_Click
                Next
                MenuConVis.Show(System.Windows.Forms.Control.MousePosition)
            End If

        End Sub

        ''' <summary>
        ''' Toggles a layer's Aerea flag from its menu item and rebuilds the whole aerial view.
        ''' </summary>
        Private Sub mnuVisAer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Dim tmpVistaAerea As VisAer
            Dim i As Integer
            tmpVistaAerea = VistaAerea
            ' Reads the name late-bound under Option Strict Off; "Menu12" yields 12.
            i = ValNum(Mid(CType(sender, Object).name, 5))
            ' VistaAerea is Nothing while the flag changes and is restored right after, so
            ' anything consulting it during the change sees no aerial view.
            VistaAerea = Nothing
            Capas.Item(i).Aerea = CType((Not Capas.Item(i).Aerea), SiNO)
            VistaAerea = tmpVistaAerea
            ' A full rebuild is needed because the extent and the cached PlanoAereo both depend on
            ' which layers are flagged Aerea.
            RedibujarAerea()
        End Sub
    End Class


End Class
