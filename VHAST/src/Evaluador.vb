' Coordinates a volcanic hazard run. It holds the topography, the vents, the susceptibility grid
' and the VEI rate and intensity tables, and turns them into scenario grids written to a hazard
' file. Vents come from a file, from single picks or from the maxima of a susceptibility grid, and
' each method that opens or builds a susceptibility grid replaces vent with those maxima. Every
' analizar overload goes through CorrerAnalisis, which makes one scenario per vent, VEI case and
' wind field, sums the runs in VMath and reduces them with GetMedia and GetDesv. Progress, status
' text and cancellation go through the Main form.
Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports WELTEZO.FileTypes.Enumeraciones
Imports System.IO
Imports ZedGraph

Public Class Evaluador

    ''' <summary>
    ''' Values for TipoVentosa. They choose the vent wording in the metadata abstract, and
    ''' GRILLA_SUSCEPTIBILIDAD makes CorrerAnalisis weight each vent by the susceptibility grid.
    ''' </summary>
    Public Const UNICA_VENTOSA = 1
    Public Const MULTIPLES_VENTOSAS = 2
    Public Const GRILLA_SUSCEPTIBILIDAD = 3

    ''' <summary>
    ''' Values for TipoAnalisis. The metadata builders read them to choose the wording and to decide
    ''' whether scenario and simulation counts are listed.
    ''' </summary>
    Public Const DETERMINISTA = 1
    Public Const PROBABILISTA = 2

    Public Const MAXIMO_VEI = 8

    ''' <summary>
    ''' Product names come from resources. setTasaVEI and CorrerAnalisis compare the product string
    ''' against them, so callers must pass exactly one of these values.
    ''' </summary>
    Public Shared FLUJOS_LAVA As String = My.Resources.LavaFlow
    Public Shared FLUJOS_PIROCLASTICOS As String = My.Resources.PiroFlow
    Public Shared CAIDA_CENIZAS = My.Resources.TephraFall

    ''' <summary>
    ''' Backing field of VientoProbabilista; it is false until set.
    ''' </summary>
    Private VIENTO_PROBABILISTA As Boolean = False

    Public pais As Pais

    ''' <summary>
    ''' Owns the loaded grid. darTopografia hands it out, and the analysis, the bounds checks and
    ''' the susceptibility grid all read from it.
    ''' </summary>
    Private topografia As Topografia

#Region "Variables para la verificación de pasos del VHAST"
    ''' <summary>
    ''' Step flags. cargarTopografia sets TopografiaOk and the vent checks set VentosasOk; both
    ''' start false in New, and this class never sets them back to false afterwards.
    ''' </summary>
    Private _VentosasOk As Boolean
    Private _TopografiaOk As Boolean

    Public Property VentosasOk() As Boolean
        Get
            Return _VentosasOk
        End Get
        Set(ByVal Value As Boolean)
            _VentosasOk = Value
        End Set
    End Property

    Public Property TopografiaOk() As Boolean
        Get
            Return _TopografiaOk
        End Get
        Set(ByVal Value As Boolean)
            _TopografiaOk = Value
        End Set
    End Property

    Public Property VientoProbabilista() As Boolean
        Get
            Return VIENTO_PROBABILISTA
        End Get
        Set(ByVal Value As Boolean)
            VIENTO_PROBABILISTA = Value
        End Set
    End Property

#End Region

#Region "Susceptibilidades"
    'Maneja las ventosas
    Private susceptibilidad As Susceptibility
#End Region
    'Lleva la info de las ventosas
    Public vent() As PointType
    'Variables para relación VEI
    Private veiLava, veiPDC, veiTephra, intensidades As PointPairList

#Region "Propiedades del VHAST"

    ''' <summary>
    ''' Holds UNICA_VENTOSA, MULTIPLES_VENTOSAS or GRILLA_SUSCEPTIBILIDAD; any other value matches
    ''' none of the checks that read it.
    ''' </summary>
    Private _tipoVentosa As Integer
    Public Property TipoVentosa() As Integer
        Get
            Return _tipoVentosa
        End Get
        Set(ByVal Value As Integer)
            _tipoVentosa = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds DETERMINISTA or PROBABILISTA and is used only for metadata wording. CorrerAnalisis
    ''' decides the mode from its iteration count instead.
    ''' </summary>
    Private _tipoAnalisis As Integer
    Public Property TipoAnalisis() As Integer
        Get
            Return _tipoAnalisis
        End Get
        Set(ByVal Value As Integer)
            _tipoAnalisis = Value
        End Set
    End Property

    ''' <summary>
    ''' CorrerAnalisis sets this to the product of the latest run.
    ''' </summary>
    Private _tipoProducto As String
    Public Property TipoProducto() As String
        Get
            Return _tipoProducto
        End Get
        Set(ByVal Value As String)
            _tipoProducto = Value
        End Set
    End Property

    ''' <summary>
    ''' CorrerAnalisis sets this to the iteration count of the latest run (0 for deterministic), and
    ''' the probabilistic metadata lists it.
    ''' </summary>
    Private _iteraciones As Integer
    Public Property Iteraciones() As Integer
        Get
            Return _iteraciones
        End Get
        Set(ByVal Value As Integer)
            _iteraciones = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the country object held in pais.
    ''' </summary>
    Property PasiActual() As String
        Get
            Return pais.PaisActual
        End Get
        Set(ByVal Value As String)
            pais.PaisActual = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates empty topography, country and susceptibility holders. Randomize seeds Rnd from the
    ''' system timer, so GetGausse draws differ between sessions.
    ''' </summary>
    Sub New()
        pais = New Pais
        topografia = New Topografia
        susceptibilidad = New Susceptibility
        Randomize()
        TopografiaOk = False
        VentosasOk = False
    End Sub

#Region "Funciones Generales del VHAST"

#Region "Funciones sobre los países y volcanes"

    ''' <summary>
    ''' These three delegate to the topography object unchanged.
    ''' </summary>
    Public Sub ReduceTopography(ByVal StepX As Integer, ByVal StepY As Integer)
        topografia.ReduceTopography(StepX, StepY)
    End Sub

    Public Sub RestoreTopogaphy()
        topografia.RestoreTopography()
    End Sub

    Public Sub SaveTopoFile(ByVal filename As String)
        topografia.SaveTopoFile(filename)
    End Sub

    Function getListaVolcanes() As List(Of Volcan)
        Return pais.getListaVolcanes()
    End Function

    Function getNombrePais() As String
        Return pais.Nombre
    End Function

