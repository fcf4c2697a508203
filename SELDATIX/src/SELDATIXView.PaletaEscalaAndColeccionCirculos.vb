' Builds, persists and lets the user drag a legend image for a map layer, with sample symbols
' scaled like the layer's data, and keeps a resizable array of circle objects for the same layer.
' PaletaEscala draws into a PictureBox that it adds to ControlBase and then reparents to
' AreaPlano; Redibujar is the single drawing path, and the property setters, Open and OpenUndo all
' feed it. ColeccionCirculos keeps each item's ID equal to its array index on Add and Remove,
' redraws items while reporting progress through the layer's counters, and saves them after a
' count header.
Option Explicit On

Imports SELDATIX.FileIO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid

Partial Public Class SELDATIXView
    Inherits UserControl

    Partial Public Class Capa

        Partial Public Class PaletaEscala

            ''' <summary>
            ''' Chooses which symbol shape Redibujar draws for each legend step.
            ''' </summary>
            Private TipRan As TipoEscala = TipoEscala.Circulos
            Private ColRelleno As Color = Color.SandyBrown
            Private BroFONDO As Brush
            Public GenEvento As Boolean = True
            Private Nom As String, TagExt As String
            Public ID As String
            ''' <summary>
            ''' A Visual Basic Format pattern applied to each step value; with "0.0", the value 25
            ''' is printed as "25.0".
            ''' </summary>
            Private FRM As String = "0.0"
            Private Desc As String = ""
            Private Cap As Capa
            Private WithEvents BorPal As PictureBox
            ''' <summary>
            ''' MaxVAL, MinVAL, MaxRAD and MinRAD define the linear mapping from data value to
            ''' symbol size, and MinESC and MaxESC define the span of values shown in the legend.
            ''' </summary>
            Protected Friend MaxVAL As Single, MinVAL As Single, MaxRAD As Single, MinRAD As Single, MaxESC As Single, MinESC As Single
            Private NumRan As Integer = 4
            ''' <summary>
            ''' Holds NumRan + 1 boundaries from index 0 to NumRan, so it must be sized with ReDim
            ''' Rango(NumRan) before ExpRan or FileGet touch it.
            ''' </summary>
            Private Rango() As Single
            Private Fuen As Font
            Private Vis As Boolean = False
            Private Lf As Integer, Tp As Integer
            ''' <summary>
            ''' Drag state: the cursor's screen position and the control's location at MouseDown,
            ''' plus a flag that is set while the mouse button is held.
            ''' </summary>
            Private IniPos As Point, IniUbiX As Integer, IniUbiY As Integer, SelPAL As Boolean

            ''' <summary>
            ''' The SR attributes take the property grid's category, caption and description from
            ''' resource keys, so this property appears when the palette is opened in the
            ''' configuration dialog.
            ''' </summary>
            <SRCategoryAttribute("Ubicacion"), SRDescriptionAttribute("ProGriTxt61"), SRDisplayName("ProGriTxt23"), System.ComponentModel.Browsable(True)>
            Public Property Left() As Integer
                Get
                    Return Lf
                End Get
                Set(ByVal Value As Integer)
                    Lf = Value
                    ' Each setter writes through to the PictureBox at once and raises the CamCONF
                    ' and BoolSaveUndo flags, which the enclosing view shares.
                    BorPal.Left = Lf
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property

            <System.ComponentModel.Browsable(True), SRDescriptionAttribute("ProGriTxt60"), SRCategoryAttribute("Ubicacion"), SRDisplayName("ProGriTxt29")>
            Public Property Top() As Integer
                Get
                    Return Tp
                End Get
                Set(ByVal Value As Integer)
                    Tp = Value
                    ' Tp is kept relative to the drawing area, so the control is placed
                    ' AreaPlano.Top pixels lower.
                    BorPal.Top = Tp + AreaPlano.Top
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property

            <SRDescriptionAttribute("ProGriTxt58"), System.ComponentModel.Browsable(True), SRDisplayName("ProGriTxt59"), SRCategoryAttribute("Ubicacion")>
            Public Property Width() As Integer
                Get
                    Return BorPal.Width
                End Get
                Set(ByVal Value As Integer)
                    BorPal.Width = Value
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property

            <SRCategoryAttribute("Ubicacion"), SRDescriptionAttribute("ProGriTxt56"), SRDisplayName("ProGriTxt57"), System.ComponentModel.Browsable(True)>
            Public Property Height() As Integer
                Get
                    Return BorPal.Height
                End Get
                Set(ByVal Value As Integer)
                    BorPal.Height = Value
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property

            <SRDescriptionAttribute("ProGriTxt101"), System.ComponentModel.Browsable(True), SRDisplayName("ProGriTxt100"), SRCategoryAttribute("Rangos")>
            Public Property Formato() As String
                Get
                    Return FRM
                End Get
                Set(ByVal Value As String)
                    ' Changing the pattern redraws the legend straight away so the labels show the
                    ' new format.
                    FRM = Value
                    Redibujar()
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property

            ''' <summary>
            ''' Fills Rango with evenly spaced boundaries from MinVAL to MaxVAL; for example, MinVAL
            ''' 0, MaxVAL 100 and NumRan 4 give a step of 25 and boundaries 0, 25, 50, 75, 100.
            ''' </summary>
            Protected Friend Sub ExpRan()
                Dim Paso As Single
                Dim i As Integer
                Dim RangAUX(NumRan - 2) As Single
                Rango(NumRan) = MaxVAL
                Rango(0) = MinVAL
                Paso = (Rango(NumRan) - Rango(0)) / NumRan
                For i = 1 To NumRan - 1
                    Rango(i) = Paso * i + Rango(0)
                Next
            End Sub

            Public Sub Arriba()
                BorPal.BringToFront()
            End Sub
            Public Sub Abajo()
                BorPal.SendToBack()
            End Sub

            Public Sub New()

                If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                ' The hatch brush fixes its colours when it is created, so whenever ColRelleno
                ' changes the brush must be rebuilt.
                BroFONDO = New HatchBrush(HatchStyle.BackwardDiagonal, Color.White, ColRelleno)

                NumRan = 4
                ReDim Rango(NumRan)
                Fuen = New Font("Arial", 7, FontStyle.Bold)
                BorPal = New PictureBox
                BorPal.Visible = False
                Lf = 5
                Tp = 5

                BorPal.Left = Lf
                BorPal.Top = Tp
                BorPal.Cursor = Cursors.Hand
                BorPal.Width = 200 : BorPal.Height = 68
                BorPal.BackColor = AreaPlano.BackColor
                BorPal.BorderStyle = BorderStyle.FixedSingle
                ' A placeholder image gives Redibujar an existing bitmap to swap out and dispose
                ' on its first call.
                BorPal.Image = New Bitmap(BorPal.Width, BorPal.Height, PixelFormat.Format24bppRgb)
                BorPal.Visible = False
                ' The control starts hidden on ControlBase; Redibujar later moves it onto
                ' AreaPlano.
                ControlBase.Controls.Add(BorPal)
                BorPal.BringToFront()
                ControlBase.Refresh()

            End Sub

            ''' <summary>
            ''' Returns False without drawing when the palette is hidden, has no layer, or MaxVAL
            ''' equals MinVAL, which would divide by zero in the slope.
            ''' </summary>
            Public Function Redibujar() As Boolean
                Dim Hoja As Bitmap, Lapiz1 As Pen, Graf As Graphics, ImgPrevia As Image
                Dim Intercepto As Single, Pendiente As Single, Divisiones() As Single, Actual As Single, Paso As Single
                Dim Nota As String, Tamanito As SizeF
                Dim D1, D2, Y, AltoPal As Single, Alturas() As Single
                Dim Poligono() As PointF, PT1, PT2 As PointF
                Dim Indice, LimiteDivisiones, LimiteAltura As Integer
                If Not Vis Then Return False
                If IsNothing(Cap) Then Return False
                If MaxVAL = MinVAL Then Return False
                BorPal.Parent = AreaPlano
                Lapiz1 = New Pen(Color.Black, 1)
                ' Linear value-to-size mapping: with MinVAL 0, MaxVAL 100, MinRAD 2 and MaxRAD 10,
                ' the slope is 0.08 and the intercept is 2, so the value 50 gives size 6.
                Pendiente = (MaxRAD - MinRAD) / (MaxVAL - MinVAL)
                Intercepto = MinRAD - Pendiente * MinVAL

                Paso = (MaxESC - MinESC) / NumRan
                Actual = MinESC
                ReDim Alturas(NumRan)
                ReDim Divisiones(NumRan)
                ' Samples NumRan + 1 values from MinESC to MaxESC and the map-unit size of each;
                ' with MinESC 0, MaxESC 100 and NumRan 4, the values are 0, 25, 50, 75, 100.
                For Indice = 0 To NumRan
                    Divisiones(Indice) = (Indice * Paso) + Actual
                    Alturas(Indice) = Divisiones(Indice) * Pendiente + Intercepto
                Next

                Tamanito = Graficos.MeasureString(My.Resources.ContRes.ContSELDATIXTxt25, Fuen)
                LimiteDivisiones = 4
                For Indice = 0 To NumRan
                    ' Converts each size to pixels as its distance from the projected zero, so
                    ' scale and sign are removed; the running total, starting at 4 and adding size
                    ' + 4 per step, estimates the legend width.
                    Alturas(Indice) = Math.Abs(Geo2DibY(Alturas(Indice)) - Geo2DibY(0))
                    Try
                        LimiteDivisiones = LimiteDivisiones + (Alturas(Indice) + 4)
                    Catch
                    End Try
                Next
                ' The height estimate uses only the last, largest step plus one line of text and a
                ' 4-pixel margin.
                LimiteAltura = Alturas(NumRan) + Tamanito.Height + 4

                ' When the estimate is wider than a third of the map or narrower than 100 px, a
                ' fixed 104 x 50 box with the ContSELDATIXTxt26 text replaces the symbols.
                If LimiteDivisiones > AreaPlano.Width / 3 Or LimiteDivisiones < 100 Then
                    BorPal.Width = 104
                    BorPal.Height = 50
                    Hoja = New Bitmap(BorPal.Width, BorPal.Height, PixelFormat.Format24bppRgb)
                    Graf = Graphics.FromImage(Hoja)
                    Graf.Clear(BorPal.BackColor)
                    Tamanito = Graf.MeasureString(My.Resources.ContRes.ContSELDATIXTxt26, Fuen)
                    D1 = (BorPal.Width - Tamanito.Width) / 2
                    D2 = (BorPal.Height - Tamanito.Height) / 2
                    Graf.DrawString(My.Resources.ContRes.ContSELDATIXTxt26, Fuen, Brushes.Black, D1, D2)
                    GoTo FIN
                End If

                ' The bitmap is made 20% larger than both estimates, giving room for shapes whose
                ' bounding box exceeds the raw size, such as arrows and rotated polygons.
                Hoja = New Bitmap(1.2 * LimiteDivisiones, 1.2 * LimiteAltura, PixelFormat.Format24bppRgb)
                Graf = Graphics.FromImage(Hoja)
                Graf.Clear(BorPal.BackColor)

