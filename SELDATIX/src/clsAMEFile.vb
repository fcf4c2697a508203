' Opens a hazard grid file through the WELTEZO library and exposes one sub-grid, chosen by
' scenario, intensity and moment, as bounds, a value matrix and point values. Open starts a worker
' thread that creates and opens the library object, and polls a finish flag meanwhile. It then
' scans every sub-grid header for the global minimum and maximum and loads the first sub-grid
' through LeerCabecera. EscACT, IntACT and MomACT hold the current selection shared by Matriz,
' Valor and LeerCabecera. Setting them through the properties does not refresh the header;
' AplicarConf or ApuntarDatos must follow.
Option Explicit On
''' <summary>
''' Wraps one hazard grid opened through the WELTEZO library. Callers use zero-based scenario, intensity
''' and moment indices, and every call into the library adds 1.
''' </summary>
Public Class clsAMEFile

#Region " Objeto a Manejar "
    ''' <summary>
    ''' Created in Leyendo and cast to IAMEGeneral for queries and to IAMEParticular for opening and
    ''' closing; it stays Nothing until an Open reaches the factory call.
    ''' </summary>
    Dim ObjHaz As WELTEZO.HazardGrid.IAME
#End Region

#Region " Estado de Momentos "
    ''' <summary>
    ''' Current zero-based selection; all three are -1 after New, Close and while Open runs.
    ''' </summary>
    Dim IntACT As Integer
    Dim MomACT As Integer
    Dim EscACT As Integer
    ''' <summary>
    ''' Header of the selected sub-grid; Open's scan overwrites it with each header it visits until
    ''' LeerCabecera reloads the selected one.
    ''' </summary>
    Dim SubGrilla As WELTEZO.FileTypes.GridHeader
#End Region

#Region " Datos de Control de TimeOut "
    ''' <summary>
    ''' NomFile hands the path to the worker thread, which sets LecOK to the open result and LecFin
    ''' to True when done; Open waits on LecFin.
    ''' </summary>
    Dim NomFile As String
    Dim LecFin As Boolean
    Dim LecOK As Boolean
#End Region

#Region " Eventos "
    ''' <summary>
    ''' Porc is a fraction from 0 to 1.
    ''' </summary>
    Public Event Avance(ByVal Porc As Single)
    ''' <summary>
    ''' Raised at the end of each LeerCabecera, once the header and sizes are current.
    ''' </summary>
    Public Event CambioVisual()
#End Region

    Public Sub DisplayMetadata(Optional ByVal SoloLectura As Boolean = False)
        CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).DisplayMetadata(SoloLectura)
    End Sub

#Region " Atributos Básicos "
    Public ReadOnly Property TipoObj() As String
        Get
            Return "AME"
        End Get
    End Property
    Public ReadOnly Property Archivo() As String
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).FileName
        End Get
    End Property
    ''' <summary>
    ''' Counted by the last read of Matriz; 0 before any read.
    ''' </summary>
    Public ReadOnly Property CeldasValidas() As Integer
        Get
            Return CelVal
        End Get
    End Property
    Public ReadOnly Property Tipo() As String
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).HazardType.ToString
        End Get
    End Property
#End Region