#End Region

#Region "Funciones sobre la topografía"

    ''' <summary>
    ''' Loads the grid, then points an existing susceptibility at it so the two stay on the same
    ''' topography. Returns True whenever the load call returns without throwing.
    ''' </summary>
    Public Function cargarTopografia(ByVal fileName As String, ByVal verificarPais As Boolean) As Boolean

        topografia.cargarTopografia(fileName)

        If Not IsNothing(susceptibilidad) Then
            susceptibilidad.setTopo(topografia.darTopografia())
        End If

        TopografiaOk = True
        Return True

    End Function

    Public Function darTopografia() As Topografia
        Return topografia
    End Function

#End Region

#Region "Funciones sobre la susceptibilidad"

    Public Function darSusceptibilidad() As Susceptibility
        Return susceptibilidad
    End Function

    ''' <summary>
    ''' After this, guardarSusceptibilidad, getNumeroMaximos and buscarMaximos need a new grid
    ''' first. The crear methods create one when it is Nothing.
    ''' </summary>
    Public Sub borrarSusceptibilidad()
        susceptibilidad = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the susceptibility with a grid read from file on the current topography, then
    ''' replaces vent with its maxima.
    ''' </summary>
    Public Sub abrirSusceptibilidad(ByVal fileName As String)
        Dim i As Integer
        Dim maximos As List(Of PointType)
        Dim maximo As PointType

        susceptibilidad = New Susceptibility
        susceptibilidad.setTopo(topografia.darTopografia())
        susceptibilidad.sgrid.ReadGRNFromFile(fileName)

        ' A grid of all zeros only brings up a warning; the maxima are still read below.
        If Not Susceptibility.iszero(susceptibilidad.sgrid) Then
            susceptibilidad.findParametrosSusceptibilidad()
        Else
            MsgBox(My.Resources.SuscepGridIsZero, MsgBoxStyle.Critical, "VHAST")
        End If

        maximos = susceptibilidad.getMaximos()
        ' vent is rebuilt from the maxima, so earlier vents are lost. Its size comes from
        ' NumeroMaximos, and the loop fills one slot per maximum in list order.
        ReDim vent(susceptibilidad.NumeroMaximos)
        i = 0
        For Each maximo In maximos
            vent(i) = maximo
            i += 1
        Next
    End Sub

    Public Sub guardarSusceptibilidad(ByVal fileName As String)
        susceptibilidad.save_sgrid(fileName)
    End Sub

    ''' <summary>
    ''' Reads points from a text file (the first line is the count, then one x,y pair per line) and
    ''' gives each the same height z. It maps them into the susceptibility, then takes its maxima as
    ''' the new vents.
    ''' </summary>
    Public Sub crearSusceptibilidad(ByVal fileName As String, ByVal z As String)
        Dim datos() As String
        Dim i As Integer
        Dim linea As String
        Dim maximos As List(Of PointType)
        Dim numArchivo As Integer = FreeFile()
        Dim nPuntos As Integer
        Dim puntos() As PointType
        Dim maximo As PointType

        If susceptibilidad Is Nothing Then
            susceptibilidad = New Susceptibility
            susceptibilidad.setTopo(topografia.darTopografia())
        End If

        FileOpen(numArchivo, fileName, OpenMode.Input)
        Try
        ' Val reads the leading number and gives 0 for text, so a bad first line yields an empty
        ' point array rather than an error.
        nPuntos = CInt(Val(LineInput(numArchivo)))
        ReDim puntos(nPuntos - 1)
        For i = 0 To nPuntos - 1
            linea = LineInput(numArchivo)
            puntos(i) = PointType.PuntoNulo()
            ' Because the line is split on commas, a coordinate may not itself contain a comma;
            ' CDbl then reads each field in the current culture.
            datos = Split(linea, ",")
            puntos(i).x = CDbl(datos(0))
            puntos(i).y = CDbl(datos(1))
            puntos(i).z = CDbl(z)
        Next
        Finally
        FileClose()
        End Try

        ' The points are mapped first, then the parameters are found, then the maxima are read.
        ' Every builder here uses the same order.
        susceptibilidad.probmapper(puntos)
        susceptibilidad.findParametrosSusceptibilidad()

        maximos = susceptibilidad.getMaximos()
        ReDim vent(susceptibilidad.NumeroMaximos)
        i = 0
        For Each maximo In maximos
            vent(i) = maximo
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Builds the susceptibility from one vent at height z. The picked vent goes into a one-item
    ''' array so that probmapper gets the same kind of input as from a file.
    ''' </summary>
    Public Sub crearSusceptibilidadUnica(ByVal z As String, ByVal ventPrm As PointType)
        Dim i As Integer
        Dim maximos As List(Of PointType)
        Dim ventosas() As PointType
        Dim maximo As PointType

        If susceptibilidad Is Nothing Then
            susceptibilidad = New Susceptibility
            susceptibilidad.setTopo(topografia.darTopografia())
        End If

        ReDim ventosas(0)
        ventosas(0) = ventPrm
        ventosas(0).z = CDbl(z)

        susceptibilidad.probmapper(ventosas)
        susceptibilidad.findParametrosSusceptibilidad()

        maximos = susceptibilidad.getMaximos()
        ReDim vent(susceptibilidad.NumeroMaximos)
        i = 0
        For Each maximo In maximos
            vent(i) = maximo
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Uses the vents already in vent, which must not be Nothing, and stamps each one with height
    ''' z. Afterwards vent holds the susceptibility maxima instead of the user's vents.
    ''' </summary>
    Public Sub crearSusceptibilidadMultiple(ByVal z As String)
        Dim i As Integer = 0
        Dim maximos As List(Of PointType)
        Dim maximo As PointType

        If susceptibilidad Is Nothing Then
            susceptibilidad = New Susceptibility
            susceptibilidad.setTopo(topografia.darTopografia())
        End If

        For i = 0 To vent.Length - 1
            vent(i).z = CDbl(z)
        Next

        susceptibilidad.probmapper(vent)
        susceptibilidad.findParametrosSusceptibilidad()

        maximos = susceptibilidad.getMaximos()
        ReDim vent(susceptibilidad.NumeroMaximos)
        i = 0
        For Each maximo In maximos
            vent(i) = maximo
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Needs a susceptibility object; after borrarSusceptibilidad this throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Function getNumeroMaximos() As Integer
        Return susceptibilidad.NumeroMaximos
    End Function

    Public Sub buscarMaximos()
        susceptibilidad.buscarMaximos()
    End Sub

#End Region

#Region "Distribución de ventosas"

    ''' <summary>
    ''' Uses the same format as crearSusceptibilidad: a count line, then x,y lines. vent is
    ''' replaced, and heights stay as PuntoNulo leaves them.
    ''' </summary>
    Public Sub cargarVentosas(ByVal fileName As String)
        Dim datos() As String
        Dim i As Integer
        Dim linea As String
        Dim numArchivo As Integer = FreeFile()

        FileOpen(numArchivo, fileName, OpenMode.Input)
        Try
        ' A count of 0 or non-numeric text gives an empty vent array.
        Dim nVentosas As Integer = CInt(Val(LineInput(numArchivo)))
        ReDim vent(nVentosas - 1)
        For i = 0 To nVentosas - 1
            linea = LineInput(numArchivo)
            vent(i) = PointType.PuntoNulo()
            datos = Split(linea, ",")
            vent(i).x = CDbl(datos(0))
            vent(i).y = CDbl(datos(1))
        Next
        SetVentCircles()
        Finally
        FileClose()
        End Try
    End Sub

    ''' <summary>
    ''' Appends a vent unless one with the same x and y is already there; the doubles are compared
    ''' for exact equality.
    ''' </summary>
    Public Sub agregarVentosa(ByVal ventPrm As PointType)
        Dim existe As Boolean
        Dim ventosa As PointType

        ' When vent is Nothing, the array is created holding just this vent.
        If IsNothing(vent) Then
            ReDim vent(0)
            vent(0) = ventPrm
            SetVentCircles()
        Else
            For Each ventosa In vent
                If ventosa.x = ventPrm.x And ventosa.y = ventPrm.y Then existe = True
            Next
            If Not existe Then
                ' Grows the array by one slot. After cleanVentosas the array is empty, so ReDim
                ' Preserve vent(0) gives one slot and the vent goes at index 0.
                ReDim Preserve vent(vent.Length)
                vent(vent.Length - 1) = ventPrm
            End If
            SetVentCircles()
        End If
    End Sub

    Public Sub SetVentCircles()
    End Sub

    ''' <summary>
    ''' Returns the array itself, so changes the caller makes to its elements show up here.
    ''' </summary>
    Public Function darVentosas() As PointType()
        Return vent
    End Function

    Public Sub cleanVentosas()
        ' No vents, and not Nothing: agregarVentosa appends to it.
        vent = New PointType() {}
    End Sub

