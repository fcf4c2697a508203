' Reads Golden grid (GRD) binary files. Open starts a worker thread that checks the four-byte
' signature while the calling thread loops raising Avance, then LeerCabecera loads the grid size,
' coordinate bounds and value range into fields. Matriz and Valor reopen the file on each call and
' read cell values from byte 57 onward, so Open must have filled those fields first. The scenario,
' intensity and moment members return fixed values and their setters keep nothing.
Imports System.IO
Imports WELTEZO.FileTypes

Public Class clsGRDFile
''---------------------------------------------------
'' Eventos para informar sobre los progresos
''---------------------------------------------------

    Public Event Avance(ByVal Porc As Single)

''---------------------------------------------------
'' Eventos para informar sobre cambios visuales
''---------------------------------------------------

    Public Event CambioVisual()

    Private NomFile As String
    ''' <summary>
    ''' LecFin is set by the reader thread only after LecOK holds its final result, and Open polls
    ''' it to know when to stop waiting.
    ''' </summary>
    Private LecFin, LecOK As Boolean
    ''' <summary>
    ''' Highest column and row index, one less than the counts stored in the header; a header count
    ''' of 11 gives 10, so loops run 0 To 10.
    ''' </summary>
    Private NumFil, NumCol As Integer
    ''' <summary>
    ''' Coordinate bounds and value range copied from the header by LeerCabecera; until then they
    ''' are zero, and they keep earlier values if that read exits early.
    ''' </summary>
    Private MaxGRDX As Double
    Private MinGRDX As Double
    Private MaxGRDY As Double
    Private MinGRDY As Double
    Private MaxGRD As Double
    Private MinGRD As Double
    ''' <summary>
    ''' Count of values read by the last Matriz call; every cell read is counted, none is screened
    ''' out.
    ''' </summary>
    Private CelVal As Integer

    Public ReadOnly Property TipoObj() As String
        Get
            TipoObj = "GRD"
        End Get
    End Property

    Public ReadOnly Property Archivo() As String
        Get
            Archivo = NomFile
        End Get
    End Property

    Public ReadOnly Property CeldasValidas() As Integer
        Get
            CeldasValidas = CelVal
        End Get
    End Property

    Public ReadOnly Property Tipo() As String
        Get
            Tipo = "Golden grid file"
        End Get
    End Property

    ''' <summary>
    ''' Scenario, intensity and moment totals are fixed at zero, and the matching properties below
    ''' return zero and discard assigned values.
    ''' </summary>
    Public ReadOnly Property TotEscen() As Integer
        Get
            TotEscen = 0
        End Get
    End Property

    Public ReadOnly Property TotInten() As Integer
        Get
            TotInten = 0
        End Get
    End Property

    Public ReadOnly Property TotMomen() As Integer
        Get
            TotMomen = 0
        End Get
    End Property

    ''' <summary>
    ''' The scenario index is ignored; the name comes from the current file path.
    ''' </summary>
    Default Public ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
        Get
            NomEscenario = NombreRAIZ(NombreFILE(NomFile))
        End Get
    End Property

    Public ReadOnly Property FrecEscenario() As Double
        Get
            ' Frecuencia de ocurrencia del escenario actual
            FrecEscenario = -1
        End Get
    End Property

    Public Property Escenario() As Integer
        Get
            Escenario = 0
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    Public Property Intensidad() As Integer
        Get
            Intensidad = 0
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    Public Property Momento() As Integer
        Get
            Momento = 0
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    Public ReadOnly Property ColsDat() As Integer
        Get
            ColsDat = NumCol
        End Get
    End Property

    Public ReadOnly Property FilsDat() As Integer
        Get
            FilsDat = NumFil
        End Get
    End Property

    Public ReadOnly Property IniX() As Double
        Get
            IniX = MinGRDX
        End Get
    End Property

    Public ReadOnly Property IniY() As Double
        Get
            IniY = MinGRDY
        End Get
    End Property

    Public ReadOnly Property FinX() As Double
        Get
            FinX = MaxGRDX
        End Get
    End Property

    Public ReadOnly Property FinY() As Double
        Get
            FinY = MaxGRDY
        End Get
    End Property

    Public ReadOnly Property PasoX() As Double
        Get
            ' Spacing between grid nodes is the span divided by the highest index: xlo 0 and xhi
            ' 100 with 11 columns give NumCol 10 and a step of 10.
            PasoX = (FinX - IniX) / ColsDat
        End Get
    End Property

    Public ReadOnly Property PasoY() As Double
        Get
            PasoY = (FinY - IniY) / FilsDat
        End Get
    End Property

    Public ReadOnly Property MaxDat() As Double
        Get
            MaxDat = MaxGRD
        End Get
    End Property

    Public ReadOnly Property MinDat() As Double
        Get
            MinDat = MinGRD
        End Get
    End Property

    Public ReadOnly Property Matriz() As System.Array
        Get
            Dim LCol, LFil As Integer
            Dim Apunt As Integer
            Dim Dat As Single
            Dim MatTemp(,) As Double

            ' The bounds are highest indices, so the array holds NumCol+1 by NumFil+1 values,
            ' indexed (column, row).
            ReDim MatTemp(NumCol, NumFil)

            If ArchivoExiste(Archivo) = False Then
                Matriz = Nothing
                Exit Property
            End If

            Apunt = FreeFile()

            FileOpen(Apunt, NomFile, OpenMode.Binary)

            ' Data start at byte 57 (1-based) because the 4-byte signature, two 2-byte counts and
            ' six 8-byte doubles take the first 56 bytes.
            Seek(Apunt, 57)

            CelVal = 0

            ' Rows outer and columns inner follow the file's order, where each row's values are
            ' stored one after another as 4-byte Singles; the read position advances by itself, so
            ' no Seek is needed per cell.
            For LFil = 0 To NumFil
                For LCol = 0 To NumCol
                    FileGet(Apunt, Dat)
                    MatTemp(LCol, LFil) = Dat
                    CelVal += 1
                Next
            Next

            FileClose(Apunt)

            Matriz = MatTemp
        End Get
    End Property

    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double) As Double
        Get
            Dim PosX As Double
            Dim PosY As Double
            Dim PuntX As Long
            Dim PuntY As Long
            Dim DifCelda As Double = 10 ^ 25
            Dim PunMasCer(1, 3) As Long
            Dim Dist As Double
            Dim ind As Long
            Dim punmci As Long
            Dim mediof As Integer
            Dim betX As Long
            Dim betY As Long
            Dim BS As Single

            ' Points outside the header bounds, or a missing file, give NaN rather than an error.
            If PunX > MaxGRDX Then
                Valor = System.Double.NaN
                Exit Property
            End If

            If PunX < MinGRDX Then
                Valor = System.Double.NaN
                Exit Property
            End If

            If PunY > MaxGRDY Then
                Valor = System.Double.NaN
                Exit Property
            End If

            If PunY < MinGRDY Then
                Valor = System.Double.NaN
                Exit Property
            End If

            If ArchivoExiste(Archivo) = False Then
                Valor = System.Double.NaN
                Exit Property
            End If

            ' Ubica el punto en la grilla
            PosX = (PunX - MinGRDX) / PasoX
            ' Fractional positions in node units; with step 10 and minimum 0, an x of 37 gives
            ' 3.7.
            PosY = (PunY - MinGRDY) / PasoY

            PuntX = Fix(PosX)

            PuntY = Fix(PosY)

            ' Clamping to one below the highest index keeps PuntX+1 and PuntY+1 inside the grid
            ' when the point lies on the maximum edge.
            If PuntY >= NumFil Then PuntY = NumFil - 1

            If PuntX >= NumCol Then PuntX = NumCol - 1

            ' Busca la celda mas cercana
            PunMasCer(0, 0) = PuntX 'x
            PunMasCer(1, 0) = PuntY 'y

            PunMasCer(0, 1) = PuntX + 1 'x 
            PunMasCer(1, 1) = PuntY 'y

            PunMasCer(0, 2) = PuntX 'x
            PunMasCer(1, 2) = PuntY + 1 'y

            PunMasCer(0, 3) = PuntX + 1 'x
            PunMasCer(1, 3) = PuntY + 1 'y

            ' The four corners of the enclosing cell are compared by squared distance in index
            ' units, and strict less-than keeps the first corner on ties. For PosX 3.7 and PosY
            ' 2.2 the corners (3,2), (4,2), (3,3), (4,3) score 0.53, 0.13, 1.13 and 0.73, so node
            ' (4,2) is chosen.
            betX = PuntX
            betY = PuntY

            For punmci = 0 To 3
                Dist = ((PosX - PunMasCer(0, punmci)) ^ 2 + (PosY - PunMasCer(1, punmci)) ^ 2)
                If Dist < DifCelda Then
                    DifCelda = Dist
                    betX = PunMasCer(0, punmci)
                    betY = PunMasCer(1, punmci)
                End If
            Next

            ' El punto es la celda mas cercana en la grilla
            mediof = FreeFile()

            FileOpen(mediof, NomFile, OpenMode.Binary)

            ind = Len(BS)

            ' Byte offset of the chosen node is row times NumCol+1 values plus column, times 4
            ' bytes, after the 56-byte header; node (4,2) with 11 columns gives 57 + 26*4 = 161.
            ind = 57 + (betX + betY * (NumCol + 1)) * ind

            Seek(mediof, ind)

            FileGet(mediof, BS)

            FileClose(mediof)

            Valor = BS
        End Get
    End Property

    ''' <summary>
    ''' The scenario, intensity and moment arguments are ignored.
    ''' </summary>
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double, ByVal Esc As Int32, ByVal Int As Int32, ByVal Mom As Int32) As Double
        Get
            Valor = Valor(PunX, PunY)
        End Get
    End Property

    Public ReadOnly Property MaximoAme() As Double
        Get
            MaximoAme = MaxGRD
        End Get
    End Property

    Public ReadOnly Property MinimoAme() As Double
        Get
            MinimoAme = MinGRD
        End Get
    End Property

    Public Sub AplicarConf()
    End Sub

    Public Sub ApuntarDatos(ByVal Escenario As Integer, ByVal Intensidad As Integer, ByVal Momento As Integer)
    End Sub

    ''' <summary>
    ''' Close does nothing, so a new object keeps every field at its default until Open is called.
    ''' </summary>
    Public Sub New()
        Close()
    End Sub

    ''' <summary>
    ''' Runs on the thread started by Open and only checks the signature, leaving the header fields
    ''' to LeerCabecera.
    ''' </summary>
    Private Sub Leyendo()
        Dim A As Integer
        Dim st As String

        ' The four-space buffer sets how many characters are read and compared with the signature.
        st = Space(4)

        LecFin = False

        A = FreeFile()

        Try
            FileOpen(A, NomFile, OpenMode.Binary)

            FileGet(A, st, -1, False)  ' no obtiene las dos cantidades

            If st = "DSBB" Then
                LecOK = True
            Else
                MsgBox(FormatStr("The file Golden grd with format not recognized", 50), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Grilla GRD")
                LecOK = False
            End If
        Catch ExErr As Exception
            MsgBox(FormatStr(ExErr.Message, 50), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Grilla GRD")
            LecOK = False
        End Try

        FileClose(A)

        ' Set last, after the file is closed, so the polling loop in Open sees LecOK already
        ' settled.
        LecFin = True
    End Sub

    Public Function Open(ByVal Archivo As String) As Boolean
        Dim TAvan As Single
        Dim Mitad As Single

        RaiseEvent Avance(0)

        Open = False

        If ArchivoExiste(Archivo) = False Then
            Open = False
            Exit Function
        End If

        ' The path is stored before validation, so Archivo reports it even when the signature
        ' check fails.
        NomFile = Archivo

        Dim t As New System.Threading.Thread(AddressOf Leyendo)

        t.Priority = Threading.ThreadPriority.Normal

        t.Start()

        Mitad = Microsoft.VisualBasic.DateAndTime.Timer

        ' Blocks the caller until the reader finishes. Every half second by Timer, which counts
        ' seconds since midnight, Avance gets a value that steps up by 0.1 and wraps to 0 after
        ' passing 1, so it signals activity rather than a real percentage.
        Do While LecFin = False
            If Microsoft.VisualBasic.DateAndTime.Timer - Mitad > 0.5 Then
                TAvan += 0.1

                If TAvan > 1 Then
                    TAvan = 0
                End If

                Mitad = Microsoft.VisualBasic.DateAndTime.Timer

                RaiseEvent Avance(TAvan)
            End If
        Loop

        Open = LecOK

        If LecOK = False Then Exit Function

        ' The header is read only after a valid signature; Open's result is already set from
        ' LecOK.
        Call LeerCabecera()
    End Function

    Public Sub Close()
    End Sub

    Public Sub Dispose()
        Call Close()

        Try
            GC.Collect()
        Catch
        End Try
    End Sub


    Public Sub LeerCabecera()
        Dim mediof As Integer
        Dim STemp As Double
        Dim sh As Short


        mediof = FreeFile()

        ' A missing file leaves any earlier header values in place.
        If ArchivoExiste(Archivo) = False Then


            Exit Sub
        End If

        FileOpen(mediof, NomFile, OpenMode.Binary)

        Seek(mediof, 5)

        FileGet(mediof, sh)

        ' Counts are stored as 16-bit values; the fields keep the highest index instead.
        NumCol = sh - 1

        FileGet(mediof, sh)

        NumFil = sh - 1

        ' Six doubles follow in order: x minimum, x maximum, y minimum, y maximum, value minimum
        ' and value maximum.
        FileGet(mediof, STemp)

        MinGRDX = STemp

        FileGet(mediof, STemp)

        MaxGRDX = STemp

        FileGet(mediof, STemp)

        MinGRDY = STemp

        FileGet(mediof, STemp)

        MaxGRDY = STemp

        FileGet(mediof, STemp)

        MinGRD = STemp

        FileGet(mediof, STemp)

        MaxGRD = STemp

        FileClose(mediof)
    End Sub

    Protected Function ArchivoExiste(ByVal Archivo As String) As Boolean
        Try
            ' An empty path, or any exception while checking, counts as not existing.
            If Archivo = "" Then
                ArchivoExiste = False
            Else
                ' Mono opens "C:\VTemp\x" as C:/VTemp/x but looks it up with the backslashes.
                ArchivoExiste = My.Computer.FileSystem.FileExists(Archivo.Replace("\"c, IO.Path.DirectorySeparatorChar))
            End If
        Catch ex As Exception
            ArchivoExiste = False
        End Try
    End Function

End Class
