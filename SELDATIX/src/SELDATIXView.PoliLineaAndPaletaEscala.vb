Option Explicit On
Option Strict On
Option Infer Off
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Math
Imports System.Drawing.Imaging
Imports WELTEZO.clsFileTypes
Imports WELTEZO
Imports WELTEZO.Geometria
Imports Crisis.Geometry
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports SELDATIX.clsShapeFile
Imports WELTEZO.HazGrid
Imports System.Windows
Partial Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"


    'La Clase Capa ahora pertenece al dominio del documento Vista (SeldatixView)
    Partial Public Class Capa

#Region "Clases"
        'Clase capa de tipo Linea
        Partial Class PoliLinea
#Region "Variables Globales"
            'Datos de la Linea/Poligono
#End Region

            'Borrar un Punto
            Public Sub Remove(ByVal Indice As Integer)
                Dim i As Integer
                ' Only lines built from a point list can be edited; lines backed by a shape file
                ' are left unchanged.
                If Not ShapAso Is Nothing Then Exit Sub
                If Puntos Is Nothing Then Exit Sub
                ' Elements after Indice move one place left. Indice must be between 0 and Length -
                ' 1.
                For i = Indice To Puntos.Length - 2
                    Puntos(i) = Puntos(i + 1)
                Next i
                ' Removing the only point leaves Puntos as Nothing rather than a zero-length
                ' array. After that, InsertTo does nothing.
                If Puntos.Length - 2 >= 0 Then
                    ReDim Preserve Puntos(Puntos.Length - 2)
                Else
                    Puntos = Nothing
                    Puntos = Nothing
                End If
            End Sub
            'Insertar un Punto
            Public Sub InsertTo(ByVal Indice As Integer, ByVal Punto As PointF)
                Dim i As Integer
                If Not ShapAso Is Nothing Then Exit Sub
                ' At least one point must already exist to insert.
                If Puntos Is Nothing Then Exit Sub
                ' The array grows by one. Elements from Indice on then move right, so Indice may
                ' range from 0 to the old Length, where the old Length appends. For example,
                ' inserting at 1 into 3 points copies slot 2 to 3 and slot 1 to 2, then writes
                ' slot 1.
                ReDim Preserve Puntos(Puntos.Length)
                For i = Puntos.Length - 1 To Indice + 1 Step -1
                    Puntos(i) = Puntos(i - 1)
                Next i
                Puntos(Indice) = Punto
            End Sub
            'Genera: Si o no
            'Propietario: Linea/Poligono
            'Determina si la linea del poligono es entregada o no 
            Public Property Hide() As Boolean
                Get
                    Hide = Hid
                End Get
                Set(ByVal Value As Boolean)
                    ' Hid is the user's choice; Vis is only recomputed by the next Redibujar or
                    ' RedibujarLimite.
                    Hid = Value
                End Set
            End Property

            'Genera: Valor minimo de X
            'Propietario: Linea/Poligono
            'Retorna el valor minimo de las coordenadas en X de la linea
            'Remarks: Se chequea por que la linea puede estar o no dentro de una capa
            '         Si no esta en una capa se toman las coordenadas sin la escala global
            '         los datos se calculan a partir de la variable miembro LMinX
            Public ReadOnly Property MinX() As Single
                Get
                    Dim MinimoX As Single
                    ' The limit is scaled about the box centre. With LMinX = 0, LMaxX = 10 and
                    ' EscPol = 2, this gives (0 - 5) * 2 + 5 = -5, then the layer's EscGlo widens
                    ' it further.
                    MinimoX = (LMinX - CentroX) * EscPol
                    If Not IsNothing(Cap) Then MinimoX = MinimoX * Cap.EscGlo
                    MinimoX = MinimoX + CentroX
                    MinX = MinimoX
                End Get
            End Property

            'Genera: Valor minimo de Y
            'Propietario: Linea/Poligono
            'Retorna el valor minimo de las coordenadas en Y de la linea
            'Remarks: Se chequea por que la linea puede estar o no dentro de una capa
            '         Si no esta en una capa se toman las coordenadas sin la escala global
            '         los datos se calculan a partir de la variable miembro LMinY
            Public ReadOnly Property MinY() As Single
                Get
                    Dim MinimoY As Single
                    MinimoY = (LMinY - CentroY) * EscPol
                    If Not IsNothing(Cap) Then MinimoY = MinimoY * Cap.EscGlo
                    MinimoY = MinimoY + CentroY
                    MinY = MinimoY
                End Get
            End Property

            'Genera: Valor maximo de X
            'Propietario: Linea/Poligono
            'Retorna el valor maximo de las coordenadas en X de la linea
            'Remarks: Se chequea por que la linea puede estar o no dentro de una capa
            '         Si no esta en una capa se toman las coordenadas sin la escala global
            '         los datos se calculan a partir de la variable miembro LMaxX
            Public ReadOnly Property MaxX() As Single
                Get
                    Dim MaximoX As Single
                    MaximoX = (LMaxX - CentroX) * EscPol
                    If Not IsNothing(Cap) Then MaximoX = MaximoX * Cap.EscGlo
                    MaximoX = MaximoX + CentroX
                    MaxX = MaximoX
                End Get
            End Property

            'Genera: Valor maximo de Y
            'Propietario: Linea/Poligono
            'Retorna el valor maximo de las coordenadas en Y de la linea
            'Remarks: Se chequea por que la linea puede estar o no dentro de una capa
            '         Si no esta en una capa se toman las coordenadas sin la escala global
            '         los datos se calculan a partir de la variable miembro LMaxY
            Public ReadOnly Property MaxY() As Single
                Get
                    Dim MaximoY As Single
                    MaximoY = (LMaxY - CentroY) * EscPol
                    If Not IsNothing(Cap) Then MaximoY = MaximoY * Cap.EscGlo
                    MaximoY = MaximoY + CentroY
                    MaxY = MaximoY
                End Get
            End Property

            'Genera: Posicion en X del poligono
            'Propietario: Linea/Poligono
            'Retorna el centroide del poligono en X
            'Remarks: Sumando los extremos superiores de X (LMaxX)  e inferiores de X (LMinX)
            '         se divide por la mitad y se obtiene el valor del centroide
            Public ReadOnly Property CentroX() As Single
                Get
                    ' This is the midpoint of the raw limits, without scale or RelX. For example,
                    ' 2 and 8 give 5. If the limits are still infinite, the result is NaN.
                    CentroX = ((LMaxX + LMinX) / 2.0F)
                End Get
            End Property

            'Genera: Posicion en Y del poligono
            'Propietario: Linea/Poligono
            'Retorna el centroide del poligono en Y
            'Remarks: Sumando los extremos superiores de Y (LMaxY)  e inferiores de Y (LMinY)
            '         se divide por la mitad y se obtiene el valor del centroide
            Public ReadOnly Property CentroY() As Single
                Get
                    CentroY = ((LMaxY + LMinY) / 2.0F)
                End Get
            End Property

            'Genera: Si o no
            'Propietario: Linea/Poligono
            'Retorna si el poligono es visible o no
            'Remarks: Un poligono es visible si y solo si:
            '         - Si su capa padre es visible
            '         - Si el Marco pantalla intersepta la mitad del Spot
            '           asociada a la Capa padre
            '         - Si el Poligono fue dibujado y no esta oculto
            Public ReadOnly Property Visible() As Boolean
                Get
                    ' Vis is set only by drawing, so this reflects the last redraw as well as the
                    ' parent layer.
                    If Not IsNothing(CapaPadre) Then
                        If CBool(Not CapaPadre.Visible) Then Visible = False : Exit Property
                        If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, _
                            CapaPadre.LMaxX, CapaPadre.LMaxY) Then Visible = False : Exit Property
                    End If
                    Visible = Vis And Not Hid
                End Get
            End Property

            'Genera: _
            ' Limite Maximo y Minimos del poligono
            'Propietario: Linea/Poligono
            'Remarks: Calcula el limite maximo y minimo del poligono
            '         Si el Shape no es nulo actualiza de acuerdo al Marco
            '         Presente desplazado y sin aplicar Escala Global.
            '         Es decir, estos datos seran cambiados por el
            '         AREA de TRABAJO en Geográficas
            Protected Friend Sub CalLimites()
                Dim x As Integer
                Dim CI, CS As PointF
                If Not IsNothing(ShapAso) Then
                    'Obtiene los limites Maximos y Minimos del SHAPE
                    TipSha = ShapAso.MaxMinSHAPE(ID, CI, CS, ContPun)
                    ' Any other shape type leaves Cerrada unchanged.
                    Select Case TipSha
                        Case TipoShape.Polyline, TipoShape.PolylineM, TipoShape.PolylineZ
                            Cerrada = False
                        Case TipoShape.Polygon, TipoShape.PolygonM, TipoShape.PolygonZ
                            Cerrada = True
                        Case TipoShape.MultiPatch
                            Cerrada = True
                    End Select
                    LMaxY = CI.Y : LMaxX = CI.X 'Máximos
                    LMinY = CS.Y : LMinX = CS.X 'Minimos
                Else
                    ' Starting from opposite infinities lets the first point set all four limits.
                    LMaxY = Single.NegativeInfinity
                    LMaxX = Single.NegativeInfinity
                    LMinY = Single.PositiveInfinity
                    LMinX = Single.PositiveInfinity
                    'ContPun es la cantidad de datos y se actualiza
                    For x = 0 To ContPun Step 1
                        'Recorre y comprueba cuales son los valores maximos y minimos
                        If (LMaxY < Puntos(x).Y) Then LMaxY = Puntos(x).Y
                        If (LMinY > Puntos(x).Y) Then LMinY = Puntos(x).Y
                        If (LMaxX < Puntos(x).X) Then LMaxX = Puntos(x).X
                        If (LMinX > Puntos(x).X) Then LMinX = Puntos(x).X
                    Next x
                End If
            End Sub

            'Genera:Cadena de caracteres
            'Propietario: Linea/poligono
            'Devuelve los datos de la linea/poligono asociado a la columna col
            'Advertencias: Generador de Error
            Public Function Datos(ByVal Col As String) As String
                Datos = ""
                Try
                    ' ID is used as the row position in TablaObjetos. Any failure (no layer, row
                    ' or column, or a value that cannot convert) returns an empty string.
                    Datos = CType(Cap.TablaObjetos.Rows(ID).Item(Col), String)
                Catch
                End Try
                Return Datos
            End Function

            'Genera: Dibujo del Poligono
            'Propietario: Linea/poligono
            'Remarks: Convierte las coordenadas geograficas a dispositivo y dibuja 
            '         el poligono utilizando las propiedades asignadas
            Public Sub Redibujar()
                'Usado para calcular la longitud (Long. línea diag. mbr del poli)
                Dim Longitud, ancho, alto As Double
                Dim Ind As Integer              'Indice para el FOR
                Dim IndUlt As Integer           'Mantiene la posicion de la posicion ultima ocurrencia visible
                Dim Punto As Integer
                Dim IndFor() As Single
                Dim Limite As Integer
                Dim CentroXfis, CentroYfis As Single
                Dim Y As Single                 'Distancia de los puntos al centroide
                Dim MaxX, MaxY, MinX, MinY As Single    'Limites del poligono en coordenadas pantalla
                Dim EscGenGlo As Single = 1.0F  'Escala global aplicada al poligono
                Dim ItsFill, ItsLine As Boolean
                Dim LineaPuntos() As System.Drawing.Point
                Dim BrochaUsada As Brush
                Dim NomPol As String = ""
                Dim MedID As SizeF
                Dim CentroPOL As New PointF
                'Propiedade CURVA
                Dim LNumPun(), Indi, PUI As Integer
                Dim CambioDat() As Double
                Dim PrimerPunto As Integer
                Dim Color1, Color3 As Color
                Dim MiMaxVar, MaxVary As Single
                'Actualiza la visibilidad
                IndUlt = -1 : Vis = False
                'Si el spot no esta asociado a una capa => No es visible
                If IsNothing(Cap) Then
                    Exit Sub
                Else
                    'Verifica si el numero de puntos es > 0
                    If Not ShapAso Is Nothing Then
                        If ContPun < 0 Then
                            Exit Sub
                        End If
                    Else
                        'Verifica si tiene puntos asociados
                        If Puntos Is Nothing Then Exit Sub
                        'Verifica que tenga mas de un punto
                        If Puntos.Length <= 1 Then Exit Sub
                    End If
                    'Si no la linea es oculta => No es visible
                    If Hid Then Exit Sub
                    '(Centro en X e Y en coordenadas pantalla),
                    'la Escala global (EscGenGlo) de la capa
                    MaxX = CSng(Geo2DibX(LMaxX + RelX)) : MaxY = CSng(Geo2DibY(LMaxY + RelY))
                    MinX = CSng(Geo2DibX(LMinX + RelX)) : MinY = CSng(Geo2DibY(LMinY + RelY))
                    'Si el Poligono esta inscrito en la pantalla
                    'De lo contrario, se sale visible=no
                    If Not ObjetoVisiblePantalla(MinX, MaxY, MaxX, MinY) Then Exit Sub
                    Vis = True
                    'La brocha usada para dibujar los poligonos
                    'se usa para rellenar el interior
                    'si la Transparencia = 0
                    't = 0 Faltó chequear si (b = 0) => No pintar
                    BrochaUsada = Broc
                    'Chequea si la figura no es ni transparente ni color de relleno transparente
                    Color1 = CType(BrochaUsada, SolidBrush).Color
                    ' Only the exact ARGB of Color.Transparent counts as no fill; other colors
                    ' with zero alpha still count as filled.
                    ItsFill = Not (Color1.ToArgb = Color.Transparent.ToArgb)

                    Color3 = Lap.Color
                    ItsLine = Not (Color3.ToArgb = Color.Transparent.ToArgb)

                    If (ItsFill = False) And (ItsLine = False) Then Exit Sub

                    'Cálculo para hallar el largo de la diagonal.
                    ancho = MaxX - MinX ' Ancho del Mbr del Polígono
                    alto = MinY - MaxY  ' Alto del Mbr del Polígono
                    'Longitud es la medición de la diagonal del mbr del polígono
                    Longitud = Abs(ancho * alto)
                    'Si la longitud es de 1x1 pixel no ha necesidad de pintarla
                    If Longitud <= 5 Then Graficos.DrawLine(Lap, MinX, MaxY, MaxX, MinY) : Exit Sub
                    'Convierte del Centro en x e y en Geográficas a Coordenadas Pantalla
                    CentroXfis = ((LMaxX + LMinX) / 2.0F)
                    CentroYfis = ((LMaxY + LMinY) / 2.0F)
                    'Escala Global de los poligonos
                    If Not IsNothing(Cap) Then EscGenGlo = Cap.EscalaGlo
                    'Lapiz que se utiliza para dibujar el poligono
                    Dim MyLap As Pen = Lap
                    'Seleccionado con borde
                    'Lo grafica con el color de Selección LapSelec
                    If (Sel = TipoSelección.Borde) Then
                        MyLap = LapSelec
                        ItsLine = True
                        'Seleccionado Lleno
                    ElseIf (Sel = TipoSelección.Lleno) Then
                        'El poligono es seleccionado LLENO
                        ItsFill = True
                        BrochaUsada = BrocSelec
                    Else 'El poligono no es seleccionado
                        If ItsFill Then
                            Dim MyColor As Color
                            Dim TransBr As SolidBrush = CType(BrochaUsada, SolidBrush)
                            ' Alpha comes from Cap.TransFondo, which must be between 0 and 1 or
                            ' FromArgb throws. For example, 0.5 gives CInt(127.5) = 128, because
                            ' CInt rounds halves to even.
                            MyColor = Color.FromArgb(CInt(255 * Cap.TransFondo), CType(TransBr.Color, Color).R, CType(TransBr.Color, Color).G, CType(TransBr.Color, Color).B)
                            If TransBr.Color <> MyColor Then
                                ' TransBr is the same object as Broc, so the stored fill brush
                                ' keeps the layer alpha after this call. The check avoids
                                ' reassigning an unchanged color.
                                TransBr.Color = MyColor
                            End If
                            BrochaUsada = TransBr
                        End If
                    End If
                    ' Only closed types (polygon, multipatch) are ever filled. An open line
                    ' selected as Lleno gets no fill and is drawn only if its pen is not
                    ' transparent.
                    ItsFill = ItsFill And Cerrada
                    If (ItsFill = False) And (ItsLine = False) Then Exit Sub
                    'Variables para el manejo del Máximo y Mínimo, SELDATIX 2.00
                    If IsNothing(ShapAso) Then
                        ReDim LineaPuntos(Puntos.Length - 1)
                        'Si el SHAPE Asociado es Nulo, se asume la posición de los Puntos Leídos
                        For Punto = 0 To Puntos.Length - 1
                            ' Each point is scaled about the box centre, then shifted by RelX.
                            ' With centre 5, point 7, EscPol 2 and EscGenGlo 1, the result is (7 -
                            ' 5) * 2 + 5 = 9.
                            MiMaxVar = (Puntos(Punto).X - CentroXfis) * EscPol * EscGenGlo + CentroXfis
                            MaxVary = (Puntos(Punto).Y - CentroYfis) * EscPol * EscGenGlo + CentroYfis
                            'Genera el conjunto de puntos de la línea aplicando: escala global, 
                            'escala puntual, y desplazamiento "Geográfico + Coordenada Relativa"
                            LineaPuntos(Punto).X = CInt(Geo2DibX(MiMaxVar + RelX))
                            LineaPuntos(Punto).Y = CInt(Geo2DibY(MaxVary + RelY))
                        Next Punto
                        'Hay suavizado en la linea
                        If Suav <> 0 Then
                            'el poligono esta lleno
                            If ItsFill Then Graficos.FillClosedCurve(BrochaUsada, LineaPuntos, FillMode.Winding, Suav)
                            'Hay borde
                            If ItsLine Then Graficos.DrawCurve(MyLap, LineaPuntos, Suav)
                        Else
                            If ItsFill Then Graficos.FillPolygon(BrochaUsada, LineaPuntos)
                            ' DrawLines joins consecutive points only. An outline closes only when
                            ' the last point repeats the first.
                            If ItsLine Then Graficos.DrawLines(MyLap, LineaPuntos)
                        End If
                    Else
                        'Llama a la rutina que retorna los Puntos del Poligono
                        TipSha = ShapAso.PointsSHAPE(ID, CambioDat, LNumPun)
                        If TipSha = TipoShape.Null_Shape Then Exit Sub
                        'Redimensiona la variable que almacena la Posición de los Puntos
                        ReDim Preserve LNumPun(LNumPun.Length)
                        'Guarda la última Posición de los puntos
                        LNumPun(LNumPun.Length - 1) = ContPun + 1
                        'Genera el conjunto de Puntos de la Línea aplicando: Escala Puntual, Escala Genérica
                        'y Desplazamiento "Geográfico+Coordenada Relativa"
                        For Indi = 0 To LNumPun.Length - 2
                            'Posición del primer Punto de la Sección Los indices se utilizaron para tener un
                            'ciclo de Archivo Directo (Arreglo)
                            PrimerPunto = LNumPun(Indi)
                            'Posición del último punto de la Sección.
                            PUI = LNumPun(Indi + 1) - 1
                            'Se Dimensiona el Tamaño según SECCION del Arreglo
                            ReDim LineaPuntos(PUI - PrimerPunto)
                            For Punto = PrimerPunto To PUI
                                MiMaxVar = CType(((CambioDat(2 * Punto) - CentroXfis) * EscPol * EscGenGlo) + CentroXfis, Single)
                                MaxVary = CType(((CambioDat((2 * Punto) + 1) - CentroYfis) * EscPol * EscGenGlo) + CentroYfis, Single)
                                'Genera el conjunto de Puntos de la Línea aplicando: escala puntual, Escala Genérica
                                'y desplazamiento "Geográfico+Coordenada Relativa"
                                'RelX y RelY son variables relativas de las Coordenadas X,y para cada Capa
                                LineaPuntos(Punto - PrimerPunto).X = CType(Geo2DibX(MiMaxVar + RelX), Integer)
                                LineaPuntos(Punto - PrimerPunto).Y = CType(Geo2DibY(MaxVary + RelY), Integer)
                            Next Punto

                            'Pinta el Polígono
                            'Ajusta la Curvatura
                            If Suav <> 0 Then
                                'Rellena el Polígono...
                                If ItsFill And (Indi = 0) Then Graficos.FillClosedCurve(BrochaUsada, LineaPuntos, FillMode.Winding, Suav)
                                If ItsLine Then Graficos.DrawCurve(MyLap, LineaPuntos, Suav)
                            Else
                                'Rellena el Polígono...
                                If ItsFill And (Indi = 0) Then Graficos.FillPolygon(BrochaUsada, LineaPuntos)
                                If ItsLine Then Graficos.DrawLines(MyLap, LineaPuntos)
                            End If
                        Next Indi
                    End If
                    'Si longitudTag es 0 No dibuje más (Sale)
                    'Si longitudCap = 0 No dibuje más (Sale)
                    'Esto hace que el programa sea más rápido
                    If Not (Cap.VerTag Or Cap.VerID) Then Exit Sub
                    If Cap.VerTag Then NomPol = Tag
                    ' For example, Tag "Zona" with ID 7 gives "Zona[7]". With only VerID set, the
                    ' label is "[7]".
                    If Cap.VerID Then NomPol = NomPol + "[" + CStr(ID) + "]"
                    'Actualiza la posición del Centroide
                    CentroPOL.X = CSng(Geo2DibX((LMaxX + LMinX) / 2.0F))
                    CentroPOL.Y = CSng(Geo2DibY((LMaxY + LMinY) / 2.0F))
                    'Selecciona el ID del poligono
                    If Not Cerrada Then
                        'Si el poligono es abierto reduce el centroide al más cercano con relación al centro geométrico
                        Limite = -1
                        ' IndFor collects the indices of vertices inside the drawing area. For
                        ' shape-backed lines, LineaPuntos holds only the last part drawn.
                        ReDim IndFor(LineaPuntos.Length - 1)
                        For Ind = 0 To LineaPuntos.Length - 1
                            If LineaPuntos(Ind).X >= 0 And LineaPuntos(Ind).X <= AnchoGraf Then
                                If LineaPuntos(Ind).Y >= 0 And LineaPuntos(Ind).Y <= AltoGraf Then
                                    Limite = Limite + 1
                                    IndFor(Limite) = Ind
                                End If
                            End If
                        Next Ind
                        ' If no vertex is on screen, no label is drawn.
                        If Limite < 0 Then Exit Sub
                        ReDim Preserve IndFor(Limite)
                        ' CentroXfis now holds the smallest squared distance found and CentroYfis
                        ' the index of that vertex.
                        CentroXfis = Single.PositiveInfinity
                        CentroYfis = -1
                        For Ind = 0 To Limite
                            ' Squared distance is enough to compare. The strict comparison keeps
                            ' the first vertex among ties.
                            Y = CSng((LineaPuntos(CInt(IndFor(Ind))).X - CentroPOL.X) ^ 2.0#)
                            Y = CSng(Y + (LineaPuntos(CInt(IndFor(Ind))).Y - CentroPOL.Y) ^ 2.0#)
                            If CentroXfis > Y Then
                                CentroYfis = IndFor(Ind)
                                CentroXfis = Y
                            End If
                        Next Ind
                        CentroPOL = CType(LineaPuntos(CInt(CentroYfis)), PointF)
                    End If
                    'Dibuja el ID del poligono
                    'Calcula el tamaño de la cadena de caracteres a imprimir (Para Centrarlo)
                    MedID = Graficos.MeasureString(NomPol, Cap.Fuente)
                    'Centra el ID del poligono en base a su centroide calculado
                    CentroPOL.X = CentroPOL.X - (MedID.Width / 2.0F)
                    CentroPOL.Y = CentroPOL.Y - (MedID.Height / 2.0F)
                    'Dibuja el ID del poligono
                    Graficos.DrawString(NomPol, Cap.Fuente, CType(Cap.TextoBrocha, Brush), CentroPOL)
                End If
            End Sub


            'Redibuja un limite del poligono
            'Recibe: La Pluma para dibujar el limite del Poligono
            'Remarks: Sale del Sub si el número de puntos del Marco del Poligono es menor a 2
            '         Activa la Visibilidad del Poligono si no esta oculto

            Public Sub RedibujarLimite(ByVal Lapiz As Pen)
                ' ShapAso is used below without a check, so this applies to shape-backed lines.
                Dim CambioDat() As Double         'Almacena los datos de la línea
                Dim LNumPun() As Integer
                'Si el Número de Puntos del Marco es menor a dos, 
                'No tiene con que dibujar (Sale)
                If ContPun <= 0 Then Exit Sub
                ' Vis is set before the size test, so a line too small to draw is still marked
                ' visible.
                Vis = Not Hid
                If Hid Then Exit Sub
                'La Longitud de la Diag. Del Mbr del Pol.
                Dim MaxX As Single = CSng(Geo2DibX(LMaxX))
                Dim MaxY As Single = CSng(Geo2DibY(LMaxY))
                Dim MinX As Single = CSng(Geo2DibX(LMinX))
                Dim MinY As Single = CSng(Geo2DibY(LMinY))
                'Cálculo para hallar el largo de la diagonal.
                Dim ancho As Single = MaxX - MinX 'Ancho del Mbr del Polígono
                Dim alto As Single = MinY - MaxY  'Alto del Mbr del Polígono
                ' Boxes of 4 pixels or less in either direction are skipped entirely, unlike
                ' Redibujar, which draws a diagonal.
                If (ancho <= 4.0# Or alto <= 4.0#) Then Exit Sub
                'Si la linea fue entregada o no
                'Si la Línea no está Oculta (Visible) grafica
                Vis = ObjetoVisible(LMaxX, LMaxY, LMinX, LMinY)
                If Not Vis Then Exit Sub 'No está Visible (Sale)
                Dim LineaPuntos(ContPun) As PointF
                Dim NumPunto1, NumPunto2 As Integer
                'Trae los puntos en coordenadas geograficas para ser dibujados
                ShapAso.PointsSHAPE(ID, CambioDat, LNumPun)
                'Crea el ciclo por cada poligono en el shape (POSIBLE FALLO)
                Dim Indice1 As Integer
                For Indice1 = 0 To LNumPun.Length - 1
                    NumPunto1 = LNumPun(Indice1)
                    ' No sentinel is appended here, so the last part ends at ContPun.
                    If Indice1 + 1 > LNumPun.Length - 1 Then
                        NumPunto2 = ContPun
                    Else
                        NumPunto2 = CInt(LNumPun(Indice1 + 1)) - 1
                    End If
                    ' Each part reallocates the buffer; the size given at the declaration is not
                    ' kept.
                    ReDim LineaPuntos(CInt(NumPunto2 - NumPunto1))
                    Dim Indice2 As Integer
                    For Indice2 = NumPunto1 To NumPunto2
                        LineaPuntos(CInt(Indice2 - NumPunto1)).X = CSng(Geo2DibX(CambioDat(2 * Indice2)))
                        LineaPuntos(CInt(Indice2 - NumPunto1)).Y = CSng(Geo2DibY(CambioDat((2 * Indice2) + 1)))
                    Next
                    ' Outlines are drawn open and unscaled: no EscPol, layer scale or RelX is
                    ' applied.
                    If Me.Suav <> 0 Then
                        Graficos.DrawCurve(Lapiz, LineaPuntos, Suav)
                    Else
                        Graficos.DrawLines(Lapiz, LineaPuntos)
                    End If
                Next
            End Sub
            'Priva: Liberar recursos
            Public Sub Dispose()
                ' Only this line's own pen and brush are released; the selection pen and brush are
                ' not touched.
                If Not IsNothing(Lap) Then Lap.Dispose()
                If Not IsNothing(Broc) Then Broc.Dispose()
            End Sub
#Region "Configuración del Poligono"
#Region "Salvar la configuración"
            Public Sub Save(ByVal Archivo As Integer)
                Dim Cont As Integer
                ' Record order is ID, Tag, then for point-list lines only the last index and X,Y
                ' pairs. A reader must follow the same order. Shape-backed lines write only ID and
                ' Tag.
                FilePut(Archivo, ID)
                GuardaSTR(Archivo, Tag)
                If ShapAso Is Nothing Then
                    If Puntos Is Nothing Then
                        ' An empty line writes -1 and no pairs. Three points write 2 followed by
                        ' six Single values.
                        Cont = -1
                    Else
                        Cont = Puntos.Length - 1
                    End If
                    FilePut(Archivo, Cont)
                    For X As Integer = 0 To Cont
                        FilePut(Archivo, Puntos(X).X)
                        FilePut(Archivo, Puntos(X).Y)
                    Next X
                End If
            End Sub
            'Leer la configuración en el orden en que Save la escribe
            Public Sub Open(ByVal Archivo As Integer)
                Dim Cont As Integer, P As PointF
                FileGet(Archivo, ID)
                LeerSTR(Archivo, Tag)
                If ShapAso Is Nothing Then
                    FileGet(Archivo, Cont)
                    Puntos = Nothing
                    For X As Integer = 0 To Cont
                        FileGet(Archivo, P.X)
                        FileGet(Archivo, P.Y)
                        Add(P)
                    Next X
                End If
            End Sub
#End Region
#End Region
        End Class

#End Region
#Region "Clases de las Capas"
        'Clase de las configuraciones de las paletas de rangos
        Partial Public Class PaletaEscala
            Public Const Tipo As TipoDato = TipoDato.PalEscala  'Tipo de dato
            'Usado para generar el PictureBox de la Paleta
            '*** Variables
            '**** Propiedades
#Region "Propiedades"
            'Obtiene o establece el número de rangos a utilizar
            <SRCategoryAttribute("Rangos"), _
             SRDisplayName("ProGriTxt1"), _
             SRDescriptionAttribute("ProGriTxt96"), _
             System.ComponentModel.Browsable(True)> _
            Public Property TotalRangos() As Integer
                Get
                    ' NumRan is the last index of Rango, so the palette holds NumRan + 1 limits.
                    TotalRangos = NumRan + 1
                End Get
                Set(ByVal Valor As Integer)
                    ' The stored last index is clamped to 2..20, so TotalRangos ranges from 3 to
                    ' 21. Setting 10 gives 10 limits; setting 1 gives 3.
                    Valor = Valor - 1
                    If Valor > 20 Then Valor = 20
                    If Valor < 2 Then Valor = 2
                    ' Returning on an unchanged count keeps the existing limits; otherwise the
                    ' ReDim without Preserve resets them all to zero.
                    If NumRan = Valor Then Exit Property
                    NumRan = Valor
                    ReDim Rango(NumRan)
                    Redibujar()
                    BoolSaveUndo = True
                    CamCONF = True
                End Set
            End Property
            'Obtiene o establece los niveles de los rangos
            <SRCategoryAttribute("Rangos"), _
             SRDescriptionAttribute("ProGriTxt65"), _
             SRDisplayName("Rangos"), _
             System.ComponentModel.Browsable(False)>
            Public Property Rangos() As System.Array
                Get
                    Rangos = Rango
                End Get
                Set(ByVal Value As System.Array)
                    ' The array must be Single(), or the cast throws.
                    Rango = CType(Value, Single())
                    Redibujar()
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el nombre de la paleta
            <SRCategoryAttribute("Configuracion"), _
             SRDisplayName("ProGriTxt44"), _
             SRDescriptionAttribute("ProGriTxt45"), _
             System.ComponentModel.Browsable(True)>
            Public Property Nombre() As String
                Get
                    Nombre = Nom
                End Get
                Set(ByVal Value As String)
                    ' VB's Trim returns an empty string for Nothing, so Nom is never Nothing after
                    ' a set.
                    Nom = Trim(Value)
                    CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el Valor del dato máximo que será mapeado en el symbol
            <SRCategoryAttribute("Rangos"), _
             SRDisplayName("ProGriTxt69"), _
             SRDescriptionAttribute("ProGriTxt68"), _
             System.ComponentModel.Browsable(False)>
            Public Property MaxDato() As Single
                Get
                    MaxDato = MaxVAL
                End Get
                Set(ByVal Value As Single)
                    ' Only a value equal to the minimum is rejected; a maximum below the minimum
                    ' is accepted. Data bounds do not trigger a redraw.
                    If Value = MinVAL Then Exit Property
                    MaxVAL = Value
                    CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el valor del dato mínimo que será mapeado en el symbol
            <SRCategoryAttribute("Rangos"), _
             SRDescriptionAttribute("ProGriTxt66"), _
             SRDisplayName("ProGriTxt67"), _
             System.ComponentModel.Browsable(False)>
            Public Property MinDato() As Single
                Get
                    MinDato = MinVAL
                End Get
                Set(ByVal Value As Single)
                    If Value = MaxVAL Then Exit Property
                    MinVAL = Value
                    CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el máximo Radio del Symbol
            <SRCategoryAttribute("Rangos"), _
             SRDescriptionAttribute("ProGriTxt68"), _
             SRDisplayName("ProGriTxt69"), _
             System.ComponentModel.Browsable(True)>
            Public Property Max() As Single
                Get
                    Max = MaxESC
                End Get
                Set(ByVal Value As Single)
                    If Value = MaxESC Then Exit Property
                    ' The maximum radius must stay strictly above the minimum. To raise both above
                    ' the current maximum, set Max first; rejected values are ignored silently.
                    If Value <= MinESC Then Exit Property
                    MaxESC = Value
                    Redibujar() : CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el mínimo Radio del Symbol
            <SRCategoryAttribute("Rangos"), _
             SRDescriptionAttribute("ProGriTxt66"), _
             SRDisplayName("ProGriTxt67"), _
             System.ComponentModel.Browsable(True)>
            Public Property Min() As Single
                Get
                    Min = MinESC
                End Get
                Set(ByVal Value As Single)
                    If Value = MinESC Then Exit Property
                    ' The minimum radius must stay strictly below the maximum; rejected values are
                    ' ignored silently.
                    If Value >= MaxESC Then Exit Property
                    MinESC = Value
                    Redibujar() : CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o Establece el Texto descriptivo asociado a una Paleta
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt47"), _
             SRDisplayName("ProGriTxt46"), _
             System.ComponentModel.Browsable(True)>
            Public Property Descripcion() As String
                Get
                    Descripcion = Desc
                End Get
                Set(ByVal Value As String)
                    Desc = Trim(Value)
                    CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece la visibilidad de la paleta
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt95"), _
             SRDisplayName("ProGriTxt48"), _
             System.ComponentModel.Browsable(True)>
            Public Property Visible() As SiNO
                Get
                    ' CInt(True) is -1, so visible reads back as SiNO -1 and hidden as 0. On set,
                    ' any nonzero value counts as visible.
                    Visible = CType(CInt(Vis), SiNO)
                End Get
                Set(ByVal Value As SiNO)
                    Vis = CBool(Value)
                    If Vis Then
                        ' The box is shown only if Redibujar reports success.
                        BorPal.Visible = Redibujar()
                    Else
                        BorPal.Visible = False
                    End If
                    If BorPal.Visible Then
                        ' The box is pulled back inside the drawing area. With AnchoGraf 800,
                        ' width 120 and Left 750, Left becomes 680.
                        If BorPal.Left + BorPal.Width <= 0 Then BorPal.Left = 0
                        If BorPal.Left + BorPal.Width >= AnchoGraf Then BorPal.Left = AnchoGraf - BorPal.Width
                        If BorPal.Top + BorPal.Height >= AltoGraf Then BorPal.Top = AltoGraf - BorPal.Height
                        If BorPal.Top + BorPal.Height <= 0 Then BorPal.Top = 0
                    End If
                    CamCONF = True : BoolSaveUndo = True
                End Set
            End Property
            'Obtiene la Imagen la cual representa la Paleta del Symbol
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt50"), _
             SRDisplayName("ProGriTxt15"), _
             System.ComponentModel.Browsable(False)>
            Public ReadOnly Property Imagen() As Image
                Get
                    Imagen = BorPal.Image
                End Get
            End Property
            'Obtiene o establece la Etiqueta del symbol
            <SRCategoryAttribute("Configuracion"), _
             SRDisplayName("ProGriTxt63"), _
             SRDescriptionAttribute("ProGriTxt64"), _
             System.ComponentModel.Browsable(False)>
            Public Property Tag() As String
                Get
                    Tag = TagExt
                End Get
                Set(ByVal Value As String)
                    TagExt = Value
                    ' Unlike the other setters, this neither redraws nor marks the undo state.
                    CamCONF = True
                End Set
            End Property
            'Obtiene o establece la fuente que será utilizada para mostrar los datos de los spots.
            <SRCategoryAttribute("Configuracion"), _
            SRDisplayName("ProGriTxt51"), _
            SRDescriptionAttribute("ProGriTxt62"), _
            System.ComponentModel.Browsable(True)>
            Public Property Fuente() As Font
                Get
                    Fuente = Fuen
                End Get
                Set(ByVal Value As Font)
                    Fuen = Value
                    Redibujar()
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece la capa asociada
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt52"), _
             SRDisplayName("ProGriTxt53"), _
             System.ComponentModel.Browsable(False)>
            Public Property CapaAsociada() As Capa
                Get
                    CapaAsociada = Cap
                End Get
                Set(ByVal Value As Capa)
                    Cap = Value
                    ' With no font set yet, Value must not be Nothing, since the layer font is
                    ' read from it.
                    If IsNothing(Fuen) Then Fuen = Cap.Fuente
                    CamCONF = True
                End Set
            End Property
            'Obtiene o establece el tipo de escala: Circulo, cuadrado, triangulo.
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt94"), _
             SRDisplayName("ProGriTxt13"), _
             System.ComponentModel.Browsable(True)>
            Public Property Figura() As TipoEscala
                Get
                    Figura = TipRan
                End Get
                Set(ByVal Valor As TipoEscala)
                    TipRan = Valor
                    Redibujar()
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property
            'Obtiene o establece el color del fondo que será utilizado para pintar el symbol
            <SRCategoryAttribute("Configuracion"), _
             SRDescriptionAttribute("ProGriTxt92"), _
             SRDisplayName("ProGriTxt93"), _
             System.ComponentModel.Browsable(True)>
            Public Property Fondo() As Color
                Get
                    Fondo = ColRelleno
                End Get
                Set(ByVal Valor As Color)
                    ColRelleno = Valor
                    ' The old hatch brush is released before it is replaced, because this class
                    ' creates and owns it.
                    If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                    ' The hatch uses white as the foreground and the chosen color as the
                    ' background.
                    BroFONDO = New HatchBrush(HatchStyle.BackwardDiagonal, Color.White, ColRelleno)
                    Redibujar()
                    CamCONF = True
                    BoolSaveUndo = True
                End Set
            End Property
#End Region
        End Class
#End Region
    End Class
#End Region
End Class
