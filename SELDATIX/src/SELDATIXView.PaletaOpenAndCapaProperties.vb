Option Explicit On
Imports Crisis.Geometry
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

    'Clase para definir la paleta de colores, para capas vector, texto y puntos
    ''' <summary>
    ''' Implementación del objeto 'Paleta de colores' que permite asociar
    ''' colores a rangos definidos por el usuario, para identificar cada
    ''' elemento en un objeto geográfico de acuerdo a un rango de color.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class Paleta
        Private Cap As Capa 'Estructura (Capa asociada)
        Private Gri As Grilla 'Estructura (Atributos asociados o columna)
        Private IniPos As Point 'Estructura
        Private IniUbiX As Integer 'estructura
        Private IniUbiY As Integer 'Estructura
        Private SelPAL As Boolean 'Estructura

        Public Delegate Sub CambioConfEventHandler()

        'Revisado
        ''' <summary>
        ''' Recupera los datos de una paleta desde el backup temporal.
        ''' Identifica las propiedades de un objeto previamente seleccionado.
        ''' </summary>
        ''' <param name="Archivo">Número del archivo de undo</param>
        ''' <remarks></remarks>
        Protected Friend Sub OpenUndo(ByVal Archivo As Integer)

            Dim RangCount As Integer
            Dim conta As Integer
            Dim ColTipEN As Integer

            'Identifica el número de rangos actuales
            RangCount = Me.NumRan

            ' The read order must match the order used when the undo file was written; Open reads
            ' the same layout.
            Me.Desc = SELDATIXView.LeerSTR(Archivo)
            Me.Nom = SELDATIXView.LeerSTR(Archivo)
            Me.FRM = SELDATIXView.LeerSTR(Archivo)
            Me.ID = SELDATIXView.LeerSTR(Archivo)


            ' The enums are stored as Integer and read through ColTipEN before being assigned.
            FileGet(Archivo, ColTipEN)
            Me.Exp = ColTipEN
            FileGet(Archivo, Lf)
            FileGet(Archivo, Tp)

            ' The stored position is applied to the palette box straight away so it reappears
            ' where it was saved.
            Me.BorPal.Left = Lf
            Me.BorPal.Top = Tp

            FileGet(Archivo, ColTipEN)
            Me.TipPal = ColTipEN

            FileGet(Archivo, Me.Vis)
            FileGet(Archivo, Me.NumRan)
            ' The range count is validated against the file length before it sizes Rango, Brochas
            ' and Lapices.
            ComprobarNumRangos(Archivo, Me.NumRan)
            ' FileGet fills an array that is already sized, so the ReDim must come before the
            ' read; it reads NumRan+1 values.
            ReDim Me.Rango(NumRan)
            FileGet(Archivo, Me.Rango)

            Fuen = SELDATIXView.LeerFuente(Archivo)

            FileGet(Archivo, Me.MaxVAL)
            FileGet(Archivo, Me.MinVAL)

            ' Preserve keeps the brushes and pens that already exist, so only slots beyond the
            ' previous size are created; the rest just take the new colour. With NumRan = -1 the
            ' loop does not run.
            ReDim Preserve Me.Brochas(NumRan), Me.Lapices(NumRan)
            For conta = 0 To Me.NumRan
                Dim ColStr As String = SELDATIXView.LeerSTR(Archivo)
                If IsNothing(Me.Brochas(conta)) = True Then Me.Brochas(conta) = New SolidBrush(SELDATIXView.Str2Color(ColStr))
                If IsNothing(Me.Lapices(conta)) = True Then Me.Lapices(conta) = New Pen(Me.Brochas(conta), 1)
                Me.Brochas(conta).Color = SELDATIXView.Str2Color(ColStr)
                ' The pen colour always copies the brush colour, so lines and fills of a range
                ' match.
                Me.Lapices(conta).Color = Me.Brochas(conta).Color
            Next

            Me.TagExt = SELDATIXView.LeerSTR(Archivo)

            Dim VISIMAS As Boolean
            VISIMAS = Me.Vis
            ' Visibility is forced on while the palette is redrawn, then the saved value is
            ' restored.
            Me.Vis = True
            Call Me.RedibPaleta()

            ' The layer data is reapplied only when the number of ranges changed, because a
            ' different range count changes how objects map to colours.
            If Not RangCount = Me.NumRan Then
                If Not IsNothing(Me.Cap) Then
                    Call Me.Cap.AplicarDatos(False)
                ElseIf Not IsNothing(Me.Gri) Then
                End If
            End If
            Me.Vis = VISIMAS

        End Sub
        'Revisado
        ''' <summary>
        ''' Recupera los datos de una paleta desde la configuracion de un proyecto
        ''' </summary>
        ''' <param name="Archivo">Número del archivo abierto donde se leerán los datos de paleta</param>
        ''' <remarks>El método realiza las rutinas de carga y recupera parámetros desde un 
        ''' archivo de configuración en disco.</remarks>
        Protected Friend Sub Open(ByVal Archivo As Integer)

            Dim IdValor As String
            Dim ColTipEN As Integer

            Me.Desc = SELDATIXView.LeerSTR(Archivo)
            Me.Nom = SELDATIXView.LeerSTR(Archivo)
            Me.FRM = SELDATIXView.LeerSTR(Archivo)
            Me.ID = SELDATIXView.LeerSTR(Archivo)


            FileGet(Archivo, ColTipEN)
            Me.Exp = ColTipEN
            FileGet(Archivo, Lf)
            FileGet(Archivo, Tp)

            Me.BorPal.Left = Lf
            Me.BorPal.Top = Tp

            FileGet(Archivo, ColTipEN)
            Me.TipPal = ColTipEN

            FileGet(Archivo, Me.Vis)
            FileGet(Archivo, Me.NumRan)
            ComprobarNumRangos(Archivo, Me.NumRan)
            ReDim Me.Rango(NumRan)
            FileGet(Archivo, Me.Rango)

            Me.Fuen = SELDATIXView.LeerFuente(Archivo)

            FileGet(Archivo, Me.MaxVAL)
            FileGet(Archivo, Me.MinVAL)
            Me.LiberarBrochasYLapices()
            ' Without Preserve every load builds new brushes and pens, one per range, NumRan+1 in
            ' total.
            ReDim Me.Brochas(NumRan), Me.Lapices(NumRan)
            For Conta As Integer = 0 To Me.NumRan
                IdValor = SELDATIXView.LeerSTR(Archivo)
                Me.Brochas(Conta) = New SolidBrush(SELDATIXView.Str2Color(IdValor))
                Me.Lapices(Conta) = New Pen(Me.Brochas(Conta), 1)
            Next
            Me.TagExt = SELDATIXView.LeerSTR(Archivo)

            Dim ViSi As Boolean
            ViSi = Me.Vis
            Me.Vis = True
            ' Visibility is forced on only for the redraw; the stored visibility is restored right
            ' after.
            Call Me.RedibPaleta()
            Me.Vis = ViSi

        End Sub

        ''' <summary>
        ''' Verifica que el número de rangos leído corresponda a los datos que quedan en el archivo
        ''' </summary>
        ''' <param name="Archivo">Número del archivo abierto</param>
        ''' <param name="Rangos">Número de rangos leído</param>
        ''' <remarks></remarks>
        Private Shared Sub ComprobarNumRangos(ByVal Archivo As Integer, ByVal Rangos As Integer)
            ' Remaining bytes from the current read position to the end of the file; Seek is
            ' 1-based, hence the +1. Rango holds Rangos+1 Singles of 4 bytes each, so 9 ranges
            ' need at least 40 bytes. CLng keeps the product from overflowing Integer when the
            ' stored count is huge. -1 is allowed because it sizes the arrays to zero elements.
            ' The check runs before any ReDim, so a corrupt count raises InvalidDataException
            ' instead of allocating a huge array.
            Dim Restante As Long = LOF(Archivo) - Seek(Archivo) + 1
            If Rangos < -1 OrElse (CLng(Rangos) + 1) * 4 > Restante Then
                Throw New System.IO.InvalidDataException()
            End If
        End Sub

        'Revisado
        ''' <summary>
        ''' Evento de implementación para permitir la configuración de las propiedades de una paleta
        ''' cuando se realiza un doble clic sobre el cuadro de texto que lo identifica
        ''' </summary>
        ''' <param name="sender">Propiedad estándar del evento</param>
        ''' <param name="e">Propiedad estándar del evento</param>
        ''' <remarks>El evento evita ejecucion inmediata de otras tareas</remarks>
        Private Sub BorPal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorPal.DoubleClick
            ' The dialog owner is the control three Parent levels above AreaPlano.
            Dim Padre As Object
            Dim FrmConf As New frmCONFOBJ
            ' The property grid edits this palette directly, so changes apply as they are made.
            FrmConf.PropVisual.SelectedObject = Me
            Padre = AreaPlano.Parent
            Padre = Padre.Parent
            Padre = Padre.Parent
            FrmConf.ShowDialog(Padre)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            FrmConf.Dispose()
            Padre = Nothing

        End Sub
        'Revisado
        ''' <summary>
        ''' Controla la ubicación en la cual se ha iniciado el desplazamiento de la paleta, cuando se desplaza sobre el
        ''' area de plano.
        ''' </summary>
        ''' <param name="sender">Propiedad estándar del evento</param>
        ''' <param name="e">Propiedad estándar del evento</param>
        ''' <remarks>La ubicacion del puntero en la pantalla identifica de donde partira el desplazamiento.</remarks>
        Private Sub BorPal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseDown

            ' Screen coordinates are used instead of e.Location because BorPal moves under the
            ' pointer; coordinates relative to a moving control would drift.
            IniPos = Cursor.Position

            Me.IniUbiX = Me.BorPal.Left
            Me.IniUbiY = Me.BorPal.Top
            ' The drag is only tracked while SelPAL is set; MouseUp clears it.
            Me.SelPAL = True

        End Sub
        'Revisado
        ''' <summary>
        ''' Registra el desplazamiento que se posee sobre la ubicación de una paleta 
        ''' </summary>
        ''' <param name="sender">Propiedad estándar del evento</param>
        ''' <param name="e">Propiedad estándar del evento</param>
        ''' <remarks>La respuesta al evento actualiza la posición puntero sobre el área de plano</remarks>
        Private Sub BorPal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseMove

            If Not Me.SelPAL Then Exit Sub
            Dim PosAct As Point
            Dim dX, dY As Single
            PosAct = Cursor.Position

            ' Start minus current gives the offset to subtract. Starting at (100,50) and moving to
            ' (130,40) gives dX = -30 and dY = 10, so Left grows by 30 and Top shrinks by 10.
            dX = Me.IniPos.X - PosAct.X
            dY = Me.IniPos.Y - PosAct.Y

            Me.BorPal.Top = Me.IniUbiY - dY
            Me.BorPal.Left = Me.IniUbiX - dX
            ' The drawing area is refreshed on every move so the palette is not left painted at
            ' its old place.
            AreaPlano.Refresh()

        End Sub
        'Revisado
        ''' <summary>
        ''' Termina la operación de desplazamiento al momento de soltar el puntero del mouse
        ''' </summary>
        ''' <param name="sender">Propiedad estándar del evento</param>
        ''' <param name="e">Propiedad estándar del evento</param>
        ''' <remarks>Cuando el puntero abandona el área de plano se da por terminado el desplazamiento</remarks>
        Private Sub BorPal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseUp
            Me.SelPAL = False
            ' Lf and Tp keep the final position so the next save or undo writes it.
            Me.Lf = Me.BorPal.Left
            Me.Tp = Me.BorPal.Top
        End Sub

    End Class
    Partial Public Class Capa

        'Clase de datos para definir las propiedades comunes a todos los objetos espaciales
        ''' <summary>
        ''' Implementación de la capa como objeto geográfico de datos básico
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Tipo As TipoDato = TipoDato.Capa 'Entero16 constante para identificar un objeto capa (Dato constante)
        ''' <summary>
        ''' Shared by every layer, so it is a counter across all Capa instances.
        ''' </summary>
        Protected Shared IdCap As Integer = 0 'Numérico (Identificador único de capa
        Private NewIma As Bitmap
        Protected Friend ToTObjs, ConObjs As Integer 'Numérico (Total de objetos en el plano)
        Private IniArch, FinArch As Long 'Sencillo (Punteros a identificar en el archivo de proyecto la ubicación de la definición de la capa
        Protected Friend VarCapaId As Integer 'Numérico (Identificador único de capa desarrollada)
        Private WithEvents Shape As clsShapeFile 'Shape (Capa externa asociada) 
        Protected Friend SelPol As Object 'Poligonal (poligono activo sobre la capa)
        'El siguiente miembro se usa para delimitar la región comprendida por la capa
        Private BorFon As Boolean
        Private LimMinX, LimMinY, LimMaxX, LimMaxY As Single
        Private CapFuente As Font
        Private Broc As Brush
        Private CapLap As Pen
        Private GrillaDatos As DataGrid
        Private BaseCon As OleDb.OleDbConnection
        Private SQLComan As OleDb.OleDbCommand
        Private SETDatos As DataSet
        Private NomTab As String
        Public Event Avance As AvanceEventHandler


        ''' <summary>
        ''' Permite realizar el proceso para realizar evaluaciones de categoria de infraestructura
        ''' y anexar el proceso para que lo realice de forma automática
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <SRDescription("ProGriTxt103"), SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt102"), Browsable(True)> _
        Public ReadOnly Property Infraestructura() As SiNO
            Get
                ' Without an associated shape there is no exposure file to validate.
                If IsNothing(Me.Shape) Then Return SiNO.No
                Try
                    Dim ClaseCapra As WELTEZO.Capra.ClaseProyectoCapra
                    ClaseCapra = New WELTEZO.Capra.ClaseProyectoCapra
                    Dim Error1 As ArrayList
                    If Me.TipInfra = 255 Then
                        ' The shape is suspended during validation and reactivated on both the
                        ' success and the failure paths.
                        Me.Shape.Suspender()
                        ' Set to 0 before validating, so a failed validation leaves the layer as
                        ' not infrastructure and it is not checked again.
                        Me.TipInfra = 0
                        Try
                            Error1 = ClaseCapra.ValidaArchivoExposicion(Me.OrigenDatos)
                            ' The file counts as infrastructure only when validation returns no
                            ' errors.
                            If Error1.Count = 0 Then Me.TipInfra = 1
                        Catch
                            ClaseCapra.Clear()
                            ClaseCapra.Close()
                            ClaseCapra = Nothing
                            Me.Shape.Reactivar()
                            Return SiNO.No
                        End Try
                        ClaseCapra.Clear()
                        ClaseCapra.Close()
                        ClaseCapra = Nothing
                        Me.Shape.Reactivar()
                    End If
                    If Me.TipInfra = 0 Then Return SiNO.No
                    Return SiNO.Si
                Catch ex As Exception
                    Return SiNO.No
                End Try
            End Get
        End Property

        'Estas propiedades son agregadas para manejar la 
        ' asociacion a una tabla SIG-Datos
        ''' <summary>
        ''' La capa ha sido cargada en el plano
        ''' </summary>
        ''' <remarks></remarks>
        <SRDisplayName("Cargado"), SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt104"), Browsable(False)> _
        Public ReadOnly Property Cargado() As SiNO
            Get
                Return CapCar
            End Get
        End Property

        ''' <summary>
        ''' Núcleo de datos incluidos en la capa
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <SRDisplayName("ProGriTxt105"), SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt106"), _
        Browsable(False)> _
        Public ReadOnly Property NomDatos() As String()
            Get
                ' Trims DatCol to ConDatCol+1 names before returning it; with ConDatCol = -1 the
                ' result is an empty array.
                ReDim Preserve Me.DatCol(Me.ConDatCol)
                Return Me.DatCol
            End Get
        End Property

        ''' <summary>
        ''' Ejecutar el proceso de consultar los textos y luego behaciar los datos
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <SRCategoryAttribute("Configuracion"), Browsable(False), SRDescriptionAttribute("ProGriTxt90"), SRDisplayName("ProGriTxt91")> _
        Public Property SelRiesgo() As SiNO
            Get
                Return Me.RiesgoSel
            End Get
            Set(ByVal Value As SiNO)
                ' Marks the configuration as changed even when the value is the same.
                CamCONF = True
                Me.RiesgoSel = Value
            End Set
        End Property

        ''' <summary>
        ''' Permite ocultar la capa del plano. No elimina su archivo de datos
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>La capa y sus objetos pueden seguir definiendo zonas de exposición
        ''' que se representan en el plano mediante los datos geográficos en disco</remarks>
        <Browsable(False), SRDescriptionAttribute("ProGriTxt88"), SRDisplayName("ProGriTxt89"), SRCategoryAttribute("Configuracion")> _
        Public Property Ocultar() As SiNO
            Get
                Return Ocul
            End Get
            Set(ByVal Value As SiNO)
                CamCONF = True
                Ocul = Value
                ' Hiding is recorded for undo, but no redraw is started here.
                BoolSaveUndo = True
            End Set
        End Property

        ''' <summary>
        ''' Permite identificar los objetos capa en forma temporal, en el momento de cargar las capas
        ''' únicamente porque la ubicación de las capas es cambiante de acuerdo al orden
        ''' de carga dentro del área de plano.
        ''' </summary>
        ''' <value></value>
        ''' <returns>La capa devuelve un valor único de identificación que varía de acuero
        ''' a su ubicación en memoria de todas la capas y objetos geográficos.</returns>
        ''' <remarks>El identificador de capa cambiará durante cada sesión en la cual se cargen
        ''' las capas en el área de plano.</remarks>
        <Browsable(False), SRDescriptionAttribute("ProGriTxt86"), SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt87")> _
        Public ReadOnly Property ID() As Integer
            Get
                Return Me.VarCapaId
            End Get
        End Property

        ''' <summary>
        ''' Devuelve el identificador único de la capa para crear relaciones
        ''' con otros objetos geográficos.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Un identificador único</returns>
        ''' <remarks>El identificador de la capa se mantiene aunque se cierre y se
        ''' salve en memoria el proyecto.</remarks>
        <Browsable(False), SRDescriptionAttribute("ProGriTxt86"), SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt87")> _
        Public ReadOnly Property Handle() As Long
            Get
                Return Me.CapaHandle
            End Get
        End Property

        'Deshabilitado pues el borde se gobierna por la propiedad
        ' ShowBorder del objeto asociado en GIS
        <SRDisplayName("ProGriTxt85"), SRDescriptionAttribute("ProGriTxt84"), Browsable(False), SRCategoryAttribute("VisualDatos")> _
         Public Property BordeFondo() As SiNO
            Get
                Return Me.BorFon
            End Get
            Set(ByVal ShowBOr As SiNO)
                Me.BorFon = ShowBOr
                ' The data is reapplied before any redraw so the border setting is reflected in
                ' what is drawn.
                Call Me.AplicarDatos(True)
                BoolSaveUndo = True
                If Me.EsVis = True Then Call SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property

        <SRDisplayName("ProGriTxt80"), SRDescriptionAttribute("ProGriTxt79"), SRCategoryAttribute("Datasoc"), Browsable(False)> _
        Public ReadOnly Property NomTabla() As String
            Get
                Return Me.NomTab
            End Get
        End Property

        ''' <summary>
        ''' Identificar con la capa desarrollada el plano de datos que puede 
        ''' estar anexa o que actuará como plano de información para identificación 
        ''' y manipulación de objeto GIS y geográficos.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Devuelve la instancia de objetos desarrollados ClsSHAPEFILE</returns>
        ''' <remarks></remarks>
        <SRDescriptionAttribute("ProGriTxt81"), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt82"), Browsable(False)> _
        Public Property ShapeAsoc() As clsShapeFile
            Get
                Return Me.Shape
            End Get
            Set(ByVal Value As clsShapeFile)
                CamCONF = True
                Me.Shape = Value
            End Set
        End Property

        ''' <summary>
        ''' Permite manipular el plano de datos asociado a la capa antes de su carga en el plano.
        ''' Cuando ya la capa ha sido cargada, únicamente realiza la consulta de dicho dato
        ''' geográfico.
        ''' </summary>
        ''' <value></value>
        ''' <returns>La capa puede tener o no implementó un plano de datos que represenrta
        ''' geográficamente espacios definidos en el área de estudio. Sin embargo, planos de
        ''' datos anexos a la capa permiten identificar lugares y espacios geográficos
        ''' con párametros de área, color y valor que pueden estar en una o en varias
        ''' capas</returns>
        ''' <remarks></remarks>
        <SRDescriptionAttribute("ProGriTxt771"), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt78"), Browsable(True)> _
        Public ReadOnly Property DatosShape() As String
            Get
                If IsNothing(Me.Shape) = True Then Return ""
                Return Me.Shape.Archivo
            End Get
        End Property
        ''' <summary>
        ''' Informa si la capa deb ó no ser representada sobre el plano central
        ''' </summary>
        ''' <value></value>
        ''' <returns>Devuelve visible si existe un plano de datos anexo a la capa</returns>
        ''' <remarks>La propiedad ha sido incluida en la categoría
        ''' de datos asociados (Datasoc)</remarks>
        <SRCategoryAttribute("Datasoc"), Browsable(True), SRDescriptionAttribute(""), SRDisplayName("ProGriTxt77")> _
        Public ReadOnly Property DatosAsociados() As SiNO
            Get
                If IsNothing(Me.Shape) Then Return SiNO.No
                Return Me.Shape.DatosAsociados
            End Get
        End Property

        ''' <summary>
        ''' Permite la manipulación de la clase de color asociada a la capa
        ''' para manipulación del mismo en esta capa.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Devuelve una referencia al objeto de tipo paleta asociado
        ''' a la capa en cuestión</returns>
        ''' <remarks>La asociación se debe realizar mediante el método Nuevacircunferencia Paleta
        ''' que crea una nueva asociación en el área de plano y la localiza
        ''' sobre el mismo.
        ''' </remarks>
        <SRDisplayName("ProGriTxt76"), SRDescriptionAttribute("ProGriTxt751"), Browsable(False), SRCategoryAttribute("Datasoc")> _
        Public ReadOnly Property PalCOLOR() As Paleta
            Get
                Return Me.PalCOL
            End Get
        End Property

        ''' <summary>
        ''' Devuelve la información de la instancia de la clase de paleta
        ''' en escala de grises de la capa EN ESCALA
        ''' </summary>
        ''' <value></value>
        ''' <returns>La instancia de la clase paleta Esc de la capa</returns>
        ''' <remarks>Para ejecutar la asociación de escala es necesario existan
        ''' objetos dibujables en la capa.</remarks>
        <SRDescriptionAttribute("ProGriTxt741"), Browsable(False), SRCategoryAttribute("Datasoc"), _
        SRDisplayName("ProGriTxt75")> _
        Public ReadOnly Property PalESCALA() As PaletaEscala
            Get
                Return Me.PalESC
            End Get
        End Property

        ''' <summary>
        ''' Devuelve una referencia a la tabla de objetos asociada al plano en la
        ''' capa en cuestión.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Un puntero a la tabla de objetos asociada en GIS</returns>
        ''' <remarks>La tabla se encontrará únicamente en memoria sin modificar el
        ''' documento de datos organizado para el GIS asociado. Esta propiedad facilita
        ''' mantener fijo el valor del manipulador de tablas en la aplicación.</remarks>
        <SRDescriptionAttribute("ProGriTxt731"), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt74"), _
        Browsable(False)> _
        Public ReadOnly Property TablaObjetos() As System.Data.DataTable
            Get
                If IsNothing(Me.Shape) Then Return Nothing
                ' The first table of the shape data set is returned if it already exists;
                ' otherwise the table is filled once and checked again.
                If Me.Shape.DBFDataSET.Tables.Count > 0 Then Return Me.Shape.DBFDataSET.Tables(0)
                Me.Shape.LlenarTabla()
                If Me.Shape.DBFDataSET.Tables.Count > 0 Then Return Me.Shape.DBFDataSET.Tables(0)
                ' Nothing means the shape produced no table even after filling.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Permite la asociación o el cambio de la tabla asociada al plano de datos
        ''' de la capa geográfica
        ''' </summary>
        ''' <value></value>
        ''' <returns>Un grid cuyo contenido se limpiará o cambiará automáticamente
        ''' de acuerdo a los datos de la capa</returns>
        ''' <remarks>La modificación del contenido de la tabla permite en forma
        ''' indirecta cambios en los datos geográficos asociados.</remarks>
        <SRDisplayName("ProGriTxt73"), SRDescriptionAttribute("ProGriTxt721"), SRCategoryAttribute("Datasoc"), Browsable(False)> _
        Public Property TablaAsociada() As DataGrid
            Get
                Return GrillaDatos
            End Get
            Set(ByVal Value As DataGrid)
                CamCONF = True
                ' Assigning the same grid again changes nothing else, but the configuration is
                ' still flagged as changed.
                If GrillaDatos Is Value Then Exit Property
                GrillaDatos = Value
                ' Assigning Nothing only detaches the grid; there is no data source to bind.
                If IsNothing(GrillaDatos) Then Exit Property
                Try
                    ' Any failure while binding is swallowed, leaving the grid assigned but
                    ' unbound.
                    GrillaDatos.DataSource = Me.Shape.DBFDataset
                    GrillaDatos.DataMember = Me.Shape.TablaNom
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Permite asociar una imagen de fondo basc desde disco con el plano bitmap
        ''' que actúa como central para representar la imagen.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Un mapa de bits que puede ser creado desde disco</returns>
        ''' <remarks></remarks>
        <SRDescription("Imagen de fondo asociada"), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt72"), Browsable(True)> _
        Public Property Fotos() As String
            Get
                Return ArcFot
            End Get
            Set(ByVal Value As String)
                CamCONF = True
                ' The path is stored before the checks, so a path to a missing file is kept even
                ' though no image is loaded.
                ArcFot = Value
                If ArcFot = "" Then
                    If Not IsNothing(Me.NewIma) Then
                        Me.NewIma.Dispose()
                        Me.NewIma = Nothing
                    End If
                ElseIf My.Computer.FileSystem.FileExists(ArcFot) = False Then
                    Exit Property
                ElseIf Me.TransFondo = 1 Then
                    If Not IsNothing(Me.NewIma) Then Me.NewIma.Dispose() : Me.NewIma = Nothing
                    Me.NewIma = Bitmap.FromFile(ArcFot)
                Else
                    Dim Alfa, Conta, Cota As Integer
                    Dim AZ As Bitmap = Bitmap.FromFile(ArcFot)
                    If Not IsNothing(Me.NewIma) Then Me.NewIma.Dispose() : Me.NewIma = Nothing
                    Me.NewIma = New Bitmap(AZ.Width, AZ.Height)
                    ' Alpha scales with TransFondo; 0.5 gives 127.5, which rounds to 128 when
                    ' assigned to Integer.
                    Alfa = 255 * Me.TransFondo
                    ' Work grows with width times height, because every pixel is read and written
                    ' one at a time.
                    For Conta = 0 To AZ.Width - 1
                        For Cota = 0 To AZ.Height - 1
                            Dim Colorcillo As System.Drawing.Color
                            Colorcillo = AZ.GetPixel(Conta, Cota)
                            ' Pixels that match the drawing area background are skipped and stay
                            ' transparent in the new bitmap, so the background shows through.
                            If Not Colorcillo.ToArgb = AreaPlano.BackColor.ToArgb Then
                                Colorcillo = System.Drawing.Color.FromArgb(Alfa, Colorcillo.R, Colorcillo.G, Colorcillo.B)
                                Me.NewIma.SetPixel(Conta, Cota, Colorcillo)
                            End If
                        Next
                    Next
                    AZ.Dispose()
                    AZ = Nothing
                    ' Only this branch records undo and redraws.
                    BoolSaveUndo = True
                    If Me.EsVis = True Then SELDATIXView.Redibujar(True, True, True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Indica sobre el objeto central si se deben mostrar los objetos
        ''' cuyo identificador es visible.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Retorna si está visible o no el objeto</returns>
        ''' <remarks></remarks>
        <SRDisplayName("ProGriTxt71"), SRDescriptionAttribute("ProGriTxt701"), Browsable(True), SRCategoryAttribute("VisualDatos")> _
        Public Property Dibujar_ID() As SiNO
            Get
                Return Me.VerID
            End Get
            Set(ByVal Value As SiNO)
                ' An unchanged value exits early so the configuration is not flagged and no redraw
                ' happens.
                If Me.VerID = Value Then Exit Property
                Me.VerID = Value
                CamCONF = True
                BoolSaveUndo = True
                If EsVis = True Then Call SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Cuando ha sido cargado el corrector, identifica los borres de texto
        ''' </summary>
        ''' <value>Lee el corrector</value>
        ''' <returns>Retorna el valor del corrector</returns>
        ''' <remarks>Cuando el corrector no está activo reserva un espacio adicional
        ''' para textos y bordes</remarks>
        <SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt300"), SRDisplayName("ProGriTxt70"), _
        Browsable(True)> _
        Public Property Dibujar_TAG() As SiNO
            Get
                Return Me.VerTag
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                Me.VerTag = value
                ' Data is reapplied before the redraw so tag text reflects the new setting.
                Call Me.AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then Call SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' VerTabla identifica si la Tabla será Visible
        ''' y la tabla se refleja sobre la pantalla de datos.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt298"), _
        SRDisplayName("ProGriTxt299"), Browsable(True)> _
        Public Property VerTabla() As SiNO
            Get
                ' The table counts as visible only when both TABLA_VIS and Visible are set.
                Return TABLA_VIS And Visible
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                BoolSaveUndo = True
                Me.TABLA_VIS = value
            End Set
        End Property
        ''' <summary>
        ''' Indica la capa de datos asociada a la tabla de datos asociada sobre
        ''' dichoq elementos se debe situar la coordenada-x para representación
        ''' gráfica del centro del elmento.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <SRCategoryAttribute("VisualDatos"), TypeConverter(GetType(ValExpandibles)), _
        SRDescriptionAttribute("ProGriTxt296"), SRDisplayName("ProGriTxt297"), Browsable(True)> _
        Public Property CenXAsoc() As String
            Get
                ' ValPos is rebuilt as a sorted copy of the field names; DatCol itself stays
                ' unsorted because IDCampoCenX indexes into it.
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                Dim Conta As Integer
                For Conta = 0 To ConDatCol
                    ValPos(Conta) = DatCol(Conta)
                Next
                Array.Sort(ValPos)
                ' An unset or stale index returns an empty name instead of failing.
                If IDCampoCenX < 0 Or IDCampoCenX > DatCol.Length - 1 Then
                    Return ""
                Else
                    Return DatCol(IDCampoCenX)
                End If
            End Get
            Set(ByVal Value As String)
                ' -1 means no field; it stays -1 when the name is not found.
                IDCampoCenX = -1
                Dim Conta As Integer
                For Conta = 0 To Me.ConDatCol
                    ' Names are compared ignoring case, and the first match wins.
                    If UCase(Me.DatCol(Conta)) = UCase(Value) Then
                        IDCampoCenX = Conta
                        Exit For
                    End If
                Next
                ' The data is reapplied so centres come from the new field before redrawing.
                Call Me.AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then Call SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        'Esta propiedad se parece a la propiedad Dibujar_ID,
        'pero más céntrica, porque identifica en la tabla el campo
        'Donde está la información a visualizar, mantenga
        'visible o no la capa y/o este dibujable o no
        ''' <summary>
        ''' Se representa dentro del batabse de las tablas asociadas
        ''' para el plano de datos.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(True), SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt294"), _
        SRDisplayName("ProGriTxt295"), TypeConverter(GetType(ValExpandibles))> _
        Public Property TextoAsoc() As String
            Get
                ' Same as CenXAsoc: ValPos gets a sorted copy while DatCol keeps the order
                ' IDCampoTag indexes into.
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                Dim Conta As Integer
                For Conta = 0 To ConDatCol
                    ValPos(Conta) = DatCol(Conta)
                Next
                Array.Sort(ValPos)
                ' An out-of-range tag index returns an empty name.
                If IDCampoTag < 0 Or IDCampoTag > DatCol.Length - 1 Then
                    Return ""
                Else
                    Return DatCol(IDCampoTag)
                End If
            End Get
            Set(ByVal Value As String)
                ' -1 clears the label field when no column name matches.
                IDCampoTag = -1
                Dim Conta As Integer
                For Conta = 0 To Me.ConDatCol
                    ' Case-insensitive match; the first column with that name is used.
                    If UCase(Me.DatCol(Conta)) = UCase(Value) Then
                        IDCampoTag = Conta
                        Exit For
                    End If
                Next
                Call Me.AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then Call SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
    End Class


#Region "Fin del documento"
End Class
#End Region
