' Builds contour lines (isolines) from the grid's Datos samples and stores them as polylines in
' the CapIso layer, alongside a few small grid helpers. RecalISOlineas handles one level at a
' time, from MinDat to MaxDat in steps of PasIso. For each level it finds cells where neighbouring
' samples fall on opposite sides of the level and orders those points into a greedy
' nearest-neighbour path. It then strings the points into polylines by endpoint proximity, merges
' touching polylines, smooths them with a moving average and closes loops. CapIso.CapPoliLineas is
' rebuilt from scratch on every call; pressing Escape stops the work and keeps whatever lines
' exist so far. Thread priority and ActivarREDIB are changed during the run and restored in the
' Finally block.
Imports System.Math
Imports System.ComponentModel
Imports WELTEZO.Capra
Imports System.Runtime.Serialization.Formatters.Binary
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports Crisis.Geometry.Polygon
Imports WELTEZO.FileTypes
Imports SELDATIX.Enumerado
Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl
    Partial Public Class Grilla

        Public Sub RecalISOlineas()
            ' A zero step would make the level loop below run forever, so nothing is rebuilt and
            ' the existing lines are left untouched.
            If PasIso = 0 Then Exit Sub
            ' ActivarREDIB is captured here and written back in the Finally block, so any change
            ' made during the rebuild does not outlive this call.
            Dim bActRedib As Boolean = ActivarREDIB

            Dim htilo As System.Threading.Thread
            htilo = System.Threading.Thread.CurrentThread
            ' The raised priority is put back to Normal in the Finally block.
            htilo.Priority = System.Threading.ThreadPriority.AboveNormal
            Try

            Dim PasX, PasY, pot2 As Single
            ' Cell width is the span over NumDX cells, as Redibujar draws them. For example, IniX 0,
            ' FinX 100 and NumDX 10 give PasX = 10.
            PasX = (ObjVis.FinX - ObjVis.IniX) / NumDX
            PasY = (ObjVis.FinY - ObjVis.IniY) / NumDY


            ' Every earlier isoline is discarded; the layer is refilled only by the loops below.
            CapIso.CapPoliLineas.Clear()

            Dim BuCab As Single = CInt((Dib2GeoX(0) - ObjVis.IniX) / PasX)
            Dim ii As Integer
            Dim p1 As Single
            Dim BorrarPoly As Boolean
            ' Squared joining distance used by every proximity test below: twice the squared cell
            ' diagonal. With PasX = PasY = 10 it gives 400, so points up to 20 units apart count
            ' as neighbours, which covers a diagonal step of about 14.1.
            pot2 = 2 * (PasY ^ 2 + PasX ^ 2)
            Dim PosPoliLin As Integer = -1
            Dim PuntosPoliLin(,) As PointF = Nothing
            Dim ib As Single, jb As Single
            Dim UltimosPunValidos() As Single = Nothing
            Dim PuntoMasProximoX() As Single = Nothing
            Dim PuntoMasProximoY() As Single = Nothing
            Dim NumPuntosX() As Integer = Nothing
            ' One pass per contour level. MinDat 0, MaxDat 10 and PasIso 2.5 give the levels 0,
            ' 2.5, 5, 7.5 and 10, stored at PosPoliLin 0 to 4.
            For bk As Single = ObjVis.MinDat To ObjVis.MaxDat Step Me.PasIso
                If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                PosPoliLin += 1
                ' ReDim Preserve can only resize the last dimension, so the level index is kept as
                ' the second dimension and grows by one per level. Each level can hold up to
                ' (NumDX + 1) * (NumDY + 1) crossing points.
                ReDim Preserve PuntosPoliLin((NumDX + 1) * (NumDY + 1), PosPoliLin)
                ReDim Preserve NumPuntosX(PosPoliLin)
                ' A count of -1 means the level has no crossing points yet, so the later loops up
                ' to NumPuntosX - 1 run zero times for it.
                NumPuntosX(PosPoliLin) = -1
                ReDim Preserve UltimosPunValidos(PosPoliLin)
                UltimosPunValidos(PosPoliLin) = bk
                ReDim Preserve PuntoMasProximoX(PosPoliLin)
                ' These two arrays track the smallest X and the smallest Y found for the level,
                ' forming a corner point from which the ordering pass starts.
                PuntoMasProximoX(PosPoliLin) = Single.PositiveInfinity
                ReDim Preserve PuntoMasProximoY(PosPoliLin)
                PuntoMasProximoY(PosPoliLin) = Single.PositiveInfinity

                ' First scan compares each sample with the one above it in the same column, i.e.
                ' Datos(i, j) against Datos(i, j + 1).
                For i As Integer = 0 To NumDX
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    ' The crossing is placed at the centre of cell i rather than interpolated, so
                    ' line positions are only as precise as the cell size.
                    ib = ((i + 0.5) * PasX) + ObjVis.IniX
                    For j As Integer = 0 To NumDY - 1
                        If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                        jb = ((j + 0.5) * PasY) + ObjVis.IniY
                        ' Strict comparisons mean that a sample exactly equal to the level never
                        ' counts as a crossing on either side.
                        BorrarPoly = ((Datos(i, j) < UltimosPunValidos(PosPoliLin)) And (Datos(i, j + 1) > UltimosPunValidos(PosPoliLin)))
                        BorrarPoly = BorrarPoly Or ((Datos(i, j) > UltimosPunValidos(PosPoliLin)) And (Datos(i, j + 1) < UltimosPunValidos(PosPoliLin)))
                        If BorrarPoly Then
                            NumPuntosX(PosPoliLin) += 1
                            PuntosPoliLin(NumPuntosX(PosPoliLin), PosPoliLin).X = ib
                            PuntosPoliLin(NumPuntosX(PosPoliLin), PosPoliLin).Y = jb
                            If PuntoMasProximoX(PosPoliLin) > ib Then PuntoMasProximoX(PosPoliLin) = ib
                            If PuntoMasProximoY(PosPoliLin) > jb Then PuntoMasProximoY(PosPoliLin) = jb
                        End If
                    Next
                Next

                ' Second scan compares horizontal neighbours Datos(i, j) and Datos(i + 1, j),
                ' using the same cell-centre positions.
                For j As Integer = 0 To NumDY
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    jb = ((j + 0.5) * PasY) + ObjVis.IniY
                    For i As Integer = 0 To NumDX - 1
                        If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                        ib = ((i + 0.5) * PasX) + ObjVis.IniX
                        BorrarPoly = ((Datos(i, j) < UltimosPunValidos(PosPoliLin)) And (Datos(i + 1, j) > UltimosPunValidos(PosPoliLin)))
                        BorrarPoly = BorrarPoly Or ((Datos(i, j) > UltimosPunValidos(PosPoliLin)) And (Datos(i + 1, j) < UltimosPunValidos(PosPoliLin)))
                        ' A linear search drops a point already recorded by the vertical scan at
                        ' the same cell centre. This keeps each level within the (NumDX + 1) *
                        ' (NumDY + 1) slots reserved for it.
                        For ii = 0 To NumPuntosX(PosPoliLin)
                            If PuntosPoliLin(ii, PosPoliLin).X = ib Then
                                If PuntosPoliLin(ii, PosPoliLin).Y = jb Then
                                    BorrarPoly = False
                                End If
                            End If
                        Next
                        If BorrarPoly Then

                            NumPuntosX(PosPoliLin) += 1
                            PuntosPoliLin(NumPuntosX(PosPoliLin), PosPoliLin).X = ib
                            PuntosPoliLin(NumPuntosX(PosPoliLin), PosPoliLin).Y = jb
                            If PuntoMasProximoX(PosPoliLin) > ib Then PuntoMasProximoX(PosPoliLin) = ib
                            If PuntoMasProximoY(PosPoliLin) > jb Then PuntoMasProximoY(PosPoliLin) = jb
                        End If
                    Next
                Next
            Next
            Dim PuntoActual As Integer = 0
            Dim PuntosPoliLinoNew() As PointF = Nothing
            Dim PoliLinAct As Capa.PoliLinea
            ' Second phase: each level's points are ordered, chained into polylines, merged and
            ' smoothed. Polylines from earlier levels are never touched.
            For bk As Integer = 0 To PosPoliLin

                If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                ' Selection-style pass that leaves the points in ascending order of distance from
                ' the level's corner point, so the path starts near the lower-left extreme.
                For k As Integer = 0 To NumPuntosX(bk) - 1
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    Dim PunDePartida As Integer = k
                    p1 = ((PuntosPoliLin(PunDePartida, bk).X - PuntoMasProximoX(bk)) ^ 2)
                    p1 = p1 + ((PuntosPoliLin(PunDePartida, bk).Y - PuntoMasProximoY(bk)) ^ 2)
                    For m As Integer = k + 1 To NumPuntosX(bk)
                        Dim p As Single
                        p = ((PuntosPoliLin(m, bk).X - PuntoMasProximoX(bk)) ^ 2)
                        p = p + ((PuntosPoliLin(m, bk).Y - PuntoMasProximoY(bk)) ^ 2)
                        If p1 > p Then
                            Dim pp As PointF = PuntosPoliLin(k, bk)
                            PuntosPoliLin(k, bk) = PuntosPoliLin(m, bk)
                            PuntosPoliLin(m, bk) = pp
                            p1 = p
                        End If

                    Next
                Next

                ' Greedy nearest-neighbour ordering: after step k, slot k + 1 holds whichever
                ' remaining point lies closest to point k.
                For k As Integer = 0 To NumPuntosX(bk) - 1
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    Dim PunDePartida As Integer = k
                    Dim PunMasCercano As Integer = k + 1
                    p1 = ((PuntosPoliLin(PunDePartida, bk).X - PuntosPoliLin(k + 1, bk).X) ^ 2)
                    p1 = p1 + ((PuntosPoliLin(PunDePartida, bk).Y - PuntosPoliLin(k + 1, bk).Y) ^ 2)
                    For m As Integer = k + 2 To NumPuntosX(bk)
                        Dim p As Single
                        p = ((PuntosPoliLin(PunDePartida, bk).X - PuntosPoliLin(m, bk).X) ^ 2)
                        p = p + ((PuntosPoliLin(PunDePartida, bk).Y - PuntosPoliLin(m, bk).Y) ^ 2)
                        If p1 > p Then
                            PunMasCercano = m
                            p1 = p
                        End If
                    Next
                    Dim pp As PointF = PuntosPoliLin(k + 1, bk)
                    PuntosPoliLin(k + 1, bk) = PuntosPoliLin(PunMasCercano, bk)
                    PuntosPoliLin(PunMasCercano, bk) = pp
                Next

                ' Each point in path order is appended to the first polyline of this level whose
                ' last point is within pot2. If no polyline is that close, the point starts a new
                ' one.
                For k As Integer = 0 To NumPuntosX(bk)
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    Dim BuscarPoliLinea As New PointF(PuntosPoliLin(k, bk).X, PuntosPoliLin(k, bk).Y)
                    Dim VValor As Boolean = False
                    Dim cPoliLinea As Capa.PoliLinea = Nothing
                    ' PuntoActual marks where this level's polylines begin in CapPoliLineas, so
                    ' lines of other levels are never extended.
                    For g As Integer = PuntoActual To CapIso.CapPoliLineas.Count
                        cPoliLinea = CapIso.CapPoliLineas(g)
                        p1 = (cPoliLinea(cPoliLinea.TotalPuntos).X - BuscarPoliLinea.X) ^ 2 + (cPoliLinea(cPoliLinea.TotalPuntos).Y - BuscarPoliLinea.Y) ^ 2
                        If p1 <= pot2 Then
                            cPoliLinea.Add(New PointF(BuscarPoliLinea.X, BuscarPoliLinea.Y))
                            VValor = True
                            Exit For
                        End If
                    Next
                    If Not VValor Then
                        cPoliLinea = New Capa.PoliLinea(CapIso, UltimosPunValidos(bk))
                        ' The Tag holds the level value formatted with IsolForText; that text is
                        ' what the layer shows once Dibujar_TAG is set below.
                        cPoliLinea.Tag = Format(UltimosPunValidos(bk), IsolForText)
                        cPoliLinea.Add(New PointF(BuscarPoliLinea.X, BuscarPoliLinea.Y))
                        CapIso.CapPoliLineas.Add(cPoliLinea)
                    End If
                    cPoliLinea.ID = UltimosPunValidos(bk)
                Next

                Dim jj As Integer = PuntoActual
                ' Merge pass: two polylines of this level join when any pair of their endpoints
                ' lies within pot2, and each visit of jj performs at most one merge.
                Do While jj <= CapIso.CapPoliLineas.Count
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    Dim PoliLineaLib As Capa.PoliLinea = CapIso.CapPoliLineas(jj)
                    For jk As Integer = jj + 1 To CapIso.CapPoliLineas.Count
                        Dim PoliLineaCompar As Capa.PoliLinea = CapIso.CapPoliLineas(jk)
                        ' Start-to-start case: each point of PoliLineaCompar is inserted at the
                        ' front in turn, so the result is PoliLineaCompar reversed followed by
                        ' PoliLineaLib.
                        p1 = (PoliLineaLib(0).X - PoliLineaCompar(0).X) ^ 2 + (PoliLineaLib(0).Y - PoliLineaCompar(0).Y) ^ 2
                        If p1 <= pot2 Then
                            For jl As Integer = 0 To PoliLineaCompar.TotalPuntos
                                PoliLineaLib.Add(New PointF(0, 0))
                                For jm As Integer = PoliLineaLib.TotalPuntos To 1 Step -1
                                    PoliLineaLib(jm) = PoliLineaLib(jm - 1)
                                Next
                                PoliLineaLib(0) = PoliLineaCompar(jl)
                            Next
                            ' The loop bound was fixed when the For began, so the loop must be
                            ' left right after removing an item to avoid reading past the shrunken
                            ' list.
                            CapIso.CapPoliLineas.RemoveAt(jk)
                            Exit For
                        End If
                        p1 = (PoliLineaLib(0).X - PoliLineaCompar(PoliLineaCompar.TotalPuntos).X) ^ 2 + (PoliLineaLib(0).Y - PoliLineaCompar(PoliLineaCompar.TotalPuntos).Y) ^ 2
                        If p1 <= pot2 Then
                            For jl As Integer = 0 To PoliLineaLib.TotalPuntos
                                PoliLineaCompar.Add(PoliLineaLib(jl))
                            Next
                            ' Here PoliLineaLib itself was absorbed and removed. Setting jj to
                            ' PuntoActual - 1 makes the following jj += 1 restart the scan at this
                            ' level's first polyline.
                            CapIso.CapPoliLineas.RemoveAt(jj)
                            jj = PuntoActual - 1
                            Exit For
                        End If

                        p1 = (PoliLineaLib(PoliLineaLib.TotalPuntos).X - PoliLineaCompar(0).X) ^ 2 + (PoliLineaLib(PoliLineaLib.TotalPuntos).Y - PoliLineaCompar(0).Y) ^ 2
                        If p1 <= pot2 Then
                            For jl As Integer = 0 To PoliLineaCompar.TotalPuntos
                                PoliLineaLib.Add(PoliLineaCompar(jl))
                            Next

                            CapIso.CapPoliLineas.RemoveAt(jk)
                            Exit For
                        End If
                        ' End-to-end case: PoliLineaCompar is appended in reverse so that the
                        ' shared endpoints meet.
                        p1 = (PoliLineaLib(PoliLineaLib.TotalPuntos).X - PoliLineaCompar(PoliLineaCompar.TotalPuntos).X) ^ 2 + (PoliLineaLib(PoliLineaLib.TotalPuntos).Y - PoliLineaCompar(PoliLineaCompar.TotalPuntos).Y) ^ 2
                        If p1 <= pot2 Then
                            For jl As Integer = PoliLineaCompar.TotalPuntos To 0 Step -1
                                PoliLineaLib.Add(PoliLineaCompar(jl))
                            Next
                            CapIso.CapPoliLineas.RemoveAt(jk)
                            Exit For
                        End If

                    Next
                    jj += 1
                Loop

                For ip As Integer = PuntoActual To CapIso.CapPoliLineas.Count
                    If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                    PoliLinAct = CapIso.CapPoliLineas(ip)
                    ReDim PuntosPoliLinoNew(PoliLinAct.TotalPuntos)
                    ' A polyline whose first and last points are within pot2 is treated as closed.
                    ' This lets the smoothing window wrap around, and a closing point is added
                    ' after smoothing.
                    p1 = (PoliLinAct(0).X - PoliLinAct(PoliLinAct.TotalPuntos).X) ^ 2 + (PoliLinAct(0).Y - PoliLinAct(PoliLinAct.TotalPuntos).Y) ^ 2
                    ' The smoothing half-width is 5% of TotalPuntos, converted to Integer, with a
                    ' minimum of 1. For TotalPuntos = 40 it is 2, so each point becomes the mean
                    ' of 5 neighbours.
                    Dim Ponderador As Integer = PoliLinAct.TotalPuntos * 0.05
                    If Ponderador < 1 Then Ponderador = 1
                    For k As Integer = 0 To PoliLinAct.TotalPuntos
                        If modManFiles.KeyStatus(Keys.Escape) Then GoTo Escape
                        Dim Nro_Punto As Integer
                        Dim PP As PointF
                        Dim PX As Single = 0
                        Dim PY As Single = 0
                        Dim Contador As Integer = 0
                        For g As Integer = -Ponderador To Ponderador
                            Nro_Punto = -1
                            If ((g + k) >= 0) And ((g + k) <= (PoliLinAct.TotalPuntos)) Then
                                Nro_Punto = (g + k)
                            Else
                                ' On a closed line, indices outside the line wrap around. With
                                ' TotalPuntos = 40, index -1 maps to 39 and index 41 maps to 1; on
                                ' an open line those indices are simply left out of the average.
                                If p1 <= pot2 Then
                                    If (g + k) < 0 Then
                                        Nro_Punto = (PoliLinAct.TotalPuntos + (g + k))
                                    ElseIf (g + k) > (PoliLinAct.TotalPuntos - 1) Then
                                        Nro_Punto = ((g + k) - PoliLinAct.TotalPuntos)
                                    End If
                                End If
                            End If
                            If Nro_Punto >= 0 Then
                                PX += PoliLinAct(Nro_Punto).X
                                PY += PoliLinAct(Nro_Punto).Y
                                Contador += 1
                            End If
                        Next
                        If Contador > 0 Then
                            PP = New PointF(PX / Contador, PY / Contador)
                            PuntosPoliLinoNew(k) = PP
                        Else
                            PuntosPoliLinoNew(k) = PoliLinAct(k)
                        End If
                    Next

                    ' The smoothed points are written back over the polyline in place. Smoothing
                    ' reads only from PoliLinAct, so every average uses the unsmoothed neighbours.
                    For k As Integer = 0 To PuntosPoliLinoNew.Length - 1
                        If PoliLinAct.TotalPuntos < k Then
                            PoliLinAct.Add(PuntosPoliLinoNew(k))
                        Else
                            PoliLinAct(k) = PuntosPoliLinoNew(k)
                        End If

                    Next
                    ' Closed lines get a copy of their first point appended, so the drawn contour
                    ' ends where it began.
                    If p1 <= pot2 Then PoliLinAct.Add(New PointF(PoliLinAct(0).X, PoliLinAct(0).Y))
                    If PoliLinAct.TotalPuntos < 10 Then PoliLinAct.Suavizado = 1
                Next
                ' The next level's polylines start after all those now in the list.
                PuntoActual = CapIso.CapPoliLineas.Count + 1
            Next

