''' <summary>
''' Clase que implementa la simulación de flujos de lava basado en el grid de alturas acumuladas de
''' Tarquini et al (2011) y una metodología de flujos piroclásticos.
''' </summary>
''' <remarks></remarks>
Public Class LavaFlowHazard

    Implements IProducto

    ''' <summary>
    ''' These three-plus-one names are the keys setModelo looks up in the model, so they must match
    ''' the keys used when the model was filled.
    ''' </summary>
    Public Const ESPESOR_FLUJO As String = "Espesor de flujo"
    Private maxlength As Double
    Private hc As Double
    Private R As Double
    Private lavagrid As New WELTEZO.FileTypes.ModGRN(WELTEZO.FileTypes.Enumeraciones.TipoVariable.Susceptibilidad)
    Private Zlista(,) As Boolean
    Private tol As Single, Dk As Integer
    Private Nbrinco As Integer, Q() As Crisis.Geometry.PointType
    Private Acumulado As Boolean = False

    Public Const N_DIRECCIONES As String = "Número de direcciones"
    Public Const ANGULO_ALPHA As String = "Ángulo entre ejes de dirección"
    Public Const ITERACIONES As String = "Número de iteraciones"

    Private _N As Integer
    Private _alpha As Double
    Private _NSink As Integer
    Private _Niter As Integer
    Private _nvent As Integer

#Region "IPRODUCTO"

    Public Sub SetFieldID(ByVal newID As Integer) Implements IProducto.SetFieldID

    End Sub

    ''' <summary>
    ''' Values arrive as text and go through CDbl, so "3.0" is accepted; the counts are rounded by
    ''' CInt and the angle (degrees) is kept whole, so "22.5" stays 22.5.
    ''' </summary>
    Public Sub setModelo(ByVal modelo As IModelo) Implements IProducto.setModelo
        Me.EspesorFlujo = CDbl(modelo.darParametro(ESPESOR_FLUJO))
        Me.N = CInt(CDbl(modelo.darParametro(N_DIRECCIONES)))
        Me.alpha = CDbl(modelo.darParametro(ANGULO_ALPHA))
        Me.Niter = CInt(CDbl(modelo.darParametro(ITERACIONES)))

    End Sub

    Public Sub setvolumen(ByVal VEI As Integer) Implements IProducto.setvolumen

    End Sub

    Public ReadOnly Property FieldCount() As Integer Implements IProducto.FieldCount
        Get
            Return 0
        End Get
    End Property

    Private ReadOnly Property item(ByVal FieldID As Integer) As Double Implements IProducto.FieldFrequency
        Get
            Return 1
        End Get
    End Property

#End Region

#Region "PROPIEDADES Y MÉTODOS PROPIOS"

    Public Property N() As Integer
        Get
            Return _N
        End Get
        Set(ByVal Value As Integer)
            _N = Value
        End Set
    End Property
    ''' <summary>
    ''' The angle between direction axes, in degrees; nextpoint turns j * alpha into radians.
    ''' </summary>
    Public Property alpha() As Double
        Get
            Return _alpha
        End Get
        Set(ByVal Value As Double)
            _alpha = Value
        End Set
    End Property

    Public Property NSink() As Integer
        Get
            Return _NSink
        End Get
        Set(ByVal value As Integer)
            _NSink = value
        End Set
    End Property

    Public Property Niter() As Integer
        Get
            Return _Niter
        End Get
        Set(ByVal value As Integer)
            _Niter = value
        End Set
    End Property
    Public Property Nvent() As Integer
        Get
            Return _nvent
        End Get
        Set(ByVal value As Integer)
            _nvent = value
        End Set
    End Property

    ''' <summary>
    ''' The maximum flow length, in metres. hazardpath compares it with step counts times the step
    ''' length in metres.
    ''' </summary>
    Public Property Intensidad() As Double
        Get
            Return maxlength
        End Get
        Set(ByVal value As Double)
            maxlength = value
        End Set
    End Property

    ''' <summary>
    ''' Flow thickness, added to the terrain height in nextpoint, in the same units as the
    ''' topography Z values.
    ''' </summary>
    Public Property EspesorFlujo() As Double
        Get
            Return hc
        End Get
        Set(ByVal value As Double)
            hc = value
        End Set
    End Property

    Public Sub New()
        maxlength = 1
        hc = 0
    End Sub

    Public Sub New(ByVal newmaxlength As Double, ByVal newhc As Double, ByVal newniter As Double, ByVal newN As Double)

        maxlength = newmaxlength
        hc = newhc
        Niter = CInt(newniter)
        N = CInt(newN)

    End Sub

    Public Function darTipoProducto() As String Implements IProducto.darTipoProducto
        Return Evaluador.FLUJOS_LAVA
    End Function

    Public Sub saveGrid(ByVal filename As String) Implements IProducto.saveGrid
        lavagrid.WriteGRNToFile(filename)
    End Sub
    Public Function getGrid() As WELTEZO.FileTypes.ModGRN Implements IProducto.getGrid
        Return lavagrid
    End Function
    Public Function getGridAdicional() As WELTEZO.FileTypes.ModGRN Implements IProducto.getGridAdicional
        Return Me.lavagrid
    End Function

    Public Sub cleanAcumulativo() Implements IProducto.cleanAcumulativo
        Acumulado = False
    End Sub

    ''' <summary>
    ''' Función encargada de revisar si un punto en la grilla es confiable o no
    ''' </summary>
    ''' <param name="I0">Coordenada X del punto origen en el dominio Index</param>
    ''' <param name="J0">Coordenada Y del punto origen en el dominio Index</param>
    ''' <param name="Di">Distancia en X del punto que será revisado respecto al punto origen en términos del dominio Index</param>
    ''' <param name="Dj">Distancia en Y del punto que será revisado respecto al punto origen en términos del dominio Index</param>
    ''' <param name="Tol">Tolerancia en términos de unidades reales.</param>
    ''' <param name="PuntoOrigen">Punto origen de la búsqueda de la trayectoria descendente</param>
    ''' <param name="Dmax">Longitud máxima del flujo</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Esta función revisa si el punto desplazado está dentro de la grilla, no ha sido
    ''' marcado, está dentro de la longitud máxima y no sube más que la tolerancia.</remarks>
    Private Function RevisaLava(ByVal I0 As Long, ByVal J0 As Long, ByVal Di As Long, _
                            ByVal Dj As Long, ByVal Tol As Single, ByVal PuntoOrigen As Crisis.Geometry.PointType, _
                            ByVal Dmax As Integer, ByVal topo As WELTEZO.FileTypes.ModGRN) As Boolean

        Dim ii As Integer, jj As Integer, R As Double

        ii = CInt(I0 + Di)
        jj = CInt(J0 + Dj)

        ' Valid cells are 1 to Nx-1 and 1 to Ny-1; index 0 and the last row and column are
        ' rejected. Zlista must be allocated at least that large before this runs.
        If (ii >= topo.Nx) Or (ii <= 0) Or (jj >= topo.Ny) Or (jj <= 0) Then
            Return False
        End If
        If Zlista(ii, jj) = True Then
            Return False
        End If
        ' Distance is measured in index units from PuntoOrigen, so Dmax is a count of cells, not
        ' metres.
        R = Math.Sqrt((ii - PuntoOrigen.x) ^ 2 + (jj - PuntoOrigen.y) ^ 2)
        If R > Dmax Then
            Return False
        End If
        ' Accepts the step when the rise znew - zold is at most Tol. For example, with Tol 0.5 a
        ' rise of 0.3 passes and a rise of 0.6 fails.
        If -1 * (topo.GetZ(ii, jj) - topo.GetZ(CInt(I0), CInt(J0))) >= -Tol Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Esta Función verifica que el punto evaluado sea  útil y si es el caso lo añade a la 
    ''' lista de puntos.
    ''' </summary>
    ''' <param name="i">Comp X en terminos del dominio indice</param>
    ''' <param name="j">Comp Y en terminos del dominio indice</param>
    ''' <param name="Nq">Tamaño actual de la lista de puntos</param>
    ''' <param name="n">Cantidad de puntos a eliminar de la lista</param>
    '''  <param name="topo">grilla con la topografia del terreno</param>
    ''' <remarks>
    ''' Esta Función también controla el tamaño máximo de la lista. Cuando la lista alcanza el tamaño
    ''' máximo la función elimina los primeros n elementos y corre los restantes. Si no ha llegado al
    ''' tamaño máximo de la lista la función simplemente añade el elemento.</remarks>
    Private Sub AñadeLista(ByVal i As Integer, ByVal j As Integer, ByRef Nq As Integer, ByRef n As Integer, ByVal topo As WELTEZO.FileTypes.ModGRN)

        Dim Nqmax As Integer, k As Integer

        ' Q is used from index 1 and index 0 is never written, so the usable capacity is
        ' UBound(Q).
        Nqmax = UBound(Q)
        ' Here i may equal Nx, while j must stay below Ny.
        If (i > topo.Nx) Or (i <= 0) Or (j >= topo.Ny) Or (j <= 0) Then
            Exit Sub
        End If
        If Zlista(i, j) = True Then
            Exit Sub
        End If

        'Control de Nmax
        If Nq >= Nqmax Then
            For k = 1 To Nq - n
                Q(k) = Q(k + n)
            Next
            Nq -= n
            n = 0
        End If

        Nq += 1
        Q(Nq) = New Crisis.Geometry.PointType(CDbl(i), CDbl(j), 0)
        ' Marking the cell means it can enter Q only once; later calls for it exit early.
        Zlista(i, j) = True

    End Sub

    ''' <summary>
    ''' Escribe la grilla en términos de la cantidad de pasos posibles
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EscribeGrilla(ByVal topo As WELTEZO.FileTypes.ModGRN)

        Dim i As Integer, j As Integer

        For i = 1 To topo.Nx
            For j = 1 To topo.Ny
                ' Marked cells are set to 1 and unmarked cells keep their previous value.
                If Zlista(i, j) = True Then
                    lavagrid.SetZValue(i, j, 1)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Escribe la grilla en términos de la cantidad de pasos posibles
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EscribeGrillaAcum(ByVal topo As WELTEZO.FileTypes.ModGRN)

        Dim i As Integer, j As Integer

        For i = 1 To topo.Nx
            For j = 1 To topo.Ny
                If Zlista(i, j) = True Then
                    ' CInt truncates any fractional value already in the cell before adding 1.
                    lavagrid.SetZValue(i, j, CInt(lavagrid.GetZ(i, j)) + 1)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Corrida del Modelo para un volcán
    ''' </summary>
    ''' <param name="topo">Grilla con la topografía del terreno</param>
    ''' <param name="vent">Punto de ventilacion de los flujos</param>
    ''' <param name="Intensidadprm">Intensidad de la erupción </param>
    ''' <param name="acumulativo">Flag que indica si el flujo es acumulativo o no</param>
    ''' <param name="FieldIdx">Indice de campo dentro del contenedor de productos (sin uso hasta ahora)</param>
    ''' <remarks></remarks>
    Public Sub correrAnalisis(ByVal topo As WELTEZO.FileTypes.ModGRN, ByVal vent As Crisis.Geometry.PointType, _
                                ByVal Intensidadprm As Double, Optional ByVal acumulativo As Boolean = False, _
                                Optional ByVal FieldIdx As Integer = 0) Implements IProducto.correrAnalisis


        ' This local N hides the N property (the direction count) only inside this method;
        ' nextpoint still reads the property.
        Dim N As Integer
        Dim i As Integer, j As Integer, Dlava As Double

        Intensidad = Intensidadprm
        ' The output grid takes the topography header and is resized, so its indices line up with
        ' topo.
        Me.lavagrid.IgualaGridHeaderCon(topo)
        ' Setting the Grid limits
        lavagrid.SetZhi(1)
        lavagrid.SetZlo(0)
        lavagrid.ResizeGrid()
        'Actualiza barra de estado
        Main.ToolStripProgressBar1.Step = 1


        ' Runs Niter + 1 paths, because the loop includes both 0 and Niter.
        For N = 0 To Niter
            hazardpath(topo, 1, vent, lavagrid)
        Next N

        ' Normalises by the highest count, so the most-hit cell becomes 1. For example, with a
        ' maximum of 40, a cell hit 10 times becomes 0.25. If no cell was counted, Dlava stays 0
        ' and the division gives NaN.
        Dlava = 0
        For i = 1 To topo.Nx
            For j = 1 To topo.Ny
                If lavagrid.GetZ(i, j) > Dlava Then Dlava = lavagrid.GetZ(i, j)
            Next
        Next

        For i = 1 To topo.Nx
            For j = 1 To topo.Ny
                lavagrid.SetZValue(i, j, lavagrid.GetZ(i, j) / Dlava)
            Next
        Next

        lavagrid.SetZhi(1)
        lavagrid.SetZlo(0)

    End Sub

    ''' <summary>
    ''' Sub hazardpath
    ''' Genera el mapa probabilista de Lahares para una erupción por generación dinámica
    ''' del tipo trayectoria de flujo piroclástico
    ''' Parámetros de entrada.
    ''' topo     : grilla con la información de la topografía del domo
    ''' suscep   : valor de la susceptoilidad para guardar en la grilla de salida
    ''' Ventpoint: punto de ventilación en coordenadas realesombre 
    ''' lavagrid : grilla con la información de la topografía del domo
    ''' </summary>
    ''' <param name="topo">Landscape Grid Model</param>
    ''' <param name="suscep">Susceptibility Value to be saved</param>
    ''' <param name="Vent">Volcano's vent point</param>
    ''' <param name="lavagrid">Output product's grid model</param>
    ''' <remarks></remarks>
    Private Sub hazardpath(ByVal topo As WELTEZO.FileTypes.ModGRN, ByVal suscep As Double, ByVal Vent As Crisis.Geometry.PointType, ByVal lavagrid As WELTEZO.FileTypes.ModGRN)

        Dim indices As Point, N As Integer

        Dim points() As Crisis.Geometry.PointType

        Dim Ventpoint As New Crisis.Geometry.PointType(Vent), Distancia_Minima As Double

        N = 0
        ' R, the smaller grid spacing, is the step length. It is stored in the field so nextpoint,
        ' which runs later, uses the same value.
        R = Math.Min(topo.Dx, topo.Dy)   ''Dx = Paso en metros entre nodos de grilla

        Ventpoint.x = Vent.x + R
        Ventpoint.y = Vent.y + R
        Dim pto As Crisis.Geometry.PointType = Ventpoint

        ' The length of one diagonal R offset, in metres (geodesic when the grid is geographic). It
        ' is used as the length of each step.
        Distancia_Minima = If(PanelTopografia.UTM, R * Math.Sqrt(2), pto.DistGeo(Ventpoint, Vent) * 1000)   ''Factor 1000 para pasar el dato a m

        ReDim points(0) : points(0) = Vent : N = 1

        ' Adds steps until N times the step length reaches Intensidad. For example, a 42 m step
        ' and Intensidad 1000 stop at N = 24, giving 24 points including the vent. If Intensidad
        ' is no more than one step, only the vent is recorded.
        Do While ((N * Distancia_Minima) < Intensidad)

            ReDim Preserve points(N)
            points(N) = nextpoint(topo, points(N - 1))    ''Siguiente punto se halla por función buscar gradiente
            N += 1

        Loop
        ' Each point adds 1 to its cell, so a path that stays on one point counts that cell once
        ' per repeat. Points of a path that has run off the grid are not counted.
        For N = 0 To UBound(points)

            indices = lavagrid.SacaIndices(points(N), WELTEZO.FileTypes.TipoInterpolacion.Bilineal)
            If lavagrid.InsideGrid(points(N)) Then lavagrid.SetZValue(indices.X, indices.Y, lavagrid.GetZ(indices.X, indices.Y) + 1)

        Next
      
    End Sub
 

    ''' <summary>
    ''' Calculates the destination of the lava flow on the terrain
    ''' </summary>
    ''' <param name="topo">Grid con el MDE Probabilista</param>
    ''' <param name="lastpoint">Último punto del camino</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function nextpoint(ByVal topo As WELTEZO.FileTypes.ModGRN, ByVal lastpoint As Crisis.Geometry.PointType) As Crisis.Geometry.PointType

        Dim zn As Single, p As Crisis.Geometry.PointType, rndValue As Double, j As Integer
        Dim z_t As Single, Pz As Single
        Dim nz() As Single, zz() As Single, Pzn() As Single, Pznacum() As Single
        Dim TotalPz As Single, zpoint(), FinalPoint As Crisis.Geometry.PointType, Delta As Integer

        z_t = CSng(topo.GetZValue(lastpoint, WELTEZO.FileTypes.TipoInterpolacion.Bilineal))

        ' N here is the N property, so there are N candidate directions, indexed 0 to N - 1.
        ReDim nz(N - 1), zz(N - 1), Pzn(N - 1), Pznacum(N - 1), zpoint(N - 1)

        p = New Crisis.Geometry.PointType(lastpoint)

        TotalPz = 0.0 : Delta = 1    ''Variable incremento de barrido de la observación de profundidad

        ' Generar los N puntos para los ejes
        For j = 0 To N - 1

            zpoint(j) = Crisis.Geometry.PointType.PuntoNulo
            ' Candidates lie at angle j * alpha and distance R * Delta from the last point.
            zpoint(j).x = lastpoint.x + (R * Delta * Math.Cos(j * alpha * Math.PI / 180))
            zpoint(j).y = lastpoint.y + (R * Delta * Math.Sin(j * alpha * Math.PI / 180))
            nz(j) = CSng(topo.GetZValue(zpoint(j), WELTEZO.FileTypes.TipoInterpolacion.Bilineal))
            ' The weight is how far the flow surface (terrain plus hc) stands above the neighbour;
            ' neighbours at or above that surface get 0. For example, with z_t 100 and hc 2,
            ' neighbours at 99, 101 and 103 give weights 3, 1 and 0, so probabilities 0.75, 0.25
            ' and 0.
            If ((z_t + hc) - nz(j)) > 0 Then
                zz(j) = CSng((z_t + hc) - nz(j))
            Else
                zz(j) = 0
            End If
            TotalPz = TotalPz + zz(j)
        Next

        For j = 0 To N - 1
            Pzn(j) = zz(j) / TotalPz
        Next

        Pznacum(0) = Pzn(0)
        For j = 1 To N - 1
            Pznacum(j) = Pznacum(j - 1) + Pzn(j)
        Next


        ' Every neighbour above the flow surface gives 0 / 0, so NaN counts as no way down.
        If Not Pznacum(N - 1) > 0 Then

            Delta += 1

        Else

            ' Reseeds from the timer on every call before drawing a value in [0, 1).
            Randomize()
            rndValue = Math.Abs(Rnd())
            ' Generar N puntos candidatos
            j = 0 : FinalPoint = p

            ' Roulette selection: the first direction whose cumulative probability reaches
            ' rndValue is chosen.
            Do Until Pznacum(j) >= rndValue  ' asigna variable de probabilidad de acuerdo a normal
                j = j + 1
            Loop
            FinalPoint.IgualaCon(zpoint(j))
            Return FinalPoint

        End If


        ' When this branch is reached, the path stays on lastpoint.
        FinalPoint = p
        FinalPoint.IgualaCon(lastpoint)

        Return FinalPoint

    End Function

#End Region


End Class
