' Holds the grid collection of the SELDATIXView control and the loading routine of its layer
' collection, plus the delegates, enumerations, structures and property-grid helpers the control
' shares. Layers and grids are read from an open file number in the order they were saved. Each
' item starts 8 positions after the previous item's end position, and an end position of 0 stops
' loading early and trims the array. Grids live in a zero-based array whose upper bound is Count,
' and Add, Remove, RemoveAt and Open keep each grid's VarGrillaId equal to its slot. The attribute
' classes treat their constructor text as a resource key for localized property-grid labels.
#Region "Imports"

Imports SELDATIX.My.Resources

#End Region

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class ColeccionCapas

        ''' <summary>
        ''' Reads OrdenRedib first, then one Capa per slot from 0 to Me.Count in file order, and
        ''' returns True when every slot loaded. If a layer reports PosFinArc 0, loading stops after
        ''' that layer and the array is cut to the layers already read. Example: with slots 0 to 4
        ''' and layer 2 ending at 0, the loop exits at I = 3, ACapas keeps slots 0 to 2 and the
        ''' result is False.
        ''' </summary>
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
            Dim I As Integer, Tope As Integer

            FileGet(Archivo, OrdenRedib)
            For I = 0 To Me.Count
                ACapas(I) = New Capa()
                If I > 0 Then
                    ' The next layer starts 8 positions past the previous layer's end. The file
                    ' pointer is moved only when it is not already there.
                    Tope = ACapas(I - 1).PosFinArc + 8
                    If ACapas(I - 1).PosFinArc = 0 Then Exit For
                    If Seek(Archivo) <> Tope Then Seek(Archivo, Tope)
                End If
                ' The layer's positions come from the index at the end of the file: those in the
                ' record are misread when Version leaves out fields the record holds.
                ACapas(I).Open(Archivo)
                PosArchivos(TipoDato.Capa, I, ACapas(I).PosIniArc, ACapas(I).PosFinArc)
                ' The slot index becomes the layer's id, so the id matches the layer's position in
                ' ACapas.
                ACapas(I).VarCapaId = I
                ' Sends one progress step per layer loaded.
                EnviarAvance(1)
            Next
            If I <= Me.Count Then
                ReDim Preserve ACapas(I - 1)
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A resizable array of Grilla in which the slot index doubles as each grid's VarGrillaId.
    ''' Count is the upper bound, so it is -1 when the array is empty or Nothing, and the loops run
    ''' 0 To Count.
    ''' </summary>
    Public Class ColeccionGrillas
        Protected AGrillas() As Grilla

        Sub New()
            ' Starts as an empty array, not Nothing. Both states give Count -1, and Add handles
            ' either one.
            ReDim AGrillas(-1)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                If AGrillas IsNot Nothing Then
                    Return AGrillas.Length - 1
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Appends Grid one slot past the current end, sets its VarGrillaId to that slot and
        ''' returns the new Count, which is the same index. Adding to three grids returns 3.
        ''' </summary>
        Public Function Add(ByVal Grid As Grilla) As Integer
            Dim Tope As Integer

            ' This branch is reached after Clear, or after removing the last grid, since both
            ' leave the array as Nothing.
            If AGrillas Is Nothing Then
                ReDim AGrillas(0)
                AGrillas(0) = Grid
                AGrillas(0).VarGrillaId = 0
            Else
                Tope = AGrillas.GetUpperBound(0)
                ReDim Preserve AGrillas(Tope + 1)
                AGrillas(Tope + 1) = Grid
                AGrillas(Tope + 1).VarGrillaId = Tope + 1
            End If
            Return Count()
        End Function

        ''' <summary>
        ''' Empties the slots without disposing the grids and then drops the array, so Count becomes
        ''' -1.
        ''' </summary>
        Public Sub Clear()
            If Not IsNothing(AGrillas) Then
                Array.Clear(AGrillas, 0, AGrillas.Length)
                AGrillas = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Matches by object reference, not by value.
        ''' </summary>
        Public Function Contains(ByVal Grid As Grilla) As Boolean
            If AGrillas Is Nothing Then Return False
            For Each ObjGri As Grilla In AGrillas
                If ObjGri Is Grid Then
                    Return True
                End If
            Next
            Return False
        End Function

        Default Public Property Item(ByVal Index As Integer) As Grilla
            Get
                ' An index past the end yields Nothing instead of raising an exception.
                If Index > Count() Then Return Nothing
                Return AGrillas.GetValue(Index)
            End Get
            Set(ByVal Value As Grilla)
                ' The setter stores Value as is and leaves its VarGrillaId unchanged.
                AGrillas.SetValue(Value, Index)
            End Set
        End Property

        ''' <summary>
        ''' Looks grids up by their ID rather than by slot. The getter returns the first match or
        ''' Nothing; the setter replaces the first match and does nothing when no grid has that ID.
        ''' </summary>
        Public Property ItemID(ByVal IDBusca As Integer) As Grilla
            Get
                Dim I As Integer

                If Not IsNothing(AGrillas) Then
                    For I = 0 To AGrillas.Length - 1
                        If AGrillas(I).ID = IDBusca Then
                            Return AGrillas(I)
                        End If
                    Next
                End If
                Return Nothing
            End Get
            Set(ByVal Value As Grilla)
                Dim I As Integer

                If Not IsNothing(AGrillas) Then
                    For I = 0 To AGrillas.Length - 1
                        If AGrillas(I).ID = IDBusca Then
                            AGrillas(I) = Value
                            Exit Property
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Removes the grid that is the same object as Value. That grid is disposed, later grids
        ''' shift down one slot with VarGrillaId renumbered, and the caller's variable is set to
        ''' Nothing through ByRef. Example: removing slot 1 of three moves slot 2 into slot 1 with
        ''' id 1 and shrinks the upper bound to 1.
        ''' </summary>
        Public Sub Remove(ByRef Value As Grilla)
            Dim IndEnc As Integer = -1, I As Integer, K As Integer

            If IsNothing(AGrillas) Then Exit Sub
            If IsNothing(Value) Then Exit Sub
            For I = 0 To AGrillas.Length - 1
                If AGrillas(I) Is Value Then
                    IndEnc = I
                    Exit For
                End If
            Next
            If IndEnc < 0 Then Exit Sub
            AGrillas(IndEnc).Dispose()
            AGrillas(IndEnc) = Nothing
            Value = Nothing
            For K = IndEnc To AGrillas.Length - 2
                AGrillas(K) = AGrillas(K + 1)
                AGrillas(K).VarGrillaId = K
            Next
            AGrillas(AGrillas.Length - 1) = Nothing
            ' Removing the only grid leaves the array as Nothing rather than empty.
            If AGrillas.Length - 2 >= 0 Then
                ReDim Preserve AGrillas(AGrillas.Length - 2)
            Else : AGrillas = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Does the same disposing, shifting and shrinking as Remove, but by slot. Indexes outside
        ''' 0 to Count are ignored.
        ''' </summary>
        Public Sub RemoveAt(ByVal Index As Integer)
            Dim K As Integer

            If IsNothing(AGrillas) Then Exit Sub
            If Index < 0 Then Exit Sub
            If Index > AGrillas.Length - 1 Then Exit Sub
            AGrillas(Index).Dispose()
            AGrillas(Index) = Nothing
            For K = Index To AGrillas.Length - 2
                AGrillas(K) = AGrillas(K + 1)
                AGrillas(K).VarGrillaId = K
            Next
            AGrillas(AGrillas.Length - 1) = Nothing
            If AGrillas.Length - 2 >= 0 Then
                ReDim Preserve AGrillas(AGrillas.Length - 2)
            Else : AGrillas = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Total is the new upper bound, so the array gets Total + 1 slots. With Conservar the
        ''' existing grids are kept; otherwise every slot starts as Nothing. Open fills slots 0 to
        ''' Count, so the array must be sized to the stored grid count before Open runs.
        ''' </summary>
        Protected Friend Sub Dimensionar(ByVal Total As Long, Optional ByVal Conservar As Boolean = False)
            If Conservar Then
                ReDim Preserve AGrillas(CInt(Total))
            Else : AGrillas = Nothing : ReDim AGrillas(Total)
            End If
        End Sub

        Public Sub Redibujar()
            Dim I As Long = 0, CursorRaton As System.Windows.Forms.Cursor

            ' Wait cursors are set on ControlBase, AreaPlano and the global cursor. Only
            ' AreaPlano's previous cursor is saved and restored; the other two go back to Default.
            ControlBase.Cursor = System.Windows.Forms.Cursors.WaitCursor
            CursorRaton = AreaPlano.Cursor
            AreaPlano.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            For I = 0 To Count
                AGrillas(I).Redibujar()
                ' Cancellation is checked after each grid finishes, so the grid being drawn always
                ' completes and only the remaining grids are skipped.
                If CancelRedraw Then GoTo fin
                If KeyStatus(System.Windows.Forms.Keys.Escape) Then GoTo fin
            Next
