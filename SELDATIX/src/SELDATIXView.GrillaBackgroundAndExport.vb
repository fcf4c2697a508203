' Classifies each grid node into a palette color index and lists the cells whose four corners fall
' in different classes. Later redraws use that list to repaint only those cells, pixel by pixel,
' with interpolated colors. Grid values can also be written to a binary file with a header, and
' the grid's state can be saved to or read back from an undo file. CalcularFondo must run before
' RefinarVista, because it fills the MatCOL, CelCAM and TotCAM that RefinarVista reads. SaveUndo
' and OpenUndo must handle the same fields in the same order.
Imports WELTEZO.HazardGrid, WELTEZO.FileTypes, WELTEZO.Capra, System.IO
Imports System.Math

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Partial Public Class Grilla

        '''<summary>Rellena los sectores con el color de fondo y detecta las celdas que
        '''tienen que tener contornos</summary>
        Private Sub CalcularFondo()
            Dim i, j, k As Integer
            ' Ran holds the upper bounds of the palette ranges, and each value's class index comes
            ' from them.
            Dim Ran() As Single = GrillPal.Rangos
            Dim Iguales As Boolean

            'Pasamos al arreglo de valores a un arreglo de indices de colores
            ReDim MatCOL(NumDX, NumDY)

            'Damos valores a MatCol
            For i = 0 To NumDX
                For j = 0 To NumDY
                    ' NaN nodes get -1 so that the contour pass below skips every cell touching
                    ' them.
                    If Double.IsNaN(Datos(i, j)) Then
                        MatCOL(i, j) = -1
                    Else
                        ' Worked example with Ran = {0,10,20}: -3 and 5 both give 0, 15 gives 1,
                        ' and 25 leaves the loop unbroken with k = 2, the last index.
                        If Datos(i, j) <= Ran(0) Then
                            k = 0
                        Else
                            For k = 0 To UBound(Ran) - 1
                                If Datos(i, j) > Ran(k) And Datos(i, j) <= Ran(k + 1) Then Exit For
                            Next
                        End If
                        MatCOL(i, j) = k
                    End If
                Next
            Next

            'Ahora definimos las celdas con cambios (y por lo tanto con contornos)
            TotCAM = -1
            ' The starting capacity is half the cell count plus one; it grows at the check below
            ' as needed.
            ReDim CelCAM(1, 0.5 * NumDX * NumDY + 1)

            ' The loops stop one short of the last node because each cell also reads its
            ' neighbours at i+1 and j+1.
            For i = 0 To NumDX - 1
                For j = 0 To NumDY - 1
                    If MatCOL(i, j) = -1 Then
                        'No hacer nada
                    ElseIf MatCOL(i + 1, j) = -1 Then   'Este punto es -1 , no se grilla
                    ElseIf MatCOL(i + 1, j + 1) = -1 Then
                    ElseIf MatCOL(i, j + 1) = -1 Then
                    Else
                        ' A cell is recorded only when its four corner classes are not all equal,
                        ' meaning a color boundary crosses it.
                        Iguales = (MatCOL(i, j) = MatCOL(i + 1, j))
                        Iguales = Iguales And (MatCOL(i, j) = MatCOL(i + 1, j + 1))
                        Iguales = Iguales And (MatCOL(i, j) = MatCOL(i, j + 1))
                        If Not Iguales Then
                            TotCAM = TotCAM + 1
                            If TotCAM > UBound(CelCAM, 2) Then
                                ' The array grows by about 20%: with TotCAM = 51 the new upper
                                ' bound is 51*1.2+1, which rounds to 62.
                                ReDim Preserve CelCAM(1, TotCAM * 1.2 + 1)
                            End If
                            CelCAM(0, TotCAM) = i
                            CelCAM(1, TotCAM) = j
                        End If
                    End If
                Next
            Next
            ' Trims the list so that its upper bound equals TotCAM, the index of the last changed
            ' cell.
            ReDim Preserve CelCAM(1, TotCAM)
        End Sub

        '''<summary>Repinta sobre el plano los puntos grillados luego de un
        '''zoom incremental de la grilla.</summary>
        Private Sub RefinarVista(ByRef W As Single, ByRef H As Single, ByRef AncX As Single, ByRef AncY As Single, ByRef PasoX As Single, ByRef PasoY As Single, ByRef IniX As Single, ByRef IniY As Single, ByRef fInX As Single, ByRef fInY As Single)
            Dim i, ii, jj, jjj As Integer
            Dim V() As Single
            Dim Va, PosX, PosY As Single
            Dim PI1, PI2 As Single
            Dim RepRet As Rectangle
            Dim PasoP As Single
            Dim c, UltC As Byte
            Dim cfin As Boolean = True  'Indica que ya se paso por algun campo
            Dim Rg() As Single
            Dim Inis(), Fins() As Single 'Coord inicio y fin para cada color
            Dim TIni As Single
            RepRet = New Rectangle(0, 0, 1, 1)
            ReDim V(3)

            ' PasoP is the pixel step for both columns and rows, and the rectangle width used when
            ' painting.
            PasoP = 1

            ' TIni is the start time; the inner loop leaves once more than 2 seconds have passed.
            TIni = Microsoft.VisualBasic.DateAndTime.Timer

            If VistaRef = False Then Exit Sub
            ' The work is skipped when refinement is off or when the cell is under 4 pixels in
            ' both directions.
            If Not (W >= 4 Or H >= 4) Then Exit Sub

            Rg = GrillPal.Rangos
            UltC = UBound(Rg)
            ' Inis and Fins hold, for each color, the largest and smallest row offsets hit in the
            ' current pixel column.
            ReDim Inis(UltC), Fins(UltC)

            SELDATIXView.EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt40 & ObjVis.NomEscenario(ObjVis.Escenario))

            ' Moves the start of the visible index window back by one cell where that stays at or
            ' above zero; the end is pulled back when one past it would exceed the grid size.
            If IniX - 1 >= 0 Then IniX = IniX - 1
            If fInX + 1 > NumDX Then fInX = fInX - 1
            If IniY - 1 >= 0 Then IniY = IniY - 1
            If fInY + 1 > NumDY Then fInY = fInY - 1

            'Para cada celda con contorno
            For i = 0 To TotCAM
                If CancelRedraw Then Exit Sub
                If KeyStatus(Keys.Escape) Then Exit Sub
                ' Progress is the fraction of changed cells visited so far; Escape or CancelRedraw
                ' aborts the whole redraw.
                EnviarAvance(i / (TotCAM + 1))
                ' Cells outside the visible index window are skipped.
                If CelCAM(0, i) < IniX Then GoTo SigCel
                If CelCAM(0, i) > fInX Then GoTo SigCel
                If CelCAM(1, i) < IniY Then GoTo SigCel
                If CelCAM(1, i) > fInY Then GoTo SigCel
                'Obtenemos los vertices de la celda
                V(0) = Datos(CelCAM(0, i), CelCAM(1, i))            'Inferior-Izquierdo
                V(1) = Datos(CelCAM(0, i) + 1, CelCAM(1, i))        'Inferior-Derecho
                V(2) = Datos(CelCAM(0, i) + 1, CelCAM(1, i) + 1)    'Superior-Derecho
                V(3) = Datos(CelCAM(0, i), CelCAM(1, i) + 1)        'Superior-Izquierdo
                For ii = 0 To 3
                    ' A NaN corner cannot be interpolated, so the cell is skipped.
                    If Double.IsNaN(V(ii)) Then GoTo SigCel
                Next
                ' The cell origin is offset half a cell in X and Y from its node, then converted
                ' to drawing pixels.
                PosX = ObjVis.IniX + ((CelCAM(0, i)) - 0.5) * AncX
                PosX = Geo2DibX(PosX)

                PosY = ObjVis.IniY + ((CelCAM(1, i)) + 0.5) * AncY
                PosY = Geo2DibY(PosY)

                'Reemplazamos los contornos en la Grilla
                RepRet.Width = PasoP

                jj = 0
                jjj = W
                ' Clips the column range so that PosX + ii stays within the drawing area.
                If PosX + jj < 0 Then jj = -PosX
                If PosX + jjj > AreaPlano.Width Then jjj = AreaPlano.Width - PosX

                'Para cada punto en x
                For ii = jj To jjj Step PasoP

                    If CancelRedraw Then Exit Sub
                    If KeyStatus(Keys.Escape) Then Exit Sub

                    'ubicamos polar en x del punto actual
                    PI1 = (ii - W / 2) / (W / 2)

                    RepRet.X = PosX + ii
                    ' Resets the per-color extents to ±1e15 sentinels only when the previous
                    ' column recorded a difference. The flag starts True, so the first column
                    ' always resets.
                    If cfin Then
                        cfin = False
                        For jj = 0 To UltC
                            Inis(jj) = -10 ^ 15
                            Fins(jj) = 10 ^ 15
                        Next
                    End If

                    'Para cada punto en y
                    For jj = 0 To H Step PasoP
                        If CancelRedraw Then Exit Sub
                        If KeyStatus(Keys.Escape) Then Exit Sub
                        ' PI1 and PI2 map pixel offsets to -1..1; for example, with W = 10, ii =
                        ' 0, 5 and 10 give -1, 0 and 1.
                        PI2 = (jj - H / 2) / (H / 2)
                        'Interpolamos
                        Va = (1 - PI1) * (1 - PI2) / 4 * V(3)
                        Va += (1 + PI1) * (1 - PI2) / 4 * V(2)
                        Va += (1 + PI1) * (1 + PI2) / 4 * V(1)
                        Va += (1 - PI1) * (1 + PI2) / 4 * V(0)

                        ' Uses the same class rule as CalcularFondo, so interpolated pixels and
                        ' nodes share one palette mapping.
                        If Va <= Rg(0) Then
                            c = 0
                        Else
                            For c = 0 To UBound(Rg) - 1
                                If Va > Rg(c) And Va <= Rg(c + 1) Then Exit For
                            Next
                        End If

                        ' Only pixels whose class differs from the cell's lower-left corner widen
                        ' that color's row extent.
                        If MatCOL(CelCAM(0, i), CelCAM(1, i)) <> c Then
                            cfin = True
                            If Inis(c) < jj Then Inis((c)) = jj
                            If Fins(c) > jj Then Fins((c)) = jj
                        End If
                        If Microsoft.VisualBasic.DateAndTime.Timer - TIni > 2 Then Exit Sub
                    Next jj

                    'RECTS

                    If cfin Then
                        For jj = 0 To UltC
                            ' Va is the span from the lowest to the highest row hit. Untouched
                            ' colors keep their sentinels and give a negative span, and a single
                            ' hit row gives zero, so both are skipped. Example: rows 3 and 7 paint
                            ' Y = PosY+3 with a height of 4.
                            Va = Inis(jj) - Fins(jj)
                            If Va > 0 Then
                                PI2 = PosY + Fins(jj)
                                If PI2 < AreaPlano.Height Then
                                    RepRet.Y = PI2
                                    RepRet.Height = Va
                                    'Borramos el punto y rellemaos con el color del fondo
                                    Graficos.FillRectangle(GrillPal(jj), RepRet)
                                End If
                            End If
                        Next
                    End If

                Next ii

