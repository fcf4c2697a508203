Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports System.IO
Imports SELDATIX.Capas
Imports SELDATIX.Capas2D
Imports Crisis
Imports Crisis.Geometry

Partial Public Class SELDATIXView

    Inherits System.Windows.Forms.UserControl
    Protected Friend Shared CapObjs As Capa                    'Capa de elem. sobre pant.
    Private Shared CurVacio As Cursor                       'Apunta hacia el objeto cursor borrado
    Protected Shared VentVal As Boolean
    Protected Shared CamCONF As Boolean                    'Indica cambio de configuracion
    Protected Shared ZMax, ZMin As Single                   'Top y base de representacion
    Protected Shared PosUnd As Integer                      'Unido del prox. undo
    Protected Shared Undos() As VenVis                      'Tablas de estados
    Protected Shared CancelarUndo As Boolean                'Si hay que cancelar el prox. Undo
    Public Shared Capas As ColeccionCapas                  'Apuntan a la coleccion de capas
    Public Shared Grillas As ColeccionGrillas             'Apuntan a la coleccion de grillas
    Public Shared VistaAerea As VisAer                     'Vista aerea en uso
    Protected Friend Shared ImaResp As Image               'Imagen respaldada (last frame) para representacion
    Protected Friend Shared AltoGraf, AnchoGraf As Integer      'Alto y ancho del area de graf. en pixels
    Protected Friend Shared AltoImag, AnchoImag As Integer
    Protected Friend Shared Esc As Double                       'Escala de representacion
    Protected Friend Shared OrigY, OrigX As Double              'Origen (esquina inferior izquierda)
    Protected Friend Shared Graficos As Graphics                'Propio contexto de graficacion de la clase
    Protected Friend Shared PCal As PointF                      'Punto de collimacion
    Protected Friend Shared TablaAuto As Boolean                'Redondeo de coordenadas habilitado
    Protected Shared TipEsc As EscPlano                         'Tipo de escala actual del plano en el archivo
    Protected Friend Shared Archivo As String                   'Archivo actualmente activo
    Protected Friend Shared OrigenLectura As Long               'Posicion en que comienza la vista dentro del archivo
    Public Shared BuscarLocal As Boolean                        'Indica si se habilita la busqueda de files en directorio local
    Public Shared DirBusqueda() As String                       'Busqueda de files en subdirectorios
    Protected Shared BuscarFiles As Boolean                     'Indica si se han buscado los files en DirTex
    Protected Shared VersionFile As Single
    '---------------------------------------

    'EVENTOS PUBLICOS
    '---------------------------------------
    Private WithEvents ScrollVer As VScrollBar
    Private WithEvents ScrollHor As HScrollBar
    'Grafica el contenido de la vista. 
    Private Sub ScrollVer_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles ScrollVer.Scroll
        Static SeEstaScroleando As Boolean = False
        Static SeMueve As Boolean = False
        Dim PV As Integer
        Dim X1, Y1, X2, Y2 As Double



        ' Application.DoEvents below can deliver another Scroll event while this one is still
        ' running. The static flag drops those nested calls.
        If SeMueve Then Exit Sub ' Si esta redibujando, no vuelve a entrar aca
        SeMueve = True
        ' The scrollbar's midpoint is treated as zero offset. Example: Maximum 100, NewValue 70
        ' gives PV = 20 pixels.
        PV = e.NewValue - ScrollVer.Maximum / 2

        Application.DoEvents()

        X1 = Dib2GeoX(0)
        X2 = Dib2GeoX(AnchoGraf)
        Y1 = Dib2GeoY(AltoGraf + PV)
        Y2 = Dib2GeoY(PV)

        'Debo borrar la parte de la imagen que queda libre si se desplaza
        'la imagen de la salida grafica. La borro cuando complete la lectura
        'de datos y ya tengo la nueva imagen

        If e.Type = ScrollEventType.EndScroll Then ' Si es la ultima vez
            ' Only at EndScroll is the window recentred on the new area. Abs keeps the width and
            ' height positive whichever way the axes are oriented.
            CentrarVentana(X1, Y1, Abs(X2 - X1), Abs(Y2 - Y1))
            SeEstaScroleando = False
            VentVal = True
        ElseIf Not SeEstaScroleando Then 'Si es la primera vez
            ' On the first event the saved image is drawn unshifted, so the drag starts from the
            ' current picture.
            Graficos.Clear(pbAreaGraf.BackColor)
            If Not IsNothing(ImaResp) Then Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
            DibPunCal()
            pbAreaGraf.Refresh()
            SeEstaScroleando = True
            VentVal = False

        Else
            If Not IsNothing(ImaResp) And PV <> 0 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                ' While dragging, only the saved image is shifted by -PV. No map data is reread
                ' until EndScroll.
                Graficos.DrawImage(ImaResp, 0, 0 - PV, AnchoImag, AltoImag)
                pbAreaGraf.Refresh()
                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(X1, Y1, X2, Y2, False)
                    VistaAerea.AreaDibujo.Refresh()
                End If
            End If
        End If
        SeMueve = False
    End Sub
    Private Sub ScrollHor_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles ScrollHor.Scroll
        Static SeEstaScroleando As Boolean = False
        Static SeMueve As Boolean = False
        Dim PH As Integer
        Dim X1, Y1, X2, Y2 As Double


        ' Same reentry guard as the vertical handler.
        If SeMueve Then Exit Sub ' Si esta redibujando, no vuelve a entrar aca
        SeMueve = True
        ' The midpoint is zero offset. Example: Maximum 100, NewValue 30 gives PH = -20 pixels.
        PH = e.NewValue - ScrollHor.Maximum / 2

        Application.DoEvents()

        X1 = Dib2GeoX(0 + PH)
        X2 = Dib2GeoX(AnchoGraf + PH)
        Y1 = Dib2GeoY(AltoGraf)
        Y2 = Dib2GeoY(0)

        'Debo borrar la parte de la imagen que queda libre si se desplaza
        'la imagen de la salida grafica. La borro cuando complete la lectura
        'de datos y ya tengo la nueva imagen

        If e.Type = ScrollEventType.EndScroll Then ' Si es la ultima vez
            CentrarVentana(X1, Y1, Abs(X2 - X1), Abs(Y2 - Y1))
            SeEstaScroleando = False
            VentVal = True
        ElseIf Not SeEstaScroleando Then 'Si es la primera vez
            Graficos.Clear(pbAreaGraf.BackColor)
            If Not IsNothing(ImaResp) Then Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
            DibPunCal()
            pbAreaGraf.Refresh()
            SeEstaScroleando = True
            VentVal = False

        Else
            If Not IsNothing(ImaResp) And PH <> 0 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                ' Draws the saved image shifted sideways as a preview until EndScroll.
                Graficos.DrawImage(ImaResp, 0 - PH, 0, AnchoImag, AltoImag)
                pbAreaGraf.Refresh()
                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(X1, Y1, X2, Y2, False)
                    VistaAerea.AreaDibujo.Refresh()
                End If
            End If
        End If
        SeMueve = False

    End Sub

    'Grabar el estado completo del SAIGview en un file a disco
    Public Sub Save(ByVal NomFile As String, ByVal OrgLect As Integer)
        Dim Arc As Integer
        Dim I As Integer


        Arc = FreeFile()
        Archivo = NomFile
        OrigenLectura = OrgLect
        FileOpen(Arc, NomFile, OpenMode.Binary, OpenAccess.Write, , -1)
        Seek(Arc, OrgLect)
        FilePut(Arc, OrigX)
        FilePut(Arc, OrigY)
        FilePut(Arc, MaxX)
        FilePut(Arc, MaxY)
        FilePut(Arc, Capas.Count)
        ' An empty collection writes only its count of -1. Open skips reading it in the same case.
        If Capas.Count >= 0 Then Call Capas.Save(Arc)
        FilePut(Arc, Grillas.Count)
        If Grillas.Count >= 0 Then Call Grillas.Save(Arc)
        FilePut(Arc, Esc)   'Graba escala de representacion
        FilePut(Arc, ZMax)   'Graba top de representacion
        FilePut(Arc, ZMin)   'Graba base de representacion
        FilePut(Arc, TablaAuto)  'grabar si esta en ajuste de tabla automático
        FilePut(Arc, TipEsc)     'grabar el tipo de escala que se uso
        CapObjs.Save(Arc)   'Objetos sobre el area de dibujo
        ' Marks where the view data ends. The index, the counts and the closing marker below must
        ' keep this order and size, because PosArchivos locates them by counting back from the end
        ' of the file.
        GuardaSTR(Arc, "INDEX-SELDATIX")

        'GRABA INDEX DE LOS DATOS INTERNOS DE GRILLAS Y CAPAS
        For I = 0 To Grillas.Count

            ' The loops run 0 To Count, so Count is used as the last index and -1 means empty.
            ' Grilla entries are written before capa entries, and PosArchivos relies on that.
            FilePut(Arc, Grillas(I).PosIniArc)
            FilePut(Arc, Grillas(I).PosFinArc)

        Next
        For I = 0 To Capas.Count
            FilePut(Arc, Capas(I).PosIniArc)
            FilePut(Arc, Capas(I).PosFinArc)

        Next

        '------GRABACION DEL NUMERO DE CAPAS Y GRILLAS DE LA VISTA------
        FilePut(Arc, Grillas.Count)
        ' Grillas first, then Capas. PosArchivos reads them in this order.
        FilePut(Arc, Capas.Count)
        ' The closing marker has to be the last thing in the file. PosArchivos looks for it only
        ' at the very end.
        GuardaSTR(Arc, "INDEX-SELDATIX")
        '---------------------------------------------------------------
        FileClose(Arc)
        CamCONF = False


        RaiseEvent MensajeProceso("")

    End Sub

    'Abre un archivo con visor pre-existente en disco
    'e inicializa las variables de estado de todo el SELDATIXView.
    Public Function Open(ByVal NomFile As String, ByVal OrgLect As Integer,
                       ByVal Version As Single) As Boolean

        Dim N, I As Integer
        Dim Arc As Integer
        Dim TablTemp As DataTable = New DataTable
        Dim P As Long
        Dim IP() As Integer


        Arc = FreeFile()
        Try


            RedCoord(Nothing)
            HabilitarRedibujado = False
            Archivo = NomFile
            OrigenLectura = OrgLect
            VersionFile = Version
            FileOpen(Arc, NomFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)
            Seek(Arc, OrgLect)
            ' Fields are read in the same order Save writes them. A change on one side must be
            ' made on the other.
            FileGet(Arc, OrigX)
            FileGet(Arc, OrigY)
            FileGet(Arc, MaxX)
            FileGet(Arc, MaxY)
            FileGet(Arc, N)
            If N >= 0 Then
                Capas.Dimensionar(N, False)
                If Not Capas.Open(Arc) Then
                    Dim lAP() As Integer
                    ReDim Preserve lAP(0)
                    lAP(0) = Arc
                    FileClose(lAP)
                    DistArbol()
                    Open = False
                    Exit Function
                End If
                ' Moves the read position using the index at the end of Archivo, not where
                ' Capas.Open stopped. Archivo must already name this file. If no index is found,
                ' reading continues from the current position.
                If PosArchivos(TipoDato.Capa, N, Nothing, P) Then Seek(Arc, P + 8)
            End If

            FileGet(Arc, N)
            If N >= 0 Then
                Grillas.Dimensionar(N, False)
                If Not Grillas.Open(Arc) Then
                    Dim lAP() As Integer
                    ReDim Preserve lAP(0)
                    lAP(0) = Arc
                    FileClose(lAP)
                    DistArbol()
                    Open = False
                    Exit Function
                End If
                ' Same resync for the grillas, measured from the stored end of the last grilla.
                If PosArchivos(TipoDato.Grilla, N, Nothing, P) Then Seek(Arc, P + 8)
            End If

            'Lee escala de representacion
            FileGet(Arc, Esc)
            'lee el top de representacion
            FileGet(Arc, ZMax)
            'lee la base de representacion
            FileGet(Arc, ZMin)
            'Lee el estado de tabla automatica
            FileGet(Arc, TablaAuto)
            'Lee el tipo de escala que se uso
            FileGet(Arc, N)
            ' TipEsc is read into an Integer, so what Save writes for it must keep the size of an
            ' Integer.
            TipEsc = CType(N, EscPlano)
            CapObjs.Open(Arc)   'Objetos sobre el area de dibujo

            'Actualizar Numeros de Capa en las capas
            For I = 0 To Capas.Count
                ' Ids are set from each item's position in the collection after loading.
                Capas(I).VarCapaId = I
            Next
            'Actualizar Numeros de Grilla en las grillas
            For I = 0 To Grillas.Count
                Grillas(I).VarGrillaId = I
            Next

            ReDim IP(0)
            IP(0) = Arc
            FileClose(IP)

            HabilitarRedibujado = True
            CamCONF = False
            VentVal = False
            DistArbol()
            ' Undo states from the previous view are discarded.
            ReDim Undos(-1)
            PosUnd = -1

            RaiseEvent MensajeProceso("")
            Return True

        Catch ex As Exception
            If Arc <> 0 Then

                ReDim IP(0)
                IP(0) = Arc
                FileClose(IP)
            End If

            ' Trims each collection to the entries before the first empty slot, so only items that
            ' finished loading are kept.
            For I = 0 To Capas.Count
                If IsNothing(Capas(I)) Then
                    Capas.Dimensionar(I - 1, True)
                    Exit For
                End If
            Next
            For I = 0 To Grillas.Count
                If IsNothing(Grillas(I)) Then
                    Grillas.Dimensionar(I - 1, True)
                    Exit For
                End If
            Next
            Return False
        End Try


    End Function

    'Retorna en las variables las posiciones inicial y final dentro del file
    'activo que ocupa el Indice de capa o grilla.
    Protected Shared Function PosArchivos(ByVal TipObj As TipoDato, ByVal Indice As Integer,
     ByRef IniFil As Long, ByRef FinFil As Long) As Boolean
        Dim Arc As Integer
        Dim LonFil As Long
        Dim NumCap, NumGri As Integer
        Dim PosIndex As Integer
        Dim S As String
        Dim IP() As Integer


        If Not My.Computer.FileSystem.FileExists(Archivo) Then Return False
        Arc = FreeFile()
        LonFil = FileLen(Archivo)
        FileOpen(Arc, Archivo, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)
        'Saltea los ultimos 17 bytes y lee el string INDEX-SELDATIX
        Seek(Arc, LonFil - 17)
        S = LeerSTR(Arc)
        If S <> "INDEX-SELDATIX" Then
            'si no se encuentra el string INDEX-SELDATIX retorna false
            ReDim IP(0)
            IP(0) = Arc
            FileClose(IP)
            Return False
        End If

        ' The two Integer counts (grillas, then capas) take the 8 bytes just before the marker.
        Seek(Arc, LonFil - 25)
        FileGet(Arc, NumGri)
        FileGet(Arc, NumCap)

        'Calcular la posicion en el indice donde se encuentra la capa o grilla
        If TipObj = TipoDato.Capa Then
            If Indice > NumCap Then
                FileClose(Arc)
                Return False
            End If
            ' Each index entry is two Longs, 16 bytes, and the capa entries are the last ones
            ' written. Example: NumCap = 2, Indice = 0 gives LonFil - 25 - 48, the first of the
            ' three capa entries.
            PosIndex = LonFil - 25 - 16 * (NumCap + 1 - Indice)

        ElseIf TipObj = TipoDato.Grilla Then
            If Indice > NumGri Then
                FileClose(Arc)
                Return False
            End If
            ' The grilla entries come before all NumCap + 1 capa entries. Example: NumGri = 1,
            ' NumCap = 2, Indice = 0 gives LonFil - 25 - 16 * 5.
            PosIndex = LonFil - 25 - 16 * (NumCap + 1 + (NumGri + 1) - Indice)
        End If
        Seek(Arc, PosIndex)
        FileGet(Arc, IniFil)
        FileGet(Arc, FinFil)
        ReDim IP(0)
        IP(0) = Arc
        FileClose(IP)
        Return True

    End Function

    'Cerrar el visor actual, inicializar sus variables de estado.
    Public Sub Close()
        Dim N, I As Integer

        EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt6)
        Call Graficos.Clear(Me.BackColor)
        EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt7)

        N = Capas.Count
        ' Every layer and grid is disposed before the collections are cleared.
        For I = 0 To N
            Capas(I).Dispose()
        Next

        Capas.Clear()
        N = Grillas.Count
        For I = 0 To N
            Grillas(I).Dispose()
        Next
        Grillas.Clear()


        PCal.X = -1
        PCal.Y = -1
        ' Errors from clearing GrafCon are ignored, so Close always goes on to reset the rest of
        ' the state.
        Try
            GrafCon.Clear(Me.BackColor)
        Catch ex As Exception

        End Try

        ImaResp = Me.pbAreaGraf.Image
        ReDim DirBusqueda(-1)
        BuscarFiles = True
        BuscarLocal = False
        ReDim Undos(-1)
        PosUnd = -1
        CancelarUndo = False
        RaiseEvent EventoUndo(False, False, True)
        ' The undo file is kept next to the executable and is removed along with the undo states.
        If My.Computer.FileSystem.FileExists(NombreDIR(Application.ExecutablePath) & "\Undos.tmp") Then My.Computer.FileSystem.DeleteFile(NombreDIR(Application.ExecutablePath) & "\Undos.tmp")

        ComAct = Comandos.Ninguno
        pbAreaGraf.Cursor = CurVacio
        RedCoord(Nothing)
    End Sub

    'Lee/Guarda el objeto STR del file "Arc"
    Protected Shared Sub GuardaSTR(ByVal Arc As Integer, ByVal Str As String)
        Dim NumByte As Integer

        If Str Is Nothing Then Str = ""


        'Guarda la cantidad de bytes que tendra el string
        NumByte = Len(Str)
        ' Writes a 4-byte character count followed by the characters. LeerSTR and the end-of-file
        ' marker lookup in PosArchivos both depend on this layout.
        FilePut(Arc, NumByte)
        'Guarda el string  (sin el byte nulo final)
        FilePut(Arc, Str, , False)
    End Sub
    Protected Shared Function LeerFuente(ByVal Arc As Integer) As Font
        Dim B As Integer
        Dim S As String

        S = LeerSTR(Arc)
        FileGet(Arc, B)
        ' Any flag value other than 1 is read as not bold.
        If B = 1 Then
            Return Str2Font(S, True)
        Else
            Return Str2Font(S, False)
        End If

    End Function
    Protected Shared Sub GuardaFuente(ByVal Arc As Integer, ByVal Fuente As Font)
        Dim B As Integer

        GuardaSTR(Arc, Fuente.ToString)
        ' The bold flag is stored as an Integer, 1 or 0, after the font string.
        If Fuente.Bold Then B = 1 Else B = 0
        FilePut(Arc, B)

    End Sub
    Protected Shared Function LeerSTR(ByVal Arc As Integer) As String
        Dim NumByte As Integer
        Dim Str As String

        FileGet(Arc, NumByte)
        ' FileGet reads as many characters as the buffer already holds, so Space(NumByte) sets the
        ' read length. A count of zero gives an empty string.
        Str = Space(NumByte)
        FileGet(Arc, Str, -1, False)
        If Str Is Nothing Then Str = ""
        Return Str

    End Function

    Protected Shared Sub LeerSTR(ByVal Arc As Integer, ByRef Valor As String)
        Dim NumByte As Integer

        FileGet(Arc, NumByte)
        ' Same as the function form: the buffer length decides how much is read.
        Valor = Space(NumByte)
        FileGet(Arc, Valor, -1, False)
        If Valor Is Nothing Then Valor = ""

    End Sub
    '-------------------------------------------------------

    '--------------------------------------------------------------------
    '------------------- FUNCIONES MATEMATICAS---------------------------
    '--------------------------------------------------------------------

    'Retorna en minimo y maximo la caja (minima) en la que estan circunscriptos los "Puntos".
    Protected Shared Sub CajaPOL(ByRef Puntos() As PointF,
        ByRef PMin As PointF, ByRef PMax As PointF)
        Dim I As Integer


        ' With an empty array the box stays at +infinity/-infinity. CentroPOL then returns NaN,
        ' because infinity plus -infinity is NaN.
        PMax.X = Single.NegativeInfinity
        PMax.Y = Single.NegativeInfinity
        PMin.X = Single.PositiveInfinity
        PMin.Y = Single.PositiveInfinity
        For I = 0 To Puntos.Length - 1

            If PMax.X < Puntos(I).X Then PMax.X = Puntos(I).X
            If PMax.Y < Puntos(I).Y Then PMax.Y = Puntos(I).Y
            If PMin.X > Puntos(I).X Then PMin.X = Puntos(I).X
            If PMin.Y > Puntos(I).Y Then PMin.Y = Puntos(I).Y
        Next I

    End Sub

    'Retorna el centro de la caja en la que estan circunscriptos los "Puntos".
    Protected Shared Function CentroPOL(ByRef Puntos() As PointF) As PointF

        Dim PMin, PMax As PointF
        Dim P As PointF


        Call CajaPOL(Puntos, PMin, PMax)
        ' Centre of the bounding box, not the average of the points.
        P.X = (PMax.X + PMin.X) / 2
        P.Y = (PMax.Y + PMin.Y) / 2
        Return P

    End Function

    'Mueve el poligono dado por un conjunto de "Puntos" llevando el punto "Origen"
    'hasta el punto "Destino".
    Protected Shared Sub MoverPOL(ByRef Puntos() As PointF,
        ByRef Origen As PointF, ByRef Destino As PointF)

        Dim IncX As Single
        Dim IncY As Single
        Dim I As Integer

        'Calcula los incrementos de movimiento
        IncX = Destino.X - Origen.X
        IncY = Destino.Y - Origen.Y

        ' Example: Origen (1,1), Destino (4,3) shifts every point by (3,2).
        For I = 0 To Puntos.Length - 1
            Puntos(I).X = Puntos(I).X + IncX
            Puntos(I).Y = Puntos(I).Y + IncY
        Next I

    End Sub

    'Rota el poligono dado por un conjunto de "Puntos",
    'el "Angulo" es en radianes.
    Protected Shared Sub RotarPOL(ByRef Puntos() As PointF,
        ByRef Origen As PointF, ByVal Angulo As Single)
        Dim Dis, Ang As Single
        Dim I As Integer


        For I = 0 To Puntos.Length - 1
            ' Angulo is added to each point's current angle around Origen. Dis is the point's
            ' distance from Origen.
            Ang = CalAngulo(Origen, Puntos(I)) + Angulo
            Dis = ((Puntos(I).X - Origen.X) ^ 2 + (Puntos(I).Y - Origen.Y) ^ 2) ^ 0.5
            Puntos(I).X = Origen.X + Dis * Cos(Ang)
            Puntos(I).Y = Origen.Y + Dis * Sin(Ang)
        Next I

    End Sub

    'Efectua la transformacion de escala sobre los "Puntos"
    'desde el punto "Origen"
    Protected Shared Sub EscalarPOL(ByRef Puntos() As PointF,
        ByRef Origen As PointF, ByVal EscX As Single,
        Optional ByVal EscY As Object = Nothing)
        Dim X As Single
        Dim Y As Single
        Dim I As Integer

        ' Without EscY the scaling is uniform.
        If IsNothing(EscY) Then EscY = EscX
        For I = 0 To Puntos.Length - 1

            ' Example: Origen (1,1), point (3,2), EscX 2 gives (5,3).
            X = EscX * (Puntos(I).X - Origen.X)
            Y = EscY * (Puntos(I).Y - Origen.Y)
            Puntos(I).X = Origen.X + X
            Puntos(I).Y = Origen.Y + Y
        Next I

    End Sub

    'Retorna un poligono regular con una cantidad de "Caras"
    'dado por el "Radio"
    Protected Shared Sub PolRegular(ByRef Puntos() As PointF,
        ByVal Caras As Integer, ByVal Radio As Single)
        Dim Inc As Single
        Dim I As Integer
        Dim Ang As Single

        ' With fewer than 3 sides Puntos is left untouched.
        If Caras < 3 Then Exit Sub

        Inc = PI * 2 / Caras
        ReDim Puntos(Caras - 1)
        For I = 0 To Caras - 1
            ' Subtracting PI/2 puts the first vertex straight below the centre. Example: Caras 4,
            ' Radio 1 gives (0,-1), (1,0), (0,1), (-1,0).
            Puntos(I).X = Radio * Cos(Ang - 0.5 * PI)
            Puntos(I).Y = Radio * Sin(Ang - 0.5 * PI)
            Ang = Ang + Inc
        Next

    End Sub

    'Retorna una Cruz de cuatro brazos de espesor 1 y el "Ancho"
    'dado. Esta centrado en el origen de ordenadas
    Protected Shared Sub PolCruz(ByRef Puntos() As PointF, ByVal Ancho As Single)
        Dim Esp As Single

        ' Arm thickness is Ancho / 3 and the arms reach ±Ancho / 2. Example: Ancho 6 gives arms 2
        ' thick ending at ±3.
        Esp = Ancho / 3
        ReDim Puntos(11)
        Puntos(0).X = 3 * Esp / 2
        Puntos(0).Y = 1 * Esp / 2
        Puntos(1).X = 1 * Esp / 2
        Puntos(1).Y = 1 * Esp / 2
        Puntos(2).X = 1 * Esp / 2
        Puntos(2).Y = 3 * Esp / 2
        Puntos(3).X = -1 * Esp / 2
        Puntos(3).Y = 3 * Esp / 2
        Puntos(4).X = -1 * Esp / 2
        Puntos(4).Y = 1 * Esp / 2
        Puntos(5).X = -3 * Esp / 2
        Puntos(5).Y = 1 * Esp / 2
        Puntos(6).X = -3 * Esp / 2
        Puntos(6).Y = -1 * Esp / 2
        Puntos(7).X = -1 * Esp / 2
        Puntos(7).Y = -1 * Esp / 2
        Puntos(8).X = -1 * Esp / 2
        Puntos(8).Y = -3 * Esp / 2
        Puntos(9).X = 1 * Esp / 2
        Puntos(9).Y = -3 * Esp / 2
        Puntos(10).X = 1 * Esp / 2
        Puntos(10).Y = -1 * Esp / 2
        Puntos(11).X = 3 * Esp / 2
        Puntos(11).Y = -1 * Esp / 2

    End Sub

    'Retorna un polígono 'flecha' con la relación adecuada de tamaño
    Protected Shared Sub PolFlecha(ByRef Puntos() As PointF, ByVal Largo As Single)
        Dim Esp As Single

        ' The head is Esp wide and Esp deep, and the shaft is Esp / 2 wide. Example: Largo 6 gives
        ' Esp 2.
        Esp = Largo / 3
        ReDim Puntos(6)
        'El vertice 0 queda en el origen
        Puntos(1).X = Esp / 2
        Puntos(1).Y = Esp
        Puntos(2).X = Esp / 4
        Puntos(2).Y = Esp
        Puntos(3).X = Esp / 4
        Puntos(3).Y = Largo
        Puntos(4).X = -Esp / 4
        Puntos(4).Y = Largo
        Puntos(5).X = -Esp / 4
        Puntos(5).Y = Esp
        Puntos(6).X = -Esp / 2
        Puntos(6).Y = Esp
        ' Centres the arrow vertically, so the tip ends at (0, -Largo/2) and the shaft end at y =
        ' Largo/2.
        MoverPOL(Puntos, New PointF(0, Largo / 2), New PointF(0, 0))

    End Sub
#Region "UTILIZADO PARA SIMPLIFICAR"

    Public Sub Refresh()
        Invalidate()
        Update()
        ' The drawing lives in the picture box, so it is refreshed as well as the control.
        pbAreaGraf.Refresh()
    End Sub


#End Region

End Class
