' Holds the state of one drawing layer (Capa) inside the SELDATIXView control: collections of
' polylines, circles and texts, display settings, and the attribute table linked to a shape file.
' The shape-file constructor opens the file through clsShapeFile and copies its bounds and
' database objects. It then calls ActualizarCampos to list the usable attribute columns and
' ConfOBJETOS to tie every loaded element back to the layer. CalLimites and CalcularRadios
' recompute extent and size range from the elements. AnularSelección and AnularColores reset
' selection or brushes and set CamCONF and BoolSaveUndo. ExportGRD samples the polylines on a
' regular grid and writes one binary grid file per chosen attribute.
#Region "Imports"

Imports SELDATIX.Crisis
Imports System
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Windows.Forms.Cursors
Imports System.Math
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports WELTEZO.SGM

#End Region

Partial Public Class SELDATIXView
	Inherits System.Windows.Forms.UserControl

    Partial Public Class Capa

#Region "Variables"
        ''' <summary>
        ''' Set to the shape-file path only after Shape.Open succeeds.
        ''' </summary>
        Private OrigenDatos As System.String = ""

        Private ArcFot As System.String = ""

        ''' <summary>
        ''' Default name from resources, replaced by the file name in the shape-file constructor.
        ''' </summary>
        Private CapNam As System.String = My.Resources.ContRes.ContSELDATIXTxt27

        Private CapDes As System.String = ""

        ''' <summary>
        ''' Stays -1 until a constructor computes the time-based handle.
        ''' </summary>
        Protected Friend CapaHandle As System.Int64 = -1

        Private Sel As System.Boolean = True

        Private VerAerea As System.Boolean = True

        Private EsVis As System.Boolean = True

        Private Ocul As Boolean = False ''Ocultar capa -debe conservar la configuración Vis pero al dejarla visible se hace visible y se oculta para la visualización

        Private ColRelleno As Color = Color.Transparent

        Private TransFondo As Single = 1.0!

        ''' <summary>
        ''' Each collection is created with this layer as owner; ConfOBJETOS sets the owner again
        ''' together with each element's CapaPadre.
        ''' </summary>
        Public CapCirculos As New ColeccionCirculos(Me)

        Public CapPoliLineas As New ColeccionPoliLineas(Me)

        Public CapTextos As New ColeccionTextos(Me)

        Public Tag As System.String = ""

        Private VerID As System.Boolean = False

        Private VerTag As System.Boolean = False

        Private ColTexto As Brush = New SolidBrush(Color.Black)

        Private DirUbi As String = ""

        Private IDCampoCenX As Integer = -1

        Private IDCampoCenY As Integer = -1

        Private IDCampoEsc As Integer = -1

        Private IDCampoTag As Integer = -1

        Private IDCampoColor As Integer = -1

        Private IDCampoBorde As Integer = -1

        ''' <summary>
        ''' DatCol and DatTip are parallel arrays filled by ActualizarCampos: the name and type of
        ''' each qualifying column, with ConDatCol as the last used index.
        ''' </summary>
        Private DatCol() As String = {}

        Private DatTip() As Type = {}

        Private ConDatCol As Integer = -1

        Private TABLA_VIS As Boolean = True

        ''' <summary>
        ''' Hidden by AnularColores when brushes go back to the layer defaults.
        ''' </summary>
        Private WithEvents PalCOL As New Paleta

        Private WithEvents PalESC As New PaletaEscala

        Private EscGlo As Single = 1

        Private DegCAPA As Integer = 0

        Private RiesgoSel As Boolean = False

#End Region