SigCel:
            Next i

        End Sub ' RefinarVista
        '''<summary>Exporta los datos a un archivo binario </summary>
        Public Function ExportGRD(ByVal NomFile As String, ByVal NewEsc As Integer, ByVal NewInt As Integer, ByVal NewMom As Integer, ByVal newDx As Double, ByVal newDy As Double) As Boolean
            Dim FileGrd As Integer
            Dim Xn, Yn As Integer
            Dim TotX, TotY As Short
            Dim Fx, Fy As Double

            ' Min and max start at ±1e25 so that the first value read replaces both.
            Dim MinVal As Double = 10 ^ 25
            Dim MaxVal As Double = -10 ^ 25
            ' The current scenario, moment and intensity are saved and replaced so that
            ' ObjVis.Valor reads the requested data; Finally puts them back even on error.
            Dim EscAct As Integer = ObjVis.Escenario
            Dim Val!

            ObjVis.Escenario = NewEsc
            Dim MomAct As Integer = ObjVis.Momento
            ObjVis.Momento = NewMom
            Dim intAct As Integer = ObjVis.Intensidad
            ObjVis.Intensidad = NewInt

            FileGrd = FreeFile()
            FileOpen(FileGrd, NomFile, OpenMode.Binary, OpenAccess.Write)
            Try

            'Escribimos el encabezado 
            FilePut(FileGrd, "DSBB")
            ' This first header reserves space at the start of the file, with zero counts and the
            ' initial min and max. The real header overwrites it after the data loop.
            FilePut(FileGrd, CShort(Xn))
            FilePut(FileGrd, CShort(Yn))
            FilePut(FileGrd, CDbl(ObjVis.IniX))
            FilePut(FileGrd, CDbl(ObjVis.FinX))
            FilePut(FileGrd, CDbl(ObjVis.IniY))
            FilePut(FileGrd, CDbl(ObjVis.FinY))
            FilePut(FileGrd, MinVal)
            FilePut(FileGrd, MaxVal)

            ' TotX and TotY serve only for the progress figure; for example, an extent of 0..100
            ' with newDx = 10 gives TotX = 10.
            TotX = (ObjVis.FinX - ObjVis.IniX) / newDx  'Total de datos en X
            TotY = (ObjVis.FinY - ObjVis.IniY) / newDy

            'Obtenemos los datos y los guardamos
            Yn = 0
            ' Values are written as Singles row by row, Y outer and X inner, each loop stepping
            ' from start to end inclusive.
            For Fy = ObjVis.IniY To ObjVis.FinY Step newDy
                Xn = 0
                For Fx = ObjVis.IniX To ObjVis.FinX Step newDx
                    'Priobamos los datos
                    Val = ObjVis.Valor(Fx, Fy)
                    If Val < MinVal Then MinVal = Val
                    If Val > MaxVal Then MaxVal = Val

                    FilePut(FileGrd, CSng(Val))
                    Xn += 1
                    ' Progress in percent; for example, Yn = 2, Xn = 5, TotX = 10, TotY = 10 gives
                    ' 25.
                    RaiseEvent Avance(100 * (Yn + Xn / TotX) / TotY)
                Next
                Yn += 1
            Next
            ' Returns to the first byte and rewrites the header with the same field types, so its
            ' length is unchanged and the data after it stays intact.
            Seek(FileGrd, 1)

            'Preparamos el encabezado y lo guardamos
            FilePut(FileGrd, "DSBB")
            FilePut(FileGrd, CShort(Xn))
            FilePut(FileGrd, CShort(Yn))
            FilePut(FileGrd, CDbl(ObjVis.IniX))
            FilePut(FileGrd, CDbl(ObjVis.FinX))
            FilePut(FileGrd, CDbl(ObjVis.IniY))
            FilePut(FileGrd, CDbl(ObjVis.FinY))
            FilePut(FileGrd, MinVal)
            FilePut(FileGrd, MaxVal)

            Finally
                FileClose(FileGrd)

                ObjVis.Escenario = EscAct
                ObjVis.Momento = MomAct
                ObjVis.Intensidad = intAct
            End Try
            ' Errors from the file calls reach the caller after Finally runs, so True is returned
            ' only when the whole write succeeded.
            Return True
        End Function
        ''' <summary>
        ''' Forwards progress events from both Ame and Grd to the same EnviarAvance call.
        ''' </summary>
        Private Sub Ame_Avance(ByVal Porc As Single) Handles Ame.Avance, Grd.Avance
            EnviarAvance(Porc)
        End Sub