#End Region

#Region "Relación VEI"

    'Recibe la tasa de VEI y actualiza la variable
    Public Sub setTasaVEI(ByVal veiPrm As PointPairList, ByVal prod As String)

        ' Product names other than the three resource values are ignored. CorrerAnalisis reads
        ' each table's X as the VEI and Y as its exceedance rate.
        If prod = FLUJOS_LAVA Then
            veiLava = veiPrm
        ElseIf prod = FLUJOS_PIROCLASTICOS Then
            veiPDC = veiPrm
        ElseIf prod = CAIDA_CENIZAS Then
            veiTephra = veiPrm
        End If

    End Sub

    'Recibe las intensidades
    Public Sub setIntensidades(ByVal intensidadesPrm As PointPairList)
        ' CorrerAnalisis reads the rows as X = VEI, Y = mean intensity, Z = deviation.
        intensidades = intensidadesPrm
    End Sub

#End Region

#End Region

#Region "Funciones relacionadas con la susceptibilidad de origen de flujos"

    ''' <summary>
    ''' The parameter shadows the vent field. Success sets VentosasOk; failure leaves the flag as it
    ''' was.
    ''' </summary>
    Public Function verificarUnicaVentosa(ByVal vent As PointType) As Boolean
        If topografia.darTopografia().InsideGrid(vent) Then
            VentosasOk = True
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns how many vents lie outside the grid and sets VentosasOk only when that count is 0.
    ''' An empty array gives 0 and sets the flag, while Nothing throws at UBound.
    ''' </summary>
    Public Function verificarMultiplesVentosas() As Integer
        'Verifique las posiciones
        Dim vcont As Integer = 0
        Dim nvent As Integer

        nvent = UBound(vent)

        For i As Integer = 0 To nvent
            If Not (topografia.darTopografia().InsideGrid(vent(i))) Then
                vcont += 1
            End If
        Next

        If (vcont = 0) Then VentosasOk = True

        Return vcont
    End Function

#End Region

