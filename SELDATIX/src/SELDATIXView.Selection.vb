Imports WELTEZO.Capra
Imports WELTEZO.FileTypes
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region " Declaración de variables "
    Protected Shared BoolSaveUndo As Boolean
    Protected Friend Shared LastMousePosX As Integer
    Protected Friend Shared LastMousePosY As Integer
    Protected Friend Shared AreaVis As Drawing.RectangleF

#End Region

#Region " Metodos para la selección de objetos "

    ''' <summary>
    ''' Devuelve un array con los objetos cuya área pasa por el punto indicado
    ''' </summary>
    ''' <param name="X1">Coordenada UTM X del punto</param>
    ''' <param name="Y1">Coordenada UTM Y del punto</param>
    ''' <param name="X2">Coordenada UTM X del punto opuesto del area de selección</param>
    ''' <param name="Y2">Coordenada UTM Y del punto opuesto del area de selección</param>
    ''' <param name="Objetos">Array en el que se devuelven los objetos que pasan por el punto indicado</param>
    ''' <param name="TotObj">Número total de objetos encontrados</param>
    ''' <remarks>Ordena el array por área y después por capas</remarks>
    Public Sub ObjetoPunto(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByRef Objetos() As Object, ByRef TotObj As Integer)
        Dim CapaSel, Dib1 As Integer, AreaMax As Single, Area() As Single, Seleccionado As Boolean
        Dim Capa, TCap As Capa, GeoX1, GeoX2, GeoY1, GeoY2, GeoX0, GeoY0, Radio As Single
        Dim TempBuffer() As Integer, Dib2 As Integer
        Dim Pol As Capa.PoliLinea, TempSng As Single, TempObj As Object
        Dim Cir As Capa.Circulo

        ' A value of -1 means nothing was found. In that case Objetos is never resized or written,
        ' so it keeps whatever the caller passed.
        TotObj = -1
        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSELDATIXTxt13)

        ' A zero-size box is a click and is tested against the shape. Any other box is tested for
        ' overlap.
        If X2 = X1 And Y1 = Y2 Then
            ' The map coordinates are kept for DentroPolilinea before X1 and Y1 are converted to
            ' drawing coordinates for the box test.
            GeoX0 = X1 : GeoY0 = Y1 : X1 = Geo2DibX(X1) : Y1 = Geo2DibY(Y1)

            For CapaSel = 0 To Capas.Count
                Capa = Capas(CapaSel)
                If Capa.Visible And Capa.Seleccionable Then
                    For Dib1 = 0 To Capa.CapPoliLineas.Count
                        Pol = Capa.CapPoliLineas(Dib1)
                        If Pol.Visible Then
                            GeoX1 = Geo2DibX(Pol.MinX)
                            GeoX2 = Geo2DibX(Pol.MaxX)
                            ' MaxY goes into GeoY1 because drawing Y runs opposite to map Y. This
                            ' keeps GeoY1 <= GeoY2 for the range test.
                            GeoY1 = Geo2DibY(Pol.MaxY)
                            GeoY2 = Geo2DibY(Pol.MinY)
                            Seleccionado = X1 >= GeoX1 And X1 <= GeoX2 And Y1 >= GeoY1 And Y1 <= GeoY2
                            If Seleccionado Then
                                'Comprobar si el punto es interior
                                If DentroPolilinea(GeoX0, GeoY0, Pol) Then
                                    TotObj += 1
                                    ReDim Preserve Objetos(TotObj)
                                    Objetos(TotObj) = Pol
                                    ReDim Preserve Area(TotObj)
                                    Area(TotObj) = (Pol.MaxX - Pol.MinX) * (Pol.MaxY - Pol.MinY)
                                End If
                            End If
                        End If
                    Next
                    For Dib1 = 0 To Capa.CapCirculos.Count
                        Cir = Capa.CapCirculos(Dib1)
                        If Cir.Visible Then
                            GeoX1 = Geo2DibX(Cir.MinX)
                            GeoX2 = Geo2DibX(Cir.MaxX)
                            GeoY1 = Geo2DibY(Cir.MaxY)
                            GeoY2 = Geo2DibY(Cir.MinY)
                            Seleccionado = X1 >= GeoX1 And X1 <= GeoX2 And Y1 >= GeoY1 And Y1 <= GeoY2
                            ' In click mode a circle is selected by its bounding box alone, so a
                            ' click in a box corner outside the circle still selects it.
                            If Seleccionado Then
                                TotObj += 1
                                ReDim Preserve Objetos(TotObj)
                                Objetos(TotObj) = Cir
                                ReDim Preserve Area(TotObj)
                                ' The radius comes from the box width. For example, MinX 100 and
                                ' MaxX 120 give r = 10 and an area of about 314.16. Polylines use
                                ' their bounding box area instead.
                                Radio = (Cir.MaxX - Cir.MinX) / 2
                                Area(TotObj) = Math.PI * (Radio ^ 2)
                            End If
                        End If
                    Next
                End If
            Next

        Else
            'Buscar objetos en la zona de selección
            For CapaSel = 0 To Capas.Count
                Capa = Capas(CapaSel)
                If Capa.Visible And Capa.Seleccionable Then
                    For Dib1 = 0 To Capa.CapPoliLineas.Count
                        Pol = Capa.CapPoliLineas(Dib1)
                        Seleccionado = ObjetoVisibleArea(Pol.MinX, Pol.MinY, Pol.MaxX, Pol.MaxY, X1, Y1, X2, Y2)
                        If Pol.Visible And Seleccionado Then
                            TotObj += 1
                            ReDim Preserve Objetos(TotObj)
                            Objetos(TotObj) = Pol
                            ReDim Preserve Area(TotObj)
                            Area(TotObj) = (Pol.MaxX - Pol.MinX) * (Pol.MaxY - Pol.MinY)
                        End If
                    Next
                    For Dib1 = 0 To Capa.CapCirculos.Count
                        Cir = Capa.CapCirculos(Dib1)
                        Seleccionado = ObjetoVisibleArea(Cir.MinX, Cir.MinY, Cir.MaxX, Cir.MaxY, X1, Y1, X2, Y2)
                        If Cir.Visible And Seleccionado Then
                            TotObj += 1
                            ReDim Preserve Objetos(TotObj)
                            Objetos(TotObj) = Cir
                            ReDim Preserve Area(TotObj)
                            Radio = (Cir.MaxX - Cir.MinX) / 2
                            Area(TotObj) = Math.PI * (Radio ^ 2)
                        End If
                    Next
                End If
            Next
        End If

        'Ordena los objetos encontrados (de menores a mayores)
        For Dib1 = 0 To TotObj
            For Dib2 = Dib1 + 1 To TotObj
                If Area(Dib1) > Area(Dib2) Then
                    AreaMax = Area(Dib1) : TempObj = Objetos(Dib1)
                    Area(Dib1) = Area(Dib2) : Objetos(Dib1) = Objetos(Dib2)
                    Area(Dib2) = AreaMax : Objetos(Dib2) = TempObj
                End If
            Next
        Next
        ' TempBuffer is only allocated when something was found. With TotObj = -1 the loops below
        ' do not run.
        If TotObj >= 0 Then ReDim TempBuffer(TotObj)
        'Ordena los objetos encontrados por capas
        For Dib1 = 0 To TotObj
            TCap = Objetos(Dib1).CapaPadre
            For Dib2 = 0 To Capas.Count
                ' Each object is ranked by its layer's redraw order rather than by its position in
                ' Capas.
                If Capas(Dib2) Is TCap Then TempBuffer(Dib1) = ColeccionCapas.OrdenRedib(Dib2) : Exit For
            Next
        Next
        'Ordena el array por capas; devuelve mayores primero
        For Dib1 = 0 To TotObj
            For Dib2 = Dib1 + 1 To TotObj
                If TempBuffer(Dib1) < TempBuffer(Dib2) Then
                    TempSng = TempBuffer(Dib1) : TempObj = Objetos(Dib1)
                    TempBuffer(Dib1) = TempBuffer(Dib2) : Objetos(Dib1) = Objetos(Dib2)
                    TempBuffer(Dib2) = TempSng : Objetos(Dib2) = TempObj
                End If
            Next
        Next

        RaiseEvent MensajeProceso("")

    End Sub

    ''' <summary>
    ''' Averigua si un punto X,Y está dentro de la polilinea indicada o no
    ''' utiliza el método de la suma de ángulos para saberlo
    ''' </summary>
    ''' <param name="X">Coordenada UTM del punto a clasificar</param>
    ''' <param name="Y">Coordenada UTM del punto a clasificar</param>
    ''' <param name="Pol">Polilinea contra la cual clasificamos el punto</param>
    Public Shared Function DentroPolilinea(ByVal X As Single, ByVal Y As Single, ByRef Pol As Capa.PoliLinea) As Boolean
        Dim Partes() As Integer, Puntos() As Double
        ' The bounding box is rejected before LeerPuntos, so points read only happen for
        ' candidates. Points exactly on the box still pass.
        If X < Pol.MinX Then Return False
        If X > Pol.MaxX Then Return False
        If Y < Pol.MinY Then Return False
        If Y > Pol.MaxY Then Return False

        Pol.LeerPuntos(Partes, Puntos)
        Return DentroPolilinea(X, Y, Partes, Puntos, New Drawing.PointF(Pol.MinX, Pol.MinY), New Drawing.PointF(Pol.MaxX, Pol.MaxY))
    End Function

    ''' <summary>
    ''' Averigua si un punto X,Y está dentro de la polilinea indicada o no
    ''' utiliza el método de la suma de ángulos para saberlo
    ''' </summary>
    ''' <param name="X">Coordenada UTM X del punto a clasificar</param>
    ''' <param name="Y">Coordenada UTM Y del punto a clasificar</param>
    ''' <param name="Partes">Indices que separan las diferentes partes contenidas dentro de la polilinea</param>
    ''' <param name="Puntos">Coordenadas UTM de todos los puntos que componen la polilinea</param>
    ''' <param name="PMax">Coordenadas UTM de la esquina superior derecha de la polilinea</param>
    ''' <param name="PMin">Coordenadas UTM de la esquina inferior izquierda de la polilinea</param>
    Public Shared Function DentroPolilinea(ByVal X As Single, ByVal Y As Single, ByVal Partes() As Integer, ByVal Puntos() As Double, ByVal PMax As Drawing.PointF, ByVal PMin As Drawing.PointF) As Boolean
        Dim Angulos() As Double, AngTotal As Double, AngParc As Double, Dist2, ProxDist2 As Double
        Dim Punto1, Punto2, Punto3() As Drawing.PointF, VerCerrada, VerImpar, VerBorde As Boolean
        Dim Inicio, Fin, Dib1, Dib2, I, IntAng() As Integer
        Dim Cruces, Iter, UltPunto As Integer

        Punto1 = New Drawing.PointF(X, Y)
        Punto2 = New Drawing.PointF(X, Y)

        ' No parts, or fewer than one X,Y pair, always classifies the point as outside.
        If Partes.Length < 1 Then Return False
        If Puntos.Length < 2 Then Return False

        ' This is the squared threshold, 1/1000 of the bounding box diagonal. Because both terms
        ' are squared, the order of the two corners does not matter. For example, a 2000 x 1000
        ' box gives 2^2 + 1^2 = 5, so kept vertices must be at least about 2.24 units apart.
        ProxDist2 = ((PMax.X - PMin.X) / 1000) ^ 2 + ((PMax.Y - PMin.Y) / 1000) ^ 2

        ' Puntos holds X,Y pairs one after another, so 10 values are 5 points and UltPunto = 4.
        UltPunto = Puntos.Length / 2 - 1
        ' Partes is ByVal, so ReDim Preserve gives the local copy a new array and the caller's
        ' array keeps its length. The extra entry is an end sentinel that lets every part,
        ' including the last, end at Partes(Dib1 + 1) - 1. For example, Partes {0, 5} with 12
        ' points becomes {0, 5, 12}, so part 0 is points 0..4 and part 1 is points 5..11.
        ReDim Preserve Partes(Partes.Length)
        Partes(Partes.Length - 1) = UltPunto + 1

        'Cada parte funciona como una polilinea independiente
        'por tanto una polilinea con partes podría tener partes interiores
        For Dib1 = 0 To Partes.Length - 2
            'el método funciona de la siguiente manera:
            'se calcula el ángulo comprendido por el punto a clasificar y cada dos puntos
            'de la polilinea, una vez hecha la suma de todos los ángulos, si su valor
            'es 0 o multiplo suficientemente de 2PI, el punto está dentro de la pol.
            Inicio = Partes(Dib1)
            Fin = Partes(Dib1 + 1) - 1
            Iter = Fin - Inicio
            ReDim Punto3(Iter)
            ReDim IntAng(Iter)
            ReDim Angulos(Iter)

            ' se rellena el vector con todos los puntos de la parte
            Cruces = 0 : Dib2 = 0
            For I = Inicio To Fin
                Punto3(Dib2).X = Puntos(2 * I)
                Punto3(Dib2).Y = Puntos(2 * I + 1)
                'se filtran los vértices demasiado próximos al anterior
                If I < Fin And Dib2 > 0 Then
                    Dist2 = (Punto3(Dib2).X - Punto3(Dib2 - 1).X) ^ 2 + (Punto3(Dib2).Y - Punto3(Dib2 - 1).Y) ^ 2
                    ' Jumping past the increment leaves Dib2 unchanged, so the next vertex
                    ' overwrites this slot. The comparison is always against the last vertex that
                    ' was kept.
                    If Dist2 < ProxDist2 Then GoTo FiltraSiguiente
                End If
                'se calcula el ángulo que forman la recta I-1, I-siguente y el punto
                IntAng(Dib2) = Dib2
                Angulos(Dib2) = CalAngulo(Punto1, Punto3(Dib2))

                'se comprueba si la partición I forma parte del borde, o si lo dejo
                'para el calculo del ángulo
                If I = Inicio Then
                    Punto2 = Punto3(Dib2)
                Else
                    VerCerrada = Punto1.Y > Math.Min(Punto2.Y, Punto3(Dib2).Y)
                    If VerCerrada Then VerCerrada = Punto1.Y <= Math.Max(Punto2.Y, Punto3(Dib2).Y)
                    If VerCerrada Then VerCerrada = Punto1.X <= Math.Max(Punto2.X, Punto3(Dib2).X)
                    If VerCerrada Then
                        VerImpar = (Punto1.Y <> Punto3(Dib2).Y)
                        If VerImpar Then
                            Dist2 = (Punto1.Y - Punto2.Y) * (Punto3(Dib2).X - Punto2.X) / (Punto3(Dib2).Y - Punto2.Y) + Punto2.X
                            VerImpar = Punto1.X = Punto3(Dib2).X Or Punto1.X <= Dist2
                            If VerImpar Then Cruces += 1
                        End If
                    End If
                    Punto2 = Punto3(Dib2)
                End If
                'Revisar estado, si se ha pulsado ESC salir
                If Intervalo(2) Then
                    If KeyStatus(Keys.Escape) Then Return False
                End If
                Dib2 = Dib2 + 1
FiltraSiguiente:
            Next

            ' After the loop, Dib2 is one past the last kept slot. Shrinking the arrays removes
            ' the trailing slots left unused by filtered vertices, so the sort and the sum only
            ' see real vertices.
            Dib2 -= 1
            ReDim Preserve Punto3(Dib2)
            ReDim Preserve IntAng(Dib2)
            ReDim Preserve Angulos(Dib2)

            'se ordena el vector del más pequeño al más grande
            'empezando por el ángulo más pequeño se calcula el ángulo que forma cada punto
            'con el ángulo siguiente. La suma de todos ellos es la suma total de ángulos
            For Dib2 = 0 To Punto3.Length - 1
                For Iter = Dib2 + 1 To Punto3.Length - 1
                    If Angulos(Dib2) > Angulos(Iter) Then
                        AngParc = Angulos(Iter) : Angulos(Iter) = Angulos(Dib2) : Angulos(Dib2) = AngParc
                        AngParc = IntAng(Iter) : IntAng(Iter) = IntAng(Dib2) : IntAng(Dib2) = AngParc
                    End If
                Next
                If Intervalo(2) Then
                    If KeyStatus(Keys.Escape) Then Return False
                End If
            Next

            AngTotal = 0
            ' Consecutive vertices in angle order are summed, and the last one wraps back to the
            ' first to close the turn.
            For Dib2 = 0 To Punto3.Length - 1
                If Dib2 = Punto3.Length - 1 Then
                    AngTotal += CalAngTriangulo(Punto1, Punto3(IntAng(Dib2)), Punto3(IntAng(0)))
                Else
                    AngTotal += CalAngTriangulo(Punto1, Punto3(IntAng(Dib2)), Punto3(IntAng(Dib2 + 1)))
                End If
            Next

            ' This is the distance from a full turn. For example, a sum of 6.28315 gives about
            ' 0.000035, which rounds to 0.00004 and counts as a border.
            AngTotal = Math.Abs((Math.PI * 2) - AngTotal)
            VerBorde = CSng(Math.Round(AngTotal, 5)) < 0.0001 ' comprobamos si el punto nos cae en un borde
            VerImpar = (Cruces Mod 2) <> 0 ' comprobamos si el numero de cruces es par o no

            If VerBorde And UltPunto <= 5 Then  ' bordes solo cuando hay 6 puntos o menos
                Return True
            ElseIf VerBorde Or VerImpar Then
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Devuelve un valor indicando si el objeto está dentro del área visible
    ''' </summary>
    ''' <param name="X1">Coordenada UTM del objeto</param>
    ''' <param name="Y1">Coordenada UTM del objeto</param>
    ''' <param name="X2">Coordenada UTM del extremo opuesto del objeto</param>
    ''' <param name="Y2">Coordenada UTM del extremo opuesto del objeto</param>
    ''' <param name="BX1">Coordenada UTM del objeto seleccionado</param>
    ''' <param name="BY1">Coordenada UTM del objeto seleccionado</param>
    ''' <param name="BX2">Coordenada UTM del extremo opuesto al seleccionado</param>
    ''' <param name="BY2">Coordenada UTM del extremo opuesto al seleccionado</param>
    ''' <remarks>X1,Y1 e X2,Y2 son los extremos del objeto a clasificar; 
    '''          BX1,BY1 e BX2,BY2 son los extremos del área de selección
    ''' </remarks>
    Protected Shared Function ObjetoVisibleArea(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, _
                                    ByVal BX1 As Single, ByVal BY1 As Single, ByVal BX2 As Single, ByVal BY2 As Single) As Boolean
        Dim Coord(,) As Single, Dib As Integer, TempSng As Single, Visible As Boolean

        ' Row 0 holds X and row 1 holds Y. Columns 0 to 3 are the corners at min X/min Y, max
        ' X/min Y, max X/max Y and min X/max Y.
        ReDim Coord(1, 3)
        'Ponemos las coordenadas del objeto en formato 2x4 (X,Y de 4 puntos, vértices)
        If X2 < X1 Then Coord(0, 0) = X2 Else Coord(0, 0) = X1
        If Y2 < Y1 Then Coord(1, 0) = Y2 Else Coord(1, 0) = Y1
        Coord(0, 1) = Coord(0, 0) + Math.Abs(X2 - X1) : Coord(1, 1) = Coord(1, 0)
        Coord(0, 2) = Coord(0, 1) : Coord(1, 2) = Coord(1, 1) + Math.Abs(Y2 - Y1)
        Coord(0, 3) = Coord(0, 0) : Coord(1, 3) = Coord(1, 2)

        ' The selection box is normalised so that BX1 <= BX2 and BY1 <= BY2, in any drag
        ' direction.
        If BX2 < BX1 Then TempSng = BX1 : BX1 = BX2 : BX2 = TempSng
        If BY2 < BY1 Then TempSng = BY1 : BY1 = BY2 : BY2 = TempSng

        Visible = False
        'la ventana de selección está totalmente contenida al objeto
        Visible = Coord(0, 0) <= BX1 And Coord(1, 0) <= BY1
        Visible = Visible And Coord(0, 2) >= BX2 And Coord(1, 2) >= BY2
        If Visible Then Return True

        ' This catches any object corner inside the box, including an object that lies wholly
        ' inside it.
        For Dib = 0 To 3
            If Coord(0, Dib) >= BX1 And Coord(0, Dib) <= BX2 And Coord(1, Dib) >= BY1 And Coord(1, Dib) <= BY2 Then
                Return True
            End If
        Next

        ' The object spans the box vertically, so it overlaps if its left or right edge X falls
        ' within the box.
        If Coord(1, 0) <= BY1 And Coord(1, 2) >= BY2 Then
            For Dib = 0 To 2 Step 2
                If Coord(0, Dib) >= BX1 And Coord(0, Dib) <= BX2 Then
                    Return True
                End If
            Next
        End If
        ' The object spans the box horizontally, so it overlaps if its bottom or top edge Y falls
        ' within the box. If no test matches, the function ends and returns False, the Boolean
        ' default.
        If Coord(0, 3) <= BX1 And Coord(0, 1) >= BX2 Then
            For Dib = 0 To 2 Step 2
                If Coord(1, Dib) >= BY1 And Coord(1, Dib) <= BY2 Then
                    Return True
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Devuelve un valor indicando si el objeto está dentro del área visible
    ''' </summary>
    ''' <param name="X1">Coordenada UTM del objeto</param>
    ''' <param name="Y1">Coordenada UTM del objeto</param>
    ''' <param name="X2">Coordenada UTM del extremo opuesto del objeto</param>
    ''' <param name="Y2">Coordenada UTM del extremo opuesto del objeto</param>
    Protected Shared Function ObjetoVisible(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As Boolean
        Dim Coord(,) As Single, Dib As Integer, Visible As Boolean

        ReDim Coord(1, 3)
        ' Corners are converted to drawing coordinates and tested against the 0..AnchoGraf by
        ' 0..AltoGraf client area. The min/max normalisation absorbs the inverted Y.
        X1 = Geo2DibX(X1) : Y1 = Geo2DibY(Y1)
        X2 = Geo2DibX(X2) : Y2 = Geo2DibY(Y2)
        'Ponemos las coordenadas del objeto en formato 2x4 (X,Y de 4 puntos, vértices)
        If X2 < X1 Then Coord(0, 0) = X2 Else Coord(0, 0) = X1
        If Y2 < Y1 Then Coord(1, 0) = Y2 Else Coord(1, 0) = Y1
        Coord(0, 1) = Coord(0, 0) + Math.Abs(X2 - X1) : Coord(1, 1) = Coord(1, 0)
        Coord(0, 2) = Coord(0, 1) : Coord(1, 2) = Coord(1, 1) + Math.Abs(Y2 - Y1)
        Coord(0, 3) = Coord(0, 0) : Coord(1, 3) = Coord(1, 2)
        Visible = False
        Visible = Coord(0, 0) <= 0 And Coord(1, 0) <= 0
        Visible = Visible And Coord(0, 2) >= AnchoGraf And Coord(1, 2) >= AltoGraf
        If Visible Then Return True

        For Dib = 0 To 3
            If Coord(0, Dib) >= 0 And Coord(0, Dib) <= AnchoGraf _
                             And Coord(1, Dib) >= 0 And Coord(1, Dib) <= AltoGraf Then
                Return True
            End If
        Next

        If Coord(1, 0) <= 0 And Coord(1, 2) >= AltoGraf Then
            For Dib = 0 To 2 Step 2
                If Coord(0, Dib) >= 0 And Coord(0, Dib) <= AnchoGraf Then
                    Return True
                End If
            Next
        End If

        If Coord(0, 3) <= 0 And Coord(0, 1) >= AnchoGraf Then
            For Dib = 0 To 2 Step 2
                If Coord(1, Dib) >= 0 And Coord(1, Dib) <= AltoGraf Then
                    Return True
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Devuelve un valor indicando si el objeto está dentro del área visible
    ''' </summary>
    ''' <param name="X1">Coordenada DIBUJO del objeto</param>
    ''' <param name="Y1">Coordenada DIBUJO del objeto</param>
    ''' <param name="X2">Coordenada DIBUJO del extremo opuesto del objeto</param>
    ''' <param name="Y2">Coordenada DIBUJO del extremo opuesto del objeto</param>
    Protected Shared Function ObjetoVisiblePantalla(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As Boolean
        Dim Coord(,) As Single, Dib As Integer, Visible As Boolean

        ReDim Coord(1, 3)
        'Ponemos las coordenadas del objeto en formato 2x4 (X,Y de 4 puntos, vértices)
        If X2 < X1 Then Coord(0, 0) = X2 Else Coord(0, 0) = X1
        If Y2 < Y1 Then Coord(1, 0) = Y2 Else Coord(1, 0) = Y1
        Coord(0, 1) = Coord(0, 0) + Math.Abs(X2 - X1) : Coord(1, 1) = Coord(1, 0)
        Coord(0, 2) = Coord(0, 1) : Coord(1, 2) = Coord(1, 1) + Math.Abs(Y2 - Y1)
        Coord(0, 3) = Coord(0, 0) : Coord(1, 3) = Coord(1, 2)
        Visible = False
        Visible = Coord(0, 0) <= 0 And Coord(1, 0) <= 0
        Visible = Visible And Coord(0, 2) >= AnchoGraf And Coord(1, 2) >= AltoGraf
        If Visible Then Return True

        For Dib = 0 To 3
            If Coord(0, Dib) >= 0 And Coord(0, Dib) <= AnchoGraf _
                             And Coord(1, Dib) >= 0 And Coord(1, Dib) <= AltoGraf Then
                Return True
            End If
        Next

        If Coord(1, 0) <= 0 And Coord(1, 2) >= AltoGraf Then
            For Dib = 0 To 2 Step 2
                If Coord(0, Dib) >= 0 And Coord(0, Dib) <= AnchoGraf Then
                    Return True
                End If
            Next
        End If

        If Coord(0, 3) <= 0 And Coord(0, 1) >= AnchoGraf Then
            For Dib = 0 To 2 Step 2
                If Coord(1, Dib) >= 0 And Coord(1, Dib) <= AltoGraf Then
                    Return True
                End If
            Next
        End If

    End Function

    Public Shared Sub CentrarVentana(ByVal P1 As System.Drawing.PointF, ByVal P2 As System.Drawing.PointF)
        Dim GeoAnc, GeoAlt, Dist, VentDimX, VentDimY As Double
        Dim TamX, TamY As Single, PantMB, PantC As Drawing.PointF

        TamX = P1.X - P2.X
        TamY = P1.Y - P2.Y

        ' On a one-line If, everything after Else belongs to the Else branch. So TamX is only
        ' negated there, which leaves it positive and PantMB at the smaller corner.
        If TamX > 0 Then PantMB.X = P2.X Else PantMB.X = P1.X : TamX = -1 * TamX
        If TamY > 0 Then PantMB.Y = P2.Y Else PantMB.Y = P1.Y : TamY = -1 * TamY
        ' Dist is the ratio between the box size in pixels and the view size. Taking the larger of
        ' the two ratios makes both dimensions fit.
        GeoAnc = (Geo2DibX(TamX) - Geo2DibX(0)) : GeoAlt = (Geo2DibY(0) - Geo2DibY(TamY))
        Dist = GeoAnc / AnchoGraf
        If Dist < GeoAlt / AltoGraf Then Dist = GeoAlt / AltoGraf
        ' For example, a box twice as wide as the view gives Dist = 2, so Esc is halved.
        Esc = Esc / Dist
        ' After clamping, the box may not exactly fill or fit the view.
        If Esc > ZMax Then Esc = ZMax
        If Esc < ZMin Then Esc = ZMin
        ' The visible extent is measured again at the new scale before centring.
        GeoAnc = Math.Abs(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
        GeoAlt = Math.Abs(Dib2GeoY(AltoGraf) - Dib2GeoY(0))
        PantC.X = PantMB.X + TamX / 2
        PantC.Y = PantMB.Y + TamY / 2
        VentDimX = OrigX + GeoAnc / 2
        VentDimY = OrigY + GeoAlt / 2
        ' This shifts the origin so the view centre lands on the box centre. For example, OrigX
        ' 1000 with visible width 400 gives a centre of 1200. A box centre of 1500 then gives
        ' OrigX = 1000 - (1200 - 1500) = 1300.
        OrigX = OrigX - (VentDimX - PantC.X)
        OrigY = OrigY - (VentDimY - PantC.Y)
        CamCONF = True : BoolSaveUndo = True

    End Sub

    ''' <summary>
    ''' Realiza un centrado y escalado de la ventana, sobre la zona indicada
    ''' </summary>
    ''' <param name="X">Coordenada UTM inferior izquierda de la nueva ventana</param>
    ''' <param name="Y">Coordenada UTM inferior izquierda de la nueva ventana</param>
    ''' <param name="Ancho">Dimensión de la nueva ventana</param>
    ''' <param name="Alto">Dimensión de la nueva ventana</param>
    Public Shared Sub CentrarVentana(ByVal X As Double, ByVal Y As Double, ByVal Ancho As Double, ByVal Alto As Double)
        Dim GeoAnc, GeoAlt, Dist, VentDix, VentDiy, VentOrig, VentDim, PantMB, PantC As Double

        GeoAnc = (Geo2DibX(Ancho) - Geo2DibX(0))
        ' Geo2DibY decreases as Y grows, so the operands are reversed to keep GeoAlt positive.
        GeoAlt = (Geo2DibY(0) - Geo2DibY(Alto))
        Dist = GeoAnc / AnchoGraf
        If Dist < GeoAlt / AltoGraf Then Dist = GeoAlt / AltoGraf
        Esc = Esc / Dist
        If Esc > ZMax Then Esc = ZMax
        If Esc < ZMin Then Esc = ZMin
        VentDix = Math.Abs(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
        VentDiy = Math.Abs(Dib2GeoY(AltoGraf) - Dib2GeoY(0))
        PantC = X + (Ancho / 2)
        PantMB = Y + (Alto / 2)
        VentOrig = OrigX + (VentDix / 2)
        VentDim = OrigY + (VentDiy / 2)
        OrigX = OrigX - (VentOrig - PantC)
        OrigY = OrigY - (VentDim - PantMB)
        CamCONF = True : BoolSaveUndo = True

    End Sub

#End Region

#Region " Métodos de IO "

    Public Sub VerificarArea()
        With AreaPlano
            AltoGraf = .ClientSize.Height : AnchoGraf = .ClientSize.Width
            ' A Bitmap cannot be created with a zero dimension, as with a minimised control.
            ' VentVal is still set in that case.
            If AltoGraf > 0 And AnchoGraf > 0 Then
                ' Each call creates a new bitmap, and Graficos is rebound to it.
                ' 32 bits: Mono's picture box shows a 24-bit image that Graficos keeps drawing on as it first was.
                If Graficos IsNot Nothing Then Graficos.Dispose() ' released while its image is alive; Mono frees them in any order
                .Image = New Bitmap(AnchoGraf, AltoGraf, PixelFormat.Format32bppRgb)
                Graficos = Drawing.Graphics.FromImage(.Image)
                Graficos.Clear(.BackColor)
            End If
        End With
        VentVal = True
    End Sub
    ''' <summary>
    ''' Efectúa el redibujado de los objetos sin realizar salvado de undo
    ''' </summary>
    Public Sub Regenerar()
        Dim CoordVis As System.Drawing.RectangleF, CambioArea As Boolean

        CancelRedraw = False
        LastMousePosY = -1 : LastMousePosX = -1
        ' The picture box is disabled during the redraw so mouse input is ignored. Setting
        ' LastMousePos to -1 forgets the previous pointer position.
        AreaPlano.Enabled = False

        CoordVis.X = Dib2GeoX(0)
        ' Drawing Y 0 is the top, which is the largest map Y, so the rectangle origin is taken at
        ' the bottom pixel row.
        CoordVis.Y = Dib2GeoY(AreaPlano.ClientSize.Height)
        CoordVis.Width = Dib2GeoX(AreaPlano.ClientSize.Width) - CoordVis.X
        CoordVis.Height = Dib2GeoY(0) - CoordVis.Y

        ' The change is detected before the redraw, and CambioVentana is raised only afterwards.
        CambioArea = CoordVis.X <> AreaVis.X Or CoordVis.Y <> AreaVis.Y Or _
                        CoordVis.Width <> AreaVis.Width Or CoordVis.Height <> AreaVis.Height
        Redibujar(True, True, True)

        RedCoord(Nothing)
        DibPunCal()
        If CambioArea Then RaiseEvent CambioVentana()

        AreaPlano.Enabled = True

    End Sub
    ''' <summary>
    ''' Borra el dibujo de la ventana
    ''' </summary>
    Public Sub Borrar()
        Graficos.Clear(AreaPlano.BackColor)
        ' ImaResp receives a copy of the cleared image, not the live bitmap.
        ImaResp = AreaPlano.Image.Clone
        AreaPlano.Refresh()
    End Sub

#End Region

End Class