#Region "Manejo de Undo/Redo"
        ''' <summary>
        ''' Writes at the current file position (record -1). OpenUndo must read exactly these fields
        ''' in this order.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
            GuardaSTR(Archivo, GriNam)
            GuardaSTR(Archivo, GriDes)
            FilePut(Archivo, GrillaHandle, -1)
            GuardaSTR(Archivo, DirUbi)
            GuardaSTR(Archivo, Tag)
            GuardaSTR(Archivo, Unidades)
            FilePut(Archivo, Vis, -1)
            FilePut(Archivo, NivPon, -1)
            FilePut(Archivo, NivRef, -1)
            FilePut(Archivo, VistaRef, -1)
            ' When ObjVis is missing, three zeros are written so that the record layout stays the
            ' same for the reader.
            If IsNothing(ObjVis) Then
                FilePut(Archivo, 0, -1)
                FilePut(Archivo, 0, -1)
                FilePut(Archivo, 0, -1)
            Else
                FilePut(Archivo, CInt(ObjVis.Escenario), -1)
                FilePut(Archivo, CInt(ObjVis.Intensidad), -1)
                FilePut(Archivo, CInt(ObjVis.Momento), -1)
            End If
            FilePut(Archivo, PasIso, -1)
            ' The isoline layer and the palette then append their own state after the grid's.
            CapIso.SaveUndo(Archivo)
            GrillPal.SaveUndo(Archivo)
        End Sub
        Protected Friend Sub OpenUndo(ByVal Archivo As Integer)
            Dim Cond As Boolean = False
            Dim Tmp As Integer
            ' The previous isoline step is kept so that a change can be detected after reading.
            Dim TmpPas As Integer = Me.PasIso
            LeerSTR(Archivo, GriNam)
            LeerSTR(Archivo, GriDes)
            FileGet(Archivo, GrillaHandle, -1)
            LeerSTR(Archivo, DirUbi)
            LeerSTR(Archivo, Tag)
            LeerSTR(Archivo, Unidades)
            FileGet(Archivo, Vis, -1)
            FileGet(Archivo, NivPon, -1)
            FileGet(Archivo, NivRef, -1)
            FileGet(Archivo, VistaRef, -1)
            If IsNothing(ObjVis) Then
                ' These three values are read and discarded when ObjVis is missing, which keeps
                ' the reader aligned with SaveUndo.
                FileGet(Archivo, Tmp, -1)
                FileGet(Archivo, Tmp, -1)
                FileGet(Archivo, Tmp, -1)
            Else
                FileGet(Archivo, Tmp, -1)
                ObjVis.Escenario = Tmp
                FileGet(Archivo, Tmp, -1)
                ObjVis.Intensidad = Tmp
                FileGet(Archivo, Tmp, -1)
                ObjVis.Momento = Tmp
            End If
            FileGet(Archivo, PasIso, -1)
            CapIso.OpenUndo(Archivo)
            ' Paso is assigned only when the step changed; per its comment, this assignment
            ' repaints the layer.
            If Not TmpPas = PasIso Then
                Paso = PasIso  'Repintamos la capa
            End If
            ' The palette is read last, matching its position in SaveUndo.
            GrillPal.OpenUndo(Archivo)
        End Sub
#End Region

    End Class

#End Region

End Class