#Region "Varias funciones"
    ''' <summary>
    ''' Builds a zero grid with topo's header, with the range set to 0..1 before sizing. GetDesv
    ''' uses it when there is only one run.
    ''' </summary>
    Private Function GetGrillaCero(ByVal topo As ModGRN) As ModGRN
        Dim i, j As Integer
        Dim GridCero As New ModGRN(TipoVariable.NODATA)
        GridCero.IgualaGridHeaderCon(topo)
        GridCero.SetZhi(1)
        GridCero.SetZlo(0)
        GridCero.ResizeGrid()
        For j = 1 To topo.Nx
            For i = 1 To topo.Ny
                GridCero.SetZValue(j, i, 0)
            Next i
        Next j
        Return GridCero
    End Function

    ''' <summary>
    ''' Turns the accumulated sum into a mean by dividing each node by It, and tracks the max and
    ''' min as the new range. Example: a node summed to 30 over It = 3 gives 10. With 0 or 1 runs
    ''' the input grid itself comes back, not a copy.
    ''' </summary>
    Private Function GetMedia(ByVal Int As ModGRN, ByVal It As Integer) As ModGRN
        Dim i, j As Integer
        If It = 0 Or It = 1 Then
            Return Int
        Else
            Dim GridCero As New ModGRN(TipoVariable.NODATA)
            GridCero.IgualaGridHeaderCon(Int)
            GridCero.ResizeGrid()
            Dim ZMax As Double = Int.GetZ(1, 1) / It
            Dim ZMin As Double = Int.GetZ(1, 1) / It
            For j = 1 To Int.Nx
                For i = 1 To Int.Ny
                    GridCero.SetZValue(j, i, Int.GetZ(j, i) / It)
                    If Int.GetZ(j, i) / Iteraciones > ZMax Then ZMax = Int.GetZ(j, i) / It
                    If Int.GetZ(j, i) / Iteraciones < ZMin Then ZMin = Int.GetZ(j, i) / It
                Next i
            Next j
            GridCero.SetZhi(ZMax)
            GridCero.SetZlo(ZMin)
            Return GridCero
        End If

    End Function

    ''' <summary>
    ''' Computes the sample standard deviation per node from the sum (Int) and the sum of squares
    ''' (Int2) as sqrt((S2 - S1^2/n)/(n - 1)). Example: runs of 2 and 4 give S1 = 6, S2 = 20 and n =
    ''' 2, so sqrt((20 - 18)/1) ≈ 1.414. One run or none gives a zero grid.
    ''' </summary>
    Private Function GetDesv(ByVal Int As ModGRN, ByVal Int2 As ModGRN, ByVal It As Integer) As ModGRN
        Dim i, j As Integer

        If It = 0 Or It = 1 Then
            Return GetGrillaCero(Int2)
        Else
            Dim GridCero As New ModGRN(TipoVariable.NODATA)
            GridCero.IgualaGridHeaderCon(Int)
            GridCero.ResizeGrid()
            ' Max and min start from node (1,1) and widen over the loop.
            Dim ZMax As Double = Math.Sqrt((Int2.GetZ(1, 1) - Int.GetZ(1, 1) ^ 2 / It) / (It - 1))
            Dim ZMin As Double = Math.Sqrt((Int2.GetZ(1, 1) - Int.GetZ(1, 1) ^ 2 / It) / (It - 1))

            For j = 1 To Int.Nx
                For i = 1 To Int.Ny
                    If It > 1 Then
                        GridCero.SetZValue(j, i, Math.Sqrt((Int2.GetZ(j, i) - Int.GetZ(j, i) ^ 2 / It) / (It - 1)))
                        If Math.Sqrt((Int2.GetZ(j, i) - Int.GetZ(j, i) ^ 2 / It) / (It - 1)) > ZMax Then ZMax = Math.Sqrt((Int2.GetZ(j, i) - Int.GetZ(j, i) ^ 2 / It) / (It - 1))
                        If Math.Sqrt((Int2.GetZ(j, i) - Int.GetZ(j, i) ^ 2 / It) / (It - 1)) < ZMin Then ZMin = Math.Sqrt((Int2.GetZ(j, i) - Int.GetZ(j, i) ^ 2 / It) / (It - 1))
                    Else
                        GridCero.SetZValue(j, i, 0)
                        ZMax = 0
                        ZMin = 0
                    End If
                Next i
            Next j
            GridCero.SetZhi(ZMax)
            GridCero.SetZlo(ZMin)

            Return GridCero
        End If

    End Function

#End Region