' The normal end and both cancellation paths land here, so the cursors are restored either way.
fin:        ControlBase.Cursor = System.Windows.Forms.Cursors.Default
            AreaPlano.Cursor = CursorRaton
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Sub

        ''' <summary>
        ''' Disposes every grid that is not Nothing and then drops the array. With Count -1 the loop
        ''' does not run.
        ''' </summary>
        Public Sub Dispose()
            Dim I As Integer

            For I = 0 To Count
                If Not IsNothing(AGrillas(I)) Then
                    AGrillas(I).Dispose()
                End If
            Next
            AGrillas = Nothing
        End Sub

        Protected Friend Sub Save(ByVal Archivo As Integer)
            Dim I As Integer

            ' Grids are written in slot order, which is the order Open reads them back. Each grid
            ' sends a status message with its Descripcion and one progress step.
            For I = 0 To Count
                EnviarMensaje(ContSELDATIXTxt45 + AGrillas(I).Descripcion)
                AGrillas(I).Save(Archivo)
                EnviarAvance(1)
            Next
        End Sub

        ''' <summary>
        ''' Works like the layer loader: it fills slots 0 to Count with new Grilla objects read in
        ''' sequence, each starting 8 positions after the previous grid's PosFinArc. A zero
        ''' PosFinArc stops loading after that grid, trims the array to the grids read and returns
        ''' False.
        ''' </summary>
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
            Dim I As Integer, Tope As Integer

            For I = 0 To Count
                AGrillas(I) = New Grilla()
                If I > 0 Then
                    If AGrillas(I - 1).PosFinArc = 0 Then Exit For
                    Tope = CInt(AGrillas(I - 1).PosFinArc + 8)
                    If Seek(Archivo) <> Tope Then Seek(Archivo, Tope)
                End If
                ' As for the layers, the grid's file positions come from the index through
                ' PosArchivos, and loading goes on with the next one.
                AGrillas(I).Open(Archivo)
                PosArchivos(TipoDato.Grilla, I, AGrillas(I).PosIniArc, AGrillas(I).PosFinArc)
                AGrillas(I).VarGrillaId = I
                EnviarAvance(1)
            Next
            If I <= Me.Count Then
                ReDim Preserve AGrillas(I - 1)
                Return False
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' The node is recursive through SubGrupos, so groups of layers and grids can nest to any
    ''' depth.
    ''' </summary>
    Public Structure AsocArbol
        Dim Nombre As String
        Dim ConCapas As Integer
        Dim Capas() As Capa
        Dim ConGrillas As Integer
        Dim Grillas() As Grilla
        Dim ConSubGrupos As Integer
        Dim SubGrupos() As AsocArbol
    End Structure

    ''' <summary>
    ''' These are the signatures of the control's events. Those with ByRef parameters (CapaVisible,
    ''' GrillaOFF, GrillaON and SelObj) let a handler replace the argument the raiser sees.
    ''' </summary>
    Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)
    Public Delegate Sub CambioHerramientaEventHandler()
    Public Delegate Sub CambioPuntoEventHandler()
    Public Delegate Sub CambioUbicaciónEventHandler()
    Public Delegate Sub CambioVentanaEventHandler()
    Public Delegate Sub CapaVisibleEventHandler(ByRef CapaOrigen As Capa)
    Public Delegate Sub ChangeMouseEventHandler(ByVal X As Single, ByVal Y As Single, ByVal Modif As Short)
    Public Delegate Sub ClickMouseEventHandler(ByVal X As Single, ByVal Y As Single, ByVal Boton As System.Windows.Forms.MouseButtons)
    Public Delegate Sub EventoUndoEventHandler(ByVal Deshacer As Boolean, ByVal Rehacer As Boolean, ByVal Guardado As Boolean)
    Public Delegate Sub GrillaCAMBIOEventHandler()
    Public Delegate Sub GrillaOFFEventHandler(ByRef GrillaOrigen As Grilla)
    Public Delegate Sub GrillaONEventHandler(ByRef GrillaOrigen As Grilla)
    Public Delegate Sub MensajeProcesoEventHandler(ByVal Texto As String)
    Public Delegate Sub SelObjEventHandler(ByVal TotalObj As Integer, ByVal X As Single, ByVal Y As Single, ByRef IdObj() As Object)

    Public Enum Comandos
        ''' <summary>
        ''' Ninguno = -1 makes Seleccion 0, and each later command is one more, up to
        ''' EditarPuntosMouse at 10.
        ''' </summary>
        Ninguno = -1
        Seleccion
        ZoomVentana
        ZoomExtender
        ZoomDinamico
        ZoomMas
        ZoomMenos
        MoverVenta
        MoverBotCentral
        MedirDistancia
        ModifInfo
        EditarPuntosMouse
    End Enum

    Public Enum TipoEscala
        Circulos
        Cuadrados
        Cruces
        Flechas
        Pentagono
        Triangulos
    End Enum

    ''' <summary>
    ''' A property-grid converter that offers ValPos as a drop-down list. Because
    ''' GetStandardValuesExclusive returns False, the user can also type a value that is not in the
    ''' list.
    ''' </summary>
    Protected Class ValExpandibles : Inherits System.ComponentModel.StringConverter
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(ValPos)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return False
        End Function
    End Class

    Protected Friend Structure VenVis
        Dim OrgX As Double
        Dim OrgY As Double
        Dim Esc As Double

        Dim IniFileCap() As Long
        Dim IniFileGrid() As Long
        Dim IDCap() As Long
        Dim IDGrid() As Long
        Dim NumCap As Integer
        Dim NumGrid As Integer
        Dim IniFile As Long
        Dim FinFile As Long
        Dim CapaFinFile As Long
    End Structure

    Public Enum ColDist
        Manual
        Libre
        Invertir
        Original
        Amarillo_Blanco
        Azul_Blanco
        Gris_Blanco
        Rojo_Blanco
        Verde_Blanco
        Amarillo_Azul
        Rojo_Azul
        Verde_Azul
        Amarillo_Rojo
        Verde_Rojo
        Verde_Amarillo
        BipolarAlt
        BipolarColAlt
    End Enum

    Public Enum TipoPaleta
        Manual
        Libre
        Lineal_Extremos
        Lineal_Máximo_Mínimo
        Exponencial_Creciente
        Exponencial_Decreciente
        Logaritmica_Máximo_Mínimo
        Logaritmica_balanceada_Máximo_Mínimo
    End Enum

    Public Enum TipoSelección
        Ninguno
        Borde
        Lleno
    End Enum

    Public Enum EscPlano
        Kilometros = -1
        Grados = 0
    End Enum

    Public Enum SiNO
        ''' <summary>
        ''' Si = -1 matches the integer value of True in Visual Basic, so CInt(True) converts to Si
        ''' and CInt(False) to No.
        ''' </summary>
        Si = -1
        No = 0
    End Enum

    <AttributeUsageAttribute(AttributeTargets.All)> _
    Friend Class SRDescriptionAttribute : Inherits System.ComponentModel.DescriptionAttribute
        Dim isLocalized As Boolean

        ''' <summary>
        ''' The text passed in is a resource key, not the final description.
        ''' </summary>
        Sub New(ByVal Description As String)
            MyBase.New(Description)
            isLocalized = False
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                ' The lookup in the ProGrid resources runs only on the first read; later reads
                ' return the stored result.
                If Not Me.isLocalized Then
                    Me.isLocalized = True
                    Dim rm As String = My.Resources.ProGrid.ResourceManager.GetString(MyBase.Description)
                    Me.DescriptionValue = rm
                End If
                Return MyBase.Description
            End Get
        End Property
    End Class

    <AttributeUsageAttribute(AttributeTargets.All)> _
    Friend NotInheritable Class SRCategoryAttribute : Inherits System.ComponentModel.CategoryAttribute
        Public Sub New(ByVal Category As String)
            MyBase.New(Category)
        End Sub

        ''' <summary>
        ''' CategoryAttribute calls this when the category is localized. The category text itself is
        ''' the key into the ProGrid resources.
        ''' </summary>
        Protected Overrides Function GetLocalizedString(ByVal value As String) As String
            Dim rm As String = My.Resources.ProGrid.ResourceManager.GetString(Me.Category)
            Return rm
        End Function
    End Class

    <AttributeUsageAttribute(AttributeTargets.All)> _
    Friend NotInheritable Class SRDisplayName : Inherits System.ComponentModel.DisplayNameAttribute
        Private isLoc As Boolean

        Public Sub New(ByVal DisplayName As String)
            MyBase.New(DisplayName)
            isLoc = 0
        End Sub

        Public Overrides ReadOnly Property DisplayName() As String
            Get
                ' isLoc starts as False (set from 0), so the resource lookup happens on the first
                ' read only, after which DisplayNameValue holds the looked-up text.
                If Not Me.isLoc Then
                    Me.isLoc = True
                    Dim rm As String = My.Resources.ProGrid.ResourceManager.GetString(Me.DisplayNameValue)
                    Me.DisplayNameValue = rm
                End If
                ' An empty or missing resource entry falls back to ContSELDATIXTxt27, since Nothing
                ' compares equal to "" here.
                If Me.DisplayNameValue = "" Then Return ContSELDATIXTxt27

                Return Me.DisplayNameValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The implicit values run from PoliLinea at 0 to PalEscala at 6, so Capa is 3 and Grilla is 4
    ''' as passed to PosArchivos.
    ''' </summary>
    Public Enum TipoDato '   <-- ATENCION: No cambiar el orden de estos elementos porque puede modificar los archivos guardados
        PoliLinea
        Circulo
        Texto
        Capa
        Grilla
        Paleta
        PalEscala
    End Enum

End Class