' Reached both when all levels finish and when Escape is pressed; the work arrays are dropped in
' either case, while lines already added to CapIso remain.
Escape:
            NumPuntosX = Nothing
            PuntosPoliLin = Nothing
            UltimosPunValidos = Nothing
            PuntoMasProximoX = Nothing
            PuntoMasProximoY = Nothing
            PuntosPoliLinoNew = Nothing
            Finally
            ' The Finally block runs even after an exception: layer limits are recalculated and
            ' labels switched to the Tag text instead of the ID. Thread priority and ActivarREDIB
            ' are put back to their earlier values.
            CapIso.CalLimites()
            CapIso.Dibujar_ID = SiNO.No
            CapIso.Dibujar_TAG = SiNO.Si
            htilo.Priority = System.Threading.ThreadPriority.Normal
            htilo = Nothing
            ActivarREDIB = bActRedib
            End Try
        End Sub

#Region "Sets y Gets"
        ''' <summary>
        ''' Evaluates the straight line through (X1, Y1) and (X2, Y2) at X. For (0, 0), (10, 20) and
        ''' X = 5 the slope is 2 and the intercept 0, giving 10. When X1 equals X2 it returns Y2
        ''' rather than dividing by zero.
        ''' </summary>
        Private Function RegLineal(ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, ByVal X As Single) As Single
            Dim Pendiente, Linea As Single
            Pendiente = X2 - X1
            If Pendiente = 0 Then Return Y2
            Pendiente = (Y2 - Y1) / Pendiente
            Linea = Y1 - (Pendiente * X1)
            Return ((X * Pendiente) + Linea)
        End Function
        Private Function ActNomPal() As String
            Dim Nom As String
            Dim Temp = ObjVis.NomEscenario(ObjVis.Escenario)

            Nom = CStr(Temp)
            ' In VB, + binds tighter than &, so Intensidad + 1 and Momento + 1 are added before
            ' being joined to the text. For example, Intensidad 0, Momento 2 and FrecEscenario 0.5
            ' give "_Int:1_Mom:3_Frec:0.500" after the scenario name.
            Nom = Nom + "_Int:" & ObjVis.Intensidad + 1 & "_Mom:" & ObjVis.Momento + 1 & "_Frec:" & Format(ObjVis.FrecEscenario, "0.000")
            Return Nom
        End Function


        ''' <summary>
        ''' Browsable(False) hides this property from property grids; it reads and writes IniArch
        ''' directly.
        ''' </summary>
        <SRCategoryAttribute("Archivo"), SRDescriptionAttribute("Dirección de ubicación inicial de la definición de archivo para la capa"), SRDisplayName(""), Browsable(False)> _
        Protected Friend Property PosIniArc() As Long
            Get
                Return IniArch
            End Get
            Set(ByVal value As Long)
                IniArch = value
            End Set
        End Property


        ''' <summary>
        ''' Like PosIniArc, this is hidden from property grids and maps directly onto FinArch with
        ''' no checks.
        ''' </summary>
        <SRDisplayName(""), SRCategoryAttribute("Archivo"), Browsable(False), SRDescriptionAttribute("Dirección de ubicación final de la definición de archivo para la capa")> _
        Protected Friend Property PosFinArc() As Long
            Get
                Return FinArch
            End Get
            Set(ByVal value As Long)
                FinArch = value
            End Set
        End Property

#End Region
    End Class
End Class