#Region "Metodos"

        ''' <summary>
        ''' Builds an empty layer with a black pen, transparent brush and Arial 10 font. The handle
        ''' is the current OLE Automation date minus a fixed offset, plus a random 0 to 10, times
        ''' 10^9, rounded into Int64; a difference of 2.0 and Rnd of 0.25 gives 4,500,000,000.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Dim ma As Double
            Me.CapLap = New Pen(Black)
            Me.Broc = New SolidBrush(Transparent)
            Me.CapFuente = New Font("Arial", 10)
            Me.CapCar = True
            ma = Now.ToOADate - 40177.5
            ma += 10 * Rnd()
            ma *= 1000000000
            Me.CapaHandle = ma
        End Sub

        ''' <summary>
        ''' Loads a layer from a shape-file path, taking its extent and attribute table from the
        ''' file. It may ask the user before keeping out-of-range coordinates, and it finishes by
        ''' linking the elements and giving the layer an id and a handle.
        ''' </summary>
        Public Sub New(ByVal OrigenShape As String)
            MyBase.New()

            Dim ma As Double

            Me.CapLap = New Pen(Black)
            Me.Broc = New SolidBrush(Transparent)
            Me.CapFuente = New Font("Arial", 10)

            Shape = New clsShapeFile
            Me.CapCar = True

            ' The layer name is the file name without folder or extension, so "C:\maps\zonas.shp"
            ' gives "zonas". A name with no dot is kept whole.
            CapNam = Mid$(OrigenShape, InStrRev(OrigenShape, "\") + 1)
            If InStrRev(CapNam, ".") > 0 Then CapNam = Mid$(CapNam, 1, InStrRev(CapNam, ".") - 1)

            ' On a successful open the layer takes its extent from the file's minimum and maximum
            ' points.
            If Shape.Open(OrigenShape, Me) = True Then
                Me.LimMinX = Shape.ShapeMIN.X
                Me.LimMinY = Shape.ShapeMIN.Y
                Me.LimMaxX = Shape.ShapeMAX.X
                Me.LimMaxY = Shape.ShapeMAX.Y

                ' The command, connection, table name and dataset are shared with the layer only
                ' when the file has an attribute table, and this happens before the column list is
                ' built.
                If Shape.TablaNom <> "" Then
                    Me.SQLComan = Shape.RecordSQL
                    Me.BaseCon = Shape.ConectorBase
                    Me.NomTab = Shape.TablaNom
                    Me.SETDatos = Shape.DBFDataSET

                    ActualizarCampos()

                End If

                Me.OrigenDatos = OrigenShape

                ' Any bound beyond ±180 asks the user whether to keep the layer; for example a
                ' MaxX of 450000 triggers the question, while a box inside -180..180 on both axes
                ' does not.
                If Math.Abs(Me.LimMaxX) > 180 Or Math.Abs(Me.LimMinX) > 180 Or Math.Abs(Me.LimMaxY) > 180 Or Math.Abs(Me.LimMinY) > 180 Then
                    Dim Resp As Integer = (MsgBox(modManFiles.FormatStr(My.Resources.ContRes.ContSELDATIXTxt28, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question))

                    ' MsgBox returns MsgBoxResult, whose Yes shares the value 6 with
                    ' DialogResult.Yes, so the comparison holds. On any other answer the geometry
                    ' is dropped, the shape file is closed and released, and CapCar is cleared.
                    If Resp <> DialogResult.Yes Then
                        Me.CapPoliLineas.Clear()
                        Me.CapCirculos.Clear()
                        Me.CapTextos.Clear()

                        Shape.Close()
                        Shape.Dispose()
                        Shape = Nothing
                        Me.CapCar = False
                    End If
                End If

            Else
                ' A failed open shows a warning and leaves the layer with empty collections and no
                ' Shape, while CapCar keeps its True value.
                MsgBox(modManFiles.FormatStr(My.Resources.ContRes.ContSELDATIXTxt29, 50), MsgBoxStyle.Exclamation)
                Me.CapPoliLineas.Clear()
                Me.CapCirculos.Clear()
                Me.CapTextos.Clear()
                Shape.Close()
                Shape.Dispose()
                Shape = Nothing
            End If

            ' Runs on every path, so each element loaded by Shape.Open, which received this layer,
            ' points back to it.
            ConfOBJETOS()
            ' The layer takes the current IdCap value, then IdCap advances by one.
            Me.VarCapaId = IdCap
            IdCap = IdCap + 1
            ma = Now.ToOADate - 40177.5
            ma += 10 * Rnd()
            ma *= 1000000000
            Me.CapaHandle = ma

        End Sub

        ''' <summary>
        ''' Rebuilds the list of attribute columns usable as values. Value-type columns are kept,
        ''' except the Shape's IdField and VisField. Without a Shape or associated data the list is
        ''' left empty, with ConDatCol at -1.
        ''' </summary>
        Public Sub ActualizarCampos()
            ConDatCol = -1
            DatCol = Nothing
            DatTip = Nothing

            If IsNothing(Shape) Then
                Exit Sub
            End If

            If Not Shape.TablaNom = "" Then
                ' The old command, connection and dataset are disposed only when they are
                ' different objects from the Shape's, so an instance both hold is not disposed
                ' here.
                If Not Me.SQLComan Is Shape.RecordSQL Then
                    SQLComan.Cancel()
                    SQLComan.Dispose()
                    SQLComan = Nothing
                End If

                Me.SQLComan = Shape.RecordSQL

                If Not Me.BaseCon Is Shape.ConectorBase Then
                    BaseCon.Dispose()
                    BaseCon = Nothing
                End If

                Me.BaseCon = Shape.ConectorBase

                If Not Me.SETDatos Is Shape.DBFDataSET Then
                    SETDatos.Dispose()
                    SETDatos = Nothing
                End If

                Me.SETDatos = Shape.DBFDataSET
                Me.NomTab = Shape.TablaNom
            End If


            If Not Me.DatosAsociados Then
                Exit Sub
            End If

            ' An empty dataset is filled once through Shape.LlenarTabla; if it is still empty the
            ' list stays empty.
            If SETDatos.Tables.Count = 0 Then
                Shape.LlenarTabla()
            End If

            If SETDatos.Tables.Count = 0 Then
                Exit Sub
            End If

            Dim XTAB As DataTable = SETDatos.Tables(0)

            If XTAB.Columns.Count = 0 Then
                XTAB = Nothing
                Exit Sub
            End If

            ReDim DatCol(0 To XTAB.Columns.Count - 1)
            ReDim DatTip(0 To XTAB.Columns.Count - 1)
            Dim NC As Boolean

            Try
                Dim Fase As Integer
                ' Example: columns ID (Int32, the IdField), NAME (String), AREA (Double) and VIS
                ' (Boolean, the VisField) leave only AREA, so DatCol = {"AREA"} and ConDatCol = 0;
                ' String is not a value type.
                For Fase = 0 To (XTAB.Columns.Count - 1)
                    NC = XTAB.Columns(Fase).DataType.IsValueType
                    NC = NC And Not XTAB.Columns(Fase).ColumnName = Shape.IdField
                    NC = NC And Not XTAB.Columns(Fase).ColumnName = Shape.VisField

                    If NC = True Then
                        ConDatCol = ConDatCol + 1
                        DatCol(ConDatCol) = XTAB.Columns(Fase).ColumnName
                        DatTip(ConDatCol) = XTAB.Columns(Fase).DataType
                    End If
                Next
            Catch
                ' Any error during the scan leaves the layer with no usable columns.
                ConDatCol = -1
                DatCol = Nothing
                DatTip = Nothing
            End Try

            ' The arrays were sized for every column and are trimmed to the qualifying ones. When
            ' none qualify, ConDatCol stays -1 while the arrays keep their full length with empty
            ' entries, so ConDatCol is the count to go by.
            If ConDatCol >= 0 Then
                ReDim Preserve DatCol(0 To ConDatCol)
                ReDim Preserve DatTip(0 To ConDatCol)
            End If

            XTAB = Nothing

        End Sub

        ''' <summary>
        ''' Samples the layer on a grid of newDx by newDy steps from the minimum corner and writes
        ''' one file per field, named NomFile[field].grd. Each node takes the field value of the
        ''' first polyline containing it, or 0.
        ''' </summary>
        Public Function ExportGRD(ByVal NomFile As String, ByVal CampsEXP() As String, ByVal newDx As Double, ByVal newDy As Double) As Boolean
            Dim NFiles As String
            Dim DESTINO() As Integer
            Dim CFil As Integer
            Dim LimMaxZ As Double = -1.0E+25
            Dim LimMinZ As Double = 1.0E+25
            Dim AVANCEP As Integer
            Dim ContRF As Integer

            ' Non-positive steps, a layer without Shape or an empty field list end at once; Return
            ' Nothing in a Boolean function yields False.
            If newDx <= 0 Then
                Return Nothing
            End If

            If newDy <= 0 Then
                Return Nothing
            End If

            If Microsoft.VisualBasic.IsNothing(Me.Shape) Then
                Return Nothing
            End If

            If CampsEXP.Length <= 0 Then
                Return Nothing
            End If

            ReDim DESTINO(0 To CampsEXP.Length - 1)

            Try

            For CFil = 0 To CampsEXP.Length - 1
                NFiles = NomFile & "[" & CampsEXP(CFil) & "].grd"
                ' FreeFile is followed immediately by FileOpen, so each field gets its own file
                ' number; two FreeFile calls before an open would return the same number.
                DESTINO(CFil) = FreeFile()
                FileOpen(DESTINO(CFil), NFiles, OpenMode.Binary, OpenAccess.Write, OpenShare.Default)
                'CABECERA REGISTRO DSBB
                FilePut(DESTINO(CFil), "DSBB")
                ' The header first holds zero counts and ±1E+25 as the Z range; these are
                ' placeholders rewritten once the grid is done.
                FilePut(DESTINO(CFil), CShort(AVANCEP))
                FilePut(DESTINO(CFil), CShort(ContRF))
                FilePut(DESTINO(CFil), CDbl(LimMinX))
                FilePut(DESTINO(CFil), CDbl(LimMaxX))
                FilePut(DESTINO(CFil), CDbl(LimMinY))
                FilePut(DESTINO(CFil), CDbl(LimMaxY))
                FilePut(DESTINO(CFil), LimMinZ)
                FilePut(DESTINO(CFil), LimMaxZ)
            Next

            Dim NoCELX As Int16
            Dim NoCELY As Int16

            ' The cell counts only feed the progress value. Converting to Int16 rounds, so 10 /
            ' 2.5 gives 4, although the loop below visits 0, 2.5, 5, 7.5 and 10, which is five
            ' nodes per row.
            NoCELX = (Me.LimMaxX - Me.LimMinX) / newDx
            NoCELY = (Me.LimMaxY - Me.LimMinY) / newDy

            Dim FILAS As Double
            Dim COLUMNAS As Double

            'Parte del punto de coordenadas minimas y maximas
            ContRF = 0
            ' The outer loop walks Y rows (COLUMNAS) and the inner loop X nodes (FILAS), so values
            ' are written row by row.
            For COLUMNAS = LimMinY To LimMaxY Step newDy
                AVANCEP = 0
                For FILAS = LimMinX To LimMaxX Step newDx

                    'EXTRAIGO VALOR DEL POLIGONO BUSCADO

                    Dim XFL As Integer
                    ' The first polyline containing the node supplies the values, read from the
                    ' DBFTabla row with the same index; Exit For keeps XFL on that index.
                    For XFL = 0 To CapPoliLineas.Count
                        If DentroPolilinea(FILAS, COLUMNAS, CapPoliLineas.Item(XFL)) = True Then
                            Dim CamPre As Integer

                            For CamPre = 0 To CampsEXP.Length - 1
                                'TOMAR VALOR EXTRA DEL CAMPO 
                                Dim Tval As Object = Me.Shape.DBFTabla.Rows(XFL).Item(CampsEXP(CamPre))
                                Dim XTac As Single

                                ' Null or empty attributes are written as 0; a value that cannot
                                ' convert to Single throws and goes to the Catch.
                                If VarType(Tval) = VariantType.Null Or VarType(Tval) = VariantType.Empty Then
                                    XTac = 0
                                Else
                                    XTac = CType(Tval, Single)
                                End If

                                If LimMinZ > XTac Then
                                    LimMinZ = XTac
                                End If

                                If LimMaxZ < XTac Then
                                    LimMaxZ = XTac
                                End If

                                ' Each field's value goes to its own file, so all files advance
                                ' together node by node.
                                FilePut(DESTINO(CamPre), XTac)
                            Next
                            Exit For
                        End If
                    Next

                    ' When no polyline matched, the For loop ends with XFL one past Count and
                    ' every file gets 0 for this node; these zeros also count toward the Z range.
                    If XFL > CapPoliLineas.Count Then
                        Dim CamPre As Integer
                        For CamPre = 0 To CampsEXP.Length - 1
                            Dim XTac As Single = 0

                            If LimMinZ > XTac Then
                                LimMinZ = XTac
                            End If

                            If LimMaxZ < XTac Then
                                LimMaxZ = XTac
                            End If

                            FilePut(DESTINO(CamPre), XTac)
                        Next
                    End If

                    AVANCEP += 1

                    ' Example: with NoCELX 4 and NoCELY 4, the second node of row 1 reports 100 *
                    ' (1 + 2 / 4) / 4 = 37.5.
                    RaiseEvent Avance(100 * (ContRF + AVANCEP / NoCELX) / NoCELY)
                Next

                ContRF += 1
            Next

            For CFil = 0 To CampsEXP.Length - 1
                ' Seek to position 1 returns to the start of the file, so the header is
                ' overwritten in place with the node count of the last row, the row count and the
                ' observed Z range.
                Seek(DESTINO(CFil), 1)
                FilePut(DESTINO(CFil), "DSBB")
                FilePut(DESTINO(CFil), CShort(AVANCEP))
                FilePut(DESTINO(CFil), CShort(ContRF))
                FilePut(DESTINO(CFil), CDbl(LimMinX))
                FilePut(DESTINO(CFil), CDbl(LimMaxX))
                FilePut(DESTINO(CFil), CDbl(LimMinY))
                FilePut(DESTINO(CFil), CDbl(LimMaxY))
                FilePut(DESTINO(CFil), LimMinZ)
                FilePut(DESTINO(CFil), LimMaxZ)
                FileClose(DESTINO(CFil))
            Next
            Catch
                ' Entries still at 0 never received a file number, so only assigned numbers are
                ' closed before the error is rethrown.
                For CFil = 0 To DESTINO.Length - 1
                    If DESTINO(CFil) > 0 Then FileClose(DESTINO(CFil))
                Next
                Throw
            End Try

            Return True
        End Function


        ''' <summary>
        ''' Recomputes the layer extent from every polyline, circle and text. Each element's own
        ''' bounds are shifted by its PosRelX and PosRelY offsets, and the limits start at the
        ''' infinities so the first element sets them.
        ''' </summary>
        Public Sub CalLimites()
            LimMinX = Single.PositiveInfinity
            LimMinY = Single.PositiveInfinity
            LimMaxX = Single.NegativeInfinity
            LimMaxY = Single.NegativeInfinity
            Dim XN As Single, LX As Int32

            For LX = 0 To Me.CapPoliLineas.Count
                ' Example: a polyline with MinX 10 and PosRelX 5 contributes 15 to LimMinX.
                XN = Me.CapPoliLineas.Item(LX).MinX + Me.CapPoliLineas.Item(LX).PosRelX
                If LimMinX > XN Then LimMinX = XN

                XN = Me.CapPoliLineas.Item(LX).MinY + Me.CapPoliLineas.Item(LX).PosRelY
                If LimMinY > XN Then LimMinY = XN

                XN = Me.CapPoliLineas.Item(LX).MaxX + Me.CapPoliLineas.Item(LX).PosRelX
                If LimMaxX < XN Then LimMaxX = XN

                XN = Me.CapPoliLineas.Item(LX).MaxY + Me.CapPoliLineas.Item(LX).PosRelY
                If LimMaxY < XN Then LimMaxY = XN

            Next

            For LX = 0 To Me.CapCirculos.Count
                XN = Me.CapCirculos.Item(LX).MinX + Me.CapCirculos.Item(LX).PosRelX
                If LimMinX > XN Then LimMinX = XN

                XN = Me.CapCirculos.Item(LX).MinY + Me.CapCirculos.Item(LX).PosRelY
                If LimMinY > XN Then LimMinY = XN

                XN = Me.CapCirculos.Item(LX).MaxX + Me.CapCirculos.Item(LX).PosRelX
                If LimMaxX < XN Then LimMaxX = XN

                XN = Me.CapCirculos.Item(LX).MaxY + Me.CapCirculos.Item(LX).PosRelY
                If LimMaxY < XN Then LimMaxY = XN

            Next

            For LX = 0 To Me.CapTextos.Count
                ' Texts follow the same offset rule, written inline without XN.
                If LimMinX > CapTextos.Item(LX).MinX + Me.CapTextos.Item(LX).PosRelX Then LimMinX = CapTextos.Item(LX).MinX + Me.CapTextos.Item(LX).PosRelX

                If LimMinY > CapTextos.Item(LX).MinY + Me.CapTextos.Item(LX).PosRelY Then LimMinY = CapTextos.Item(LX).MinY + Me.CapTextos.Item(LX).PosRelY

                If LimMaxX < CapTextos.Item(LX).MaxX + Me.CapTextos.Item(LX).PosRelX Then LimMaxX = CapTextos.Item(LX).MaxX + Me.CapTextos.Item(LX).PosRelX

                If LimMaxY < CapTextos.Item(LX).MaxY + Me.CapTextos.Item(LX).PosRelY Then LimMaxY = CapTextos.Item(LX).MaxY + Me.CapTextos.Item(LX).PosRelY
            Next

        End Sub


        ''' <summary>
        ''' Clears the selection state of polylines and circles, leaving texts untouched. It also
        ''' drops SelPol and sets CamCONF and BoolSaveUndo to True.
        ''' </summary>
        Public Sub AnularSelección()

            Dim CFase As Int32
            CamCONF = True

            For CFase = 0 To Me.CapPoliLineas.Count
                Me.CapPoliLineas(CFase).Seleccionada = TipoSelección.Ninguno
            Next

            For CFase = 0 To Me.CapCirculos.Count
                Me.CapCirculos(CFase).Seleccionada = TipoSelección.Ninguno
            Next

            Me.SelPol = Nothing
            BoolSaveUndo = True
        End Sub

        ''' <summary>
        ''' Scans one column of Tabla for its largest and smallest values, converting each through
        ''' Single.
        ''' </summary>
        Public Function LeerMAXMIN(ByRef Tabla As DataTable, ByVal Columna As String, ByRef Max As Single, ByRef Min As Single) As Boolean
            'ACTUALIZA LOS PUNTOS MINIMO Y MAXIMO
            Max = Single.NegativeInfinity
            Min = Single.PositiveInfinity

            Try
                Dim F As Integer
                Dim Ff As Single

                For F = 0 To (Tabla.Rows.Count - 1)

                    ' DBNull cells report VariantType.Null and are skipped.
                    If VarType(Tabla.Rows(F).Item(Columna)) = VariantType.Null Then
                        'NO SUCEDE NADA
                    Else

                        ' Strings are converted through ValNum, and other values by implicit
                        ' conversion; with values 3, null, "7.5" and 1, Max becomes 7.5 and Min 1
                        ' as far as ValNum reads "7.5" as 7.5.
                        If VarType(Tabla.Rows(F).Item(Columna)) = VariantType.String Then
                            Ff = ValNum(CType(Tabla.Rows(F).Item(Columna), String))
                        Else
                            Ff = Tabla.Rows(F).Item(Columna)
                        End If

                        If Ff > Max Then Max = Ff
                        If Ff < Min Then Min = Ff

                    End If

                Next
                ' With no non-null row the result is True, with Max at -Infinity and Min at
                ' +Infinity. An exception returns False and leaves Max and Min at the values
                ' reached so far.
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Resets element fills to the layer defaults and hides the color palette. Polylines and
        ''' circles get Brocha, texts get ColTexto, and CamCONF and BoolSaveUndo are set to True.
        ''' </summary>
        Public Sub AnularColores()

            CamCONF = True
            Dim CFase As Int32
            PalCOL.Visible = SiNO.No

            For CFase = 0 To Me.CapPoliLineas.Count
                Me.CapPoliLineas(CFase).Brocha = Brocha
            Next

            For CFase = 0 To Me.CapCirculos.Count
                Me.CapCirculos(CFase).Brocha = Brocha
            Next


            For CFase = 0 To Me.CapTextos.Count
                Me.CapTextos(CFase).Brocha = ColTexto
            Next

            BoolSaveUndo = True
        End Sub

        ''' <summary>
        ''' Points each collection's Cap and each element's CapaPadre at this layer, so elements
        ''' added by loading refer to it.
        ''' </summary>
        Protected Friend Sub ConfOBJETOS()
            ''CONFIGURAR OBJETOS

            Me.CapPoliLineas.Cap = Me
            Dim XLL As Int32

            For XLL = 0 To CapPoliLineas.Count
                Me.CapPoliLineas.Item(XLL).CapaPadre = Me
            Next

            Me.CapCirculos.Cap = Me

            For XLL = 0 To Me.CapCirculos.Count
                Me.CapCirculos.Item(XLL).CapaPadre = Me
            Next

            Me.CapTextos.Cap = Me
            For XLL = 0 To Me.CapTextos.Count
                Me.CapTextos.Item(XLL).CapaPadre = Me
            Next

        End Sub

        ''' <summary>
        ''' Finds the smallest and largest element size as half the sum of bounding-box width and
        ''' height, ignoring offsets. It also resets every text to the ColTexto brush, scale 1 and
        ''' no offset.
        ''' </summary>
        Protected Friend Sub CalcularRadios()

            Dim LX As Int32
            Dim XN As Single
            Me.MinRAD = Single.PositiveInfinity
            Me.MaxRAD = Single.NegativeInfinity

            For LX = 0 To Me.CapPoliLineas.Count
                ' Example: a polyline 4 wide and 2 high gives (4 + 2) / 2 = 3.
                XN = (Abs(Me.CapPoliLineas.Item(LX).MaxX - Me.CapPoliLineas.Item(LX).MinX) + Abs(Me.CapPoliLineas.Item(LX).MaxY - Me.CapPoliLineas.Item(LX).MinY)) / 2
                If Me.MinRAD > XN Then Me.MinRAD = XN
                If Me.MaxRAD < XN Then Me.MaxRAD = XN
            Next

            For LX = 0 To Me.CapCirculos.Count
                XN = (Abs(Me.CapCirculos.Item(LX).MaxX - Me.CapCirculos.Item(LX).MinX) + Abs(Me.CapCirculos.Item(LX).MaxY - Me.CapCirculos.Item(LX).MinY)) / 2
                If Me.MinRAD > XN Then Me.MinRAD = XN
                If Me.MaxRAD < XN Then Me.MaxRAD = XN
            Next

            For LX = 0 To Me.CapTextos.Count
                Me.CapTextos(LX).Brocha = ColTexto
                Me.CapTextos(LX).Escala = 1
                Me.CapTextos(LX).PosRelX = 0
                Me.CapTextos(LX).PosRelY = 0
            Next

        End Sub

        'Carga de base de datos asociada a la capa

        Private CapCar As System.Boolean = True

        ''' <summary>
        ''' MinRAD and MaxRAD start at the infinities until CalcularRadios fills them.
        ''' </summary>
        Private MinRAD As Single = Single.PositiveInfinity

        Private MaxRAD As Single = Single.NegativeInfinity

        Private TipInfra As Byte = &HFF&
#End Region

    End Class

End Class 'SELDATIXView
