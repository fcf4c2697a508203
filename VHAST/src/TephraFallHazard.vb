Imports WELTEZO.FileTypes
Imports Crisis.Geometry
Public Class TephraFallHazard
    Implements IProducto

#Region "Variables asociadas a las propiedades del modelo (para cálculo y persistencia)"

    'Valores de constantes, se podrían leer de un archivo
    Public Const CARACTERISTICAS_VIENTO As String = "Características del viento"
    Public Const FRECUENCIA_VIENTO As String = "Frecuencia anual de ocurrencia del campo viento"
    Public Const VELOCIDAD_AIRE_MAR As String = "Velocidad del aire a nivel del mar"
    Public Const DENSIDAD_AIRE_MAR As String = "Densidad del aire a nivel del mar"
    Public Const TEMPERATURA_AIRE_MAR As String = "Temperatura del aire a nivel del mar"
    Public Const NUMERO_CAPAS_COLUMNA As String = "Número de capas de la columna eruptiva"
    Public Const COEFICIENTE_DIFUSION As String = "Coeficiente de difusión"
    Public Const FACTOR_FORMA As String = "Factor de forma de la distribución de partículas"
    Public Const VOLUMEN_TOTAL As String = "Volument total de material expulsado"
    Public Const VE_DISTRIBUCION_PARTICULAS As String = "Valor Esperado(Distribución de partículas)"
    Public Const DE_DISTRIBUCION_PARTICULAS As String = "Desviación Estandar(Distribución de partículas)"
    Public Const LINF_DISTRIBUCION_PARTICULAS As String = "Límite inferior de truncamiento de la distribución"
    Public Const LSUP_DISTRIBUCION_PARTICULAS As String = "Límite superior de truncamiento de la distribución"
    Public Const STEP_X As String = "Step X"
    Public Const STEP_Y As String = "Step Y"
    Public Const RADIO_COLUMNA As String = "Radio de la columna eruptiva"

    'Datos atmosféricos
    Public Const va0 As Double = 0.00001832       '===Viscosidad dinámica en N s/m2
    Public Const ra0 As Double = 1.225            '===Densidad del aire para Z=Zmar=0)
    Public Const Ta0 As Double = 288  '=== Temperatura en K
    ''' <summary>
    ''' Share of a class's thickness at its centre below which setRMax counts no deposit.
    ''' </summary>
    Public Const Tol As Double = 0.00001
    ''' <summary>
    ''' Number of intervals across the size range, so 51 size classes are evaluated.
    ''' </summary>
    Public Const phiDiv As Integer = 50

    'Variables exactas del modelo
    Public Hc As Double                             '===Columna eruptiva
    Public Nz As Integer      '===Número de capas de la columna eruptiva
    Public ke As Double  '===Coeficiente de difusión
    Public A As Double  '===Distribución de las partículas piroclásticas
    Public Vtotal As Double
    Public mphi As Double
    Public sphi As Double
    Public LInf As Double
    Public LSup As Double
    Private Const CalibrationConstant As Double = 1
    Private Const CalibrationR As Double = 1
#End Region

#Region "Variables binarias"

    Private Const UnitsConversion As Double = 1000 ' Km a m

    Private Const g As Double = 9.81 '==== Aceleración de la gravedad local en m/s2
    Private Const D As Double = 3.4 '=== Diámetro del lapilli autodispersado
    Private Const zT As Double = 10000 '=== Altura de la troposfera
    Private z() As Double

    Private xvent As Double
    Private yvent As Double

    Private ux() As Double, uy() As Double
    Private WindField As New List(Of WindField)
    Private CurrentFieldID As Integer
    Private newu(,) As Double

    Public r0() As Double

    '=== Altura sobre el nivel de referencia del vent.
    Public AltVent As Double
#End Region

