' Builds and paints the grid layer of the view. Recalcular turns the scenario matrix from ObjVis
' into the working array Datos. It copies each source value over a block of NivRef cells and, when
' NivPon exceeds 1, averages each cell with its neighbours before calling CalcularFondo. Redibujar
' calls Recalcular only when refinement, smoothing, scenario, intensity or moment changed since
' its last run. It then paints one palette-coloured rectangle per visible cell from MatCOL and
' passes the drawn range to RefinarVista, with both methods reporting progress through
' EnviarMensaje and EnviarAvance.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms.Form
Imports System.Threading

Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Partial Public Class SELDATIXView
    Inherits UserControl

    Partial Public Class Grilla

        Public Sub Recalcular()

            If ObjVis.Archivo = "" Then Exit Sub
            Dim HiloActual As System.Threading.Thread = Thread.CurrentThread
            ' Priority is raised while the matrix is rebuilt; both exits after this point set it
            ' back to Normal.
            HiloActual.Priority = ThreadPriority.AboveNormal

            EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt38 & ObjVis.NomEscenario(ObjVis.Escenario))
            EnviarAvance(0)

            EnviarAvance(0.01)
            ObjVis.AplicarConf()

            Dim DatOrig(,) As Double
            'Estas Instrucciones se usan cuando hay Refinamiento
            If NivRef > 1 Then

                'Aqui hay Refinamiento
                DatOrig = ObjVis.Matriz()
                If DatOrig Is Nothing Then HiloActual.Priority = ThreadPriority.Normal : Exit Sub
                ' Each source cell maps to a NivRef-wide block; for ColsDat = 3 and NivRef = 2,
                ' NumDX is 6 and Datos has indices 0 to 6.
                NumDX = ObjVis.ColsDat * NivRef
                NumDY = ObjVis.FilsDat * NivRef
                Datos = New Double(NumDX, NumDY) {}

                'Llene la matriz DATOS con los datos del NIVEL 1
                Dim Ori1 As Integer = -1
                For x As Integer = 0 To NumDX Step NivRef
                    Ori1 += 1
                    Dim Ori2 As Integer = -1
                    For y As Integer = 0 To NumDY Step NivRef
                        Ori2 += 1
                        ' The block runs from x to x+NivRef inclusive, so its last row and column
                        ' are shared with the next block, which overwrites them; the checks
                        ' against NumDX and NumDY keep the outermost blocks inside the array.
                        For x0 As Integer = x To x + NivRef
                            If x0 > NumDX Then Exit For
                            For y0 As Integer = y To y + NivRef
                                If y0 > NumDY Then Exit For
                                Datos(x0, y0) = DatOrig(Ori1, Ori2)
                            Next
                        Next
                    Next
                Next
            Else
                'Aqui NO hay refinamiento
                NumDX = ObjVis.ColsDat - 1
                NumDY = ObjVis.FilsDat - 1
                Datos = ObjVis.Matriz()
            End If

            ' Both branches continue with the upper index ColsDat*NivRef, the same value Redibujar
            ' uses to size cells.
            NumDX = ObjVis.ColsDat * NivRef
            NumDY = ObjVis.FilsDat * NivRef

            EnviarAvance(0.5)

            ' Smooths in place: each non-NaN cell becomes the mean of the non-NaN cells within
            ' NivPon cells on every side, clipped at the edges, so NivPon = 2 averages up to 25
            ' cells but only 9 at a corner. Cells already visited feed later averages with their
            ' smoothed values.
            If NivPon > 1 Then
                For x As Integer = 0 To NumDX
                    ' Progress runs from 0.5 to 0.95 across the columns.
                    Dim Por As Single = 0.5 + 0.45 * x / NumDX
                    EnviarAvance(Por)
                    For y As Integer = 0 To NumDY
                        If Not Double.IsNaN(Datos(x, y)) Then
                            Dim Prom As Double = 0 : Dim Num As Integer = 0
                            For x0 As Integer = x - NivPon To x + NivPon
                                For y0 As Integer = y - NivPon To y + NivPon
                                    If (x0 >= 0 And x0 <= NumDX And _
                                        y0 >= 0 And y0 <= NumDY) Then
                                        If Not Double.IsNaN(Datos(x0, y0)) Then
                                            Prom += Datos(x0, y0) : Num += 1
                                        End If
                                    End If
                                Next
                            Next
                            If Num > 0 Then Datos(x, y) = Prom / Num
                        End If
                    Next
                Next
            End If

            DatOrig = Nothing
            CalcularFondo()

            HiloActual.Priority = ThreadPriority.Normal
            HiloActual = Nothing

        End Sub

        Public Sub Redibujar()

            Dim RectQuad As New Drawing.Rectangle(0, 0, 1, 1)

            ' Static values keep the parameters of the last recalculation across calls; the -1
            ' starting values force Recalcular on the first visible draw.
            Static BufferNivPon As Integer = -1
            Static BufferRefPon As Integer = -1

            Static BufferEsc As Integer = -1
            Static BufferInt As Integer = -1
            Static BufferMom As Integer = -1

            ' A hidden layer also hides its palette before leaving.
            If Not Vis Then GrillPal.Visible = SiNO.No

            If Not Vis Then Exit Sub
            If ArcGrilla = "" Then Exit Sub
            If IsNothing(ObjVis) Then Exit Sub

            If Not ObjetoVisible( _
                ObjVis.IniX, ObjVis.IniY, ObjVis.FinX, ObjVis.FinY) _
                Then : Exit Sub : End If

            If Not (BufferNivPon = NivPon And BufferRefPon = NivRef And _
                BufferEsc = ObjVis.Escenario And _
                BufferInt = ObjVis.Intensidad And _
                BufferMom = ObjVis.Momento) Then
                Recalcular()
                BufferNivPon = NivPon : BufferRefPon = NivRef
                BufferEsc = ObjVis.Escenario : BufferInt = ObjVis.Intensidad
                BufferMom = ObjVis.Momento
            End If

            EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt39 & ObjVis.NomEscenario(ObjVis.Escenario))
            EnviarAvance(0)

            NumDX = ObjVis.ColsDat * NivRef
            NumDY = ObjVis.FilsDat * NivRef

            ' DX and DY are the screen size of one cell. Below 4 pixels the cell is drawn 4 pixels
            ' wide and only every TX-th column or TY-th row is visited; for DX = 1.5, TX becomes
            ' about 2.67 and DX becomes 4.
            Dim DX As Single = (Geo2DibX(ObjVis.FinX) - Geo2DibX(ObjVis.IniX)) / NumDX
            Dim DY As Single = (Geo2DibY(ObjVis.IniY) - Geo2DibY(ObjVis.FinY)) / NumDY

            Dim TX As Single = 1
            If DX < 4 Then TX = 4 / DX : DX = 4

            Dim TY As Single = 1
            If DY < 4 Then TY = 4 / DY : DY = 4

            Dim GeoDX As Double = (ObjVis.FinX - ObjVis.IniX) / NumDX
            Dim GeoDY As Double = (ObjVis.FinY - ObjVis.IniY) / NumDY

            ' An empty or inverted extent gives no drawable cells.
            If GeoDY <= 0 Or GeoDX <= 0 Then Exit Sub

            ' Index range of the cells under the screen edges; Yi is taken at AreaPlano.Height and
            ' Yf at 0, the reverse of X, matching DY, which subtracts the FinY position from the
            ' IniY position.
            Dim Xi As Integer = (Dib2GeoX(0) - ObjVis.IniX) / GeoDX
            Dim Xf As Integer = (Dib2GeoX(AreaPlano.Width) - ObjVis.IniX) / GeoDX
            Dim Yi As Integer = (Dib2GeoY(AreaPlano.Height) - ObjVis.IniY) / GeoDY
            Dim Yf As Integer = (Dib2GeoY(0) - ObjVis.IniY) / GeoDY

            ' Cell size rounds up and stride rounds down, so with DX = 4 and TX = 2 (from 2.67)
            ' the drawn cells overlap instead of leaving gaps.
            If CInt(DX) < DX Then DX = CInt(DX) + 1 Else DX = CInt(DX)
            If CInt(DY) < DY Then DY = CInt(DY) + 1 Else DY = CInt(DY)
            If CInt(TX) > TX Then TX = CInt(TX) - 1 Else TX = CInt(TX)
            If CInt(TY) > TY Then TY = CInt(TY) - 1 Else TY = CInt(TY)

            If CInt(Xi) > Xi Then Xi = CInt(Xi) - 1 Else Xi = CInt(Xi)
            If CInt(Xf) < Xf Then Xf = CInt(Xf) + 1 Else Xf = CInt(Xf)
            If CInt(Yf) < Yf Then Yf = CInt(Yf) + 1 Else Yf = CInt(Yf)
            If CInt(Yi) > Yi Then Yi = CInt(Yi) - 1 Else Yi = CInt(Yi)

            If TY < 1 Then TY = 1
            If TX < 1 Then TX = 1

            '141211
            Xf += 1 : Yf += 1

            ' After the end indices are widened by one, the range is clamped to 0..NumDX and
            ' 0..NumDY.
            If Xi < 0 Then Xi = 0
            If Xf > NumDX Then Xf = NumDX

            If Yi < 0 Then Yi = 0
            If Yf > NumDY Then Yf = NumDY

            RectQuad.width = DX
            RectQuad.height = DY

            For x As Integer = Xi To Xf Step TX
                Dim Por As Single = (Xf - Xi)
                If Por > 0 Then EnviarAvance((x - Xi) / Por)
                ' The rectangle's X edge sits half a cell before node x and its Y edge half a cell
                ' past node y.
                Dim vLon As Double = ObjVis.IniX + (x - 0.5) * GeoDX
                vLon = Geo2DibX(vLon)

                For y As Integer = Yi To Yf Step TY
                    ' Negative MatCOL entries mark cells with no colour and are skipped; other
                    ' values index the GrillPal brushes.
                    If MatCOL(x, y) >= 0 Then
                        Dim Lat As Double = ObjVis.IniY + (y + 0.5) * GeoDY
                        Lat = Geo2DibY(Lat)

                        RectQuad.X = vLon
                        RectQuad.Y = Lat

                        Graficos.FillRectangle(GrillPal(MatCOL(x, y)), _
                            RectQuad)
                    End If
                Next
                ' Cancel and Escape are checked once per column; the rest of the columns stay
                ' undrawn, but the palette is still shown and RefinarVista still runs.
                If CancelRedraw Then : Exit For : End If
                If KeyStatus(Windows.Forms.Keys.Escape) Then Exit For
            Next

            GrillPal.Visible = SiNO.Si
            RefinarVista(DX, DY, GeoDX, GeoDY, TX, TY, Xi, Yi, Xf, Yf)

        End Sub
    End Class

End Class
