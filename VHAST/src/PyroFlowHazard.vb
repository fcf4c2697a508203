Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports WELTEZO.MetadatosCAPRA

Public Class PyroFlowHazard
    Implements IProducto

    ' Dimensiones de los campos
    ' Field 1 - Intensidad

    Public Const ANGULO_CARACTERISTICO As String = "Angulo caracteristico"

    Public Const VERIFICAR_ACCESIBILIDAD As String = "Verificar accesibilidad"
    Public Const VARIABLE_SALIDA As String = "Variable salida"
    Public Const DENSIDAD As String = "Densidad"

    ' Campos asociados con la energia potencial y la friccion
    Public Hc As Double     ' Altura de caída H/c [km]
    Public ac As Double     ' Ángulo de fricción 
    Public rhoc As Double   ' Densidad por capa [kg/m3]

    Private verAcc As Boolean ' Verificar accesibilidad
    Private VarSal As String  ' Variable de salida: Susceptibilidad: 0 y 1; Presion dinamica: N/m2; Velocidad: m/s

    Public pyroflowgrid As ModGRN    ' Grilla que almacena la mancha de inundación - maximos
    Public hflowgrid As ModGRN      ' Alturas de flujido 

    Private acumulado As Boolean

    ''' <summary>
    ''' Número de piroclastos.
    ''' </summary>
    Public ReadOnly Property FieldCount As Integer Implements IProducto.FieldCount
        Get
            Return 0
        End Get
    End Property

    Private ReadOnly Property Field(ByVal FieldID As Integer) As Double Implements IProducto.FieldFrequency
        Get
            Return 1
        End Get
    End Property

    Public Sub SetFieldID(ByVal newID As Integer) Implements IProducto.SetFieldID
    End Sub

    Public Sub setModelo(ByVal modelo As IModelo) Implements IProducto.setModelo
        ' CDbl parses with the current culture and throws on non-numeric text.
        AnguloCaracteristico = CDbl(modelo.darParametro(ANGULO_CARACTERISTICO))
        VerificarAccesibilidad = CAccBol(modelo.darParametro(VERIFICAR_ACCESIBILIDAD))
        VariableSalida = modelo.darParametro(VARIABLE_SALIDA)
        DensidadFlujo = CDbl(modelo.darParametro(DENSIDAD))
    End Sub

    Private Function CAccBol(ByVal valor As String) As Boolean
        ' The panel passes "True" or "False"; any other text, including empty, gives False.
        If valor = "True" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub setvolumen(ByVal VEI As Integer) Implements IProducto.setvolumen
    End Sub
#Region "Public Properties"
    ''' <summary>
    ''' Altura de caida [km]
    ''' </summary>
    ''' <remarks>[km]</remarks>
    Public Property Intensidad As Double
        Get
            Return Hc
        End Get
        Set(ByVal value As Double)
            Hc = value
        End Set
    End Property

    ''' <summary>
    ''' Ángulo de fricción [°]
    ''' </summary>
    ''' <remarks>[°]</remarks>
    Public Property AnguloCaracteristico As Double
        Get
            Return ac
        End Get
        Set(ByVal value As Double)
            ac = value
        End Set
    End Property

    ''' <summary>
    ''' Densidad del flujo [kg/m^3]
    ''' </summary>
    Public Property DensidadFlujo As Double
        Get
            Return rhoc
        End Get
        Set(ByVal value As Double)
            rhoc = value
        End Set
    End Property
    ''' <summary>
    ''' Verificar Accesibilidad
    ''' </summary>
    Public Property VerificarAccesibilidad As Boolean
        Get
            Return verAcc
        End Get
        Set(ByVal value As Boolean)
            verAcc = value
        End Set
    End Property

    ''' <summary>
    ''' Variable Salida (Susceptibilidad, Presion dinamica, Velocidad del flujo)
    ''' </summary>
    Public Property VariableSalida As String
        Get
            Return VarSal
        End Get
        Set(ByVal value As String)
            VarSal = value
        End Set
    End Property