NOTAS:
                D1 = 2
                ' Walks from the largest step down to the smallest, so symbols run left to right
                ' in decreasing size; any symbol under 2 pixels is skipped.
                For Indice = NumRan To 0 Step -1
                    If Alturas(Indice) < 2 Then Continue For
                    Select Case TipRan
                        ' Circles are drawn as 360-sided regular polygons; triangles and pentagons
                        ' are turned by pi so they sit point-down, and arrows are turned by pi/3.
                        Case TipoEscala.Circulos : PolRegular(Poligono, 360, Alturas(Indice) / 2)
                        Case TipoEscala.Cruces : PolCruz(Poligono, Alturas(Indice))
                        Case TipoEscala.Cuadrados : PolRegular(Poligono, 4, Alturas(Indice) / 2)
                        Case TipoEscala.Flechas
                            PolFlecha(Poligono, Alturas(Indice))
                            RotarPOL(Poligono, New PointF(0, 0), Math.PI / 3)
                        Case TipoEscala.Triangulos
                            PolRegular(Poligono, 3, Alturas(Indice) / 2)
                            RotarPOL(Poligono, New PointF(0, 0), Math.PI)
                        Case TipoEscala.Pentagono
                            PolRegular(Poligono, 5, Alturas(Indice) / 2)
                            RotarPOL(Poligono, New PointF(0, 0), Math.PI)
                    End Select
                    CajaPOL(Poligono, PT1, PT2)
                    ' The first drawn symbol, the largest, sets a shared centre line Y at half its
                    ' box height plus 3, and the legend height becomes its box height plus text
                    ' height plus 4; later symbols reuse both.
                    If Indice = NumRan Then
                        Y = ((PT2.Y - PT1.Y) / 2) + 3
                        AltoPal = (PT2.Y - PT1.Y) + Tamanito.Height + 4
                    End If
                    ' D1 first moves by half the box width plus a 5-pixel gap to reach this
                    ' symbol's centre, and after drawing it moves a further half width to reach
                    ' the right edge; starting at 2, a 20-pixel symbol is centred at 17 and ends
                    ' at 27.
                    D1 = D1 + ((PT2.X - PT1.X) / 2) + 5
                    ' The shape is translated so that its origin lands on (D1, Y), and the shape
                    ' is then filled with the hatch and outlined.
                    MoverPOL(Poligono, New PointF(0, 0), New PointF(D1, Y))
                    Graf.FillPolygon(BroFONDO, Poligono)
                    Graf.DrawPolygon(Lapiz1, Poligono)
                    ' The step value is formatted with FRM and centred on the symbol.
                    Nota = Format(Divisiones(Indice), FRM) : Tamanito = Graficos.MeasureString(Nota, Fuen)
                    Graf.DrawString(Nota, Fuen, Brushes.Black, D1 - Tamanito.Width / 2, Y - Tamanito.Height / 2)
                    D1 = D1 + (PT2.X - PT1.X) / 2
                Next

                ' The final size is the right edge of the last symbol plus 10 pixels, and the
                ' description is anchored to the bottom-right corner.
                BorPal.Width = D1 + 10
                BorPal.Height = AltoPal
                Tamanito = Graf.MeasureString(Trim(Desc), Fuen)
                D1 = BorPal.Width - Tamanito.Width
                Y = BorPal.Height - (Tamanito.Height + 2)
                Graf.DrawString(Desc, Fuen, Brushes.Black, D1, Y)