#Region "Varios - Probabilísticos"

    ''' <summary>
    ''' Scales a standard normal draw: Sigma 2, Mean 10 and a draw of 0.5 give 11.
    ''' </summary>
    Private Function Normal(Optional ByVal Sigma As Double = 1, Optional ByVal Mean As Double = 0) As Double
        Return (GetGausse() * Sigma) + Mean
    End Function

    ''' <summary>
    ''' Uses the polar method. Each pass makes two independent standard normals, returns one and
    ''' keeps the other in Static variables for the next call.
    ''' </summary>
    Private Function GetGausse() As Double

        Static dSpare As Double
        Static bHaveSpare As Boolean
        Dim dRand1 As Double
        Dim dRand2 As Double
        Dim dScalar As Double

        If bHaveSpare Then

            bHaveSpare = False
            Return dSpare

        Else

            dScalar = 2
            ' Rejects points outside the unit circle; the starting value of 2 forces at least one
            ' draw.
            Do While (dScalar >= 1)
                dRand1 = (2 * Rnd()) - 1
                dRand2 = (2 * Rnd()) - 1
                dScalar = dRand1 ^ 2 + dRand2 ^ 2
            Loop

            ' The factor sqrt(-2 ln s / s) turns the accepted point into two normals.
            dScalar = Math.Sqrt(-2 * Math.Log(dScalar) / dScalar)
            GetGausse = dRand1 * dScalar
            dSpare = dRand2 * dScalar
            bHaveSpare = True

        End If

    End Function

#End Region

#Region "Funciones para el análisis de PDCs"

    ''' <summary>
    ''' Keeps only the part of a pyroclastic flow that can be reached from the vent. A front grows
    ''' outward from the vent node, and a flowing cell joins when a front neighbour has a higher
    ''' flow surface (flow height plus terrain). Cells never reached are set to 0 in pyro and dev.
    ''' Marks in accesible: -1 no flow, 0 flow not yet reached, 1 joins next round, 2 front, 3 done.
    ''' </summary>
    Private Sub VerificarAccesibilidad(ByVal vent As PointType, ByVal topo As ModGRN, ByVal hgrid As ModGRN, ByRef pyro As ModGRN, ByRef dev As ModGRN)
        Dim xMax, xMin, yMax, yMin As Integer
        Dim accesible As ModGRN
        Dim terminado As Boolean
        Dim vecinos As Integer
        Dim col, fil, colVec, filVec As Integer

        'Límites de la zona con flujo
        For col = 1 To pyro.Nx
            ' Setting both indices to their last value ends the two loops at the first hit. This
            ' pass finds the lowest column with flow; the next three find the lowest row, the
            ' highest column and the highest row.
            For fil = 1 To pyro.Ny
                If pyro.GetZ(col, fil) <> 0 Then
                    xMin = col
                    fil = pyro.Ny
                    col = pyro.Nx
                End If
            Next
        Next

        For fil = 1 To pyro.Ny
            For col = 1 To pyro.Nx
                If pyro.GetZ(col, fil) <> 0 Then
                    yMin = fil
                    fil = pyro.Ny
                    col = pyro.Nx
                End If
            Next
        Next

        For col = pyro.Nx To 1 Step -1
            For fil = pyro.Ny To 1 Step -1
                If pyro.GetZ(col, fil) <> 0 Then
                    xMax = col
                    fil = 1
                    col = 1
                End If
            Next
        Next

        For fil = pyro.Ny To 1 Step -1
            For col = pyro.Nx To 1 Step -1
                If pyro.GetZ(col, fil) <> 0 Then
                    yMax = fil
                    fil = 1
                    col = 1
                End If
            Next
        Next

        ' Pulls the box one node in from the edge so the 3 x 3 neighbour scan below stays inside
        ' the grid.
        If xMin = 1 Then xMin = 2
        If yMin = 1 Then yMin = 2
        If xMax = topo.Nx Then xMax = topo.Nx - 1
        If yMax = topo.Ny Then yMax = topo.Ny - 1

        accesible = New ModGRN(TipoVariable.NODATA)
        accesible.IgualaGridHeaderCon(topo)
        ' The range -1..3 covers the marks used here.
        accesible.SetZhi(3)
        accesible.SetZlo(-1)
        accesible.ResizeGrid()
        terminado = True

        For col = 0 To accesible.Nx
            For fil = 0 To accesible.Ny
                If hgrid.GetZ(col, fil) > 0 Then
                    accesible.SetZValue(col, fil, 0)
                Else
                    accesible.SetZValue(col, fil, -1)
                End If
            Next
        Next

        'Celda de la ventosa
        accesible.SetZValue(accesible.SacaIndices(vent, TipoInterpolacion.Bilineal).X, accesible.SacaIndices(vent, TipoInterpolacion.Bilineal).Y, 2)
        ' The node nearest to the vent becomes the front even when its flow height is 0.
        terminado = False

        ' Each round makes two sweeps over the box. The first marks candidates next to the front;
        ' the second retires the front to 3 and promotes candidates to 2. The loop ends after a
        ' round that adds no new front.
        Do While Not terminado
            For col = xMin To xMax
                For fil = yMin To yMax
                    If accesible.GetZ(col, fil) <> -1 Then
                        If accesible.GetZ(col, fil) = 3 Then
                            accesible.SetZValue(col, fil, 3)
                        ElseIf accesible.GetZ(col, fil) = 2 Then
                            accesible.SetZValue(col, fil, 2)
                        ElseIf accesible.GetZ(col, fil) = 0 Then
                            vecinos = 0
                            For colVec = col - 1 To col + 1
                                For filVec = fil - 1 To fil + 1
                                    If accesible.GetZ(colVec, filVec) = 2 Then
                                        ' Example: a front neighbour at 1500 m terrain with 2 m of
                                        ' flow (surface 1502) admits a cell at 1499 m with 1 m of
                                        ' flow (surface 1500), but not a cell whose surface is
                                        ' 1503.
                                        If hgrid.GetZ(colVec, filVec) + topo.GetZ(colVec, filVec) > hgrid.GetZ(col, fil) + topo.GetZ(col, fil) Then vecinos += 1
                                    End If
                                Next
                            Next
                            If vecinos > 0 Then accesible.SetZValue(col, fil, 1)
                        Else
                            accesible.SetZValue(col, fil, 0)
                        End If
                    End If
                    ' Keeps the window responsive. A cancel returns at once, leaving pyro and dev
                    ' unpruned.
                    Application.DoEvents()
                    If My.Forms.Main.cancelled Then
                        My.Forms.Main.AfterCancel()
                        Exit Sub
                    End If
                Next
            Next

            terminado = True
            For col = xMin To xMax
                For fil = yMin To yMax
                    If accesible.GetZ(col, fil) <> -1 Then
                        If accesible.GetZ(col, fil) = 3 Or accesible.GetZ(col, fil) = 2 Then
                            accesible.SetZValue(col, fil, 3)
                        ElseIf accesible.GetZ(col, fil) = 1 Then
                            accesible.SetZValue(col, fil, 2)
                            terminado = False
                        Else
                            accesible.SetZValue(col, fil, 0)
                        End If
                    End If
                    Application.DoEvents()
                    If My.Forms.Main.cancelled Then
                        My.Forms.Main.AfterCancel()
                        Exit Sub
                    End If
                Next
            Next
        Loop

        ' Only cells marked 3 keep their values, and only cells inside the box can reach 3, so
        ' everything outside the box is cleared.
        For col = 1 To topo.Nx
            For fil = 1 To topo.Ny
                If accesible.GetZ(col, fil) <> 3 Then
                    pyro.SetZValue(col, fil, 0)
                    dev.SetZValue(col, fil, 0)
                End If
            Next
        Next
    End Sub

#End Region

#Region "Funciones Metadatos"

    'Crear los Metadatos
    Public Function CreaMetadatosGB(ByVal tipoProductoPrm As String, ByVal escenarios As Integer) As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        ' Builds metadata with contact fields fixed in the code plus the main window's free-text
        ' abstract. The abstract lists the product, the topography file, the analysis type and the
        ' vent definition.
        Dim metadatos As New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA

        metadatos.Title = My.Resources.MDIntro & My.Application.Info.AssemblyName
        metadatos.Abstract = My.Resources.MDProdType & tipoProductoPrm
        metadatos.Abstract = metadatos.Abstract & ". " & My.Resources.MDInputInfo & vbCrLf
        metadatos.Abstract = metadatos.Abstract & My.Resources.MDTopography & Path.GetFileName(topografia.FileName) & vbCrLf
        ' Scenario and simulation counts are only listed for probabilistic analysis.
        If TipoAnalisis = DETERMINISTA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDAnalysisType & " " & My.Resources.Deterministic & vbCrLf
        ElseIf TipoAnalisis = PROBABILISTA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDAnalysisType & " " & My.Resources.Probabilistic & vbCrLf
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDScenarios & CStr(escenarios) & vbCrLf
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDSimulations & CStr(Iteraciones) & vbCrLf
        End If
        If TipoVentosa = UNICA_VENTOSA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.SingleVent
        ElseIf TipoVentosa = MULTIPLES_VENTOSAS Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.MultipleVent
        ElseIf TipoVentosa = GRILLA_SUSCEPTIBILIDAD Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.Susceptibility
        End If
        metadatos.Abstract = metadatos.Abstract & vbCrLf & My.Forms.Main.Metadata.Abstract
        'Información adicional del creador del producto de amenaza
        metadatos.IndividualName = "Carlos Rivera"
        metadatos.Organization = "Consultora de Ejemplo"
        metadatos.PositionName = "Modelador de amenazas naturales"
        metadatos.Address = "Calle 1 # 2-3 Of 100"
        metadatos.Phone = "+57 (1) 555-0100"
        metadatos.Fax = "+57 (1) 555-0101"
        metadatos.City = "Bogotá"
        metadatos.Country = "Colombia"
        metadatos.Email = "contacto@consultora.example"
        metadatos.ZipCode = "11001000"

        metadatos.KeyWord = "CAPRA, Amenaza volcánica, Fenómenos Naturales"
        metadatos.Language = "es-CO"
        ' Bounds come from the topography grid's extents: Y for north and south, X for west and
        ' east.
        metadatos.NorthBound = topografia.darTopografia.Yhi
        metadatos.SouthBound = topografia.darTopografia.Ylo
        metadatos.WestBound = topografia.darTopografia.Xlo
        metadatos.EastBound = topografia.darTopografia.Xhi
        metadatos.Url = "www.consultora.example - www.consorcio.example - www.ecapra.org"
        metadatos.Display(True)
        Return metadatos
    End Function

    'Crea los metadatos con la información ingresada por el usuario en la ventana principal
    Public Function CreaMetadatosFI(ByVal tipoProductoPrm As String, ByVal escenarios As Integer) As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        ' Builds the same abstract as CreaMetadatosGB, but the contact fields come from what the
        ' user entered in the main window's metadata. CorrerAnalisis uses this one.
        Dim metadatos As New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA

        metadatos.Title = My.Resources.MDIntro & My.Application.Info.AssemblyName

        metadatos.Abstract = My.Resources.MDProdType & tipoProductoPrm
        metadatos.Abstract = metadatos.Abstract & ". " & My.Resources.MDInputInfo & vbCrLf
        metadatos.Abstract = metadatos.Abstract & My.Resources.MDTopography & Path.GetFileName(topografia.FileName) & vbCrLf
        If TipoAnalisis = DETERMINISTA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDAnalysisType & " " & My.Resources.Deterministic & vbCrLf
        ElseIf TipoAnalisis = PROBABILISTA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDAnalysisType & " " & My.Resources.Probabilistic & vbCrLf
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDScenarios & CStr(escenarios) & vbCrLf
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDSimulations & CStr(Iteraciones) & vbCrLf
        End If
        If TipoVentosa = UNICA_VENTOSA Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.SingleVent
        ElseIf TipoVentosa = MULTIPLES_VENTOSAS Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.MultipleVent
        ElseIf TipoVentosa = GRILLA_SUSCEPTIBILIDAD Then
            metadatos.Abstract = metadatos.Abstract & My.Resources.MDVentDefinition & " " & My.Resources.Susceptibility
        End If
        metadatos.Abstract = metadatos.Abstract & vbCrLf & My.Forms.Main.Metadata.Summary()
        'Información adicional del creador del producto de amenaza
        metadatos.IndividualName = My.Forms.Main.Metadata.Name
        metadatos.Organization = My.Forms.Main.Metadata.Organization
        metadatos.PositionName = My.Forms.Main.Metadata.Position
        metadatos.Address = My.Forms.Main.Metadata.Adress
        metadatos.Phone = My.Forms.Main.Metadata.Phone
        metadatos.Fax = My.Forms.Main.Metadata.Fax
        metadatos.City = My.Forms.Main.Metadata.City
        metadatos.Country = My.Forms.Main.Metadata.Country
        metadatos.Email = My.Forms.Main.Metadata.Email
        metadatos.AdministrativeArea = My.Forms.Main.Metadata.AdminArea
        metadatos.ZipCode = My.Forms.Main.Metadata.ZipCode
        metadatos.KeyWord = My.Forms.Main.Metadata.Keyword
        metadatos.AccessConstrains = My.Forms.Main.Metadata.AccConst
        metadatos.UseConstrains = My.Forms.Main.Metadata.UseConst
        metadatos.NorthBound = topografia.darTopografia.Yhi
        metadatos.SouthBound = topografia.darTopografia.Ylo
        metadatos.WestBound = topografia.darTopografia.Xlo
        metadatos.EastBound = topografia.darTopografia.Xhi
        metadatos.Url = My.Forms.Main.Metadata.Url

        metadatos.Display(True)

        My.Forms.Main.Refresh()
        Return metadatos
    End Function

#End Region

#Region "Análisis de amenaza"

    ''' <summary>
    ''' Deterministic run from one vent with the given intensity. Returns the name of a temporary .ame
    ''' file, or Nothing with the reason in errMessage.
    ''' </summary>
    Public Function analizar(ByVal tipoProductoPrm As String, ByVal modelo As IModelo, ByVal ventPrm As PointType, ByVal intensidad As Double, ByRef errMessage As String) As String
        ' Wraps the single vent in a one-item array. Passing 0 iterations tells CorrerAnalisis to
        ' run once with the given intensity.
        Return CorrerAnalisis(tipoProductoPrm, modelo, New PointType() {ventPrm}, intensidad, 0, errMessage)
    End Function

    ''' <summary>
    ''' Probabilistic run from one vent: iteracionesPrm simulations for each VEI of the product's rate
    ''' table.
    ''' </summary>
    Public Function analizar(ByVal tipoProductoPrm As String, ByVal modelo As IModelo, ByVal ventPrm As PointType, ByVal iteracionesPrm As Integer, ByRef errMessage As String) As String
        ' The overload chosen depends on the type of the fourth argument: an Integer picks this
        ' probabilistic one and a Double picks the deterministic one. Math.Max keeps at least one
        ' simulation, because 0 would mean deterministic.
        Return CorrerAnalisis(tipoProductoPrm, modelo, New PointType() {ventPrm}, 0, Math.Max(iteracionesPrm, 1), errMessage)
    End Function

    ''' <summary>
    ''' Deterministic run from the vents held in vent (multiple vents or the susceptibility maxima).
    ''' </summary>
    Public Function analizar(ByVal tipoProductoPrm As String, ByVal modelo As IModelo, ByVal intensidad As Double, ByRef errMessage As String) As String
        ' Reads the vent field at call time.
        Return CorrerAnalisis(tipoProductoPrm, modelo, vent, intensidad, 0, errMessage)
    End Function

    ''' <summary>
    ''' Runs a probabilistic analysis from the vents held in vent, with at least one simulation per
    ''' VEI, as in the single-vent overload.
    ''' </summary>
    Public Function analizar(ByVal tipoProductoPrm As String, ByVal modelo As IModelo, ByVal iteracionesPrm As Integer, ByRef errMessage As String) As String
        Return CorrerAnalisis(tipoProductoPrm, modelo, vent, 0, Math.Max(iteracionesPrm, 1), errMessage)
    End Function

    ''' <summary>
    ''' Runs the product from every vent, deterministic (iteracionesPrm = 0, the given intensity) or
    ''' probabilistic (iteracionesPrm intensities per VEI drawn from the normal of the intensity row
    ''' VEI, mean, deviation). Each vent, VEI and wind field gives one scenario, whose moment 1 is the
    ''' mean grid of its runs and moment 2 their deviation. Its frequency is the vent's share (the
    ''' susceptibility at the vent over the sum at all vents for the grid, equal shares otherwise)
    ''' times the VEI's rate of occurrence (its exceedance rate minus that of the next VEI, 1 when
    ''' deterministic) times the wind field's frequency.
    ''' </summary>
    Private Function CorrerAnalisis(ByVal tipoProductoPrm As String, ByVal modelo As IModelo, ByVal ventosas() As PointType, ByVal intensidad As Double, ByVal iteracionesPrm As Integer, ByRef errMessage As String) As String
        Dim topo As ModGRN = topografia.darTopografia()
        Dim prod As IProducto, pyro As PyroFlowHazard = Nothing, tasas As PointPairList
        Dim tipo As WELTEZO.HazardGrid.TipoAmenaza
        Dim vs As New List(Of PointType), pesos As New List(Of Double), fuera As Integer = 0
        Dim casos As New List(Of Double()) ' VEI, frecuencia, media, desviación
        Dim escenarios As New List(Of WELTEZO.HazardGrid.EscenarioNormal)
        Dim frm As Main = My.Forms.Main
        errMessage = ""
        Try
            ' Any product string other than lava flow or pyroclastic flow runs as tephra fall.
            If tipoProductoPrm = FLUJOS_LAVA Then
                prod = New LavaFlowHazard : tasas = veiLava : tipo = WELTEZO.HazardGrid.TipoAmenaza.FlujosLava
            ElseIf tipoProductoPrm = FLUJOS_PIROCLASTICOS Then
                pyro = New PyroFlowHazard : prod = pyro : tasas = veiPDC : tipo = WELTEZO.HazardGrid.TipoAmenaza.FlujosPiroclasticos
            Else
                prod = New TephraFallHazard : tasas = veiTephra : tipo = WELTEZO.HazardGrid.TipoAmenaza.CaidaCeniza
            End If
            prod.setModelo(modelo)
            TipoProducto = tipoProductoPrm
            ' CreaMetadatosFI reads Iteraciones back later.
            Iteraciones = iteracionesPrm

            ' Nothing entries are skipped. Vents outside the grid are counted but still collected,
            ' so the error below can say how many there are.
            If Not IsNothing(ventosas) Then
                For Each v As PointType In ventosas
                    If Not IsNothing(v) Then
                        If Not topo.InsideGrid(v) Then fuera += 1
                        vs.Add(v)
                        ' In grid mode the weight is the susceptibility at the vent, interpolated
                        ' bilinearly; otherwise it is 1.
                        pesos.Add(If(TipoVentosa = GRILLA_SUSCEPTIBILIDAD AndAlso Not IsNothing(susceptibilidad), susceptibilidad.sgrid.GetZValue(v, TipoInterpolacion.Bilineal), 1))
                    End If
                Next
            End If
            If vs.Count = 0 Then
                errMessage = My.Resources.NoVentAdded
            ElseIf fuera > 0 Then
                errMessage = If(vs.Count = 1, My.Resources.VentOutOfBounds, fuera & My.Resources.MultiVentOutOfBounds)
            End If
            ' Any vent outside the grid stops the whole run, and nothing is computed for the other
            ' vents.
            If errMessage <> "" Then Return Nothing
            ' Falls back to equal weights when the weights don't sum above 0. Example: weights 0.2
            ' and 0.6 give shares of 0.25 and 0.75.
            If pesos.Sum() <= 0 Then pesos = vs.Select(Function(v) 1.0).ToList()
            Dim sumaPesos As Double = pesos.Sum()

            If iteracionesPrm = 0 Then
                casos.Add(New Double() {0, 1, intensidad, 0})
            ElseIf Not IsNothing(tasas) Then
                ' Sorting by VEI lets each occurrence rate be its exceedance rate minus that of
                ' the next higher VEI. Example: 0.1, 0.03 and 0.005 at VEI 2, 3 and 4 give 0.07,
                ' 0.025 and 0.005; cases of 0 or less are dropped.
                Dim orden As List(Of PointPair) = tasas.OrderBy(Function(p) p.X).ToList()
                For k As Integer = 0 To orden.Count - 1
                    Dim vei As Double = orden(k).X
                    Dim frec As Double = orden(k).Y - If(k < orden.Count - 1, orden(k + 1).Y, 0)
                    If frec > 0 Then
                        ' A VEI with a positive occurrence but no intensity row ends the run with
                        ' an error.
                        Dim fila As PointPair = If(IsNothing(intensidades), Nothing, intensidades.FirstOrDefault(Function(p) p.X = vei))
                        If IsNothing(fila) Then
                            errMessage = My.Resources.AnalysisIntensity & " " & My.Resources.VEI & " " & vei
                            Return Nothing
                        End If
                        casos.Add(New Double() {vei, frec, fila.Y, fila.Z})
                    End If
                Next
            End If
            ' In probabilistic mode, a missing rate table or occurrences that are all 0 or less
            ' leave no cases.
            If casos.Count = 0 Then
                errMessage = My.Resources.VEIRate & ": " & tipoProductoPrm
                Return Nothing
            End If

            ' The status bar shows the product's parameters before the loop starts.
            If Not IsNothing(pyro) Then
                frm.ToolStripStatusLabel2.Text = My.Resources.EnergyConeAngle & ": " & pyro.AnguloCaracteristico
                frm.ToolStripStatusLabel2.Text = My.Resources.EnergyConeAccessVerify & ": " & pyro.VerificarAccesibilidad
            ElseIf TypeOf prod Is LavaFlowHazard Then
                frm.ToolStripStatusLabel2.Text = My.Resources.LavaFlowThickness & ": " & CType(prod, LavaFlowHazard).EspesorFlujo
            End If

            ' Products without wind fields still run once per case.
            Dim campos As Integer = Math.Max(prod.FieldCount, 1)
            Dim corridas As Integer = Math.Max(iteracionesPrm, 1)
            ' True only when the whole analysis is a single run: one vent, one case, one field and
            ' one iteration.
            TephraFallHazard.DetSingleVent = (vs.Count * casos.Count * campos * corridas = 1)
            ' One progress step per run. Example: 2 vents, 3 cases, 4 wind fields and 10 runs give
            ' 240 steps.
            frm.ToolStripProgressBar1.Maximum = vs.Count * casos.Count * campos * corridas
            frm.ToolStripProgressBar1.Value = 0
            frm.ToolStripProgressBar1.Step = 1

            For k As Integer = 0 To vs.Count - 1
                frm.ToolStripStatusLabel2.Text = My.Resources.AnalysisOnCurrentVent & " (" & vs(k).x & ", " & vs(k).y & ")"
                For Each caso As Double() In casos
                    ' Probabilistic runs pass the VEI to the product; deterministic runs leave it
                    ' unchanged.
                    If iteracionesPrm > 0 Then prod.setvolumen(CInt(caso(0)))
                    For f As Integer = 0 To campos - 1
                        prod.SetFieldID(f)
                        Dim nombre As String = If(iteracionesPrm = 0, My.Resources.AnalysisIntensity & " " & caso(2), My.Resources.VEI & " " & caso(0))
                        ' Wind field f is read from the model's wind parameter list, at the same
                        ' index as the field ID set above.
                        If prod.FieldCount > 0 Then nombre &= ", " & My.Resources.WindDirection & " " & CType(modelo.darParametroCompuesto(TephraFallHazard.CARACTERISTICAS_VIENTO), List(Of WindField))(f).Name
                        If vs.Count > 1 Then nombre &= " (" & vs(k).x & ", " & vs(k).y & ")"
                        frm.ToolStripStatusLabel2.Text = nombre

                        ' Resets the accumulators for this scenario; each run's grid is added to
                        ' them below.
                        VMath.NewInt(topo)
                        For it As Integer = 1 To corridas
                            Dim intensidadRun As Double = caso(2)
                            If iteracionesPrm > 0 Then
                                frm.ToolStripStatusLabel2.Text = My.Resources.AnalysisSimulation & " " & it & " / " & corridas
                                ' Draws again until the intensity (a length or a height) is positive.
                                Do
                                    ' With a deviation of 0 the draw equals the mean, and with a
                                    ' deviation of 0 or less the loop accepts the first draw, so a
                                    ' non-positive mean cannot make it loop forever.
                                    intensidadRun = Normal(caso(3), caso(2))
                                Loop Until intensidadRun > 0 Or caso(3) <= 0
                            End If
                            prod.correrAnalisis(topo, vs(k), intensidadRun, False, f)
                            If Cancelado(errMessage) Then Return Nothing
                            If Not IsNothing(pyro) AndAlso pyro.VerificarAccesibilidad Then
                                frm.ToolStripStatusLabel2.Text = My.Resources.AnalysisVerifyingAccess
                                ' hflowgrid is passed as both the height grid and dev, so flow
                                ' heights are cleared together with pyroflowgrid at unreached
                                ' cells.
                                VerificarAccesibilidad(vs(k), topo, pyro.hflowgrid, pyro.pyroflowgrid, pyro.hflowgrid)
                                If Cancelado(errMessage) Then Return Nothing
                            End If
                            ' The grid is added after any pruning, so the sums hold the pruned
                            ' grids.
                            VMath.addInt(prod.getGrid())
                            frm.ToolStripProgressBar1.PerformStep()
                        Next

                        ' Example: a vent share of 0.75, an occurrence of 0.025 and a wind field
                        ' frequency of 0.4 give a frequency of 0.0075.
                        Dim esc As New WELTEZO.HazardGrid.EscenarioNormal(nombre, pesos(k) / sumaPesos * caso(1) * prod(f), 1, 2)
                        ' Both moments read the accumulators before VMath.Int is replaced below
                        ' when corridas = 1.
                        esc.mvarGrids(1, 1) = GetMedia(VMath.Int, corridas)
                        esc.mvarGrids(1, 2) = GetDesv(VMath.Int, VMath.Int2, corridas)
                        If corridas = 1 Then
                            ' One run comes back as the accumulator itself, with the 0 range NewInt
                            ' gave it; the next scenario gets a new accumulator.
                            Dim media As ModGRN = VMath.Int
                            ' Takes the range over all nodes, 1..Nx by 1..Ny, of the single run.
                            Dim valores = From i In Enumerable.Range(1, media.Nx) From j In Enumerable.Range(1, media.Ny) Select media.GetZ(i, j)
                            media.SetZhi(valores.Max())
                            media.SetZlo(valores.Min())
                            VMath.Int = New ModGRN(TipoVariable.Altura)
                        End If
                        escenarios.Add(esc)
                    Next
                Next
            Next

            ' GetTempFileName creates an empty file, WriteAME fills it with all scenarios, and the
            ' metadata lists how many there are.
            Dim archivo As String = Path.GetTempFileName()
            WELTEZO.HazardGrid.AMENormal.WriteAME(archivo, tipo, CreaMetadatosFI(tipoProductoPrm, escenarios.Count), escenarios)
            frm.ToolStripStatusLabel2.Text = My.Resources.AnalysisDone
            Return archivo
        Catch ex As Exception
            errMessage = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lets a pending cancel click run; True, with the cancel text in errMessage, when the run was
    ''' cancelled.
    ''' </summary>
    Private Function Cancelado(ByRef errMessage As String) As Boolean
        ' DoEvents lets a pending cancel click set the flag before it is read. Each caller returns
        ' Nothing right away, so AfterCancel runs once per cancel.
        Application.DoEvents()
        If My.Forms.Main.cancelled Then
            My.Forms.Main.AfterCancel()
            errMessage = My.Resources.ProcessCancelledByUser
        End If
        Return My.Forms.Main.cancelled
    End Function

#End Region

End Class