#End Region

    Public Sub New()
        ' Preasignando valores para la intensidad y el angulo caracteristico
        Hc = 1000
        ' Angles are kept in degrees, as setModelo reads them; the run converts them to radians.
        ac = 60
        pyroflowgrid = New WELTEZO.FileTypes.ModGRN(Enumeraciones.TipoVariable.Homogeneo)
        hflowgrid = New WELTEZO.FileTypes.ModGRN(Enumeraciones.TipoVariable.Homogeneo)
        acumulado = False
    End Sub
    Public Sub New(ByVal newHc As Double, ByVal newac As Double, ByVal newAccess As Boolean)
        ' Preasignando valores para la intensidad y el angulo caracteristico
        Hc = newHc
        ac = newac
        pyroflowgrid = New WELTEZO.FileTypes.ModGRN(Enumeraciones.TipoVariable.Homogeneo)
        hflowgrid = New WELTEZO.FileTypes.ModGRN(Enumeraciones.TipoVariable.Homogeneo)
        acumulado = False
    End Sub

    Public Sub saveGrid(ByVal fileName As String) Implements IProducto.saveGrid
        ' Writes only the output variable grid; flow heights are not saved.
        pyroflowgrid.WriteGRNToFile(fileName)
    End Sub

    Public Sub correrAnalisis(ByVal topo As WELTEZO.FileTypes.ModGRN, ByVal vent As PointType, ByVal intensidadPrm As Double, Optional ByVal acumulativo As Boolean = False, Optional ByVal FieldIdx As Integer = 0) Implements IProducto.correrAnalisis
        Dim z, z0, dist As Double
        Dim Points As PointType
        Intensidad = intensidadPrm
        ' Inicializa la grilla que contendrá la mancha de inundación
        If Not acumulado Then
            pyroflowgrid.IgualaGridHeaderCon(topo)
            pyroflowgrid.SetZhi(1.0)
            pyroflowgrid.SetZlo(0.0)
            pyroflowgrid.ResizeGrid()

            hflowgrid.IgualaGridHeaderCon(topo)
            hflowgrid.SetZhi(1.0)
            hflowgrid.SetZlo(0.0)
            hflowgrid.ResizeGrid()
        End If

        If acumulativo Then acumulado = True

        For i = 1 To topo.Nx
            For j = 1 To topo.Ny

                If PanelTopografia.UTM Then
                    ' Grid units are metres here.
                    dist = Math.Sqrt((topo.GetCoordinates(i, j).x - vent.x) ^ 2 + (topo.GetCoordinates(i, j).y - vent.y) ^ 2) / 1000 '[km]
                Else
                    Points = topo.GetCoordinates(i, j)
                    Dim pNorm As PointType = vent.KiloNormaliza(Points)
                    dist = Math.Sqrt((pNorm.x) ^ 2 + (pNorm.y) ^ 2) '[km]
                End If

                z0 = topo.GetZ(i, j)                                                                    ' [m.s.n.m]
                ' Vent elevation plus the drop height in metres, minus the cell elevation and the
                ' cone drop. For example, with a vent at 1000, Hc 1, a cell at 800, dist 2 and a
                ' tangent term of 0.1, z = 1000 + 1000 - 800 - 200 = 1000 m.
                z = topo.GetZValue(vent, WELTEZO.FileTypes.TipoInterpolacion.Biquadratic) + Hc * 1000 - z0 - Math.Tan(ac * Math.PI / 180) * (dist * 1000)     ' Altura de flujo [m.s.n.m]
                ' z > 0 exactamente en la celda en la cual fue disparado el piroclasto (cuando r = 0)

                If z > 0 Then                                                                    ' Realiza la verificación de accesibilidad
                    ' Cells with z <= 0 are not written, so they keep earlier values.
                    If acumulativo Then
                        ' Heights add up over runs, so velocity and pressure come from the summed
                        ' height. With h = 100, v = 0.38 * 100^0.68 ≈ 8.7 m/s, and with density
                        ' 1000, pressure ≈ 0.5 * 1000 * 8.7^2 ≈ 37,800 N/m2.
                        hflowgrid.SetZValue(i, j, CDbl(hflowgrid.GetZ(i, j) + z))
                        'Queries the output variable
                        If VariableSalida = My.Resources.Susceptibility Then
                            'Increases Susceptibility
                            pyroflowgrid.SetZValue(i, j, CInt(pyroflowgrid.GetZ(i, j)) + 1)
                        ElseIf VariableSalida = My.Resources.PDCOutVelocity Then
                            'Calculates Pyroflow outvelocity
                            pyroflowgrid.SetZValue(i, j, 0.38 * hflowgrid.GetZ(i, j) ^ 0.68)
                        ElseIf VariableSalida = My.Resources.DynamicPressure Then
                            'Calculates Dynamic Pressure
                            pyroflowgrid.SetZValue(i, j, 0.5 * DensidadFlujo * (0.38 * hflowgrid.GetZ(i, j) ^ 0.68) ^ 2)
                        End If
                    Else
                        ' If the output variable matches none of the localized names, only the
                        ' height grid changes.
                        hflowgrid.SetZValue(i, j, z)
                        'Queries the output variable
                        If VariableSalida = My.Resources.Susceptibility Then
                            'Increases Susceptibility
                            pyroflowgrid.SetZValue(i, j, 1)
                        ElseIf VariableSalida = My.Resources.PDCOutVelocity Then
                            'Calculates Pyroflow outvelocity
                            pyroflowgrid.SetZValue(i, j, 0.38 * hflowgrid.GetZ(i, j) ^ 0.68)
                        ElseIf VariableSalida = My.Resources.DynamicPressure Then
                            'Calculates Dynamic Pressure
                            pyroflowgrid.SetZValue(i, j, 0.5 * DensidadFlujo * (0.38 * hflowgrid.GetZ(i, j) ^ 0.68) ^ 2)
                        End If
                    End If
                Else
                    ' Sin cambios en la accesibilidad
                End If

                ' Runs per cell so the form stays responsive and the cancel flag is seen. A cancel
                ' leaves the grids partly filled, with acumulado already set.
                System.Windows.Forms.Application.DoEvents()
                If Main.cancelled Then
                    Main.AfterCancel()
                    Exit Sub
                End If
            Next
        Next

    End Sub

    Public Sub cleanAcumulativo() Implements IProducto.cleanAcumulativo
        acumulado = False
    End Sub

    Public Function darTipoProducto() As String Implements IProducto.darTipoProducto
        Return Evaluador.FLUJOS_PIROCLASTICOS
    End Function

    Public Function getGrid() As WELTEZO.FileTypes.ModGRN Implements IProducto.getGrid
        Return pyroflowgrid
    End Function

    Public Function getGridAdicional() As ModGRN Implements IProducto.getGridAdicional
        Return hflowgrid
    End Function
End Class
