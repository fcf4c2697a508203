' Defines the persistence, drawing and geometry of three shape types that live inside a layer
' (Capa): circles, text labels and polylines. Each shape keeps a reference to its layer and reads
' shared resources from it: pen, brush, font, global scale, transparency, label flags and the
' associated shape file. Open and Save read and write the fields in one fixed order on an already
' open VB file handle, so the two methods must change together. Redibujar converts geographic
' bounds to screen coordinates, records whether the object was drawn in the Vis flag, and paints
' into the shared Graficos surface, which the Visible properties then combine with the layer's
' state.
Option Explicit On
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports Crisis.Geometry
Imports System.Math
Imports WELTEZO.Capra

Partial Public Class SELDATIXView
    Inherits UserControl
    Partial Public Class Capa

        Partial Public Class Circulo

            ' Las coordenadas de los bordes 

            Public Property Escala() As Single
                Get
                    ' Scale factor of the circle; the setter keeps it strictly positive.
                    Return EscCir
                End Get
                Set(ByVal Valor As Single)
                    ' Negative values are folded to positive, and zero is replaced by 0.000001, so
                    ' the scale can later be used as a factor without collapsing the radius to
                    ' nothing or flipping its sign.
                    EscCir = Abs(Valor)
                    If EscCir = 0 Then EscCir = 0.000001
                End Set
            End Property

            Public Sub Open(ByVal Archivo As Integer)
                ' The read order must match Save exactly: ID, Tag, centre X, centre Y, radius,
                ' hidden flag, visible flag, scale, then the pen block.
                FileGet(Archivo, ID)
                SELDATIXView.LeerSTR(Archivo, Tag)
                FileGet(Archivo, CenX)
                FileGet(Archivo, CenY)
                FileGet(Archivo, Rad)
                FileGet(Archivo, Hid)
                FileGet(Archivo, Vis)
                FileGet(Archivo, EscCir)
                ' Setear Pintura                  
                Dim Compartida As Boolean
                ' The shared flag says whether the saved circle used the layer's pen. Only when it
                ' is False does the file hold a width and a color string.
                FileGet(Archivo, Compartida)
                If Not Compartida Then
                    Dim Ancho As Single
                    Dim StrCol As String
                    FileGet(Archivo, Ancho)
                    StrCol = LeerSTR(Archivo)
                    ' The own pen is rebuilt from the width and color just read, which also keeps
                    ' the file position in step with Save.
                    Lap = New Pen(SELDATIXView.Str2Color(StrCol), Ancho)
                ElseIf Not IsNothing(Cap) Then
                    ' With a shared pen and no layer assigned, Lap keeps whatever value it had
                    ' before the load.
                    Lap = Cap.Lapiz
                End If
            End Sub

            Public Sub Save(ByVal Archivo As Integer)
                ' Writes the same field sequence that Open reads back; the Tag goes through
                ' GuardaSTR so that LeerSTR can recover it.
                FilePut(Archivo, ID)
                GuardaSTR(Archivo, Tag)
                FilePut(Archivo, CenX)
                FilePut(Archivo, CenY)
                FilePut(Archivo, Rad)
                FilePut(Archivo, Hid)
                FilePut(Archivo, Vis)
                FilePut(Archivo, EscCir)
                ' Setear Pintura        
                Dim Compartida As Boolean = Cap.Lapiz Is Lap
                FilePut(Archivo, Compartida)
                If Not Compartida Then
                    FilePut(Archivo, Lap.Width)
                    ' The color is stored as its ToString text, and Open turns it back into a
                    ' color with Str2Color.
                    GuardaSTR(Archivo, Lap.Color.ToString)
                End If
            End Sub
            ''' <summary>
            ''' Looks up column Col in the layer's object table, using ID as the row index.
            ''' </summary>
            Public Function Datos(ByVal Col As String) As String
                Dim Cad As String = ""
                Try
                    ' Any failure leaves Cad as "", so the caller gets an empty string instead of
                    ' an exception. Failures include a missing layer, an ID outside the row range,
                    ' an unknown column, or a value that cannot become a string.
                    Cad = Cap.TablaObjetos.Rows.Item(ID).Item(Col)
                Catch
                End Try
                Return Cad
            End Function

            Public Sub Redibujar()
                ' Vis is cleared first, so every early exit below leaves the circle marked as not
                ' drawn in this pass.
                Vis = False
                Dim Temp1, Temp2 As Single
                Dim XPanIsq, YPanSup, XPanDer, YPanInf As Single
                Dim CtrX, CtrY, Radio As Single
                Dim ColorAux As Color

                If IsNothing(Cap) Then Exit Sub ' Valida que Capa esté asignada
                If Hid Then Exit Sub ' Si está ocultada por el usuario, no redibuja
                Radio = EscCir * Rad
                Radio *= Cap.EscalaGlo   ' Barra error, actualmente está seteada en 1
                ' The bounding box is converted from geographic to screen coordinates. Screen Y
                ' grows downward, so MaxY maps to the top edge and MinY to the bottom edge.
                XPanDer = Geo2DibX(MaxX) : XPanIsq = Geo2DibX(MinX)
                YPanSup = Geo2DibY(MaxY) : YPanInf = Geo2DibY(MinY)
                ' Circles wholly outside the visible area are skipped and keep Vis False.
                If Not ObjetoVisiblePantalla(XPanIsq, YPanInf, XPanDer, YPanSup) Then Exit Sub

                Vis = True
                ' The side of the drawing square is the average of the screen width and height.
                ' For example, a box 40 px wide and 30 px tall gives a 35 x 35 square, so the
                ' circle is drawn round even if the two axes scale differently.
                Temp1 = XPanDer - XPanIsq
                Temp2 = YPanInf - YPanSup
                Temp1 = (Temp1 + Temp2) / 2
                Temp2 = Temp1    'MANTIENE LA RELACION DE ASPECTO EN LOS CIRCULOS
                Dim Rect As New Rectangle
                Rect.X = XPanIsq
                Rect.Y = YPanSup
                Rect.Width = Temp1
                Rect.Height = Temp2
                ' The Width and Height guards keep the rectangle at least 1 px on each side, so
                ' GDI always receives a positive size.
                If Rect.Width <= 0 Then Rect.Width = 1  ' Bug, cuando la capa está muy alejada
                If Rect.Height <= 0 Then Rect.Height = 1 ' el Width y Height son negativos.
                Dim BrocAux As Brush = Broc
                ' The fill is treated as a SolidBrush. A fully transparent fill together with a
                ' transparent pen means there is nothing to draw.
                Dim ColorRelleno As Boolean = CType(Broc, SolidBrush).Color.ToArgb <> Color.Transparent.ToArgb
                Dim LapU As Boolean = Lap.Color.ToArgb <> Color.Transparent.ToArgb
                If Not ColorRelleno And Not LapU Then Exit Sub ' Si es relleno Transparente sin borde, sale
                Dim LapAux As Pen = Lap
                ' Selection overrides the normal look. Border selection swaps in LapSelec and
                ' forces the outline on. Fill selection swaps in BrocSelec and forces the fill on.
                If Sel = TipoSelección.Borde Then
                    LapAux = LapSelec
                    LapU = True
                ElseIf Sel = TipoSelección.Lleno Then
                    ColorRelleno = True
                    BrocAux = BrocSelec
                ElseIf ColorRelleno Then ' Rellena, ver transparencia
                    ColorAux = CType(Broc, SolidBrush).Color
                    ' For an unselected fill, the alpha channel comes from the layer transparency.
                    ' For example, TransFondo 0.5 gives 255 * 0.5, which is about 128, while the
                    ' RGB channels stay the same.
                    ColorAux = Color.FromArgb(255 * Cap.TransFondo, ColorAux.R, ColorAux.G, _
                    ColorAux.B)
                    ' The circle's own brush is changed in place, and only when its color actually
                    ' differs, so the new alpha remains for later redraws.
                    If CType(Broc, SolidBrush).Color() <> ColorAux Then CType(Broc, SolidBrush).Color() = ColorAux
                    BrocAux = CType(Broc, SolidBrush)
                End If

                If ColorRelleno Then Graficos.FillEllipse(BrocAux, Rect)
                If LapU Then Graficos.DrawEllipse(LapAux, Rect)
                ' The label is drawn only when the layer asks for the Tag, the ID, or both.
                If Not Cap.VerTag And Not Cap.VerID Then Exit Sub
                Dim Cad As String
                If Cap.VerTag Then Cad = Tag
                ' With only VerID set, Cad starts out as Nothing, and the concatenation yields
                ' just the bracketed ID, for example "[5]". With both flags set, the result looks
                ' like "Pozo[5]".
                If Cap.VerID Then Cad &= "[" & CStr(ID) & "]"
                Dim Tamano As SizeF = Graficos.MeasureString(Cad, Cap.Fuente)
                Dim Pto As New PointF
                ' The text is centred on the middle of the circle's screen box by subtracting half
                ' of the measured string size.
                Pto.X = (XPanDer + XPanIsq) / 2 - Tamano.Width / 2
                Pto.Y = (YPanSup + YPanInf) / 2 - Tamano.Height / 2
                Graficos.DrawString(Cad, Cap.Fuente, Cap.TextoBrocha, Pto)
            End Sub

            Public Sub Dispose() ' Libera los recursos del GDI que esté ocupando 
                ' Disposes the pen and brush held by this circle. If these are the layer's shared
                ' objects, the layer loses them too.
                If Not IsNothing(Lap) Then Lap.Dispose()
                If Not IsNothing(Broc) Then Broc.Dispose()
            End Sub

            Public ReadOnly Property Visible() As Boolean
                Get
                    ' A circle reports visible only if its layer is visible and the layer's extent
                    ' is on screen. It also needs to have been drawn in the last Redibujar and not
                    ' be hidden by the user.
                    If Not IsNothing(CapaPadre) Then
                        If Not CapaPadre.Visible Then Return False
                        If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, CapaPadre.LMaxX, CapaPadre.LMaxY) Then Return False
                    End If

                    Return Vis And Not Hid
                End Get
            End Property


        End Class


        ''' <summary>
        ''' A text label anchored at an insertion point (InX, InY) plus a relative offset, rotated
        ''' by TAng degrees, with a height Alt in geographic units. Redibujar picks a font size that
        ''' fits that height on screen and stores the resulting extent in LMaxX/LMaxY.
        ''' </summary>
        Public Class Texto

            Private TAng As Single = 0
            Private InX, InY As Single, Cap As Capa
            Private Alt As Single
            ''' <summary>
            ''' The default font is the Windows Forms default; Dispose checks for this object so
            ''' that it is never disposed.
            ''' </summary>
            Private Fuen As System.Drawing.Font = System.Windows.Forms.Control.DefaultFont
            Private Cadena As String = ""
            Private Broc As Brush
            ''' <summary>
            ''' Anch is only set by Open and written by Save; Redibujar never changes it.
            ''' </summary>
            Private Anch As Single
            Public Const Tipo As SELDATIXView.TipoDato = TipoDato.Texto
            Private Vis As Boolean ' El objeto fué redibujado como visible, en el redibujado anterior
            ''' <summary>
            ''' ID is -1 until it is assigned.
            ''' </summary>
            Public Tag As String, ID As Integer = -1  ' Le asignará el Usuario Nombre -tag- 
            ' los programadores ID, además hay un ID único para todos los objetos en la Aplicación
            Private Hid As Boolean = False
            ''' <summary>
            ''' Upper corner of the text extent in geographic units, recalculated on every
            ''' Redibujar. MinX and MinY are simply the insertion point.
            ''' </summary>
            Private LMaxX As Single, LMaxY As Single
            Private Lap As Pen
            ''' <summary>
            ''' Offsets added to the insertion point only when drawing; MinX and MinY do not include
            ''' them.
            ''' </summary>
            Private RelX As Single = 0.0!, RelY As Single = 0.0!
            'Tamaño de letra del Texto respecto de la escala del plano
            Private EscTxt As Single = 1.0

            ' Propiedades del Objeto - public
            'Constructor Simple
            Public Sub New()
                ' Default text: empty content at the origin, height 1, black brush and black pen.
                TAng = 0
                Cadena = ""
                InX = 0
                InY = 0
                Alt = 1
                Broc = New SolidBrush(Color.Black)
                Lap = New Pen(Color.Black)
            End Sub

            Public Sub New(ByVal Texto As String, ByVal PinsX As Single, ByVal PinsY As Single, ByVal Angulo As Single, ByVal Alto As Single)
                TAng = Angulo
                Cadena = Texto
                InX = PinsX
                InY = PinsY
                Alt = Alto
                Broc = New SolidBrush(Color.Black)
                Lap = New Pen(Color.Black)
            End Sub


            Public Sub New(ByVal PinsX As Single, ByVal PinsY As Single, ByVal Alto As Single)
                TAng = 0
                Cadena = ""
                InX = PinsX
                InY = PinsY
                Alt = Alto
                Broc = New SolidBrush(Color.Black)
                Lap = New Pen(Color.Black)
            End Sub


            ''' <summary>
            ''' This overload stores the caller's brush object itself, so disposing either the label
            ''' or the caller's brush affects both.
            ''' </summary>
            Public Sub New(ByVal Texto As String, ByVal PinsX As Single, ByVal PinsY As Single, ByVal Angulo As Single, ByVal Alto As Single, ByVal Brocha As Brush)
                TAng = Angulo
                Cadena = Texto
                InX = PinsX
                InY = PinsY
                Alt = Alto
                Broc = Brocha
                Lap = New Pen(Color.Black)
            End Sub

            Public Property CapaPadre() As Capa
                Get
                    Return Cap
                End Get
                Set(ByVal Valor As Capa)
                    Cap = Valor
                End Set
            End Property
            Public Property Brocha() As Brush
                Get
                    Return Broc
                End Get
                Set(ByVal value As Brush)
                    Broc = value
                End Set
            End Property

            Public Property Escala() As Single
                Get
                    Return EscTxt
                End Get
                Set(ByVal Valor As Single)
                    ' Same rule as the other Escala setters: the sign is dropped and zero becomes
                    ' 0.000001.
                    EscTxt = Abs(Valor)
                    If EscTxt = 0 Then EscTxt = 0.000001
                End Set
            End Property

            Public Property PosRelX() As Single
                Get
                    Return RelX
                End Get
                Set(ByVal Valor As Single)
                    RelX = Valor
                End Set
            End Property
            Public Property PosRelY() As Single
                Get
                    Return RelY
                End Get
                Set(ByVal Valor As Single)
                    RelY = Valor
                End Set
            End Property
            Public Property Lapiz() As Pen
                Get
                    Return Lap
                End Get
                Set(ByVal value As Pen)
                    Lap = value
                End Set
            End Property
            Public Property Altura() As Single
                Get
                    Return Alt
                End Get
                Set(ByVal value As Single)
                    ' Changing the height leaves Anch as it is; the on-screen size follows Alt on
                    ' the next Redibujar.
                    Alt = value ' No se actualiza el Ancho, 
                End Set
            End Property

            Public ReadOnly Property Ancho() As Single
                Get
                    Return Anch ' Ancho mínimo rectángulo contenedor del Texto sin Rotar.
                End Get
            End Property

            Public Property Contenido() As String
                Get
                    Return Cadena
                End Get
                Set(ByVal value As String)
                    Cadena = value
                End Set
            End Property
            Public Property InserX() As Single
                Get
                    Return InX
                End Get
                Set(ByVal value As Single)
                    InX = value
                End Set
            End Property
            Public Property InserY() As Single
                Get
                    Return InY
                End Get
                Set(ByVal value As Single)
                    InY = value
                End Set
            End Property

            Public ReadOnly Property MinX() As Single
                Get
                    Return InX
                End Get
            End Property
            Public ReadOnly Property MinY() As Single
                Get
                    Return InY
                End Get
            End Property
            Public ReadOnly Property MaxX() As Single
                Get
                    Return LMaxX
                End Get
            End Property

            Public ReadOnly Property MaxY() As Single
                Get
                    Return LMaxY
                End Get
            End Property
            Public Property Hide() As Boolean
                Get
                    Return Hid
                End Get
                Set(ByVal value As Boolean)
                    Hid = value
                End Set
            End Property
            Public Property Ang() As Single
                Get
                    Return TAng
                End Get
                Set(ByVal Valor As Single)
                    TAng = Valor
                End Set
            End Property
            Public Property Fuente() As System.Drawing.Font
                Get
                    Return Fuen
                End Get
                Set(ByVal Valor As System.Drawing.Font)
                    Fuen = Valor
                End Set
            End Property
            ' Tiene que redibujar el objeto en el buffer
            Public Sub Redibujar()
                ' Lineas collects the parts of the content split at "\P". Ind is the index of the
                ' last filled part.
                Dim Lineas() As String, Tam As Single
                Dim BrochaFuente As Brush
                Dim Ind As Integer = -1
                Dim LineaAcum As String
                If Hid Then Exit Sub ' Es true unicamente si está oculto 
                Vis = False ' Pasa a invisible hasta que se Verifica que sea visible
                ' AltDib is the text height in screen pixels, taken as the screen distance between
                ' geographic Y 0 and Y Alt. Labels shorter than 8 px are not drawn and stay marked
                ' invisible.
                Dim AltDib As Single = (Geo2DibY(0) - Geo2DibY(Alt))
                If AltDib < 8 Then Exit Sub
                Tam = Fuen.Size
                Dim FNueva As New Drawing.Font(Fuen.Name, Tam, Fuen.Style)
                Dim Tamano As SizeF = Graficos.MeasureString(Cadena, FNueva)
                ' Lineas más grandes que el renglón (incluido el interlineado)
                If Tamano.Height < AltDib Then
                    ' Font-size search. The size grows one point at a time until the measured
                    ' height of the whole content reaches AltDib, or shrinks one point at a time
                    ' while it is taller and the size is still at least 6. Tam changes after each
                    ' measurement, so it ends one step past the last size tried.
                    Do While Tamano.Height < AltDib
                        FNueva.Dispose()
                        FNueva = New Drawing.Font(Fuen.Name, Tam, Fuen.Style)
                        Tamano = Graficos.MeasureString(Cadena, FNueva)
                        Tam += 1.0
                    Loop
                Else
                    Do While Tamano.Height > AltDib And Tam >= 6
                        FNueva.Dispose()
                        FNueva = New Drawing.Font(Fuen.Name, Tam, Fuen.Style)
                        Tamano = Graficos.MeasureString(Cadena, FNueva)
                        Tam -= 1.0
                    Loop
                End If
                ' A font that had to shrink below 6 points means the label is skipped.
                If Tam < 6 Then FNueva.Dispose() : Exit Sub
                ' The fitted size is capped at the label's own font size, so zooming in never
                ' makes the text larger than Fuen.
                If Tam > Fuen.Size Then Tam = Fuen.Size
                ' Max: no se asigna Fuen el ScaleFontWidth
                LineaAcum = Cadena
                ' "\P" marks a line break. For example, "Norte\PSur" gives Lineas(0) = "Norte" and
                ' Lineas(1) = "Sur", with Ind ending at 1. Content without "\P" gives a single
                ' line.
                Do While InStr(LineaAcum, "\P") > 0
                    Ind += 1
                    ReDim Preserve Lineas(Ind)
                    Lineas(Ind) = Mid(LineaAcum, 1, InStr(LineaAcum, "\P") - 1)
                    LineaAcum = Mid(LineaAcum, InStr(LineaAcum, "\P") + 2)
                Loop
                Ind += 1
                ReDim Preserve Lineas(Ind)
                Lineas(Ind) = LineaAcum
                FNueva.Dispose()
                FNueva = New Drawing.Font(Fuen.Name, Tam, Fuen.Style)
                ' Tamano is measured on the whole content, including any "\P" markers. Its height
                ' is the step between lines further down.
                Tamano = Graficos.MeasureString(Cadena, FNueva)
                ' Visible: Si hay una Línea visible, lo es el objeto 
                Dim XPant As Single = Geo2DibX(InX + RelX)
                ' The insertion point is the lower-left corner. The first line's top is placed one
                ' text height above it on screen.
                Dim YPant As Single = Geo2DibY(InY + RelY) - Tamano.Height
                ' The pixel size of the text is converted back to geographic units to update the
                ' upper bounds used by MaxX and MaxY.
                LMaxX = InX + Dib2GeoX(Tamano.Width)
                LMaxY = InY + Dib2GeoY(Tamano.Height)
                For Indice As Integer = 0 To Ind
                    If XPant >= 0 Or XPant <= AreaPlano.Width Then
                        If YPant >= 0 Or YPant <= AreaPlano.Height Then Vis = True
                    End If
                    If Vis Then
                        ' Rotated text is drawn at the origin of a translated and rotated
                        ' transform. The angle is negated because screen Y points downward. The
                        ' graphics state is saved first and restored after each line, so other
                        ' drawing is not affected.
                        If TAng <> 0 Then
                            ' When the pen has a color, rotated text takes the pen's color through
                            ' a temporary brush, which is disposed right away. A transparent pen
                            ' falls back to the label's own brush.
                            If Lap.Color.ToArgb = Color.Transparent.ToArgb Then
                                BrochaFuente = Broc
                            Else
                                BrochaFuente = New SolidBrush(Lap.Color)
                            End If
                            Dim Estado As Drawing.Drawing2D.GraphicsState = Graficos.Save()
                            Graficos.TranslateTransform(XPant, YPant)
                            Graficos.RotateTransform(-TAng)
                            Graficos.DrawString(Lineas(Indice), FNueva, BrochaFuente, 0, 0)
                            Graficos.Restore(Estado)
                            If Not BrochaFuente Is Broc Then BrochaFuente.Dispose()
                        Else
                            Graficos.DrawString(Lineas(Indice), FNueva, Broc, XPant, YPant)
                        End If
                    End If
                    ' Each following line starts one measured height lower and keeps the same X.
                    YPant += Tamano.Height
                Next
                Vis = True
                FNueva.Dispose()
            End Sub

            Public Sub Dispose() ' Libera los recursos del GDI que esté ocupando 
                ' The font is disposed only if it is neither the default control font nor the
                ' layer's font. The brush is disposed unless the layer owns the same object; with
                ' no layer assigned, both are disposed.
                If Not Fuen Is System.Windows.Forms.Control.DefaultFont AndAlso (IsNothing(Cap) OrElse Not Fuen Is Cap.Fuente) Then Fuen.Dispose()
                If IsNothing(Cap) OrElse Not Broc Is Cap.Brocha Then Broc.Dispose()
            End Sub

            Public ReadOnly Property Visible() As Boolean
                Get
                    ' Same visibility rule as for circles: a visible layer whose extent is on
                    ' screen, drawn in the last pass, and not hidden.
                    If Not IsNothing(CapaPadre) Then
                        If Not CapaPadre.Visible Then Return False
                        If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, CapaPadre.LMaxX, CapaPadre.LMaxY) Then Return False
                    End If
                    Return Vis And Not Hid
                End Get
            End Property


            ' Guarda la Información del Texto en el Archivo pasado en File
            ' File debe estar abierto antes de llamar al Método
            Protected Friend Sub Save(ByVal Archivo As Integer)
                ' Field order: ID, Tag, InX, InY, content, angle, height, width, then the font,
                ' brush and pen blocks. Open reads them back in exactly this order.
                FilePut(Archivo, ID)
                FilePut(Archivo, Tag)
                FilePut(Archivo, CType(InX, Single))
                FilePut(Archivo, CType(InY, Single))
                GuardaSTR(Archivo, Cadena)
                FilePut(Archivo, TAng)
                FilePut(Archivo, Alt)
                FilePut(Archivo, Anch)
                ' Setear Propiedades Graficas        
                Dim Compartida As Boolean = CBool(Fuen Is Cap.Fuente)
                FilePut(Archivo, Compartida)
                GuardaFuente(Archivo, Fuen)
                FilePut(Archivo, Broc Is Cap.Brocha)
                Dim Tipo As Type = Broc.GetType
                ' The brush type name is written first. Only a SolidBrush adds its color string,
                ' so any other brush type stores only its type name.
                GuardaSTR(Archivo, Tipo.ToString)
                Select Case Tipo.ToString
                    Case "System.Drawing.SolidBrush"
                        Dim Solida As SolidBrush = Broc
                        GuardaSTR(Archivo, Solida.Color.ToString)
                End Select
                ' The pen block is always complete (shared flag, width, color), whether or not the
                ' pen is the layer's.
                Compartida = Lap Is Cap.Lapiz
                Dim Ancho As Single = Lap.Width
                FilePut(Archivo, Compartida)
                FilePut(Archivo, Ancho)
                GuardaSTR(Archivo, Lap.Color.ToString)
            End Sub

            ' Lee la Información del Texto desde el Archivo abierto pasado en Archivo
            Protected Friend Sub Open(ByVal Archivo As Integer)
                Dim Compartida As Boolean
                FileGet(Archivo, ID)
                ' Tag was written by FilePut as a string; it is read back here with the same call,
                ' and the final argument False keeps the string format consistent with that write.
                FileGet(Archivo, Tag, , False)
                Dim Sgl As Single
                ' Coordinates pass through a Single variable so that the read matches the Single
                ' values written by Save.
                FileGet(Archivo, Sgl)
                InX = Sgl
                FileGet(Archivo, Sgl)
                InY = Sgl
                Cadena = LeerSTR(Archivo)
                FileGet(Archivo, TAng)
                FileGet(Archivo, Alt)
                FileGet(Archivo, Anch)
                ' Setear Propiedades Graficas
                FileGet(Archivo, Compartida)
                ' The saved font is always consumed to keep the file position right, then replaced
                ' by the layer's font when the flag says it was shared.
                Fuen = LeerFuente(Archivo)
                If Compartida Then Fuen = Cap.Fuente
                FileGet(Archivo, Compartida)
                Dim Tipo As String
                Tipo = LeerSTR(Archivo)
                Select Case Tipo
                    Case "System.Drawing.SolidBrush"
                        Tipo = LeerSTR(Archivo)
                        If Not Broc Is Nothing Then Broc.Dispose()
                        ' The previous brush is disposed before it is replaced. A shared brush is
                        ' taken from the layer; otherwise a new SolidBrush is built from the
                        ' stored color text.
                        If Compartida Then Broc = Cap.Brocha Else Broc = New SolidBrush(SELDATIXView.Str2Color(Tipo))
                End Select
                Dim Ancho As Single
                FileGet(Archivo, Compartida)
                FileGet(Archivo, Ancho)
                Tipo = LeerSTR(Archivo)
                ' The pen's width and color are always read. They are used only when the pen was
                ' not shared; otherwise the layer's pen is taken.
                If Compartida Then Lap = Cap.Lapiz Else Lap = New Pen(SELDATIXView.Str2Color(Tipo), Ancho)
            End Sub

        End Class


        Partial Public Class PoliLinea

            ''' <summary>
            ''' Smoothing value, only stored and returned by Suavizado.
            ''' </summary>
            Private Suav As Single = 0
            Private Cap As Capa = Nothing, Sel As TipoSelección, Cerrada As Boolean
            Private Lap As Pen, Broc As Brush
            Public ID As Integer = -1, Tag As String
            Private LMaxX, LMinX, LMaxY, LMinY As Single 'Bordes de la PoliLinea
            Private Hid As Boolean = False, Vis As Boolean
            Public Const Tipo As SELDATIXView.TipoDato = TipoDato.PoliLinea
            Private EscPol As Single = 1 'Factor de escala de la PoliLinea
            ''' <summary>
            ''' Index of the last point when the geometry comes from a shape file; -1 means no
            ''' points.
            ''' </summary>
            Protected Friend ContPun As Integer = -1
            ''' <summary>
            ''' When ShapAso is set, the points come from the shape file by ID; otherwise they are
            ''' kept in Puntos and grown by Add.
            ''' </summary>
            Private TipSha As clsShapeFile.TipoShape, ShapAso As clsShapeFile
            Private Puntos() As PointF
            Private RelX As Single = 0.0!, RelY As Single = 0.0!

            ' Constructor cuando se va a cargar de un Archivo            
            Public Sub New(ByRef CapaOrg As Capa, ByVal IdPOL As Integer)
                ' The layer must be assigned, because its pen, brush and shape file are read at
                ' once.
                Cap = CapaOrg
                Lap = Cap.Lapiz
                Broc = Cap.Brocha
                ID = IdPOL
                ShapAso = Cap.ShapeAsoc
                If Not IsNothing(ShapAso) Then
                    Dim PMax, PMin As New PointF
                    ' The shape file supplies the bounds and the point count for this ID. Polygon
                    ' types and MultiPoint mark the figure as closed; polyline types leave it
                    ' open.
                    TipSha = ShapAso.MaxMinSHAPE(IdPOL, PMax, PMin, ContPun)
                    Select Case TipSha
                        Case clsShapeFile.TipoShape.PolyLine : Cerrada = False
                        Case clsShapeFile.TipoShape.Polygon : Cerrada = True
                        Case clsShapeFile.TipoShape.PolyLineM : Cerrada = False
                        Case clsShapeFile.TipoShape.PolygonM : Cerrada = True
                        Case clsShapeFile.TipoShape.PolyLineZ : Cerrada = False
                        Case clsShapeFile.TipoShape.PolygonZ : Cerrada = True
                        Case clsShapeFile.TipoShape.MultiPoint : Cerrada = True
                    End Select
                    LMaxY = PMax.Y : LMaxX = PMax.X : LMinY = PMin.Y : LMinX = PMin.X
                End If
            End Sub


            ' Constructor cuando se va a cargar por coordenadas

            Public Sub New(ByRef CapaOrg As Capa)
                Cap = CapaOrg
                Lap = Cap.Lapiz
                Broc = Cap.Brocha
                ShapAso = Cap.ShapeAsoc
            End Sub

            ''' <summary>
            ''' Builds a shape-backed polyline from bounds that are already known, without querying
            ''' the shape file. The shape type sets Cerrada with the same mapping as the constructor
            ''' above.
            ''' </summary>
            Public Sub New(ByRef CapaOrg As Capa, ByVal IdPOL As Integer, ByVal MinX As Single, ByVal MaxX As Single, ByVal MinY As Single, ByVal MaxY As Single, ByVal Tipo As clsShapeFile.TipoShape)
                ID = IdPOL
                Cap = CapaOrg
                Lap = Cap.Lapiz
                Broc = Cap.Brocha
                ShapAso = Cap.ShapeAsoc
                TipSha = Tipo
                Select Case TipSha
                    Case clsShapeFile.TipoShape.PolyLine : Cerrada = False
                    Case clsShapeFile.TipoShape.Polygon : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineM : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonM : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineZ : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonZ : Cerrada = True
                    Case clsShapeFile.TipoShape.MultiPoint : Cerrada = True
                End Select
                LMaxY = MaxY : LMaxX = MaxX : LMinY = MinY : LMinX = MinX
            End Sub

            Public Property Escala() As Single
                Get
                    Return EscPol
                End Get
                Set(ByVal Valor As Single)
                    ' The sign is dropped and zero becomes 0.000001, as in the other shape types.
                    EscPol = Abs(Valor)
                    If EscPol = 0 Then EscPol = 0.000001
                End Set
            End Property

            Public Property Suavizado() As Single
                Get
                    Return Suav
                End Get
                Set(ByVal Valor As Single)
                    Suav = Valor
                End Set
            End Property

            ''' <summary>
            ''' Returns the points as a flat X,Y array. For in-memory points there is a single part,
            ''' so Partes has one element, which is 0. For example, 3 points give TotalPuntos 2 and
            ''' PunsPol indexes 0..5 holding X0,Y0,X1,Y1,X2,Y2.
            ''' </summary>
            Public Sub LeerPuntos(ByRef Partes() As Integer, ByRef PunsPol() As Double)
                If IsNothing(ShapAso) Then
                    ReDim Partes(0)
                    ReDim PunsPol(2 * TotalPuntos + 1)
                    Dim I, CPunPol As Integer
                    CPunPol = -1
                    For I = 0 To TotalPuntos
                        CPunPol = CPunPol + 1
                        PunsPol(CPunPol) = Puntos(I).X
                        CPunPol = CPunPol + 1
                        PunsPol(CPunPol) = Puntos(I).Y
                    Next
                Else
                    ' Shape-backed polylines take the coordinates and the part start indices
                    ' straight from the shape file.
                    ShapAso.PointsSHAPE(ID, PunsPol, Partes)
                End If
            End Sub

            Public Property CapaPadre() As Capa
                Get
                    Return Cap
                End Get
                Set(ByVal Valor As Capa)
                    Cap = Valor
                End Set
            End Property

            Public Property Seleccionada() As TipoSelección
                Get
                    Return Sel
                End Get
                Set(ByVal value As TipoSelección)
                    ' Any selection records this polyline's ID as the layer's selected polyline.
                    ' Clearing it resets the layer to -1 only if this polyline was the one
                    ' recorded, so another polyline's selection is left alone.
                    If value <> TipoSelección.Ninguno Then
                        Cap.SelPol = ID
                    Else
                        If Cap.SelPol = ID Then Cap.SelPol = -1
                    End If
                    Sel = value
                End Set
            End Property

            Public ReadOnly Property TotalPuntos() As Integer
                Get
                    If ShapAso Is Nothing Then
                        ' TotalPuntos is the last valid index, not a count: -1 when there are no
                        ' points.
                        If Puntos Is Nothing Then Return -1 Else Return Puntos.Length - 1
                    Else
                        Return ContPun
                    End If
                End Get
            End Property

            Public Property Lapiz() As Pen
                Get
                    Return Lap
                End Get
                Set(ByVal Valor As Pen)
                    Lap = Valor
                End Set
            End Property

            Public Property Brocha() As Brush
                Get
                    Return Broc
                End Get
                Set(ByVal Valor As Brush)
                    Broc = Valor
                End Set
            End Property


            Public Property PosRelX() As Single
                Get
                    Return RelX
                End Get
                Set(ByVal Valor As Single)
                    RelX = Valor
                End Set
            End Property
            Public Property PosRelY() As Single
                Get
                    Return RelY
                End Get
                Set(ByVal Valor As Single)
                    RelY = Valor
                End Set
            End Property

            Default Public Property Punto(ByVal Indice As Int64) As PointF
                Get
                    Dim PTemp As New PointF
                    If ShapAso Is Nothing Then
                        ' An index past the end ends the getter early and yields an empty PointF
                        ' (0,0) instead of raising an error.
                        If Indice > (Puntos.Length - 1) Then Exit Property
                        PTemp = Puntos(Indice)
                    Else
                        If ContPun < 0 Then Exit Property
                        Dim Partes() As Integer, XY() As Double
                        ' Shape-backed reads fetch all coordinates from the shape file on every
                        ' call, then pick the pair at 2*Indice and 2*Indice+1.
                        ShapAso.PointsSHAPE(ID, XY, Partes)
                        If Indice > ContPun Then Exit Property
                        PTemp.X = XY(2 * Indice)
                        PTemp.Y = XY(2 * Indice + 1)
                    End If
                    Return PTemp
                End Get
                Set(ByVal value As PointF)
                    ' Only in-memory points can be changed; writes to a shape-backed polyline are
                    ' ignored.
                    If ShapAso Is Nothing Then
                        If Indice > (Puntos.Length - 1) Then Exit Property
                        Puntos(Indice) = value
                    End If
                End Set
            End Property

            Public ReadOnly Property PuntosExt() As PointF()
                Get
                    If ShapAso Is Nothing Then
                        ' For in-memory points, the internal array itself is returned, so callers
                        ' can change it.
                        Return Puntos
                    Else
                        If ContPun < 0 Then Return Nothing
                        Dim Partes() As Integer, XY() As Double
                        Dim Puntos(ContPun) As PointF
                        Dim Ind, IndMax As Integer
                        ShapAso.PointsSHAPE(ID, XY, Partes)
                        ' Only the first part is copied when the shape has several parts. For
                        ' example, with Partes = {0, 4} and ContPun 9, points 0..3 are filled and
                        ' slots 4..9 stay (0,0).
                        If Partes.Length > 1 Then IndMax = Partes(1) - 1 Else IndMax = ContPun
                        For Ind = 0 To IndMax
                            Puntos(Ind).X = XY(2 * Ind)
                            Puntos(Ind).Y = XY(2 * Ind + 1)
                        Next Ind
                        Return Puntos
                    End If
                End Get
            End Property

            Public Sub Add(ByVal Punto As PointF)
                Dim TotPunto As Integer
                If ShapAso Is Nothing Then
                    If Puntos Is Nothing Then TotPunto = 0 Else TotPunto = Puntos.Length
                    ' The array grows by one slot per call, and the new point goes in the last
                    ' slot.
                    ReDim Preserve Puntos(TotPunto)
                    Puntos(Puntos.Length - 1) = Punto
                    ' The first point sets all four bounds. Later points only widen them, so the
                    ' bounds always enclose every added point.
                    If TotPunto = 0 Then
                        LMinX = Punto.X : LMaxX = Punto.X : LMinY = Punto.Y : LMaxY = Punto.Y
                    End If
                    If Punto.X < LMinX Then LMinX = Punto.X
                    If Punto.X > LMaxX Then LMaxX = Punto.X
                    If Punto.Y < LMinY Then LMinY = Punto.Y
                    If Punto.Y > LMaxY Then LMaxY = Punto.Y
                End If
            End Sub

        End Class

    End Class


End Class