#Region "Producto"

    Public tephragrid As New ModGRN(Enumeraciones.TipoVariable.hazardtype) ' Grid con la amenaza de caída de ceniza
    Public pretephragrid As ModGRN
    Public stepX As Integer
    Public stepY As Integer
    Dim acumulado As Boolean = False
    ''' <summary>
    ''' Shared, and when True the analysis drives the main progress bar.
    ''' </summary>
    Public Shared DetSingleVent As Boolean = False

#End Region

    Private projx As Double
    Private projy As Double

    Dim Factor As Double
    Dim RadioCol As Double

#Region "Implementación de IProducto"

    Public ReadOnly Property FieldCount As Integer Implements IProducto.FieldCount
        Get
            Return WindField.Count
        End Get
    End Property

    Private ReadOnly Property Item(ByVal FieldID As Integer) As Double Implements IProducto.FieldFrequency
        Get
            ' Returns the frequency of the field selected by SetFieldID or correrAnalisis.
            Return WindField(CurrentFieldID).Frequency
        End Get
    End Property

    Public Sub SetFieldID(newID As Integer) Implements IProducto.SetFieldID
        CurrentFieldID = newID
    End Sub

    Public Sub setModelo(ByVal modelo As IModelo) Implements IProducto.setModelo

        'se asocian las propiedades del modelo con las cargadas despues de revisar el archivo
        Nz = modelo.darParametro(NUMERO_CAPAS_COLUMNA)
        ke = modelo.darParametro(COEFICIENTE_DIFUSION)
        A = modelo.darParametro(FACTOR_FORMA)
        ' A blank volume becomes 0. setvolumen can set it later from a VEI.
        If (modelo.darParametro(VOLUMEN_TOTAL) = "") Then
            Vtotal = 0
        Else
            Vtotal = modelo.darParametro(VOLUMEN_TOTAL)
        End If
        mphi = modelo.darParametro(VE_DISTRIBUCION_PARTICULAS)
        sphi = modelo.darParametro(DE_DISTRIBUCION_PARTICULAS)
        LInf = modelo.darParametro(LINF_DISTRIBUCION_PARTICULAS)
        LSup = modelo.darParametro(LSUP_DISTRIBUCION_PARTICULAS)
        WindField = modelo.darParametroCompuesto(CARACTERISTICAS_VIENTO)
        stepX = modelo.darParametro(STEP_X)
        stepY = modelo.darParametro(STEP_Y)
        RadioCol = modelo.darParametro(RADIO_COLUMNA)

        ' Index 0 is the vent level (z = 0); layers are 1..Nz.
        ReDim z(Nz), ux(Nz), uy(Nz), r0(Nz)

    End Sub

    Private Sub setvolumen(ByVal VEI As Integer) Implements IProducto.setvolumen
        Vtotal = VMath.vTephra(VEI)
    End Sub

    Public Sub correrAnalisis(ByVal topo As ModGRN, ByVal vent As PointType, ByVal intensidadPrm As Double, Optional ByVal acumulativo As Boolean = False, Optional ByVal FieldIdx As Integer = 0) Implements IProducto.correrAnalisis

        CurrentFieldID = FieldIdx

        Dim Ln As Double, i As Integer, j As Integer

        ' The test runs before acumulado is set, so the first accumulative run still resets the
        ' grid. It stays accumulated until cleanAcumulativo.
        If acumulado = False Then
            tephragrid.IgualaGridHeaderCon(topo)
            ' Initial Z range only; the grid is rebuilt with the real maximum at the end.
            tephragrid.SetZhi(100)
            tephragrid.SetZlo(0)
            tephragrid.ResizeGrid()
        End If

        If acumulativo Then acumulado = True

        'Calculating Hc: Premise: the plinean column is constant over the time of this analysis.
        Hc = intensidadPrm * UnitsConversion 'Here we do not multiply with vTephra()

        '=== Determinación del eje u de coordenadas para la columna eruptiva
        z(0) = 0
        For i = 1 To Nz
            ' Equal layers: Hc = 20000 m and Nz = 10 give 2000 m per layer.
            z(i) = z(i - 1) + (Hc / Nz)
        Next

        'profile Tertiary
        newu = WindField(CurrentFieldID).U

        '=== Se establece el perfil de velocidad horizontal
        For i = 0 To Nz
            For j = 0 To UBound(newu, 1) - 1
                ' Linear interpolation between wind rows. Column 0 is altitude (rows ascending), 1
                ' is speed, 2 is direction in radians. Example: rows 1000 m/10 and 3000 m/20 at
                ' angle 0 give ux = 15 at z = 2000 m.
                If z(i) >= newu(j, 0) And z(i) < newu(j + 1, 0) Then
                    ux(i) = newu(j + 1, 1) * Math.Cos(newu(j + 1, 2)) - ((newu(j + 1, 1) * Math.Cos(newu(j + 1, 2)) _
                                         - newu(j, 1) * Math.Cos(newu(j, 2))) * (newu(j + 1, 0) - z(i)) _
                                         / (newu(j + 1, 0) - newu(j, 0)))
                    uy(i) = newu(j + 1, 1) * Math.Sin(newu(j + 1, 2)) - ((newu(j + 1, 1) * Math.Sin(newu(j + 1, 2)) _
                            - newu(j, 1) * Math.Sin(newu(j, 2))) * (newu(j + 1, 0) - z(i)) _
                            / (newu(j + 1, 0) - newu(j, 0)))
                End If
                ' Heights at or above the last row take the last row's vector unchanged.
                If z(i) >= newu(UBound(newu, 1), 0) Then
                    ux(i) = newu(UBound(newu, 1), 1) * Math.Cos(newu(UBound(newu, 1), 2))
                    uy(i) = newu(UBound(newu, 1), 1) * Math.Sin(newu(UBound(newu, 1), 2))
                End If
            Next
        Next

        xvent = vent.x
        yvent = vent.y
        AltVent = topo.GetZValue(vent, TipoInterpolacion.bilinear)

        '===== Establecimiento del rango de variabilidad del diámetro de las partículas
        Dim Ln1 As Double = LInf    '=== Diámetro mínimo
        Dim Ln2 As Double = LSup    '=== Diámetro máximo

        '=== Intervalos de variación del logaritmo neperiano del diámetro
        Dim DLn As Double = (Ln2 - Ln1) / phiDiv

        Factor = SetNormalDistFactor(mphi, sphi, LInf, LSup)

        For i = 0 To Nz
            ' Every layer gets the same column radius.
            r0(i) = RadioCol * CalibrationR
        Next

        Dim R As Double
        ' Int((Ln2-Ln1)/DLn) equals phiDiv, so indices 0..50 hold the 51 values the Step loops
        ' visit.
        Dim MaxR(Int((Ln2 - Ln1) / DLn), Nz) As Double
        Dim x0Val(Int((Ln2 - Ln1) / DLn), Nz) As Double
        Dim y0Val(Int((Ln2 - Ln1) / DLn), Nz) As Double

        i = 0
        For Ln = Ln1 To Ln2 Step DLn
            For j = 1 To Nz
                MaxR(i, j) = setRMax(Ln, j, topo)
                x0Val(i, j) = x0(Ln, j, topo.Dx)
                y0Val(i, j) = y0(Ln, j, topo.Dy)
            Next
            i += 1
        Next

        R = 0
        Dim maxxy As Double = 0
        i = 0
        ' Repeats the exact loop at 206 so that i addresses the same size class as when MaxR was
        ' filled.
        For Ln = Ln1 To Ln2 Step DLn
            For j = 1 To Nz
                If R < MaxR(i, j) Then
                    R = MaxR(i, j)
                End If
                If maxxy < Math.Sqrt((x0Val(i, j) ^ 2 + y0Val(i, j) ^ 2)) Then
                    maxxy = Math.Sqrt((x0Val(i, j) ^ 2 + y0Val(i, j) ^ 2))
                End If
            Next
            i += 1
        Next

        '=== Se establecen los valores negativos del coeficiente ke, en función de los valores de ux y uy
        Dim ValkeX As Integer
        Dim ValkeY As Integer
        Dim gridke As New ModGRN(Enumeraciones.TipoVariable.undefined)
        gridke.IgualaGridHeaderCon(topo)
        gridke.ResizeGrid()
        For k = 1 To Nz

            If ux(CInt(k)) > 0 Then
                ValkeX = -1
            Else
                ValkeX = 1
            End If

            If uy(CInt(k)) > 0 Then
                ValkeY = -1
            Else
                ValkeY = 1
            End If

            Dim xrot As Double = xvent + R * ValkeX
            Dim yrot As Double = yvent + R * ValkeY

            For i = 0 To gridke.Nx
                For j = 0 To gridke.Ny
                    Dim deltaCoorRotX As Double = xrot - coorX(i, topo)
                    Dim deltaCoorRotY As Double = yrot - coorY(j, topo)
                    ' A node is marked 1 when it lies downwind, on both axes, of a corner placed R
                    ' upwind of the vent. Once a node is 1 it stays 1 across layers, so the mask
                    ' is the union over layers. Nodes left at -1 are skipped in the thickness
                    ' loop.
                    If deltaCoorRotX * ValkeX > 0 And deltaCoorRotY * ValkeY > 0 Then
                        gridke.SetZValue(i, j, 1)
                    ElseIf Not gridke.GetZ(i, j) = 1 Then
                        gridke.SetZValue(i, j, -1)
                    End If
                Next
            Next
        Next

        If DetSingleVent = True Then
            Main.ToolStripProgressBar1.Visible = True
            Main.ToolStripProgressBar1.Value = 0
            Main.ToolStripProgressBar1.Step = 1
            ' One step per sampled node: Nx = 100 with stepX = 10 gives 11 columns.
            Main.ToolStripProgressBar1.Maximum = (Int(topo.Nx / stepX) + 1) * (Int(topo.Ny / stepY) + 1)
        End If

        ' XOne is always a multiple of stepX, so XOne / stepX is an exact index into this array.
        Dim Vol(Int(topo.Nx / stepX), Int(topo.Ny / stepY)) As Double
        Dim currentMaxThick As Double = 0
        For XOne As Integer = 0 To topo.Nx Step stepX
            For YOne As Integer = 0 To topo.Ny Step stepY

                '=== Se comprueba si (i-1, j-1) o (i,j) pertenece al área del depósito
                If gridke.GetZ(XOne, YOne) <> -1 Then
                    For k = 1 To Nz
                        For Ln = Ln1 To Ln2 Step DLn
                            ' Vol here is the local array, which hides the Vol function inside
                            ' this method. Each sampled node sums Thick over every layer and every
                            ' size class.
                            Vol(XOne / stepX, YOne / stepY) += 1 * _
                                                            Thick(Ln, k, proj(coorX(XOne, topo), coorY(YOne, topo)).x, proj(coorX(XOne, topo), coorY(YOne, topo)).y, topo.Dx, topo.Dy)
                            If Vol(XOne / stepX, YOne / stepY) > currentMaxThick Then
                                currentMaxThick = Vol(XOne / stepX, YOne / stepY)
                            End If
                        Next
                        ' Checked once per layer so a cancel request is seen during long nodes.
                        ' Returning here leaves tephragrid as it was reset at the start.
                        Application.DoEvents()
                        If Main.cancelled Then
                            Main.AfterCancel()
                            Return
                        End If
                    Next
                End If

                If DetSingleVent = True Then
                    Main.ToolStripProgressBar1.PerformStep()
                End If

            Next
        Next

        ' Coarse node k holds Vol(k), computed at fine node k * stepX, so it takes that node's position.
        pretephragrid = New ModGRN(Enumeraciones.TipoVariable.undefined, Int(topo.Nx / stepX), Int(topo.Ny / stepY), _
                                   coorX(stepX, topo), coorX(stepX * Int(topo.Nx / stepX), topo), coorY(stepY, topo), coorY(stepY * Int(topo.Ny / stepY), topo), 0, currentMaxThick)
        For XOne As Integer = 1 To pretephragrid.Nx
            For YOne As Integer = 1 To pretephragrid.Ny
                If acumulativo = True Then
                    ' Accumulative runs add the value that the previous run left at this node's
                    ' full-resolution place, taken back out of metres.
                    pretephragrid.SetZValue(XOne, YOne, tephragrid.GetZ(XOne * stepX, YOne * stepY) / UnitsConversion + Vol(XOne, YOne))
                Else
                    pretephragrid.SetZValue(XOne, YOne, Vol(XOne, YOne))
                End If
            Next
        Next

        ' Resamples the coarse result back to full resolution by bilinear interpolation and scales
        ' it by UnitsConversion.
        tephragrid = New ModGRN(Enumeraciones.TipoVariable.undefined, topo.Nx, topo.Ny, topo.Xlo, topo.Xhi, topo.Ylo, topo.Yhi, 0, currentMaxThick)
        For XOne As Integer = 1 To tephragrid.Nx
            For YOne As Integer = 1 To tephragrid.Ny
                Dim resampleLoc As New PointType(coorX(XOne, tephragrid), coorY(YOne, tephragrid), 0)
                tephragrid.SetZValue(XOne, YOne, UnitsConversion * pretephragrid.GetZValue(resampleLoc, TipoInterpolacion.bilinear))
            Next
        Next

    End Sub

    Public Sub cleanAcumulativo() Implements IProducto.cleanAcumulativo
        acumulado = False
    End Sub

    Public Function darTipoProducto() As String Implements IProducto.darTipoProducto
        Return Evaluador.CAIDA_CENIZAS
    End Function

    Public Sub saveGrid(ByVal filename As String) Implements IProducto.saveGrid
        tephragrid.WriteGRNToFile(filename)
    End Sub

    Public Function getGrid() As ModGRN Implements IProducto.getGrid
        Return tephragrid
    End Function

    Public Function getGridAdicional() As ModGRN Implements IProducto.getGridAdicional
        Return tephragrid
    End Function
#End Region

#Region "Funciones generales del modelo"

    ' Function that returns R such that V(r=0,Z=0) = tol
    Private Function setRMax(ByVal phi As Double, ByVal j As Double, ByVal topo As ModGRN) As Double   ' Theorical max. value of R

        Dim _Xlo As Double = topo.Xlo
        Dim _Ylo As Double = topo.Ylo
        Dim _Xhi As Double = topo.Xhi
        Dim _Yhi As Double = topo.Yhi
        Dim _Dx As Double
        Dim PPoint1 As PointType
        Dim PPoint0 As PointType

        ' Searches up to the diagonal of the topography extent, converted to metres when the panel
        ' is not UTM.
        _Dx = r(_Xlo, _Ylo, _Xhi, _Yhi)
        PPoint1 = New PointType(PanelTopografia.Xlo + _Dx, PanelTopografia.Ylo, 0)
        PPoint0 = New PointType(PanelTopografia.Xlo, PanelTopografia.Ylo, 0)

        Dim desdeR As Double

        If PanelTopografia.UTM = False Then
            PPoint1 = PPoint1.KiloNormaliza(PPoint0)

            PPoint1.x = Math.Abs(PPoint1.x) * UnitsConversion
            PPoint1.y = Math.Abs(PPoint1.y) * UnitsConversion

            _Dx = Math.Sqrt(PPoint1.x ^ 2 + PPoint1.y ^ 2)
        End If

        Dim Hasta As Double = _Dx
        Dim DeltaR As Double = _Dx / 100

        ' A deposit still above the tolerance at the end of the search reaches that far.
        setRMax = Hasta
        Dim V0 As Double
        For desdeR = 0 To Hasta Step DeltaR
            ' Same expression as Thick, with the distance from the deposit centre set to desdeR.
            Dim V As Double = (Vol(phi, j) / (2 * Math.PI * r0(j) ^ 2)) * (VMath.erf((r0(j) + desdeR) / (2 * Math.Sqrt(ke * tfall(phi, j)))) + VMath.erf((r0(j) - desdeR) / (2 * Math.Sqrt(ke * tfall(phi, j))))) * VMath.erf((r0(j)) / (2 * Math.Sqrt(ke * tfall(phi, j))))
            If desdeR = 0 Then V0 = V

            ' First radius where thickness drops to Tol of the class's thickness at its centre
            ' (0 for a class that deposits nothing).
            If V <= Tol * V0 Then
                setRMax = desdeR
                Exit For
            End If
        Next

        PPoint1 = New PointType(PanelTopografia.Xlo + PanelTopografia.Dx, PanelTopografia.Ylo, 0)
        PPoint1 = PPoint1.KiloNormaliza(PPoint0)

        PPoint1.x = Math.Abs(PPoint1.x) * UnitsConversion
        PPoint1.y = Math.Abs(PPoint1.y) * UnitsConversion

        ' Turns the radius in metres back into grid units, using the ratio of one panel cell to
        ' its length in metres along x, when the grid is geographic.
        If Not PanelTopografia.UTM Then setRMax = setRMax * PanelTopografia.Dx / PPoint1.x
    End Function

    ' Function that sets the particle's distribution normalization factor
    Private Function SetNormalDistFactor(ByVal mean As Double, ByVal desv As Double, ByVal L1 As Double, ByVal L2 As Double) As Double
        Dim Integral As Double = 0
        Dim Delta As Double = (L2 - L1) / 100
        For x As Double = L1 To L2 Step Delta
            ' Riemann sum of the normal density over [L1, L2]. Its inverse renormalises the
            ' truncated distribution. Limits at mean plus or minus one deviation give about 0.68,
            ' so a factor of about 1.46.
            Integral += Math.Abs(Delta) * (Math.Exp(-1 * (x - mean) ^ 2 / (2 * desv ^ 2)) / (Math.Sqrt(2 * Math.PI) * desv))
        Next
        Return 1 / Integral

    End Function

    '=== Function that returns X coordinate of node i in ModGRN systema
    Private Function coorX(ByVal x As Integer, ByVal topo As ModGRN) As Double
        ' Node 1 maps to Xlo and node Nx maps to Xhi, so node 0 lies one spacing below Xlo.
        Return topo.Xhi - (topo.Nx - x) * _
                        (topo.Xhi - topo.Xlo) / (topo.Nx - 1)

    End Function

    '=== Function that returns Y coordinate of node j in ModGRN systema
    Private Function coorY(ByVal y As Integer, ByVal topo As ModGRN) As Double
        Return topo.Yhi - (topo.Ny - y) * _
                (topo.Yhi - topo.Ylo) / (topo.Ny - 1)

    End Function

    Private Function proj(ByVal x As Double, ByVal y As Double) As PointType
        If PanelTopografia.UTM = False Then
            Dim p0grid As PointType = New PointType(PanelTopografia.Xlo, PanelTopografia.Ylo, 0)
            Dim p1grid As PointType = New PointType(x, y, 0)

            Dim p1proj As PointType = p1grid.KiloNormaliza(p0grid)

            ' Abs makes offsets on either side of the panel corner positive.
            p1proj.x = Math.Abs(p1proj.x) * UnitsConversion
            p1proj.y = Math.Abs(p1proj.y) * UnitsConversion

            ' Side effect: the last projected point is kept in projx/projy.
            projx = p1proj.x
            projy = p1proj.y

            proj = p1proj

        Else
            Dim p0grid As PointType = New PointType(x, y, 0)
            proj = p0grid

        End If
    End Function

    '=== Function that returns the ash fallout thickness
    Private Function Thick(ByVal phi As Double, ByVal j As Double, ByVal x As Double, ByVal y As Double, ByVal Dx As Double, ByVal Dy As Double) As Double
        ' Deposit of a disk of radius r0 diffused over the fall time, centred on the drifted
        ' landing point (x0, y0).
        Return (Vol(phi, j) / (2 * Math.PI * r0(j) ^ 2)) * (VMath.erf((r0(j) + r(x0(phi, j, Dx), y0(phi, j, Dy), x, y)) / (2 * Math.Sqrt(ke * tfall(phi, j)))) + _
                VMath.erf((r0(j) - r(x0(phi, j, Dx), y0(phi, j, Dy), x, y)) / (2 * Math.Sqrt(ke * tfall(phi, j))))) * _
                VMath.erf((r0(j)) / (2 * Math.Sqrt(ke * tfall(phi, j)))) ' Error function
    End Function

    '=== Function that returns the euclidian distance between two points
    Private Function r(ByVal x0 As Double, ByVal y0 As Double, ByVal x As Double, ByVal y As Double) As Double

        r = Math.Sqrt((x - x0) ^ 2 + (y - y0) ^ 2)
    End Function

    '=== Function that returns the volumen of the ash particles in (phi,j)
    Private Function Vol(ByVal phi As Double, ByVal j As Integer) As Double
        Dim kZ As Double
        Dim Result As Double = Vtotal * Factor * Math.Exp(-1 * (phi - mphi) ^ 2 / (2 * sphi ^ 2)) / (Math.Sqrt(2 * Math.PI) * sphi)

        ' kZ uses the sea-level settling velocity, not the velocity at layer j.
        kZ = A / vel(phi, 0)

        ' Vertical release profile, normalised so it integrates to 1 over 0..Hc. At z = Hc the
        ' factor is zero, so layer Nz releases nothing.
        Return Result * _
               kZ ^ 2 * (1 - z(j) / Hc) * Math.Exp(kZ * (z(j) / Hc - 1)) / _
               (Hc * (1 - (1 + kZ) * Math.Exp(-1 * kZ)))
    End Function

    '=== Function that returns the terminal velocity of the ash particles in (phi,j)
    Private Function vel(ByVal phi As Double, ByVal alt As Double) As Double

        Dim ra As Double, ta As Double
        If alt < zT Then
            ' Below zT, temperature drops 6.5 K per km. Above it, temperature is held at 223 K
            ' and density falls by a factor e every 29.27 * 223 m (R / g times the temperature).
            ta = Ta0 - 0.0065 * alt
            ra = ra0 * (1 - 0.0000226 * alt) ^ 4.255
        Else
            ta = 223
            ra = ra0 * Math.Exp(-(alt - zT) / (29.27 * ta)) * 0.33619619022433905
        End If

        ' Air viscosity scaled from its 288 K value with temperature.
        Dim va = va0 * (681 / (ta + 393)) * (ta / 288) ^ (3 / 2)

        Dim vel1 As Double = (2 ^ (-2 * phi - 1)) * rho(phi) * g / (9 * 10 ^ 6 * va)
        ' Stokes settling for a grain of 2^-phi mm: rho*g*d^2/(18*va) with d in metres gives this
        ' form. phi = 0 is a 1 mm grain.
        Dim vel2 As Double = Math.Sqrt(2 ^ (2 - phi) * rho(phi) * g / (10200 * ra))

        '{vel=Hmín(vel1, vel2)}
        Return Math.Min(vel1, vel2)

    End Function

    '=== Function that returns the distance from the projection to the vent of a particle in (phi,j) in the x direction
    Private Function x0(ByVal phi As Double, ByVal j As Integer, ByVal Dx As Double) As Double
        Dim xsum As Double = 0
        For i = j To 1 Step -1
            ' Drift from layer j down to the vent: wind times the time spent crossing each layer
            ' at the settling velocity for that absolute altitude.
            xsum = xsum + ux(i) * (z(i) - z(i - 1)) / vel(phi, z(i) + AltVent)
        Next
        Dim proj1 As PointType = New PointType(xvent + Dx, yvent, 0)
        Dim proj0 As PointType = New PointType(xvent, yvent, 0)
        proj1 = proj1.KiloNormaliza(proj0)
        ' The "add + Dx" is to force x0 and y0 to be normalized, in other case, the thickness will not be constant for different vents.
        If PanelTopografia.UTM = False Then
            ' In geographic mode the vent is first projected to metres from the panel corner, so
            ' the landing point is in metres.
            Return proj(xvent, yvent).x + xsum
        Else
            Return xvent + xsum
        End If

    End Function

    '=== Function that returns the distance from the projection to the vent of a particle in (phi,j) in the y direction
    Private Function y0(ByVal phi As Double, ByVal j As Integer, ByVal Dy As Double) As Double
        Dim ysum As Double = 0
        For i = j To 1 Step -1
            ysum = ysum + uy(i) * (z(i) - z(i - 1)) / vel(phi, z(i) + AltVent)
        Next
        Dim proj1 As PointType = New PointType(xvent, yvent + Dy, 0)
        Dim proj0 As PointType = New PointType(xvent, yvent, 0)
        proj1 = proj1.KiloNormaliza(proj0)
        ' The "add + Dy" is to force x0 and y0 to be normalized, in other case, the thickness will not be constant for different vents.
        If PanelTopografia.UTM = False Then
            Return proj(xvent, yvent).y + ysum
        Else
            Return yvent + ysum
        End If
    End Function

    '=== Function that returns the fall time
    Private Function tfall(ByVal phi As Double, ByVal j As Integer) As Double
        Dim tsum As Double = 0
        For i = 1 To j
            ' Total fall time from layer j to vent level. The 2*sqrt(ke*t) terms in Thick spread
            ' the deposit with it.
            tsum = tsum + (z(i) - z(i - 1)) / vel(phi, z(i) + AltVent)
        Next
        Return tsum
    End Function

    '=== Function that returns the ash particles density in (phi)
    Private Function rho(ByVal phi As Double) As Double
        ' Density by size band: phi >= 3 (0.125 mm or finer) is 2380, 1 <= phi < 3 is 1200, and
        ' coarser grains are 800.
        If phi >= 3 Then
            Return 2380
        ElseIf phi >= 1 Then
            Return 1200
        Else
            Return 800
        End If
    End Function

#End Region


End Class