FIN:
                ' The new bitmap is assigned before the old one is disposed, so the PictureBox
                ' never refers to a disposed image; Hoja is not disposed because the control now
                ' displays it.
                ImgPrevia = BorPal.Image
                BorPal.Image = Hoja
                If Not IsNothing(ImgPrevia) Then ImgPrevia.Dispose()
                ' Keeps the control reachable: negative positions clamp to 0, and a position past
                ' the drawing area's width or height moves the control back so that its far edge
                ' sits 4 pixels inside.
                If BorPal.Left < 0 Then BorPal.Left = 0
                If BorPal.Top < 0 Then BorPal.Top = 0
                If BorPal.Left > AreaPlano.Width Then BorPal.Left = AreaPlano.Width - (BorPal.Width + 4)
                If BorPal.Top > AreaPlano.Height Then BorPal.Top = AreaPlano.Height - (BorPal.Height + 4)
                BorPal.Refresh()
                Hoja = Nothing
                Graf.Dispose()
                Graf = Nothing
                Lapiz1.Dispose()
                Return True
            End Function

            Public Sub Dispose()
                ' Hides and disposes the PictureBox and drops the boundaries array.
                If Not IsNothing(BorPal) Then
                    BorPal.Visible = False
                    BorPal.Dispose()
                End If
                Rango = Nothing
            End Sub

            ''' <summary>
            ''' The write order here must match the read order in OpenUndo exactly, because the
            ''' fields are read back sequentially with no tags.
            ''' </summary>
            Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
                GuardaSTR(Archivo, Desc)
                GuardaSTR(Archivo, Nom)
                GuardaSTR(Archivo, FRM)
                GuardaSTR(Archivo, ID)
                FilePut(Archivo, Lf, -1)
                FilePut(Archivo, Tp, -1)
                FilePut(Archivo, TipRan, -1)
                FilePut(Archivo, Vis, -1)
                FilePut(Archivo, NumRan, -1)
                ' In this snapshot format Rango is written once; Save writes it twice, so undo
                ' data and saved files cannot be read with each other's reader.
                FilePut(Archivo, Rango, -1)
                GuardaFuente(Archivo, Fuen)
                FilePut(Archivo, MaxESC, -1)
                FilePut(Archivo, MinESC, -1)
                GuardaSTR(Archivo, TagExt)
                ' The fill colour is stored as its ToString text and is parsed back with Str2Color
                ' on reading.
                GuardaSTR(Archivo, ColRelleno.ToString)
            End Sub

            Protected Friend Sub OpenUndo(ByVal Archivo As Integer)
                Dim STRColor As String
                Dim BoolTemp As Boolean
                Desc = LeerSTR(Archivo)
                Nom = LeerSTR(Archivo)
                FRM = LeerSTR(Archivo)
                ID = LeerSTR(Archivo)
                FileGet(Archivo, Lf, -1)
                FileGet(Archivo, Tp, -1)
                BorPal.Left = Lf
                BorPal.Top = Tp
                Dim G As Integer
                FileGet(Archivo, G, -1)
                ' The shape type is read into an Integer and then assigned to the enum, because
                ' the value was written in the enum's integer form.
                TipRan = G
                FileGet(Archivo, Vis, -1)
                FileGet(Archivo, NumRan, -1)
                ' FileGet fills an existing array to its current size, so Rango is resized to the
                ' NumRan that was just read before the values are read.
                ReDim Rango(NumRan)
                FileGet(Archivo, Rango, -1)
                Fuen = LeerFuente(Archivo)
                FileGet(Archivo, MaxESC, -1)
                FileGet(Archivo, MinESC, -1)
                TagExt = LeerSTR(Archivo)
                STRColor = LeerSTR(Archivo)
                ColRelleno = Str2Color(STRColor)
                If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                ' The brush is rebuilt because the restored colour differs from the one the old
                ' brush was created with.
                BroFONDO = New HatchBrush(HatchStyle.BackwardDiagonal, Color.White, ColRelleno)

                ' Vis is forced to True only for the Redibujar call, so the image is rebuilt even
                ' when the palette is restored hidden, and then the stored value is put back.
                BoolTemp = Vis
                Vis = True
                Redibujar()
                Vis = BoolTemp
            End Sub
            ''' <summary>
            ''' Save and Open must keep the same field order; this format writes Rango twice, and
            ''' Open reads it twice.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)
                GuardaSTR(Archivo, Desc)
                GuardaSTR(Archivo, Nom)
                GuardaSTR(Archivo, FRM)
                GuardaSTR(Archivo, ID)
                FilePut(Archivo, Lf, -1)
                FilePut(Archivo, Tp, -1)
                FilePut(Archivo, TipRan, -1)
                FilePut(Archivo, Vis, -1)
                FilePut(Archivo, NumRan, -1)
                FilePut(Archivo, Rango, -1)
                FilePut(Archivo, Rango, -1)
                GuardaFuente(Archivo, Fuen)
                FilePut(Archivo, MaxESC, -1)
                FilePut(Archivo, MinESC, -1)
                GuardaSTR(Archivo, TagExt)
                GuardaSTR(Archivo, ColRelleno.ToString)
            End Sub
            ''' <summary>
            ''' Open reads the layout written by Save and then rebuilds the brush and the image in
            ''' the same way as OpenUndo.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)
                Dim STRColor As String
                Dim BoolTemp As Boolean
                Desc = LeerSTR(Archivo)
                Nom = LeerSTR(Archivo)
                FRM = LeerSTR(Archivo)
                ID = LeerSTR(Archivo)
                FileGet(Archivo, Lf, -1)
                FileGet(Archivo, Tp, -1)
                BorPal.Left = Lf
                BorPal.Top = Tp
                Dim G As Integer
                FileGet(Archivo, G, -1)
                TipRan = G
                FileGet(Archivo, Vis, -1)
                FileGet(Archivo, NumRan, -1)
                ReDim Rango(NumRan)
                FileGet(Archivo, Rango, -1)
                FileGet(Archivo, Rango, -1)
                Fuen = LeerFuente(Archivo)
                FileGet(Archivo, MaxESC, -1)
                FileGet(Archivo, MinESC, -1)
                TagExt = LeerSTR(Archivo)
                STRColor = LeerSTR(Archivo)
                ColRelleno = Str2Color(STRColor)
                If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                BroFONDO = New HatchBrush(HatchStyle.BackwardDiagonal, Color.White, ColRelleno)

                BoolTemp = Vis
                Vis = True
                Redibujar()
                Vis = BoolTemp
            End Sub

            '  ''''''''''''''''''Palete''''''''''''''''''''''''''''''''
            Private Sub BorPal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorPal.DoubleClick
                ' Opens the configuration dialog modally with this palette as the edited object;
                ' the owner is the control three levels up the parent chain from AreaPlano's
                ' parent.
                Dim Forma As frmCONFOBJ
                Dim Padre
                Forma = New frmCONFOBJ
                Forma.PropVisual.SelectedObject = Me
                Padre = AreaPlano.Parent
                Padre = Padre.Parent
                Padre = Padre.Parent
                Forma.ShowDialog(Padre)
                Forma.Dispose()
                Padre = Nothing
            End Sub
            Private Sub BorPal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseDown
                ' Screen coordinates are recorded so that the drag delta is not affected by the
                ' control moving under the cursor.
                IniPos = Cursor.Position : IniUbiX = BorPal.Left : IniUbiY = BorPal.Top : SelPAL = True
            End Sub

            Private Sub BorPal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseMove
                Dim i, j As Single, F As Point
                If Not SelPAL Then Exit Sub
                ' The control moves by the cursor's offset from the press point; a cursor move of
                ' 10 right and 5 down shifts Left by +10 and Top by +5.
                F = Cursor.Position : i = IniPos.X - F.X : j = IniPos.Y - F.Y
                BorPal.Top = (IniUbiY) - j : BorPal.Left = (IniUbiX) - i
                AreaPlano.Refresh()
            End Sub

            Private Sub BorPal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseUp
                ' Ends the drag and commits the control's current position to Lf and Tp.
                SelPAL = False
                Lf = BorPal.Left
                Tp = BorPal.Top
            End Sub

        End Class

        Partial Public Class ColeccionCirculos

            ''' <summary>
            ''' Layer whose ConObjs and ToTObjs counters drive progress reporting and whose Nombre
            ''' is used in the save message.
            ''' </summary>
            Protected Friend Cap As Capa

            ''' <summary>
            ''' Returns the highest index, not the number of items: -1 when the collection is empty
            ''' and 0 with one item, so loops run from 0 to Count.
            ''' </summary>
            Public ReadOnly Property Count() As Integer
                Get
                    If IsNothing(ACirculos) Then Return -1
                    Return ACirculos.Length - 1
                End Get
            End Property

            ''' <summary>
            ''' Appends the item and sets its ID to its new index, then returns that index; with two
            ''' items already stored, the new item gets index 2, ID 2, and the function returns 2.
            ''' </summary>
            Public Function Add(ByVal Cir As Circulo) As Integer
                Dim B As Integer
                If ACirculos Is Nothing Then
                    ReDim ACirculos(0)
                    ACirculos(0) = Cir
                    ACirculos(0).ID = 0
                Else
                    B = ACirculos.GetUpperBound(0)
                    ReDim Preserve ACirculos(B + 1)
                    ACirculos(B + 1) = Cir
                    ACirculos(B + 1).ID = B + 1
                End If
                Return Count
            End Function

            ''' <summary>
            ''' Drops every reference without disposing the items; use Dispose when the items must
            ''' be released.
            ''' </summary>
            Public Sub Clear()
                If Not IsNothing(ACirculos) Then
                    Array.Clear(ACirculos, 0, ACirculos.Length)
                    ACirculos = Nothing
                End If
            End Sub

            ''' <summary>
            ''' Resizes while keeping the existing items; a Total below -1 is raised to -1, which
            ''' leaves a zero-length array. New slots are Nothing and IDs are not assigned here.
            ''' </summary>
            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve ACirculos(Total)
            End Sub

            ''' <summary>
            ''' Direct index access with no range check and no ID renumbering, so the array raises
            ''' an error for an index out of range.
            ''' </summary>
            Default Public Property Item(ByVal Index As Long) As Circulo
                Get
                    Return ACirculos.GetValue(Index)
                End Get
                Set(ByVal Value As Circulo)
                    ACirculos.SetValue(Value, Index)
                End Set
            End Property

            ''' <summary>
            ''' Linear search by ID; the getter returns Nothing when nothing matches, and the setter
            ''' replaces only the first match and does nothing when there is none.
            ''' </summary>
            Public Property ItemID(ByVal IDBusca As Integer) As Circulo
                Get
                    If Not IsNothing(ACirculos) Then
                        Dim I As Integer
                        For I = 0 To ACirculos.Length - 1
                            If ACirculos(I).ID = IDBusca Then
                                Return ACirculos(I)
                            End If
                        Next
                    End If
                    Return Nothing

                End Get
                Set(ByVal Value As Circulo)
                    If Not IsNothing(ACirculos) Then
                        Dim I As Integer
                        For I = 0 To ACirculos.Length - 1
                            If ACirculos(I).ID = IDBusca Then
                                ACirculos(I) = Value
                                Exit For
                            End If
                        Next
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Matches by reference and removes the first occurrence only; nothing happens when the
            ''' collection is empty, the argument is Nothing, or the item is not found.
            ''' </summary>
            Public Sub Remove(ByRef Value As Grilla)
                Dim I, Eliminar, LimSup As Integer
                Eliminar = -1
                If IsNothing(ACirculos) Then Exit Sub
                If IsNothing(Value) Then Exit Sub
                For I = 0 To ACirculos.Length - 1
                    If ACirculos(I) Is Value Then
                        Eliminar = I
                        Exit For
                    End If
                Next
                If Eliminar < 0 Then Exit Sub
                ACirculos(Eliminar).Dispose()
                ACirculos(Eliminar) = Nothing
                LimSup = ACirculos.Length - 2
                ' Shifts later items down one slot and renumbers their IDs to their new index;
                ' removing index 1 of 4 moves items 2 and 3 to 1 and 2, leaving an array of length
                ' 3.
                For I = Eliminar To LimSup
                    ACirculos(I) = ACirculos(I + 1)
                    ACirculos(I).ID = I
                Next
                ACirculos(ACirculos.Length - 1) = Nothing
                ' Shrinks the array by one, or sets it to Nothing when the last item has been
                ' removed, so Count returns -1 again.
                If ACirculos.Length - 2 >= 0 Then
                    ReDim Preserve ACirculos(ACirculos.Length - 2)
                Else
                    ACirculos = Nothing
                End If
            End Sub

            ''' <summary>
            ''' Same removal as Remove, but by position; indexes outside 0 to Length - 1 are
            ''' ignored.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)
                Dim I, LimSup, Eliminar As Integer
                If IsNothing(ACirculos) Then Exit Sub
                If Index < 0 Then Exit Sub
                If Index > ACirculos.Length - 1 Then Exit Sub
                ACirculos(Index).Dispose()
                ACirculos(Index) = Nothing
                Eliminar = Index
                LimSup = ACirculos.Length - 2
                For I = Eliminar To LimSup
                    ACirculos(I) = ACirculos(I + 1)
                    ACirculos(I).ID = I
                Next
                ACirculos(ACirculos.Length - 1) = Nothing
                If ACirculos.Length - 2 >= 0 Then
                    ReDim Preserve ACirculos(ACirculos.Length - 2)
                Else
                    ACirculos = Nothing
                End If
            End Sub

            ''' <summary>
            ''' Redraws every item and adds one to the layer's shared ConObjs counter for each,
            ''' which is not reset here; progress is sent only after it rises more than 5% since the
            ''' last report. With ToTObjs 99, each item adds 0.01, so a report goes out about every
            ''' sixth item.
            ''' </summary>
            Public Sub Redibujar()
                Dim I As Long = 0, Avance As Single, AvanRef As Single

                For I = 0 To Count()
                    ACirculos(I).Redibujar()
                    CronosActual(False)
                    Cap.ConObjs += 1
                    Avance = (Cap.ConObjs) / (Cap.ToTObjs + 1)
                    If Avance - AvanRef > 0.05 Then EnviarAvance(Avance) : AvanRef = Avance
                    ' A cancel request or a held Escape key stops the loop early, leaving later
                    ' items undrawn.
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For
                Next
            End Sub

            ''' <summary>
            ''' Disposes every item and then drops the array; this requires each slot to hold an
            ''' item.
            ''' </summary>
            Public Sub Dispose()
                Dim I As Integer
                If IsNothing(ACirculos) Then Exit Sub
                For I = 0 To UBound(ACirculos)
                    ACirculos(I).Dispose()
                Next
                ACirculos = Nothing
            End Sub

            ''' <summary>
            ''' Writes the Count value first (the highest index, -1 when empty), then each item in
            ''' order, so a reader must loop from 0 to that stored value.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)
                Dim AvanRef As Single
                Dim Indice As Integer, Cantidad As Integer
                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSELDATIXTxt22)
                Cantidad = Me.Count()
                FilePut(Archivo, Cantidad, -1)
                AvanRef = 0
                For Indice = 0 To Cantidad
                    ' Progress is reported each time the fraction written has grown by more than
                    ' 2.5% since the last report.
                    If ((Indice) / (Cantidad + 1)) - AvanRef > 0.025 Then AvanRef = (Indice) / (Cantidad + 1) : EnviarAvance(AvanRef)
                    ACirculos(Indice).Save(Archivo)
                Next
            End Sub

        End Class

    End Class

End Class
