' Reads a shapefile and its attribute table. Open checks the 100-byte header and walks the records
' by their stored lengths, recording in PosShape where each figure's content starts. It then
' connects the .dbf of the same name through the Jet OLE DB dBASE IV provider; the Capa overload
' also reads each figure's bounds as it goes and builds the layer's drawing objects. MaxMinSHAPE,
' PointsSHAPE and PuntoDentro seek the one shared FileStream and BinaryReader to PosShape, so they
' need a completed Open (or Reactivar after Suspender) and must not interleave. Bounds are cached
' in LimShapes through IndMaxMinShape, and the table is loaded lazily by LlenarTabla, which adds
' id and visibility columns that filters on its DefaultView can use.
Imports System.IO
Imports System.Data.OleDb


''' <summary>
''' Define el formato SHAPEFILE (archivos .shp)
''' </summary>
Public Class clsShapeFile

    ''' <summary>
    ''' Representa los tipos de figuras geometricas
    ''' </summary>
    Public Enum TipoShape As Byte
        ''' <summary>
        ''' Open, MaxMinSHAPE and PointsSHAPE convert the Int32 read from the header or from each
        ''' record directly to this type.
        ''' </summary>
        Null_Shape = 0
        Point = 1
        PolyLine = 3
        Polygon = 5
        MultiPoint = 8
        PointZ = 11
        PolyLineZ = 13
        PolygonZ = 15
        MultiPointZ = 18
        PointM = 21
        PolyLineM = 23
        PolygonM = 25
        MultiPointM = 28
        MultiPatch = 31
    End Enum

    ''' <summary>
    ''' Evento que indica la longitud del archivo procesado
    ''' </summary>
    ''' <param name="Porc">Valor 0-1 que representa el porcentaje de procesamiento del archivo</param>
    Public Event Avance(ByVal Porc As Single)


    ''' <summary>
    ''' Evento que avisa que el archivo ya finalizo su proceso inicial de conexión
    ''' </summary>
    Public Event FinOpen()

    ''' <summary>
    ''' Evento que avisa que el origen de la informacion cambio
    ''' </summary>
    Public Event CambioOrigen()


    ''' <summary>
    ''' IDFILE and Lector form one shared read position: every uncached per-figure read first seeks
    ''' IDFILE to PosShape(0, n), so calls must not interleave, and Suspender sets both to Nothing
    ''' until Reactivar reopens NomArc.
    ''' </summary>
    Private IDFILE As FileStream
    Private Lector As BinaryReader
    Private NomArc As String = ""
    ''' <summary>
    ''' FilSEL keeps the last row filter that AplicarFILTRO accepted; Filtro returns it as typed.
    ''' </summary>
    Private FilSEL As String = ""
    ''' <summary>
    ''' DirNomDBF briefly holds the full path returned by NomSeguroDBF, then only its folder, which
    ''' becomes the Jet Data Source; NomDBF holds the file name without extension, used as the table
    ''' name in SELECT, Fill and Update.
    ''' </summary>
    Private DirNomDBF As String = ""
    Private NomDBF As String = ""
    Private EsCopia As Boolean = False
    ''' <summary>
    ''' LongARC is the file length field of the header, decoded from big-endian and kept as read.
    ''' </summary>
    Private LongARC As Int32 = 0
    Private Tipo_GLOBAL As TipoShape = TipoShape.Null_Shape
    ''' <summary>
    ''' Header bounds in read order: index 0 and 1 hold X and Y, 2 and 3 the two further ranges that
    ''' follow them in the header.
    ''' </summary>
    Private ShapMAX() As Double = New Double(3) {}
    Private ShapMIN() As Double = New Double(3) {}
    ''' <summary>
    ''' PosShape(0, n) is the byte offset of figure n's content, just past its 8-byte record header,
    ''' and PosShape(1, n) its content length as stored, in 16-bit words; a first record at byte 100
    ''' gives PosShape(0, 0) = 108.
    ''' </summary>
    Private PosShape(,) As Double
    ''' <summary>
    ''' IndMaxMinShape(n) is the slot of figure n in LimShapes, or -1 while its bounds have not been
    ''' read.
    ''' </summary>
    Private IndMaxMinShape() As Int32 = New Integer() {}
    ''' <summary>
    ''' Cached bounds of one figure: MaxShape and MinShape narrowed to Single, the record's own
    ''' type, and TotPun, its point count minus one (0 for a point).
    ''' </summary>
    Private Structure LimShape
        Public MaxShape As PointF
        Public MinShape As PointF
        Public Tipo As TipoShape
        Public TotPun As Int32
    End Structure
    Private LimShapes() As LimShape = New LimShape() {}
    ''' <summary>
    ''' NumLimShap is the last used LimShapes slot; -1 while the cache is empty.
    ''' </summary>
    Private NumLimShap As Int32 = -1

    Public Tags() As Integer

    ''' <summary>
    ''' NumShape is the index of the last figure, so the count is NumShape + 1, and -1 means no file
    ''' is indexed; TotalShapes returns this index as it is.
    ''' </summary>
    Private NumShape As Int32 = -1

    ''' <summary>
    ''' Connection, command, adapter and DataSet for the .dbf are rebuilt together by Open,
    ''' OrigenDatos and Recargar and disposed by Close.
    ''' </summary>
    Private BaseCon As System.Data.OleDb.OleDbConnection
    Private SQLComan As System.Data.OleDb.OleDbCommand

    Private AdaDATOS As System.Data.OleDb.OleDbDataAdapter
    Private SetDATOS As System.Data.DataSet


    Private NumCam As Integer
    ''' <summary>
    ''' TablaDatos is set when a .dbf was found beside the shapefile (and, in the Capa overload,
    ''' also connected).
    ''' </summary>
    Private TablaDatos As Boolean

    Private DBFChange As Boolean = False
    ''' <summary>
    ''' Base names of the id and visibility columns that LlenarTabla appends; it replaces them with
    ''' a free name when the .dbf already has such a column.
    ''' </summary>
    Private NomIdCOL As String = "IDSHA314"
    Private NomIdVIS As String = "VISHA314"

    ''' <summary>
    ''' Indica que la base de datos en la propia es compatible con algun otro formato de tabla
    ''' o se uso Ingresar Datos para agregar o quitar campos
    ''' </summary>
    Public ReadOnly Property DatosAsociados() As Boolean
        Get
            ' True only when a .dbf was attached and both its command and connection exist.
            DatosAsociados = TablaDatos And (Not IsNothing(SQLComan)) And _
                            (Not IsNothing(BaseCon))
        End Get
    End Property

    Public ReadOnly Property LongArchivo() As Integer
        Get
            LongArchivo = LongARC
        End Get
    End Property

    Public ReadOnly Property TipoGlobal() As TipoShape
        Get
            TipoGlobal = Tipo_GLOBAL
        End Get
    End Property

    Protected Friend ReadOnly Property IdField() As String
        Get
            IdField = NomIdCOL
        End Get
    End Property

    Protected Friend ReadOnly Property VisField() As String
        Get
            VisField = NomIdVIS
        End Get
    End Property

    ''' <summary>
    ''' Indica si el archivo tiene figuras geometricas de tipo Puntos, Multipuntos o Lineas
    ''' </summary>
    Public ReadOnly Property TipoPoligono() As Boolean
        Get
            ' True for the line, polygon and multipatch families; False for point, multipoint,
            ' null and any code outside the enum.
            Select Case Tipo_GLOBAL
                Case SELDATIX.clsShapeFile.TipoShape.Null_Shape
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.Point
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.PolyLine
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.Polygon
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.MultiPoint
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.PointZ
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.PolyLineZ
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.PolygonZ
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.MultiPointZ
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.PointM
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.PolyLineM
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.PolygonM
                    TipoPoligono = True
                Case SELDATIX.clsShapeFile.TipoShape.MultiPointM
                    TipoPoligono = False
                Case SELDATIX.clsShapeFile.TipoShape.MultiPatch
                    TipoPoligono = True
                Case Else
                    TipoPoligono = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Propiedad predeterminada que genera el centroide de todas las figura geometricas 
    ''' del archivo
    ''' </summary>
    ''' <param name="Indice">Indice de la figura geometrica</param>
    ''' <value>Indice ordinal que representa la posicion de la figura dentro
    ''' del archivo</value>
    ''' <returns>Devuelve un punto PointF que representa el centroide geometrico de la 
    ''' figura solicitada</returns>
    Default Public ReadOnly Property Centroide(ByVal Indice As Int32) As PointF
        Get
            ' The centre of the figure's bounding box, not an area centroid: bounds (0,0)-(4,2)
            ' give (2,1). An index past the last figure or a null record leaves both bounds at
            ' (0,0), so the result is (0,0).
            Dim pRes As New PointF(0, 0)
            Dim PMax As PointF, Pmin As PointF, Ind As Int32 = -1
            MaxMinSHAPE(Indice, PMax, Pmin, Ind)
            pRes.X = (PMax.X + Pmin.X) / 2
            pRes.Y = (PMax.Y + Pmin.Y) / 2

            Centroide = pRes
        End Get
    End Property

    ''' <summary>
    ''' Devuelve el apuntador al archivo SHAPE
    ''' </summary>
    Public ReadOnly Property Archivo() As String
        Get
            Archivo = NomArc
        End Get
    End Property

    ''' <summary>
    ''' Total de figuras geometricas diferentes en archivo 
    ''' </summary>
    Public ReadOnly Property TotalShapes() As Integer
        Get
            TotalShapes = NumShape
        End Get
    End Property

    ''' <summary>
    ''' Si el archivo tiene una capacidad la conexion, esta se devuelve en esta proiedad
    ''' </summary>
    Public ReadOnly Property ConectorBase() As OleDb.OleDbConnection
        Get
            ConectorBase = BaseCon
        End Get
    End Property

    ''' <summary>
    ''' Valor que ejecuta sentencias sobre el archivo de datos
    ''' </summary>
    Public ReadOnly Property RecordSQL() As OleDb.OleDbCommand
        Get
            RecordSQL = SQLComan
        End Get
    End Property

    ''' <summary>
    ''' Instancia que liga la base de datos con el record compatible SQL usado
    ''' para la manipulacion de los campos
    ''' </summary>
    Public ReadOnly Property AdapBase() As OleDb.OleDbDataAdapter
        Get
            AdapBase = AdaDATOS
        End Get
    End Property

    ''' <summary>
    ''' Indica si la base de datos del archivo Shape (.dbf) es una copia o esta usando una original
    ''' </summary>
    Public ReadOnly Property BaseCOPIA() As Boolean
        Get
            BaseCOPIA = EsCopia
        End Get
    End Property

    ''' <summary>
    ''' Filtro de seleccion aplicada al objeto representado
    ''' </summary>
    Public Property Filtro() As String
        Get
            Filtro = FilSEL
        End Get
        Set(ByVal value As String)
            ' AplicarFILTRO has no error handling, so an invalid expression raises from RowFilter
            ' and FilSEL keeps its previous value.
            If AplicarFILTRO(value) Then FilSEL = value
        End Set
    End Property

    Public ReadOnly Property DBFDataSET() As DataSet
        Get
            DBFDataSET = SetDATOS
        End Get
    End Property
    Public ReadOnly Property DBFTabla() As DataTable
        Get
            ' Nothing until LlenarTabla has filled the DataSet.
            If SetDATOS.Tables.Count = 0 Then
                DBFTabla = Nothing
            Else
                DBFTabla = SetDATOS.Tables(0)
            End If
        End Get
    End Property
    Public Property CambiosDBF() As Boolean
        Get
            CambiosDBF = DBFChange
        End Get
        Set(ByVal value As Boolean)
            DBFChange = value
        End Set
    End Property


    Public ReadOnly Property TablaNom() As String
        Get
            TablaNom = NomDBF
        End Get
    End Property


    Public ReadOnly Property ShapeMAX() As PointF
        Get
            ' Only X and Y of the header bounds, narrowed from Double to Single.
            Dim pRes As New PointF(CSng(ShapMAX(0)), CSng(ShapMAX(1)))
            ShapeMAX = (pRes)
        End Get
    End Property

    Public ReadOnly Property ShapeMIN() As PointF
        Get
            Dim pRes As New PointF(CSng(ShapMIN(0)), CSng(ShapMIN(1)))
            ShapeMIN = (pRes)
        End Get
    End Property

    ''' <summary>
    ''' Verifica si un punto dado esta dentro o fuera de la figura geometrica
    ''' </summary>
    ''' <param name="Indice">ndice de la figura geometrica</param>
    ''' <param name="PCen">Punto evaluado</param>
    ''' <returns>Devuelve verdadero si el punto esta dentro de la figura y falso si no esta.</returns>
    Public Function PuntoDentro(ByVal Indice As Integer, ByVal PCen As PointF) As Boolean
        ' Static state survives between calls; points and bounds are read again from the file
        ' whenever Pin differs from Indice.
        Static SavePoly() As Double, IndPart() As Integer
        Static MaxPoint As PointF, MinimPoint As PointF, MaxTotPun As Integer
        Static Pin As Integer = -1

        Dim AngTotal As Double, IndPtr As Integer, TempPoint As New PointF(PCen.X, PCen.Y)
        Dim AngPart() As Double, OrdPart() As Integer, PunPart() As PointF

        Dim Cont1 As Integer, Cont2 As Integer, Cont3 As Integer, _
                Ind As Integer, PCom As Double, Dist As Double, PunCorte As Double
        Dim IntCealinear As Boolean, PunPin As Boolean, Pe As Integer, IndMinim As Integer
        Dim TotPuntos As Integer

        If IsNothing(SavePoly) Or IsNothing(IndPart) Then Pin = -1
        If Pin <> Indice Then PointsSHAPE(Indice, SavePoly, IndPart)
        If Pin <> Indice Then MaxMinSHAPE(Indice, MaxPoint, MinimPoint, MaxTotPun)
        ' A figure with no parts or without at least one XY pair counts as not containing the
        ' point.
        If IndPart.Length < 1 Then Return False
        If SavePoly.Length < 2 Then Return False

        ' PCom is a squared distance threshold, the squared bounding-box diagonal over 250
        ' squared: a 500 by 0 box gives 2 squared = 4, so vertices closer than 2 units to the last
        ' kept one are dropped.
        PCom = ((MaxPoint.X - MinimPoint.X) / 250) ^ 2 + ((MaxPoint.Y - MinimPoint.Y) / 250) ^ 2

        ' TotPuntos is the last vertex index; a sentinel equal to the vertex count is appended to
        ' IndPart so each part ends one before the next part's start. For 10 vertices with parts
        ' starting at 0 and 6, the parts are 0..5 and 6..9.
        TotPuntos = CInt(SavePoly.Length / 2 - 1)
        ReDim Preserve IndPart(IndPart.Length)
        IndPart(IndPart.Length - 1) = TotPuntos + 1
        For Cont2 = 0 To IndPart.Length - 2
            IndMinim = IndPart(Cont2)
            IndPtr = IndPart(Cont2 + 1) - 1
            MaxTotPun = IndPtr - IndMinim
            ' Sized for the whole part and trimmed after the loop to the vertices kept.
            ReDim PunPart(MaxTotPun), OrdPart(MaxTotPun), AngPart(MaxTotPun)

            Cont1 = 0
            Pe = 0
            For Ind = IndMinim To IndPtr
                PunPart(Pe).X = CSng(SavePoly(2 * Ind))
                PunPart(Pe).Y = CSng(SavePoly(2 * Ind + 1))
                ' The first and last vertex of each part are always kept; a vertex in between is
                ' dropped when it lies within PCom of the previous kept one, and since Pe does not
                ' advance, the next vertex overwrites it.
                If Ind < IndPtr And Pe > 0 Then
                    Dist = (PunPart(Pe).X - PunPart(Pe - 1).X) ^ 2 + _
                            (PunPart(Pe).Y - PunPart(Pe - 1).Y) ^ 2
                    If Dist < PCom Then
                        GoTo PasarDeFrente
                    End If
                End If
                OrdPart(Pe) = Pe
                ' Direction from the tested point to the vertex in [0, 2π), used below to order
                ' the vertices around it.
                AngPart(Pe) = CalAngulo(PCen, PunPart(Pe))
                '----------------------------------------------
                If Ind = IndMinim Then
                    TempPoint = PunPart(Pe)
                Else
                    '----------------------------------------------
                    If PCen.Y > Math.Min(TempPoint.Y, PunPart(Pe).Y) Then
                        If PCen.Y <= Math.Max(TempPoint.Y, PunPart(Pe).Y) Then
                            If PCen.X <= Math.Max(TempPoint.X, PunPart(Pe).X) Then
                                If PCen.Y <> PunPart(Pe).Y Then
                                    ' PunCorte is the X where the edge meets the line Y = PCen.Y;
                                    ' edge (0,0)-(2,4) with PCen.Y = 2 gives 1, so a point at X =
                                    ' 0.5 is counted and one at X = 1.5 is not.
                                    PunCorte = (PCen.Y - TempPoint.Y) * (PunPart(Pe).X - TempPoint.X) / _
                                        (PunPart(Pe).Y - TempPoint.Y) + TempPoint.X
                                    If PCen.X = PunPart(Pe).X Or PCen.X <= PunCorte Then
                                        Cont1 += 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                    TempPoint = PunPart(Pe)
                End If
                '----------------------------------------------
                If Intervalo(2) Then
                    If KeyStatus(Keys.Escape) Then Return False
                End If
                Pe += 1
PasarDeFrente:
            Next Ind
            ' Pe ended one past the last kept vertex; stepping back makes it the last index for
            ' the trim.
            Pe -= 1
            ReDim Preserve PunPart(Pe), OrdPart(Pe), AngPart(Pe)
            ' Exchange sort of the angles into ascending order, swapping OrdPart alongside so
            ' OrdPart(k) names the vertex with the k-th smallest angle; AngTotal serves as the
            ' swap temporary.
            For Ind = 0 To PunPart.Length - 1
                For Cont3 = Ind + 1 To PunPart.Length - 1
                    If AngPart(Ind) > AngPart(Cont3) Then
                        AngTotal = AngPart(Cont3)
                        AngPart(Cont3) = AngPart(Ind)
                        AngPart(Ind) = AngTotal
                        AngTotal = OrdPart(Cont3)
                        OrdPart(Cont3) = OrdPart(Ind)
                        OrdPart(Ind) = CInt(AngTotal)
                    End If
                Next
                If Intervalo(2) Then
                    If KeyStatus(Keys.Escape) Then Return False
                End If
            Next Ind

            '-------------------------------------------------
            AngTotal = 0
            ' Sums the angle at PCen between each pair of angularly adjacent vertices, wrapping
            ' from the last to the first. Each term is at most π, so the sum reaches 2π only when
            ' no gap between adjacent directions exceeds π, that is when the vertices surround
            ' PCen. For the square (0,0),(2,0),(2,2),(0,2) and PCen (1,1) the four gaps are π/2
            ' each and the sum is 2π.
            For Ind = 0 To PunPart.Length - 1
                If Ind = PunPart.Length - 1 Then
                    AngTotal += CalAngTriangulo(PCen, PunPart(OrdPart(Ind)), PunPart(OrdPart(0)))
                Else
                    AngTotal += CalAngTriangulo(PCen, PunPart(OrdPart(Ind)), PunPart(OrdPart(Ind + 1)))
                End If
            Next Ind
            AngTotal = Math.Abs(2 * Math.PI - AngTotal)
            '---------------------------------
            IntCealinear = CSng(Math.Round(AngTotal, 5)) < (1 / 10000)
            PunPin = Cont1 Mod 2 <> 0

            If IntCealinear And (TotPuntos <= 5) Then Return True
            If IntCealinear Or PunPin Then Return True
        Next Cont2

        ' No part passed either test.
        Return False
    End Function

    ''' <summary>
    ''' Releases the file handles but keeps the record index and the bounds cache, so Reactivar can
    ''' resume reads of the same figures.
    ''' </summary>
    Public Sub Suspender()
        If Not IsNothing(Lector) Then
            Lector.Close()
            Lector = Nothing
        End If
        If Not IsNothing(IDFILE) Then
            IDFILE.Close()
            IDFILE.Dispose()
            IDFILE = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reopens NomArc read-only with read sharing; after Suspender it has to run before any
    ''' uncached MaxMinSHAPE, PointsSHAPE or PuntoDentro read, each of which seeks to PosShape
    ''' itself.
    ''' </summary>
    Public Sub Reactivar()
        IDFILE = New IO.FileStream(NomArc, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Lector = New BinaryReader(IDFILE)
    End Sub


    ''' <summary>
    ''' Inicializa la instancia del Shapefile
    ''' </summary>
    Public Sub New()
        ' Close tolerates every field being Nothing, so it serves to start from the empty state.
        Close()
    End Sub

    ''' <summary>
    ''' Modifica la referencia a los datos almacenados en el archivo SHAPE
    ''' apartir del archivo DBF (base de datos)
    ''' </summary>
    ''' <param name="BaseDatos">Base de datos Dbase IV (dBase IV)</param>
    ''' <returns>Devuelve cierto si logra cambiar la referencia de la base de datos</returns>
    Public Function OrigenDatos(ByVal BaseDatos As String) As Boolean
        ' Pedida keeps the path as requested so the fallback below can tell whether the
        ' shapefile's own .dbf was already tried.
        Dim Pedida As String = BaseDatos
        ' A missing file returns False and keeps the current table.
        If Not ArchivoExiste(BaseDatos) Then Exit Function
        If Not IsNothing(SQLComan) Then SQLComan.Dispose()
        If Not IsNothing(BaseCon) Then BaseCon.Dispose()
        If Not IsNothing(SetDATOS) Then SetDATOS.Dispose()
        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()

        ' NomSeguroDBF may give another path to use; a different path, ignoring case, marks the
        ' table as a copy.
        DirNomDBF = NomSeguroDBF(BaseDatos, False)
        If LCase(DirNomDBF) <> LCase(BaseDatos) Then
            EsCopia = True
        Else
            EsCopia = False
        End If
        BaseDatos = DirNomDBF

        ' Split at the last backslash: C:\datos\rios.dbf gives the folder C:\datos, the Jet data
        ' source, and the table rios, the name minus its last four characters.
        DirNomDBF = Mid(BaseDatos, 1, InStrRev(BaseDatos, "\") - 1)
        NomDBF = Mid(BaseDatos, InStrRev(BaseDatos, "\") + 1)
        NomDBF = Mid(NomDBF, 1, Len(NomDBF) - 4)
        Try
            SQLComan = New OleDb.OleDbCommand
            BaseCon = New OleDb.OleDbConnection
            ' The folder is quoted so a path with spaces stays one Data Source value; the dBASE IV
            ' provider then treats each .dbf in it as a table.
            BaseDatos = """" & DirNomDBF & """"
            BaseDatos = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & BaseDatos & _
                                ";Extended Properties=dBASE IV;User ID=Admin;Password= "
            BaseCon.Close()
            BaseCon.ConnectionString = BaseDatos
            BaseCon.Open()

            SQLComan.Connection = BaseCon
            ' The old adapter and DataSet were disposed above; the new table gets its own, as in Open.
            AdaDATOS = New OleDb.OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
            SetDATOS = New DataSet
            ' With a fresh DataSet this fills the table through LlenarTabla and clears any row
            ' filter, so a table that cannot be read also lands in the Catch.
            AplicarFILTRO("")
        Catch
            ' On failure it retries once with the .dbf beside the shapefile (NomArc with its last
            ' three characters replaced by dbf) unless that was the file requested; the retry
            ' stops there because its Pedida then matches. This call returns False whatever the
            ' retry does.
            Dim DBF As String = Mid(NomArc, 1, Len(NomArc) - 3) & "dbf"
            If UCase(DBF) <> UCase(Pedida) Then OrigenDatos(DBF)
            OrigenDatos = False
            Exit Function
        End Try

        ' Raised only on success, after the new table is loaded.
        RaiseEvent CambioOrigen()
        OrigenDatos = True
    End Function

    ''' <summary>
    ''' Appends the columns of another .dbf, from column ColIni on, to the current table with Sufijo
    ''' added to their names, and copies their values row by row. Returns False when the file is
    ''' missing or the current table cannot be loaded.
    ''' </summary>
    Public Function UnirTabla(ByVal BaseDatos As String, ByVal Sufijo As String, Optional ByVal ColIni As Integer = 0) As Boolean
        If Not ArchivoExiste(BaseDatos) Then GoTo DejarActivo
        ' The current table must be filled before columns can be added to it.
        LlenarTabla()
        If SetDATOS.Tables.Count = 0 Then GoTo DejarActivo

        BaseDatos = NomSeguroDBF(BaseDatos, False)
        Dim DirTab As String = NombreDIR(BaseDatos)
        Dim NomTab As String = NombreRAIZ(NombreFILE(BaseDatos))
        Dim COLECTOR As New OleDb.OleDbConnection
        Dim SelectRecord As String

        ' A separate connection to the joined table's folder, opened outside any Try, so a
        ' connection error propagates to the caller.
        SelectRecord = """" & DirTab & """"
        SelectRecord = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                        "Data Source=" & SelectRecord & _
                        ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        COLECTOR.Close()
        COLECTOR.ConnectionString = SelectRecord
        COLECTOR.Open()

        Dim Recolector As New OleDb.OleDbDataAdapter("SELECT * FROM [" & NomTab & "]", COLECTOR)
        Dim DataSet2 As New DataSet
        Dim IndIni As Integer = -1
        Dim Columna1 As DataColumn
        Dim Columna2 As DataColumn
        Dim Cont1 As Integer, Cont2 As Integer


        DataSet2.Clear()
        Recolector.Fill(DataSet2, NomTab)
        ' IndIni marks where the appended columns begin, so only they are filled below.
        IndIni = SetDATOS.Tables(0).Columns.Count

        If DataSet2.Tables(0).Columns.Count > 0 Then
            ' A suffixed name already present, ignoring case, is skipped; with Sufijo _2, a joined
            ' column A gives A_2 unless A_2 already exists.
            For Cont2 = ColIni To DataSet2.Tables(0).Columns.Count - 1
                Columna1 = DataSet2.Tables(0).Columns(Cont2)
                Columna2 = New DataColumn(Columna1.ColumnName & Sufijo, Columna1.DataType)
                For Cont1 = 0 To SetDATOS.Tables(0).Columns.Count - 1
                    If UCase(SetDATOS.Tables(0).Columns(Cont1).ColumnName) = UCase(Columna2.ColumnName) Then
                        GoTo NoIngresar
                    End If
                Next
                ' Reached only when the search ran to the end without a match.
                If Cont1 > SetDATOS.Tables(0).Columns.Count - 1 Then
                    SetDATOS.Tables(0).Columns.Add(Columna2)
                End If
NoIngresar:     Columna2 = Nothing
                Columna1 = Nothing
            Next Cont2

            ' BeginLoadData suspends notifications and constraints during the bulk copy.
            SetDATOS.Tables(0).BeginLoadData()

            Cont2 = 0
            For Each UnElem As DataRow In SetDATOS.Tables(0).Rows
                If Cont2 > DataSet2.Tables(0).Rows.Count - 1 Then Exit For
                UnElem.BeginEdit()
                For Cont1 = IndIni To SetDATOS.Tables(0).Columns.Count - 1
                    ' Rows are joined by position, not by key. Row n of the joined table fills row
                    ' n of the current one, and extra rows on either side are left alone. Each added
                    ' column takes the joined column whose name it carries before Sufijo, so a
                    ' column skipped above shifts none of the others. For example, B_2 takes B.
                    UnElem(Cont1) = DataSet2.Tables(0).Rows(Cont2)(Mid(SetDATOS.Tables(0).Columns(Cont1).ColumnName, 1, Len(SetDATOS.Tables(0).Columns(Cont1).ColumnName) - Len(Sufijo)))
                Next
                UnElem.EndEdit()
                Cont2 += 1
            Next UnElem
            SetDATOS.Tables(0).EndLoadData()
            ' Fixes the joined values as the table's current state.
            AceptarCambios()
        End If

        DataSet2.Clear()
        DataSet2.Dispose()
        DataSet2 = Nothing

        Recolector.Dispose()
        Recolector = Nothing

        COLECTOR.Close()
        COLECTOR.Dispose()
        COLECTOR = Nothing
        Try
            ' Forces a collection after the join so the released data objects are reclaimed; any
            ' error from it is ignored.
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
        RaiseEvent CambioOrigen()

        UnirTabla = True
DejarActivo:
    End Function

    ''' <summary>
    ''' Verifica la estructura e integridad del archivo SHAPE y su consistencia con el archivo indice
    ''' </summary>
    ''' <param name="FileShape">Archivo que se va analizar (.shp)</param>
    ''' <returns>Devuelve Falso si no tiene o verificar la estructura del archivo SHAPE</returns>
    Public Function Open(ByVal FileShape As String) As Boolean
        Dim Epx As Single
        Dim Avc1 As Single
        Dim byte4(3) As Byte
        Dim Cont1 As Int32, TotReso As Int32 = 100000
        Dim nombre As String

        Dim HiloActual As System.Threading.Thread
        HiloActual = System.Threading.Thread.CurrentThread
        ' Runs at normal priority; the Capa overload raises it instead.
        HiloActual.Priority = System.Threading.ThreadPriority.Normal

        ' A missing file returns False before Close, so the file already open stays usable.
        If Not ArchivoExiste(FileShape) Then GoTo DejarActivo
        RaiseEvent Avance(0)

        ' Drops the previous file, connection and index before reading the new one.
        Close()
        nombre = NombreRAIZ(FileShape) & ".shx"

        ' The .shx has a 100-byte header and one 8-byte entry per record, so (length − 100) / 8 −
        ' 1 is the last record index: a 900-byte index gives 99. Without it, 1000 is a first guess
        ' and the arrays grow as needed.
        If ArchivoExiste(nombre) Then
            TotReso = CType(FileLen(nombre) - 100, Int32)
            TotReso = CType(TotReso / (8) - 1, Int32)
        Else
            TotReso = 1000
        End If
        IDFILE = New IO.FileStream(FileShape, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)

        Lector = New BinaryReader(IDFILE)

        byte4 = Lector.ReadBytes(4)
        ' The first header integer is big-endian and must equal the shapefile file code 9994.
        If IntBIG2IntLIT(byte4) <> 9994 Then
            Close()
            Open = False
            GoTo DejarActivo
        End If

        ' Skips bytes 4 to 23, which the code does not need.
        For Cont1 = 1 To 5
            Lector.ReadInt32()
        Next

        byte4 = Lector.ReadBytes(4)
        LongARC = IntBIG2IntLIT(byte4)
        ' The version that follows is little-endian and must be 1000; then come the shape type and
        ' eight doubles of bounds, leaving the stream at byte 100, the first record header.
        If Lector.ReadInt32 <> 1000 Then
            Close()
            Open = False
            GoTo DejarActivo
        End If

        Tipo_GLOBAL = CType(Lector.ReadInt32, TipoShape)
        ShapMIN(0) = Lector.ReadDouble : ShapMIN(1) = Lector.ReadDouble
        ShapMAX(0) = Lector.ReadDouble : ShapMAX(1) = Lector.ReadDouble
        ShapMIN(2) = Lector.ReadDouble : ShapMAX(2) = Lector.ReadDouble
        ShapMIN(3) = Lector.ReadDouble : ShapMAX(3) = Lector.ReadDouble

        ' Index arrays are sized to the estimate and every bounds slot is marked -1, not cached.
        ReDim PosShape(1, TotReso)
        ReDim IndMaxMinShape(TotReso)
        For Cont1 = 0 To TotReso
            IndMaxMinShape(Cont1) = -1
        Next
        Cont1 = CType(IDFILE.Position, Int32)

        ' Position is set on each pass because only the 8-byte header of each record is read here.
        Do While Cont1 < IDFILE.Length
            IDFILE.Position = Cont1
            NumShape += 1

            ' Grows by 1.2 times the count: passing 1000 at NumShape 1001 raises the last index to
            ' 2201.
            If NumShape > TotReso Then
                TotReso = CType(TotReso + 1.2 * NumShape, Int32)
                ReDim Preserve PosShape(1, TotReso)
                ' The bounds map grows with them, its new figures marked as not cached (-1).
                ReDim Preserve IndMaxMinShape(TotReso)
                For Cont2 As Integer = NumShape To TotReso
                    IndMaxMinShape(Cont2) = -1
                Next
            End If

            ' The record number read here is replaced at once by the content offset, the record
            ' start plus its 8-byte header.
            byte4 = Lector.ReadBytes(4)
            PosShape(0, NumShape) = IntBIG2IntLIT(byte4)
            PosShape(0, NumShape) = Cont1 + 8

            ' Content length, in 16-bit words as stored.
            byte4 = Lector.ReadBytes(4)
            PosShape(1, NumShape) = IntBIG2IntLIT(byte4)

            ' Progress is raised only after it moves more than 5 percent and is scaled to 0.95 so
            ' Avance(1) below marks completion; with an estimated TotReso the fraction is
            ' approximate.
            Avc1 = CType(NumShape / TotReso, Single)
            If Math.Abs(Epx - Avc1) > 0.05 Then
                Epx = Avc1
                RaiseEvent Avance(Epx * 0.95)
            End If
            ' Next record: the 4-word header plus the content, times 2 bytes. A record at 100 with
            ' length 10 puts the next at 128.
            Cont1 = CType(Cont1 + (4 + PosShape(1, NumShape)) * 2, Int32)
        Loop

        ' Trims the arrays to the records actually found.
        If TotReso <> NumShape Then
            TotReso = NumShape
            ReDim Preserve PosShape(1, NumShape)
            ReDim Preserve IndMaxMinShape(TotReso)
        End If
        If Not IsNothing(SQLComan) Then SQLComan.Dispose()
        If Not IsNothing(BaseCon) Then BaseCon.Dispose()

        nombre = NombreRAIZ(FileShape) & ".dbf"
        TablaDatos = False
        ' The table is connected only when the .dbf exists; the adapter is created here but the
        ' table is filled later by LlenarTabla.
        If ArchivoExiste(nombre) Then
            TablaDatos = True

            DirNomDBF = NomSeguroDBF(nombre, False)

            ' EsCopia marks a path that NomSeguroDBF changed.
            If DirNomDBF <> nombre Then
                EsCopia = True
            Else
                EsCopia = False
            End If
            nombre = DirNomDBF

            DirNomDBF = NombreDIR(nombre)
            NomDBF = NombreRAIZ(NombreFILE(nombre))
            SQLComan = New OleDb.OleDbCommand
            BaseCon = New OleDb.OleDbConnection
            nombre = """" & DirNomDBF & """"
            nombre = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & nombre & _
                                ";Extended Properties=dBASE IV;User ID=Admin;Password= "
            BaseCon.Close()
            BaseCon.ConnectionString = nombre
            ' Opened outside any Try: a failure raises out of Open with NomArc still empty.
            BaseCon.Open()
            SQLComan.Connection = BaseCon

            If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
            If Not IsNothing(SetDATOS) Then
                Try
                    SetDATOS.Clear()
                Catch
                End Try
                SetDATOS.Dispose()
            End If
            SetDATOS = Nothing
            AdaDATOS = Nothing
            ' Forces a collection after disposal before the new adapter is built; errors are
            ' ignored.
            Try
                GC.WaitForPendingFinalizers()
                GC.Collect()
            Catch
            End Try
            AdaDATOS = New OleDb.OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
            SetDATOS = New DataSet
        End If

        ' NomArc is set only after everything above succeeded; Reactivar reopens this path.
        NomArc = FileShape

        RaiseEvent Avance(1)
        RaiseEvent FinOpen()
        HiloActual.Priority = System.Threading.ThreadPriority.Normal
        HiloActual = Nothing
        Open = True
DejarActivo:
    End Function

    ''' <summary>
    ''' Verifica la estructura e integridad del archivo SHAPE y su consistencia con el archivo indice
    ''' </summary>
    ''' <param name="FileShape">Archivo que se va analizar (.shp)</param>
    ''' <param name="Capa">Capa que almacena las figuras geometricas</param>
    ''' <returns>Devuelve Falso si no tiene o verificar la estructura del archivo SHAPE</returns>
    Public Function Open(ByVal FileShape As String, ByRef Capa As SELDATIXView.Capa) As Boolean
        ' Same steps as the first Open, but it also reads every record's bounds during the walk
        ' and creates one drawing object per figure in Capa, at raised priority.
        Dim Epx As Single, Avc1 As Single, Ind As Int32 = -1
        Dim PunPri As PointF, PunUlt As PointF
        Dim Tipo1 As TipoShape
        Dim byte4(3) As Byte, Cont1 As Int32, TotReso As Int64
        Dim nombre As String

        Dim HiloActual As Threading.Thread = Threading.Thread.CurrentThread
        HiloActual.Priority = Threading.ThreadPriority.AboveNormal

        If Not ArchivoExiste(FileShape) Then GoTo DejarActivo
        RaiseEvent Avance(0)
        Close()
        nombre = NombreRAIZ(FileShape) & ".shx"

        If ArchivoExiste(nombre) Then
            TotReso = FileLen(nombre) - 100
            TotReso = CType(TotReso / 8 - 1, Int64)
        Else
            TotReso = 1000
        End If

        IDFILE = New IO.FileStream(FileShape, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Lector = New BinaryReader(IDFILE)

        byte4 = Lector.ReadBytes(4)
        ' An unexpected file code here, or version below, returns False.
        If IntBIG2IntLIT(byte4) <> 9994 Then GoTo DejarActivo

        For Cont1 = 1 To 5
            Lector.ReadInt32()
        Next

        byte4 = Lector.ReadBytes(4)
        LongARC = IntBIG2IntLIT(byte4)
        If Lector.ReadInt32 <> 1000 Then GoTo DejarActivo
        Tipo_GLOBAL = CType(Lector.ReadInt32, TipoShape)
        ShapMIN(0) = Lector.ReadDouble : ShapMIN(1) = Lector.ReadDouble
        ShapMAX(0) = Lector.ReadDouble : ShapMAX(1) = Lector.ReadDouble
        ShapMIN(2) = Lector.ReadDouble : ShapMAX(2) = Lector.ReadDouble
        ShapMIN(3) = Lector.ReadDouble : ShapMAX(3) = Lector.ReadDouble

        ReDim PosShape(1, TotReso)
        ReDim IndMaxMinShape(TotReso)
        For Cont1 = 0 To TotReso
            IndMaxMinShape(Cont1) = -1
        Next

        '----------------------------------------------
        If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM _
                    Or Tipo_GLOBAL = TipoShape.PointZ Then
            Capa.CapCirculos.Dimensionar(TotReso)
        Else
            Capa.CapPoliLineas.Dimensionar(TotReso)
        End If
        '----------------------------------------------

        Cont1 = CType(IDFILE.Position, Int32)
        Do While Cont1 < IDFILE.Length
            IDFILE.Position = Cont1
            NumShape += 1

            If NumShape > TotReso Then
                TotReso = CType(TotReso + 1.2 * NumShape, Int64)
                ReDim Preserve PosShape(1, TotReso)
                ' The bounds map grows with them, its new figures marked as not cached (-1).
                ReDim Preserve IndMaxMinShape(TotReso)
                For Cont2 As Integer = NumShape To TotReso
                    IndMaxMinShape(Cont2) = -1
                Next

                '----------------------------------------------
                If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM _
                            Or Tipo_GLOBAL = TipoShape.PointZ Then
                    Capa.CapCirculos.Dimensionar(TotReso)
                Else
                    Capa.CapPoliLineas.Dimensionar(TotReso)
                End If
                '----------------------------------------------
            End If

            byte4 = Lector.ReadBytes(4)
            PosShape(0, NumShape) = IntBIG2IntLIT(byte4)
            PosShape(0, NumShape) = Cont1 + 8

            byte4 = Lector.ReadBytes(4)
            PosShape(1, NumShape) = IntBIG2IntLIT(byte4)

            ' Reads and caches this record's bounds while the stream already sits at its content
            ' start; PunUlt receives the maximum, PunPri the minimum and Ind the point count minus
            ' one.
            Tipo1 = MaxMinSHAPE(NumShape, PunUlt, PunPri, Ind)

            '----------------------------------------------
            If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM _
                        Or Tipo_GLOBAL = TipoShape.PointZ Then
                ' Points become circles at their position with 0.001F as the last argument; other
                ' figures become polylines from min X, max X, min Y, max Y and the record's own
                ' type.
                Capa.CapCirculos(NumShape) = New SELDATIXView.Capa.Circulo(Capa, NumShape, PunPri, 0.001F)
            Else
                Capa.CapPoliLineas(NumShape) = _
                        New SELDATIXView.Capa.PoliLinea(Capa, NumShape, PunPri.X, PunUlt.X, PunPri.Y, PunUlt.Y, Tipo1)
                Capa.CapPoliLineas(NumShape).ContPun = Ind
            End If
            '----------------------------------------------

            Avc1 = CType(NumShape / TotReso, Single)
            If Math.Abs(Epx - Avc1) > 0.05 Then
                Epx = Avc1
                RaiseEvent Avance(Epx * 0.95)
            End If
            ' MaxMinSHAPE has moved the stream, so the next pass sets Position again.
            Cont1 = CType(Cont1 + (4 + PosShape(1, NumShape)) * 2, Int32)

        Loop

        ' Trims the bounds cache, which MaxMinSHAPE grows in blocks of 2500, to the slots used.
        ReDim Preserve LimShapes(NumLimShap)

        If TotReso <> NumShape Then
            TotReso = NumShape

            ReDim Preserve PosShape(1, NumShape)
            '----------------------------------------------
            If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM _
                        Or Tipo_GLOBAL = TipoShape.PointZ Then
                Capa.CapCirculos.Dimensionar(NumShape)
            Else
                Capa.CapPoliLineas.Dimensionar(NumShape)
            End If
            '----------------------------------------------
            ReDim Preserve IndMaxMinShape(TotReso)
        End If
        If Not IsNothing(SQLComan) Then SQLComan.Dispose()
        If Not IsNothing(BaseCon) Then BaseCon.Dispose()
        nombre = NombreRAIZ(FileShape) & ".dbf"

        TablaDatos = False
        If ArchivoExiste(nombre) Then
            TablaDatos = True

            DirNomDBF = NomSeguroDBF(nombre, False)
            If DirNomDBF <> nombre Then
                EsCopia = True
            Else
                EsCopia = False
            End If
            nombre = DirNomDBF
            DirNomDBF = NombreDIR(nombre)
            NomDBF = NombreRAIZ(NombreFILE(nombre))
            ' Without a dBASE driver (Jet) the layer is opened without its attribute table, and
            ' with no command either where the connection cannot be made (Mono), as Close could
            ' not dispose it.
            Try
            BaseCon = New OleDb.OleDbConnection
            SQLComan = New OleDb.OleDbCommand
            nombre = """" & DirNomDBF & """"
            nombre = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & nombre & _
                                ";Extended Properties=dBASE IV;User ID=Admin;Password= "
            BaseCon.Close()
            BaseCon.ConnectionString = nombre
            BaseCon.Open()
            SQLComan.Connection = BaseCon
            If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
            If Not IsNothing(SetDATOS) Then
                Try
                    SetDATOS.Clear()
                Catch
                End Try
                SetDATOS.Dispose()
            End If
            SetDATOS = Nothing
            AdaDATOS = Nothing
            Try
                GC.WaitForPendingFinalizers()
                GC.Collect()
            Catch
            End Try
            AdaDATOS = New OleDb.OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
            SetDATOS = New DataSet
            Catch
                ' The shapefile stays open without attributes, and DatosAsociados then reports
                ' False.
                TablaDatos = False : NomDBF = ""
            End Try
        End If

        NomArc = FileShape

        RaiseEvent Avance(1)
        RaiseEvent FinOpen()
        HiloActual.Priority = Threading.ThreadPriority.Normal
        HiloActual = Nothing
        Open = True
DejarActivo:
    End Function

    ''' <summary>
    ''' Recarga los datos asociados (.dbf) que reposan en el disco duro
    ''' </summary>
    Public Sub Recargar()
        ' Discards the in-memory table and reconnects to the .dbf beside NomArc, so unsaved edits
        ' are lost; when that file is missing, TablaDatos stays False and the old objects are
        ' kept.
        TablaDatos = False

        Dim nombre As String = NombreRAIZ(NomArc) & ".dbf"
        If ArchivoExiste(nombre) Then
            If Not IsNothing(AdaDATOS) Then
                AdaDATOS.Dispose()
                AdaDATOS = Nothing
            End If
            If Not IsNothing(SetDATOS) Then
                SetDATOS.Dispose()
                SetDATOS = Nothing
            End If
            If Not IsNothing(SQLComan) Then
                SQLComan.Cancel()
                SQLComan.Dispose()
                SQLComan = Nothing
            End If
            If Not IsNothing(BaseCon) Then
                BaseCon.Close()
                BaseCon.Dispose()
                BaseCon = Nothing
            End If

            TablaDatos = True
            ' NomSeguroDBF is called with True here and with False in Open and OrigenDatos.
            DirNomDBF = NomSeguroDBF(nombre, True)

            If DirNomDBF <> nombre Then
                EsCopia = True
            Else
                EsCopia = False
            End If
            nombre = DirNomDBF

            DirNomDBF = NombreDIR(nombre)
            NomDBF = NombreRAIZ(NombreFILE(nombre))
            SQLComan = New OleDb.OleDbCommand
            BaseCon = New OleDb.OleDbConnection
            nombre = """" & DirNomDBF & """"
            nombre = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & nombre & _
                                ";Extended Properties=dBASE IV;User ID=Admin;Password= "

            BaseCon.Close()
            BaseCon.ConnectionString = nombre
            BaseCon.Open()

            SQLComan.Connection = BaseCon

            If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
            If Not IsNothing(SetDATOS) Then
                Try
                    SetDATOS.Clear()
                Catch
                End Try
                SetDATOS.Dispose()
            End If
            SetDATOS = Nothing
            AdaDATOS = Nothing
            Try
                GC.WaitForPendingFinalizers()
                GC.Collect()
            Catch
            End Try
            ' As in Open, only the adapter is built; LlenarTabla refills the table on first use.
            AdaDATOS = New OleDb.OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
            SetDATOS = New DataSet

        End If
    End Sub

    ''' <summary>
    ''' Borra los manejadores de archivos y vacia la memoria
    ''' </summary>
    Public Sub Close()
        ' Releases file handles and data objects and resets the names and the figure count.
        ' IndMaxMinShape, LimShapes and NumLimShap are left as they are; each Open refills
        ' IndMaxMinShape with -1, so old slots are never read for a new file and new bounds are
        ' appended after them.
        Suspender()
        If Not IsNothing(SQLComan) Then SQLComan.Dispose()
        If Not IsNothing(BaseCon) Then BaseCon.Dispose()
        If Not IsNothing(SetDATOS) Then
            SetDATOS.Clear()
            SetDATOS.Dispose()
        End If

        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()

        NomArc = ""
        NomDBF = ""
        EsCopia = False

        SQLComan = Nothing
        BaseCon = Nothing
        SetDATOS = Nothing
        AdaDATOS = Nothing
        PosShape = Nothing
        Tags = Nothing
        NumShape = -1

    End Sub

    ''' <summary>
    ''' Cierra la instancia y libera la memoria
    ''' </summary>
    Public Sub Dispose()
        ' Close, then a forced collection whose errors are ignored.
        Close()
        Try
            GC.Collect()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Determina las coordenadas maximas y minimas de cada figura geometrica
    ''' </summary>
    ''' <param name="Ind">Indice de la figura geometrica</param>
    ''' <param name="PMax">Punto maximo de la figura geometrica solicitada</param>
    ''' <param name="PMin">Punto minimo de la figura geometrica solicitada</param>
    ''' <returns>Devuelve un valor que representa el tipo de figura</returns>
    Public Function MaxMinSHAPE(ByVal Ind As Int32, ByRef PMax As PointF, _
                                ByRef PMin As PointF, Optional ByRef TotalPun As Int32 = -1) _
                                            As SELDATIX.clsShapeFile.TipoShape
        ' An index past the last figure, or any call before Open, returns Null_Shape with PMax,
        ' PMin and TotalPun untouched.
        If Ind > NumShape Then Return TipoShape.Null_Shape
        If IsNothing(IndMaxMinShape) Then Return TipoShape.Null_Shape
        If Ind > IndMaxMinShape.Length - 1 Then Return TipoShape.Null_Shape


        Dim Tip As SELDATIX.clsShapeFile.TipoShape

        ' Cached bounds come back without touching the file, so they work even after Suspender.
        If IndMaxMinShape(Ind) <> -1 Then
            TotalPun = LimShapes(IndMaxMinShape(Ind)).TotPun
            PMax = LimShapes(IndMaxMinShape(Ind)).MaxShape
            PMin = LimShapes(IndMaxMinShape(Ind)).MinShape
            Return LimShapes(IndMaxMinShape(Ind)).Tipo
        End If


        ' Seeks only when needed; during the Capa Open the stream already sits at this offset.
        If IDFILE.Position <> PosShape(0, Ind) Then
            IDFILE.Position = CLng(PosShape(0, Ind))
        End If


        '****************************************************
        Tip = CType(Lector.ReadInt32, TipoShape)

        Select Case Tip
            Case TipoShape.Null_Shape
                ' A null record returns Null_Shape, the enum's default, and is not cached, so each
                ' call reads it again.
                Exit Function

            ' A point's bounds are the point itself, and TotalPun is 0.
            Case TipoShape.Point, TipoShape.PointZ, TipoShape.PointM
                PMax.X = CType(Lector.ReadDouble, Single)
                PMax.Y = CType(Lector.ReadDouble, Single)
                PMin.X = PMax.X
                PMin.Y = PMax.Y
                TotalPun = 0
            Case Else
                ' Record bounding box in file order Xmin, Ymin, Xmax, Ymax, narrowed to Single.
                ' For polyline and polygon records the next Int32 is the part count, skipped, and
                ' the one after is the point count, stored minus one, so 5 points give 4.
                PMin.X = CType(Lector.ReadDouble, Single)
                PMin.Y = CType(Lector.ReadDouble, Single)
                PMax.X = CType(Lector.ReadDouble, Single)
                PMax.Y = CType(Lector.ReadDouble, Single)
                Lector.ReadInt32()
                TotalPun = Lector.ReadInt32
                TotalPun -= 1
        End Select
        '****************************************************


        NumLimShap += 1

        ' The cache grows by 2500 slots at a time.
        If NumLimShap > LimShapes.Length - 1 Then _
            ReDim Preserve LimShapes(CType(LimShapes.Length + 2500, Int32))

        IndMaxMinShape(Ind) = NumLimShap

        LimShapes(IndMaxMinShape(Ind)).TotPun = TotalPun
        LimShapes(IndMaxMinShape(Ind)).MaxShape = PMax
        LimShapes(IndMaxMinShape(Ind)).MinShape = PMin
        LimShapes(IndMaxMinShape(Ind)).Tipo = Tip

        Return LimShapes(IndMaxMinShape(Ind)).Tipo
    End Function

    ''' <summary>
    ''' Devuelve para una figura geometrica los diferentes valores de medición para cada punto
    ''' </summary>
    ''' <param name="Ind">Indice de la figura geometrica. El primer indice es el 0</param>
    ''' <returns> Devuelve el tipo de poligono si tiene medición o Null_Shape si no
    ''' tiene definida medición</returns>
    Public Function ValoresSHAPE(ByVal Ind As Int32, ByRef ValMs() As Single) As SELDATIX.clsShapeFile.TipoShape
        ' Reads only the record's type: returns it for PointM, PolyLineM, PolygonM and
        ' MultiPointM, and Null_Shape for any other type or for an index past the last figure.
        ValMs = Nothing
        If Ind > NumShape Then Return TipoShape.Null_Shape

        If IDFILE.Position <> PosShape(0, Ind) Then
            IDFILE.Position = CLng(PosShape(0, Ind))
        End If

        '****************************************************
        Dim Tip As SELDATIX.clsShapeFile.TipoShape = CType(Lector.ReadInt32, TipoShape)

        If (Tip = TipoShape.PointM) Or _
            (Tip = TipoShape.PolygonM) Or _
            (Tip = TipoShape.PolyLineM) Or _
            (Tip = TipoShape.MultiPointM) Then
        Else
            Return TipoShape.Null_Shape
        End If

        Return Tip
    End Function

    ''' <summary>
    ''' Devuelve para una figura geometrica las diferentes alturas para cada punto
    ''' </summary>
    ''' <param name="Ind">Indice de la figura geometrica. El primer indice es el 0</param>
    ''' <returns> Devuelve el tipo de poligono si tiene elevación o Null_Shape si no
    ''' tiene definida altura</returns>
    Public Function AlturasSHAPE(ByVal Ind As Int32, ByRef ValMs() As Single) As SELDATIX.clsShapeFile.TipoShape
        ' Reads only the record's type: returns it for PointZ, PolyLineZ, PolygonZ and
        ' MultiPointZ, and Null_Shape for any other type or for an index past the last figure.
        ValMs = Nothing
        If Ind > NumShape Then Return TipoShape.Null_Shape

        If IDFILE.Position <> PosShape(0, Ind) Then
            IDFILE.Position = CLng(PosShape(0, Ind))
        End If

        '****************************************************
        Dim Tip As SELDATIX.clsShapeFile.TipoShape = CType(Lector.ReadInt32, TipoShape)

        If (Tip = TipoShape.PointZ) Or _
            (Tip = TipoShape.PolygonZ) Or _
            (Tip = TipoShape.PolyLineZ) Or _
            (Tip = TipoShape.MultiPointZ) Then
        Else
            Return TipoShape.Null_Shape
        End If

        Return Tip
    End Function

    ''' <summary>
    ''' Determina los puntos de cada figura geometrica
    ''' </summary>
    ''' <param name="Ind">Indice de la figura geometrica</param>
    ''' <param name="Puntos">Devuelve las coordenadas de la figura solicitada</param>
    ''' <param name="Partes">Si la figura tiene un poligono interno, esta matriz almacena las
    ''' interrupciones de segmentacion de la figura (ordinales)</param>
    ''' <returns>Devuelve el tipo de figura</returns>
    Public Function PointsSHAPE(ByVal Ind As Int32, ByRef Puntos() As Double, ByRef Partes() As Int32) As SELDATIX.clsShapeFile.TipoShape
        Static IdPointS As Integer = -2

        ' Both outputs start empty, so every early return hands back zero-length arrays.
        ReDim Partes(-1)
        ReDim Puntos(-1)

        Dim Tip As SELDATIX.clsShapeFile.TipoShape

        If Ind > NumShape Then Return TipoShape.Null_Shape

        If IDFILE.Position <> PosShape(0, Ind) Then
            IDFILE.Position = CLng(PosShape(0, Ind))
        End If

        IdPointS = Ind
        '****************************************************
        Tip = CType(Lector.ReadInt32, TipoShape)
        Dim TipProc As Int32
        ' TipProc groups the layouts: 0 single point, 1 parts and points, 2 multipoint, 3
        ' multipatch, which reads no coordinates. A code outside these cases leaves TipProc at 0
        ' and is read as a point.
        Select Case Tip
            Case TipoShape.Null_Shape
                Return Tip
            Case TipoShape.Point : TipProc = 0
            Case TipoShape.PolyLine : TipProc = 1
            Case TipoShape.Polygon : TipProc = 1
            Case TipoShape.MultiPoint : TipProc = 2
            Case TipoShape.PointZ : TipProc = 0
            Case TipoShape.PolyLineZ : TipProc = 1
            Case TipoShape.PolygonZ : TipProc = 1
            Case TipoShape.MultiPointZ : TipProc = 2
            Case TipoShape.PointM : TipProc = 0
            Case TipoShape.PolyLineM : TipProc = 1
            Case TipoShape.PolygonM : TipProc = 1
            Case TipoShape.MultiPointM : TipProc = 2
            Case TipoShape.MultiPatch : TipProc = 3
        End Select

        Dim Cont1 As Integer, UnFin As Integer, TotDType As Int32
        Dim NumPartes As Int32, NumPuntos As Int32
        Dim PuntPri As Integer
        Select Case TipProc
            Case 0
                ' Partes(0) is 0 from the ReDim.
                ReDim Puntos(1), Partes(0)
                Puntos(0) = Lector.ReadDouble
                Puntos(1) = Lector.ReadDouble

            Case 1 'Multi Partes
                ' Skips the 32-byte bounding box.
                Lector.ReadBytes(32)
                NumPartes = Lector.ReadInt32
                NumPuntos = Lector.ReadInt32
                ' Counts are checked against the bytes left before any array is sized from them.
                If Not ConteosValidos(NumPartes, NumPuntos) Then Return TipoShape.Null_Shape
                UnFin = NumPartes - 1
                TotDType = NumPuntos - 1
                ' Puntos holds flat X,Y pairs, so 4 points fill Puntos(0) to Puntos(7); Partes
                ' holds each part's first point index.
                ReDim Puntos(2 * TotDType + 1), Partes(UnFin)
                For Cont1 = 0 To UnFin
                    Partes(Cont1) = Lector.ReadInt32
                    ' Each part start must lie between 0 and the point count and not fall below
                    ' the previous one; otherwise both arrays are cleared and Null_Shape returned.
                    If Partes(Cont1) < 0 OrElse Partes(Cont1) > TotDType + 1 OrElse _
                            (Cont1 > 0 AndAlso Partes(Cont1) < Partes(Cont1 - 1)) Then
                        ReDim Partes(-1)
                        ReDim Puntos(-1)
                        Return TipoShape.Null_Shape
                    End If
                Next
                For Cont1 = 0 To 2 * TotDType + 1
                    Puntos(Cont1) = Lector.ReadDouble
                Next
            Case 2
                ReDim Partes(0)
                ' Skips the four bounding-box doubles; multipoint records have no parts, so Partes
                ' is one entry with value 0.
                For Cont1 = 0 To 3 : Lector.ReadDouble() : Next
                NumPuntos = Lector.ReadInt32
                If Not ConteosValidos(0, NumPuntos) Then
                    ReDim Partes(-1)
                    Return TipoShape.Null_Shape
                End If
                TotDType = NumPuntos - 1

                ReDim Puntos(2 * TotDType + 1)
                For Cont1 = 0 To 2 * TotDType + 1
                    Puntos(Cont1) = Lector.ReadDouble
                Next

            Case 3

        End Select

        ' Except for the last figure, reads the next record's 8-byte header; for XY-only records
        ' this leaves the stream at the next content start, so reading figure Ind + 1 right after
        ' needs no seek.
        If Ind <> NumShape Then
            PuntPri = Lector.ReadInt32
            PuntPri = Lector.ReadInt32
        End If
        Return Tip
    End Function

    ''' <summary>
    ''' Each part index takes 4 bytes and each point 16 (two doubles), so 2 parts and 10 points need
    ''' 168 bytes from the current position. Long parameters keep 16 times a large Int32 count from
    ''' overflowing; negative counts fail.
    ''' </summary>
    Private Function ConteosValidos(ByVal TotPartes As Long, ByVal TotPuntos As Long) As Boolean
        If TotPartes < 0 OrElse TotPuntos < 0 Then Return False
        Return 4 * TotPartes + 16 * TotPuntos <= IDFILE.Length - IDFILE.Position
    End Function

    ''' <summary>
    ''' RDevuelve verdadero si el post proceso del filtro fue establecido
    ''' de lo contrario devuelve falso
    ''' </summary>
    ''' <param name="NewFilt">Filtro a aplicar</param>
    Private Function AplicarFILTRO(Optional ByVal NewFilt As String = "") As Boolean
        ' Loads the table on first use, then filters through the table's DefaultView; an empty
        ' string clears the filter.
        AplicarFILTRO = False
        If SetDATOS.Tables.Count = 0 Then LlenarTabla()
        With SetDATOS.Tables(0).DefaultView
            .RowFilter = NewFilt
        End With
        AplicarFILTRO = True

    End Function

    Public Sub LlenarTabla()
        Cursor.Current = Cursors.WaitCursor
        ' Fills only once; later calls return at once, so a reload needs Recargar or OrigenDatos,
        ' which build a new DataSet.
        If SetDATOS.Tables.Count > 0 Then
            GoTo YaCargado
        End If
        SetDATOS.Clear()
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
        ' Reads the whole .dbf into a table named NomDBF.
        AdaDATOS.Fill(SetDATOS, NomDBF)
        Dim Cont1 As Integer, NumCaR As Integer = 0
        Dim nombre As String = NomIdCOL

        ' Looks for a column name not in the table, ignoring case. While the candidate exists, the
        ' next is NomIdCOL plus CARADIVAL(n) for n from 0 up; after 51 attempts the current
        ' candidate becomes the new base and n restarts.
        While True
            For Cont1 = 0 To SetDATOS.Tables(0).Columns.Count - 1
                If UCase(SetDATOS.Tables(0).Columns(Cont1).ColumnName) = UCase(nombre) Then Exit For
            Next
            If Cont1 > SetDATOS.Tables(0).Columns.Count - 1 Then Exit While
            nombre = NomIdCOL & CARADIVAL(NumCaR)
            NumCaR += 1
            If NumCaR > 50 Then NumCaR = 0 : NomIdCOL = nombre
        End While

        NomIdCOL = nombre

        ' Int32 column holding each row's zero-based position, so row n is tied to figure n by
        ' order.
        Dim DatCol As New DataColumn(NomIdCOL)
        DatCol.DataType = Type.GetType("System.Int32")
        SetDATOS.Tables(0).Columns.Add(DatCol)

        For Cont1 = 0 To SetDATOS.Tables(0).Rows.Count - 1
            SetDATOS.Tables(0).Rows(Cont1).Item(DatCol) = Cont1
        Next

        '---------------------------------------------------

        NumCaR = 0
        ' Same search for a free name for the visibility column.
        nombre = NomIdVIS
        While True
            For Cont1 = 0 To SetDATOS.Tables(0).Columns.Count - 1
                If UCase(SetDATOS.Tables(0).Columns(Cont1).ColumnName) = UCase(nombre) Then Exit For
            Next
            If Cont1 > SetDATOS.Tables(0).Columns.Count - 1 Then Exit While
            nombre = NomIdCOL & CARADIVAL(NumCaR)
            NumCaR += 1
            If NumCaR > 50 Then NumCaR = 0 : NomIdVIS = nombre
            NumCaR += 1
        End While

        NomIdVIS = nombre
        '---------------------------------------------------
        DatCol = New DataColumn(NomIdVIS)
        DatCol.DataType = Type.GetType("System.Int16")
        DatCol.DefaultValue = True
        SetDATOS.Tables(0).Columns.Add(DatCol)

        ' Marks the filled and extended rows as unchanged.
        AceptarCambios()
YaCargado:

    End Sub
    Public Sub AceptarCambios()
        ' Accepts pending changes on the table and the set, then runs the adapter's Update for
        ' table NomDBF; a filled table must exist.
        SetDATOS.Tables(0).AcceptChanges()
        SetDATOS.AcceptChanges()
        AdaDATOS.Update(SetDATOS, NomDBF)
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
    End Sub

    Private Function CalAreaPoligono(ByVal Puntos() As PointF) As Double
        ' Shoelace area. Fewer than two points give -1. An open ring is closed on a local copy,
        ' since ReDim Preserve makes a new array, so the caller's array is unchanged. Square
        ' (0,0),(2,0),(2,2),(0,2): 8 − 0, halved, gives 4.
        Dim Ind As Int32, UltInd As Int32 = Puntos.Length - 1
        If UltInd < 1 Then Return -1

        If Puntos(0).X <> Puntos(UltInd).X Or Puntos(0).Y <> Puntos(UltInd).Y Then
            UltInd += 1
            ReDim Preserve Puntos(UltInd)
            Puntos(UltInd).X = Puntos(0).X
            Puntos(UltInd).Y = Puntos(0).Y
        End If
        CalAreaPoligono = 0

        For Ind = 0 To UltInd - 1
            CalAreaPoligono += Puntos(Ind).X * Puntos(Ind + 1).Y
        Next
        For Ind = 0 To UltInd - 1
            CalAreaPoligono -= Puntos(Ind).Y * Puntos(Ind + 1).X
        Next
        CalAreaPoligono = 0.5 * Math.Abs(CalAreaPoligono)
    End Function

    Private Function CalAngTriangulo(ByVal PC As PointF, _
        ByVal P1 As PointF, ByVal P2 As PointF) As Double

        Dim CatOpue1 As Double, CatOpue2 As Double, Hipo As Double
        ' Angle at PC between P1 and P2 by the law of cosines, in 0..π; 0 when either point
        ' coincides with PC. PC (0,0), P1 (1,0), P2 (0,1): (1 + 1 − 2) / 2 = 0, so π/2.
        Hipo = ((P1.X - P2.X) ^ 2 + (P1.Y - P2.Y) ^ 2) ^ 0.5
        CatOpue1 = ((P1.X - PC.X) ^ 2 + (P1.Y - PC.Y) ^ 2) ^ 0.5
        CatOpue2 = ((P2.X - PC.X) ^ 2 + (P2.Y - PC.Y) ^ 2) ^ 0.5

        If CatOpue1 = 0 Or CatOpue2 = 0 Then
            CalAngTriangulo = 0
            Exit Function
        End If

        CalAngTriangulo = (CatOpue1 ^ 2 + CatOpue2 ^ 2 - Hipo ^ 2) / _
                                (2 * CatOpue1 * CatOpue2)

        CalAngTriangulo = Math.Acos(CalAngTriangulo)

    End Function


    Protected Shared Function CalAngulo(ByVal P1 As PointF, _
                                                ByVal P2 As PointF) As Double
        ' Direction from P1 to P2 in [0, 2π); differences are rounded to seven decimals so
        ' near-equal coordinates count as equal.
        Dim DifPX As Double = System.Math.Round((P2.X - P1.X) * 10000000, 0) / 10000000
        Dim DifPY As Double = System.Math.Round((P2.Y - P1.Y) * 10000000, 0) / 10000000

        CalAngulo = 0
        ' Atan covers only −π/2..π/2 and the quadrant is fixed below: (−1,−1) gives π/4 + π =
        ' 5π/4, (1,−1) gives −π/4 + 2π = 7π/4, and coincident points give 0.
        If DifPX <> 0 Then
            CalAngulo = Math.Atan(DifPY / DifPX)
        End If

        If DifPX = 0 And DifPY = 0 Then
            CalAngulo = 0
            Exit Function
        End If
        If DifPX < 0 And DifPY = 0 Then CalAngulo = Math.PI : Exit Function
        If DifPX = 0 And DifPY > 0 Then CalAngulo = Math.PI / 2 : Exit Function
        If DifPX = 0 And DifPY < 0 Then CalAngulo = 3 * Math.PI / 2 : Exit Function

        If DifPX > 0 And DifPY > 0 Then Exit Function
        If DifPX < 0 And DifPY > 0 Then CalAngulo += Math.PI : Exit Function
        If DifPX < 0 And DifPY < 0 Then CalAngulo += Math.PI : Exit Function
        If DifPX > 0 And DifPY < 0 Then CalAngulo += Math.PI * 2 : Exit Function
    End Function

    Protected Function ArchivoExiste(ByVal ArcBus As String) As Boolean
        Dim HanDisp As Integer = -1
        Try
            ' An empty path gives False; otherwise the file must exist and open for input through
            ' a VB file handle, closed at once, and any error gives False.
            If ArcBus = "" Then Exit Function

            If My.Computer.FileSystem.FileExists(ArcBus) Then
                HanDisp = FreeFile()
                FileOpen(HanDisp, ArcBus, OpenMode.Input)
                FileClose(HanDisp)
                Return True
            End If
        Catch ex As Exception
            If HanDisp > 0 Then FileClose(HanDisp)
        End Try
        Return False
    End Function

    Protected Function IntBIG2IntLIT(ByVal DatOrg() As Byte) As Int32
        IntBIG2IntLIT = 0
        Dim Cont1 As Int32, ExpA2 As Int32

        ' Big-endian decode: byte i is weighted by 256 to the power (length − 1 − i), so bytes 00
        ' 00 01 02 give 258.
        For Cont1 = 0 To DatOrg.Length - 1
            ExpA2 = CType((DatOrg.Length - (Cont1 + 1)) * 8, Int32)
            ExpA2 = CType(2 ^ ExpA2, Int32)
            IntBIG2IntLIT += (DatOrg(Cont1) * ExpA2)
        Next
    End Function
End Class
