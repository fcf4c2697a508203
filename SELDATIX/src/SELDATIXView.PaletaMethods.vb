' Builds and draws a color legend that maps NumRan + 1 value ranges to colors, on a PictureBox
' laid over the shared drawing area. ExpCol fills the Brochas and Lapices arrays from a few anchor
' colors by linear RGB interpolation. ExpRan fills Rango with linear or logarithmic steps between
' its two end values. RedibPaleta paints colors, value labels and a wrapped description into the
' box. The constructor runs only ExpCol, so Rango stays zero until the ends are set and ExpRan
' runs; Save and SaveUndo write the state in one fixed sequence.
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl


    Partial Public Class Paleta

        Public GenEvento As Boolean = True
        Private Nom, TagExt As String
        Public ID As String
        ''' <summary>
        ''' Format pattern for every value label drawn by RedibPaleta; with "0.0" a value of 12.36
        ''' shows as 12.4.
        ''' </summary>
        Private FRM As String = "0.0"
        Private Desc As String = ""

        Private WithEvents BorPal As Windows.Forms.PictureBox

        Private MaxVAL, MinVAL As Single
        ''' <summary>
        ''' Highest index of the per-range arrays, so there are NumRan + 1 entries; the constructor
        ''' replaces this 31 with 35.
        ''' </summary>
        Private NumRan As Integer = 31
        Private Lapices() As Pen
        Private Brochas() As SolidBrush
        ''' <summary>
        ''' Value shown beside each color entry, filled by ExpRan from Rango(0) and Rango(NumRan).
        ''' </summary>
        Private Rango() As Single
        Private Fuen As Font
        ''' <summary>
        ''' While False, RedibPaleta returns at once and draws nothing.
        ''' </summary>
        Private Vis As Boolean = False
        ''' <summary>
        ''' Chooses how ExpRan spaces Rango; Lineal_Máximo_Mínimo switches itself to Lineal_Extremos
        ''' after one run.
        ''' </summary>
        Private TipPal As TipoPaleta = TipoPaleta.Lineal_Máximo_Mínimo
        ''' <summary>
        ''' Chooses how ExpCol sets colors; Invertir, BipolarAlt and BipolarColAlt act once and are
        ''' then reset to Libre.
        ''' </summary>
        Private Exp As ColDist = ColDist.Original

        Private Lf, Tp As Integer 'Posiciones de la esquina superior izquierda de la paleta


        ''' <summary>
        ''' Builds the colors in two passes: it marks some entries as anchors in Content, then fills
        ''' each unmarked run between two anchors by interpolation and points every pen at its
        ''' brush.
        ''' </summary>
        Private Sub ExpCol()
            'Alog que expande los colores

            Dim i, j As Single

            Const Maximo = 9

            ' Ten fixed anchor colors, used only by the Case Else branch, which spreads them
            ' evenly from entry 0 to entry NumRan.
            Dim Pal(Maximo) As Color
            Pal(0) = Color.FromArgb(45, 180, 85)
            Pal(1) = Color.FromArgb(119, 193, 79)
            Pal(2) = Color.FromArgb(169, 208, 70)
            Pal(3) = Color.FromArgb(255, 242, 21)
            Pal(4) = Color.FromArgb(255, 213, 39)
            Pal(5) = Color.FromArgb(253, 186, 47)
            Pal(6) = Color.FromArgb(248, 151, 52)
            Pal(7) = Color.FromArgb(244, 126, 54)
            Pal(8) = Color.FromArgb(241, 98, 55)
            Pal(9) = Color.FromArgb(239, 76, 55)

            Dim ValPE, ValPL, ValPI, I2, J2 As Single
            Dim PrA, PrB, PrC As Color

            ' Mirrors the colors in place with no interpolation; for NumRan 35, NumRan / 2 is
            ' 17.5, so i runs 0 to 17 and swaps 0 with 35 through 17 with 18.
            If Exp = ColDist.Invertir Then
                For i = 0 To NumRan / 2
                    PrA = Brochas(i).Color
                    Brochas(i).Color = Brochas(NumRan - i).Color
                    Brochas(NumRan - i).Color = PrA
                Next i
                Exp = ColDist.Libre

            Else
                ' Runs only when the array is shorter than NumRan + 1; with the constructor's 36
                ' entries and NumRan 35 the body never runs.
                For i = Brochas.Length To NumRan
                    If Not (Brochas(i) Is Nothing) Then
                        Brochas(i).Dispose()
                        Lapices(i).Dispose()
                    End If
                Next i
                ' The current end and middle colors are kept so the bipolar modes can put them
                ' back after the array work; blue, yellow and red stand in where no brush exists
                ' yet.
                If Not (Brochas(0) Is Nothing) Then
                    PrA = Brochas(0).Color
                Else
                    PrA = Color.Blue
                End If
                ' NumRan / 2 is a Double turned into an index with round-half-to-even, so for
                ' NumRan 35 the middle entry is 18.
                If Not (Brochas(NumRan / 2) Is Nothing) Then
                    PrB = Brochas(NumRan / 2).Color
                Else
                    PrB = Color.Yellow
                End If
                If Not (Brochas(NumRan) Is Nothing) Then
                    PrC = Brochas(NumRan).Color
                Else
                    PrC = Color.Red
                End If
                ' Marks anchor entries, whose colors stay fixed; the loop at the end fills every
                ' run of unmarked entries between two anchors.
                Dim Content(NumRan) As Boolean

                ' Missing brushes and pens start black; in Libre mode each existing brush becomes
                ' an anchor, so colors set one by one survive.
                For i = 0 To Brochas.Length - 1
                    If Brochas(i) Is Nothing Then
                        Brochas(i) = New SolidBrush(Color.Black)
                        Lapices(i) = New Pen(Color.Black)
                    Else
                        If Exp = ColDist.Libre Then
                            Content(i) = True
                        End If
                    End If

                Next i

                If Brochas.Length - 1 <> NumRan Then
                    ReDim Preserve Brochas(NumRan)
                End If


                Select Case Exp

                    Case ColDist.Libre

                    ' Only the two ends become anchors, so all entries between turn into one
                    ' two-color gradient.
                    Case ColDist.BipolarAlt
                        Brochas(0).Color = PrA
                        Brochas(NumRan).Color = PrC

                        Content(NumRan) = True
                        Content(0) = True

                        Exp = ColDist.Libre
                    ' Adds the middle entry as a third anchor, giving two gradients that meet at
                    ' entry NumRan / 2.
                    Case ColDist.BipolarColAlt
                        Brochas(0).Color = PrA
                        Brochas(NumRan / 2).Color = PrB
                        Brochas(NumRan).Color = PrC

                        Content(NumRan) = True
                        Content(0) = True
                        Content(NumRan / 2) = True
                        Exp = ColDist.Libre

                    ' This case and each fixed two-color case after it paints entry 0 and entry
                    ' NumRan and leaves Exp unchanged, so every later call rebuilds the same
                    ' gradient.
                    Case ColDist.Amarillo_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)

                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Azul_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Gris_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(127, 127, 127)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Rojo_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(255, 0, 0)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Verde_Blanco
                        Brochas(NumRan).Color = Color.FromArgb(0, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 255, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Rojo_Azul
                        Brochas(NumRan).Color = Color.FromArgb(255, 0, 0)
                        Brochas(0).Color = Color.FromArgb(0, 0, 255)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Amarillo_Rojo
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 0, 0)
                        Content(NumRan) = True
                        Content(0) = True
                    Case ColDist.Verde_Rojo
                        Brochas(NumRan).Color = Color.FromArgb(0, 255, 0)
                        Brochas(0).Color = Color.FromArgb(255, 0, 0)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Verde_Amarillo
                        Brochas(NumRan).Color = Color.FromArgb(255, 255, 0)
                        Brochas(0).Color = Color.FromArgb(0, 255, 0)
                        Content(NumRan) = True
                        Content(0) = True
                    Case ColDist.Amarillo_Azul
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(255, 255, 0)
                        Content(NumRan) = True
                        Content(0) = True

                    Case ColDist.Verde_Azul
                        Brochas(NumRan).Color = Color.FromArgb(0, 0, 255)
                        Brochas(0).Color = Color.FromArgb(0, 255, 0)
                        Content(NumRan) = True
                        Content(0) = True

                    Case Else
                        ' With NumRan 35 the step is 3.5, so i runs 0, 3.5, 7, 10.5 and so on;
                        ' rounded to indices, Pal(0) to Pal(9) land on entries 0, 4, 7, 10, 14,
                        ' 18, 21, 24, 28 and 32.
                        ValPE = NumRan / 10
                        I2 = 0
                        If ValPE >= 1 Then
                            For i = 0 To NumRan Step ValPE
                                Brochas(i).Color = Pal(I2)
                                Content(i) = True
                                I2 += 1
                                If I2 > 9 Then Exit For
                            Next
                        Else
                            ' With NumRan 5 the step is 2, so Pal(0), Pal(2), Pal(4), Pal(6) and
                            ' Pal(8) go to entries 0 to 4, and the check below puts Pal(9) on
                            ' entry 5.
                            For i = 0 To 9 Step 1 / ValPE
                                Brochas(I2).Color = Pal(i)
                                Content(I2) = True
                                I2 += 1
                                If I2 > NumRan Then Exit For

                            Next

                        End If
                        ' The last entry always gets the last fixed color; for NumRan 35 this adds
                        ' an anchor at 35, so entries 33 and 34 are filled between two Pal(9)
                        ' anchors.
                        If Content(NumRan) = False Then
                            Brochas(NumRan).Color = Pal(9)
                            Content(NumRan) = True
                            If Content(NumRan - 1) Then Content(NumRan - 1) = False
                        End If

                End Select

                ' j holds the last anchor passed and starts at 0, so entry 0 always acts as the
                ' left anchor; inside the loop i is moved forward to the next anchor, and the For
                ' resumes after it.
                For i = 0 To NumRan
                    If Not Content(i) Then

                        Do While Not Content(i) And i <= NumRan
                            i += 1
                        Loop
                        ' When no anchor follows, the last entry is painted red and used as the
                        ' right anchor.
                        If i > NumRan Then
                            Brochas(NumRan).Color = Color.Red
                            i = NumRan
                        End If

                        ' Step per entry between anchors j and i. The divisor is i - j, so
                        ' with R 0 at j = 0 and R 100 at i = 4 the step is 25, and entries 1 to 3
                        ' get 25, 50 and 75.
                        ValPE = (CSng(Brochas(i).Color.R) - Brochas(j).Color.R) / (i - j)
                        ValPL = (CSng(Brochas(i).Color.G) - Brochas(j).Color.G) / (i - j)
                        ValPI = (CSng(Brochas(i).Color.B) - Brochas(j).Color.B) / (i - j)

                        For J2 = j + 1 To i - 1
                            Brochas(J2).Color = Color.FromArgb(ValPE * (J2 - j) + Brochas(j).Color.R, ValPL * (J2 - j) + Brochas(j).Color.G, ValPI * (J2 - j) + Brochas(j).Color.B)
                        Next J2

                        j = i
                    Else
                        j = i
                    End If

                    ' Each pen takes its brush's color on every pass, so drawing with Lapices
                    ' matches Brochas.
                    Lapices(i).Brush = Brochas(i)
                Next i
            End If
            ' Repeats the pen update for every entry, which also covers the Invertir branch that
            ' skips the loop above.
            For i = 0 To NumRan
                Lapices(i).Brush = Brochas(i)
            Next i

        End Sub

        ''' <summary>
        ''' Fills the interior Rango entries from the two ends; only Lineal_Máximo_Mínimo reads
        ''' MaxVAL and MinVAL.
        ''' </summary>
        Private Sub ExpRan()
            'Expande el rango de valores que representa la paleta

            Dim Val() As Single
            ReDim Val(NumRan - 2)
            Dim DelI As Single
            Dim i As Integer


            Select Case TipPal
                Case TipoPaleta.Lineal_Máximo_Mínimo
                    Rango(NumRan) = MaxVAL
                    Rango(0) = MinVAL
                    ' With MinVAL 0, MaxVAL 70 and NumRan 35 the step is 2, so entry 10 holds 20.
                    DelI = (Rango(NumRan) - Rango(0)) / NumRan
                    For i = 1 To NumRan - 1
                        Rango(i) = (DelI * i) + Rango(0)
                    Next i
                    ' Later calls keep the ends already in Rango instead of resetting them from
                    ' MaxVAL and MinVAL.
                    TipPal = TipoPaleta.Lineal_Extremos

                Case TipoPaleta.Logaritmica_Máximo_Mínimo
                    ' Steps are even in the logarithm, so both ends must be positive; with ends 1
                    ' and 1000 and NumRan 3, entries 1 and 2 become 10 and 100.
                    DelI = (Math.Log(Rango(NumRan))) - Math.Log(Rango(0))

                    For i = 1 To NumRan - 1

                        Rango(i) = DelI * i / NumRan + Math.Log(Rango(0))
                        Rango(i) = Math.Exp(Rango(i))
                    Next i

                Case TipoPaleta.Logaritmica_balanceada_Máximo_Mínimo
                    ' Gaps between log-spaced values are saved in Val, then laid back from the top
                    ' end in reverse order; with ends 1 and 1000 and NumRan 3 the gaps are 9 and
                    ' 90, giving 991 and 901, so the smallest gap ends up at the top.
                    DelI = (Math.Log(Rango(NumRan))) - Math.Log(Rango(0))
                    For i = 1 To NumRan - 1
                        Val(i - 1) = Math.Exp(DelI * i / NumRan + Math.Log(Rango(0))) - Rango(i - 1)
                        Rango(i) = DelI * i / NumRan + Math.Log(Rango(0))
                        Rango(i) = Math.Exp(Rango(i))
                    Next i
                    'se reajustan los valores de Rango de forma que la distancia entre valores adyacentes
                    'sea de 2;/(n-1) logaritmica
                    For i = NumRan - 1 To 1 Step -1
                        Rango(i) = Rango(i + 1) - Val(NumRan - 1 - i)
                    Next i

                ' Same linear fill as above, but using whatever end values Rango already holds.
                Case TipoPaleta.Lineal_Extremos
                    DelI = (Rango(NumRan) - Rango(0)) / NumRan
                    For i = 1 To NumRan - 1
                        Rango(i) = (DelI * i) + Rango(0)
                    Next i

            End Select

        End Sub

        Public Sub Arriba()
            BorPal.BringToFront()
        End Sub
        Public Sub Abajo()
            BorPal.SendToBack()
        End Sub
        ''' <summary>
        ''' Sizes the arrays to 36 entries with NumRan 35 and runs ExpCol with the default Original
        ''' mode, which spreads the ten fixed colors; Rango stays all zero here.
        ''' </summary>
        Public Sub New()
            Dim Gr As Graphics
            ReDim Brochas(35)
            ReDim Rango(35)
            ReDim Lapices(35)
            NumRan = 35
            ExpCol()
            Fuen = New Drawing.Font("Arial", 7.0!)

            BorPal = New Windows.Forms.PictureBox
            BorPal.Visible = False
            Lf = 5
            Tp = 5
            BorPal.Left = Lf
            BorPal.Top = Tp
            BorPal.Cursor = Windows.Forms.Cursors.Hand
            BorPal.Width = 17 * 4
            BorPal.Height = 4 * 50
            ' AreaPlano and ControlBase are reached through the class name, so the box takes the
            ' shared drawing area's background.
            BorPal.BackColor = SELDATIXView.AreaPlano.BackColor
            BorPal.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            BorPal.Image = New System.Drawing.Bitmap(BorPal.Width, BorPal.Height, PixelFormat.Format24bppRgb)

            Gr = Graphics.FromImage(BorPal.Image)
            Gr.Clear(BorPal.BackColor)
            BorPal.Visible = False
            ' Each show or hide of the palette repaints the drawing area behind it.
            AddHandler BorPal.VisibleChanged, AddressOf RefPal

            ' The box is added to ControlBase, then parented to AreaPlano, and stays hidden until
            ' a caller shows it.
            SELDATIXView.ControlBase.Controls.Add(BorPal)
            BorPal.BringToFront()
            ControlBase.Refresh()
            BorPal.Parent = SELDATIXView.AreaPlano
            BorPal.Visible = False
            Gr.Dispose()
            Gr = Nothing
        End Sub

        ''' <summary>
        ''' Repaints the drawing area and handles pending window messages, so the change shows at
        ''' once.
        ''' </summary>
        Private Sub RefPal(ByVal sender As Object, ByVal e As System.EventArgs)
            AreaPlano.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Redraws the whole legend into a fresh bitmap, then resizes the box to fit the swatches
        ''' and the wrapped description.
        ''' </summary>
        Public Sub RedibPaleta()
            Dim i As Integer

            Dim Espe, PosY As Integer
            Dim Penb As New Pen(Color.Black)
            Dim Brocb As Brush = New SolidBrush(Color.Black)
            Dim Bro As SolidBrush
            PosY = -1
            Dim MaxAn As Single
            Dim CadPos As Integer
            MaxAn = -1
            Espe = 14
            Dim X As Single
            Dim Xs, Xp As Integer
            Dim Usos() As String
            Dim Cad As String
            Dim Salto As SizeF

            If Not Vis Then Exit Sub

            BorPal.Parent = SELDATIXView.AreaPlano
            ' Sets the shared BoolSaveUndo flag on every redraw of a visible palette.
            SELDATIXView.BoolSaveUndo = True

            Xp = 2
            Xs = 4
            ' Swatch height shares about 140 pixels among the entries; with NumRan 35 it is 140 /
            ' 36 = 3.89, stored as 4, and it is kept between 1 and 14.
            Espe = 140 / (NumRan + 1)
            If Espe > 14 Then Espe = 14
            If Espe < 1 Then Espe = 1

            'Muestra los valores Maximo y mínimo de la paleta
            Cad = Format(Rango(NumRan), FRM)
            ' Labels are measured with the shared SELDATIXView.Graficos, not the bitmap's own
            ' Graphics; X ends as the wider of the top and bottom labels.
            Salto = SELDATIXView.Graficos.MeasureString(Cad, Fuen)
            X = Salto.Width
            'Determina el máximo valor de la anchura
            '-----------------------
            Cad = Format(Rango(0), FRM)
            Salto = SELDATIXView.Graficos.MeasureString(Cad, Fuen)
            If X <= Salto.Width Then X = Salto.Width
            ' Width is 2 margin plus 18 for the 14-pixel swatch and gap, plus the widest label.
            If MaxAn < Xp + 18 + X Then MaxAn = Xp + 18 + X
            '--------------------------------------
            BorPal.Width = MaxAn
            Dim ImgAnt As System.Drawing.Image = BorPal.Image
            ' The bitmap is five times as wide and twice as tall as the box, so it still covers
            ' the box after the resize at the end; the old image is disposed only after it is
            ' replaced.
            BorPal.Image = New System.Drawing.Bitmap(BorPal.Width * 5, BorPal.Height * 2, PixelFormat.Format24bppRgb)
            If Not IsNothing(ImgAnt) Then ImgAnt.Dispose()

            Dim Gra As Graphics
            Gra = Graphics.FromImage(BorPal.Image)
            Gra.Clear(BorPal.BackColor)


            ' Drawn from entry NumRan down to 0, so the highest value sits on top; alpha is forced
            ' to 255.
            For i = NumRan To 0 Step -1
                Bro = New SolidBrush(System.Drawing.Color.FromArgb(255, Brochas(i).Color.R, Brochas(i).Color.G, Brochas(i).Color.B))
                Gra.FillRectangle(Bro, Xp, Xs, 14, Espe)

                Cad = Format(Rango(i), FRM)

                Salto = SELDATIXView.Graficos.MeasureString(Cad, Fuen)
                ' A label is drawn only when the swatch lies at least one text height below the
                ' last label, and the first always is; with Espe 4 and a text height of 11, about
                ' every third swatch is labelled.
                If Xs - PosY >= Salto.Height Or PosY = -1 Then
                    CadPos = CInt(Xs + Espe / 2)
                    ' Labels are right-aligned against the widest label X, centred on the swatch,
                    ' with a short tick beside them.
                    Gra.DrawString(Cad, Fuen, Brocb, Xp + 16 + (X - Salto.Width), CadPos - Salto.Height / 2)
                    Gra.DrawLine(Penb, Xp + 10, CadPos, Xp + 13, CadPos)
                    PosY = Xs
                End If
                Xs += Espe
                Bro.Dispose()
                Bro = Nothing
            Next i

            ' Frames the whole strip; Xs - 4 is the total height of all swatches drawn.
            Gra.DrawRectangle(Penb, Xp, 4, 14, Xs - 4)
            Dim Des As String
            Des = Desc
            Dim Usi As Integer = -1
            ' Splits Desc into words at spaces; the last piece is then split again at underscores.
            Do While InStr(Des, " ") > 0
                Usi += 1
                ReDim Preserve Usos(Usi)
                Usos(Usi) = Mid(Des, 1, InStr(Des, " ") - 1)
                Des = Mid(Des, InStr(Des, " ") + 1)
            Loop

            Do While InStr(Des, "_") > 0
                Usi += 1
                ReDim Preserve Usos(Usi)
                Usos(Usi) = Mid(Des, 1, InStr(Des, "_") - 1)
                Des = Mid(Des, InStr(Des, "_") + 1)
            Loop
            Usi += 1
            ReDim Preserve Usos(Usi)
            Usos(Usi) = Des
            Usi = 0
            Des = Usos(0)
            ' Greedy wrap: words are joined while the line fits in MaxAn, and a line is drawn when
            ' adding the next word would exceed it; MaxAn grows to the widest line drawn.
            While Usi < UBound(Usos)

                Salto = SELDATIXView.Graficos.MeasureString(Des & " " & Usos(Usi + 1), Fuen)
                If Salto.Width > MaxAn Then
                    Gra.DrawString(Des, Fuen, Brocb, Xp, Xs + 2)
                    Xs += Salto.Height
                    Salto = SELDATIXView.Graficos.MeasureString(Des, Fuen)
                    If MaxAn < Xp + Salto.Width Then MaxAn = Xp + Salto.Width
                    Des = Usos(Usi + 1)
                Else
                    Des = Des & " " & Usos(Usi + 1)
                End If
                Usi += 1
            End While
            Gra.DrawString(Des, Fuen, Brocb, Xp, Xs + 2)
            Salto = SELDATIXView.Graficos.MeasureString(Des, Fuen)
            If MaxAn < Xp + Salto.Width Then MaxAn = Xp + Salto.Width
            ' The final size fits the swatches, labels and each description line.
            BorPal.Width = CInt(MaxAn + 2)
            BorPal.Height = Xs + 4 + Salto.Height

            BorPal.Refresh()
            Gra.Dispose()
            BorPal.BringToFront()
            Penb.Dispose()
            Brocb.Dispose()
        End Sub


        ''' <summary>
        ''' Hides and frees the box, then frees the brushes, pens and font and drops the arrays; the
        ''' object cannot draw again after this.
        ''' </summary>
        Public Sub Dispose()
            If Not IsNothing(BorPal) Then
                BorPal.Visible = False
                BorPal.Dispose()
            End If

            LiberarBrochasYLapices()
            If Not IsNothing(Fuen) Then Fuen.Dispose()
            Rango = Nothing
            Brochas = Nothing
            Lapices = Nothing
        End Sub

        ''' <summary>Disposes the brush and the pen of every range.</summary>
        Private Sub LiberarBrochasYLapices()
            ' Entries left Nothing are skipped, so partly filled arrays are handled.
            If Not IsNothing(Brochas) Then
                For I As Integer = 0 To Brochas.Length - 1
                    If Not IsNothing(Brochas(I)) Then Brochas(I).Dispose()
                Next I
            End If
            If Not IsNothing(Lapices) Then
                For I As Integer = 0 To Lapices.Length - 1
                    If Not IsNothing(Lapices(I)) Then Lapices(I).Dispose()
                Next I
            End If
        End Sub

        ''' <summary>
        ''' Writes the full state in a fixed order, which a reader must follow: strings, then mode,
        ''' position, type, visibility, NumRan and the Rango array, then font, limits, one color per
        ''' entry and TagExt.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
            GuardaSTR(Archivo, Desc)
            GuardaSTR(Archivo, Nom)
            GuardaSTR(Archivo, FRM)
            GuardaSTR(Archivo, ID)

            FilePut(Archivo, Exp)
            FilePut(Archivo, Lf)
            FilePut(Archivo, Tp)
            FilePut(Archivo, TipPal)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NumRan)
            FilePut(Archivo, Rango)

            GuardaFuente(Archivo, Fuen)
            FilePut(Archivo, MaxVAL)
            FilePut(Archivo, MinVAL)

            ' Each color is stored as its Color.ToString text, not as numbers, so reading it back
            ' needs parsing of that text.
            For I As Integer = 0 To NumRan
                GuardaSTR(Archivo, Brochas(I).Color.ToString)
            Next I
            GuardaSTR(Archivo, TagExt)
        End Sub


        ''' <summary>
        ''' Writes exactly the same sequence of fields as SaveUndo.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            GuardaSTR(Archivo, Desc)
            GuardaSTR(Archivo, Nom)
            GuardaSTR(Archivo, FRM)
            GuardaSTR(Archivo, ID)

            FilePut(Archivo, Exp)
            FilePut(Archivo, Lf)
            FilePut(Archivo, Tp)
            FilePut(Archivo, TipPal)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NumRan)
            FilePut(Archivo, Rango)

            GuardaFuente(Archivo, Fuen)
            FilePut(Archivo, MaxVAL)
            FilePut(Archivo, MinVAL)

            For I As Integer = 0 To NumRan
                GuardaSTR(Archivo, Brochas(I).Color.ToString)
            Next I
            GuardaSTR(Archivo, TagExt)
        End Sub

    End Class

End Class