#Region " Atributos de Tamaño "
    ''' <summary>
    ''' These return the highest valid zero-based index, not the count: 5 scenarios give 4, used as
    ''' an inclusive upper bound.
    ''' </summary>
    Public ReadOnly Property TotEscen() As Integer
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumScenarios - 1
        End Get
    End Property
    Public ReadOnly Property TotInten() As Integer
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumIntensities - 1
        End Get
    End Property
    Public ReadOnly Property TotMomen() As Integer
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumMoments - 1
        End Get
    End Property
    ''' <summary>
    ''' Default property; an index outside 0..TotEscen returns an empty string instead of failing.
    ''' </summary>
    Default Public ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
        Get
            Dim NE As String

            NE = ""
            If Escenario < 0 Then
            ElseIf Escenario > TotEscen Then
            Else
                NE = CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).ScenarioName(Escenario + 1)
                NE = Trim(NE)
            End If
            Return NE
        End Get
    End Property
    ''' <summary>
    ''' Uses the library's current scenario, which is whichever was last passed to ReadScenario by
    ''' the Escenario setter or LeerCabecera.
    ''' </summary>
    Public ReadOnly Property FrecEscenario() As Double
        Get
            Return CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).Frequency(CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).CurrentScenarioNumber)
        End Get
    End Property
#End Region

#Region " Propiedades para el Estado "
    Public Property Escenario() As Integer
        Get
            Return EscACT
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values are ignored silently; a valid one reads that scenario in the
            ' library but leaves SubGrilla and the sizes unchanged.
            If Value < 0 Then
            ElseIf Value > TotEscen Then
            Else
                EscACT = Value
                CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).ReadScenario(EscACT + 1)
            End If
        End Set
    End Property
    Public Property Intensidad() As Integer
        Get
            Return IntACT
        End Get
        Set(ByVal Value As Integer)
            ' Only stores the index; nothing is read until LeerCabecera or ApuntarDatos runs, and
            ' the same holds for Momento.
            If IntACT <> Value Then
                If Value < 0 Then
                ElseIf Value > TotInten Then
                Else
                    IntACT = Value
                End If
            End If
        End Set
    End Property
    Public Property Momento() As Integer
        Get
            Return MomACT
        End Get
        Set(ByVal Value As Integer)
            If MomACT <> Value Then
                If Value < 0 Then
                ElseIf Value > TotMomen Then
                Else
                    MomACT = Value
                End If
            End If
        End Set
    End Property
#End Region

#Region " Datos de Valores "
    ''' <summary>
    ''' Upper bounds, one less than the counts: LeerCabecera sets Nx - 1 and Ny - 1, and Matriz
    ''' replaces them with its array bounds. ColsDat returns NumFil and FilsDat returns NumCol.
    ''' </summary>
    Dim NumFil As Integer, NumCol As Integer
    Public ReadOnly Property ColsDat() As Integer
        Get
            Return NumFil
        End Get
    End Property
    Public ReadOnly Property FilsDat() As Integer
        Get
            Return NumCol
        End Get
    End Property
    Public ReadOnly Property IniX() As Double
        Get
            Return SubGrilla.Xlo
        End Get
    End Property
    Public ReadOnly Property IniY() As Double
        Get
            Return SubGrilla.Ylo
        End Get
    End Property
    Public ReadOnly Property FinX() As Double
        Get
            Return SubGrilla.Xhi
        End Get
    End Property
    Public ReadOnly Property FinY() As Double
        Get
            Return SubGrilla.Yhi
        End Get
    End Property
    Public ReadOnly Property PasoX() As Double
        Get
            ' With Xlo 0, Xhi 99 and NumFil 99 the step is 1; a bound of 0 makes the Double
            ' division give infinity or NaN.
            Return (FinX - IniX) / ColsDat
        End Get
    End Property
    Public ReadOnly Property PasoY() As Double
        Get
            Return (FinY - IniY) / FilsDat
        End Get
    End Property
    Public ReadOnly Property MaxDat() As Double
        Get
            Return SubGrilla.Zhi
        End Get
    End Property
    Public ReadOnly Property MinDat() As Double
        Get
            Return SubGrilla.Zlo
        End Get
    End Property
    Dim CelVal As Integer
    Public ReadOnly Property Matriz() As System.Array
        Get
            Dim MatTra(0, 0) As Double, NewMatriz(,) As Double, R As WELTEZO.FileTypes.GridHeader
            Dim I1 As Integer, I2 As Integer, I3 As Integer, I4 As Integer

            ' Returns Nothing when the file path is missing or empty.
            If Not ArchivoExiste(Archivo) Then Return Nothing

            ' The library fills MatTra with a one-based grid; the loops copy it into a zero-based
            ' array, so UBound 100 by 80 becomes indices 0..99 by 0..79.
            CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).GetIntensityGrid(MatTra, Escenario + 1, Intensidad + 1, Momento + 1)
            ReDim NewMatriz(0 To UBound(MatTra, 1) - 1, 0 To UBound(MatTra, 2) - 1)
            CelVal = 0
            For I1 = 0 To UBound(MatTra, 1) - 1
                For I2 = 0 To UBound(MatTra, 2) - 1
                    NewMatriz(I1, I2) = MatTra(I1 + 1, I2 + 1)
                    ' NaN marks cells with no data; only other cells are counted into CelVal.
                    If Not Double.IsNaN(NewMatriz(I1, I2)) Then CelVal += 1
                Next I2
            Next I1
            ' Overrides the sizes from the header with the bounds of the matrix just built.
            NumFil = UBound(NewMatriz, 1)
            NumCol = UBound(NewMatriz, 2)
            Return NewMatriz
        End Get
    End Property
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double) As Double
        Get
            Dim Punto As Crisis.Geometry.PointType

            Punto = New Crisis.Geometry.PointType(PunX, PunY, 0)
            ' Samples the current selection at the point with Z set to 0; Nothing goes as the last
            ' library argument.
            Return CType(CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).GetIntensidad(Escenario + 1, Intensidad + 1, Momento + 1, Punto, Nothing), Double)
        End Get
    End Property
    ''' <summary>
    ''' Takes zero-based indices directly, without range checks and without changing the current
    ''' selection.
    ''' </summary>
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double, ByVal Esc As Integer, ByVal Int As Integer, ByVal Mom As Integer) As Double
        Get
            Dim Punto As Crisis.Geometry.PointType

            Punto = New Crisis.Geometry.PointType(PunX, PunY, 0)
            Return CType(CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).GetIntensidad(Esc + 1, Int + 1, Mom + 1, Punto, Nothing), Double)
        End Get
    End Property
    ''' <summary>
    ''' Extremes over all sub-grid headers scanned by Open; they stay at the sentinel values if no
    ''' header was read.
    ''' </summary>
    Dim MaxAME As Double
    Public ReadOnly Property MaximoAme() As Double
        Get
            Return MaxAME
        End Get
    End Property
    Dim MinAME As Double
    Public ReadOnly Property MinimoAme() As Double
        Get
            Return MinAME
        End Get
    End Property
    ''' <summary>
    ''' Reloads the header for the current indices after they were set through the properties.
    ''' </summary>
    Public Sub AplicarConf()
        LeerCabecera()
    End Sub
    Public Sub ApuntarDatos(ByVal Escenario As Integer, ByVal Intensidad As Integer, ByVal Momento As Integer)
        ' Any index out of range leaves the selection and header untouched; otherwise all three
        ' change together before the reload.
        If Momento < 0 Then Exit Sub
        If Momento > TotMomen Then Exit Sub
        If Intensidad < 0 Then Exit Sub
        If Intensidad > TotInten Then Exit Sub
        If Escenario < 0 Then Exit Sub
        If Escenario > TotEscen Then Exit Sub


        EscACT = Escenario
        IntACT = Intensidad
        MomACT = Momento
        LeerCabecera()
    End Sub
#End Region

#Region " Metodos de Apertura y Cierre "
    ''' <summary>
    ''' Starts with indices at -1; Close swallows the error from having no library object yet.
    ''' </summary>
    Public Sub New()
        Close()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Any exception is shown in a message box and leaves LecOK False,
    ''' while LecFin becomes True in every case so Open's wait ends.
    ''' </summary>
    Private Sub Leyendo()
        LecFin = False
        LecOK = False
        Try
            ObjHaz = WELTEZO.HazardGrid.AMEFactory.getAME(NomFile)
            LecOK = CType(ObjHaz, WELTEZO.HazardGrid.IAMEParticular).OpenRead(NomFile)
        Catch exc As Exception
            MsgBox(FormatStr(exc.Message, 50), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "WELTEZO.HazardGrid")
        End Try
        LecFin = True
    End Sub
    Public Function Open(ByVal Archivo As String) As Boolean
        Dim Ti As Single, Porc As Single
        Dim J1 As Integer
        Dim J2 As Integer, J3 As Integer, J4 As Integer
        Dim Retorno As Boolean, hilo As System.Threading.Thread
        Dim T1 As Single

        EscACT = -1
        IntACT = -1
        MomACT = -1

        RaiseEvent Avance(0)
        Retorno = False
        ' A missing file returns False before any thread starts, leaving NomFile as it was.
        If Not ArchivoExiste(Archivo) Then
            Retorno = False
            Return Retorno
        End If
        NomFile = Archivo

        hilo = New System.Threading.Thread(AddressOf Leyendo)
        hilo.Priority = System.Threading.ThreadPriority.Normal
        hilo.Start()
        Ti = Microsoft.VisualBasic.DateAndTime.Timer
        ' Busy wait; every half second Porc grows by 0.1 and wraps to 0 once it passes 1, giving
        ' cyclic rather than real progress.
        While Not LecFin
            If Microsoft.VisualBasic.DateAndTime.Timer - Ti > 0.5 Then
                Porc = Porc + 0.1
                If Porc > 1 Then Porc = 0
                Ti = Microsoft.VisualBasic.DateAndTime.Timer
                RaiseEvent Avance(Porc)
            End If
        End While
        Retorno = LecOK
        If Not LecOK Then Return Retorno
        '** Obtiene los valores mínimos para desplegar
        MinAME = 1.0E+100
        MaxAME = -1.0E+100
        If Not ArchivoExiste(Archivo) Then Return Retorno

        Ti = Microsoft.VisualBasic.DateAndTime.Timer
        Dim TE As Single = Ti
        For J2 = 0 To CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumScenarios - 1
            ' Each scenario must be read before its headers can be queried for every intensity and
            ' moment.
            CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).ReadScenario(J2 + 1)
            For J3 = 0 To CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumIntensities - 1
                For J4 = 0 To CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumMoments - 1
                    SubGrilla = CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).CurrentScenarioGridHeader(J3 + 1, J4 + 1)
                    If SubGrilla.Zlo < MinAME Then MinAME = SubGrilla.Zlo
                    If SubGrilla.Zhi > MaxAME Then MaxAME = SubGrilla.Zhi
                Next J4
            Next J3
            ' Every half second messages are pumped and progress is J2 divided by the scenario
            ' count.
            If Microsoft.VisualBasic.DateAndTime.Timer - Ti > 0.5 Then
                Ti = Microsoft.VisualBasic.DateAndTime.Timer
                Application.DoEvents()
                Porc = CSng(J2 / CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumScenarios)
                RaiseEvent Avance(Porc)
            End If
            ' After each 10 seconds of scanning, J2 jumps about an eighth of the scenarios: with
            ' 81 scenarios and J2 at 5 it becomes 15, then Next makes 16. Skipped scenarios add
            ' nothing to the extremes.
            If Microsoft.VisualBasic.DateAndTime.Timer - TE > 10 Then
                J2 = CInt(J2 + (CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).NumScenarios - 1) / 8)
                TE = Microsoft.VisualBasic.DateAndTime.Timer
            End If
        Next J2

        ' The scan moved the library's current scenario, so the first sub-grid is selected and
        ' reloaded.
        EscACT = 0
        IntACT = 0
        MomACT = 0
        LeerCabecera()
        Return Retorno
    End Function
    ''' <summary>
    ''' Library errors on close are ignored.
    ''' </summary>
    Public Sub Close()
        EscACT = -1
        IntACT = -1
        MomACT = -1
        Try
            CType(ObjHaz, WELTEZO.HazardGrid.IAMEParticular).Close()
        Catch exc As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Closes and then asks the garbage collector to run.
    ''' </summary>
    Public Sub Dispose()
        Close()
        Try
            GC.Collect()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region " Metodos de Lectura "
    ''' <summary>
    ''' Does nothing when NomFile is missing; otherwise reads the selected scenario, takes the
    ''' header for the intensity and moment, and stores bounds, so Nx 120 gives NumFil 119.
    ''' </summary>
    Public Sub LeerCabecera()
        If Not ArchivoExiste(NomFile) Then Exit Sub
        CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).ReadScenario(EscACT + 1)
        SubGrilla = CType(ObjHaz, WELTEZO.HazardGrid.IAMEGeneral).CurrentScenarioGridHeader(IntACT + 1, MomACT + 1)
        NumFil = SubGrilla.Nx - 1
        NumCol = SubGrilla.Ny - 1
        RaiseEvent CambioVisual()
    End Sub
    ''' <summary>
    ''' An empty path or any error while checking counts as not existing.
    ''' </summary>
    Protected Function ArchivoExiste(ByVal Archivo As String) As Boolean
        Try
            If Archivo = "" Then Return False
            Return My.Computer.FileSystem.FileExists(Archivo)
        Catch exc As Exception
            Return False
        End Try
    End Function
#End Region

End Class
