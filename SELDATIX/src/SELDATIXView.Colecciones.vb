' Manages a map layer's collections of circles, polylines and texts, plus read-only extent
' properties for a grid. Each collection keeps its items in an array that grows and shrinks with
' ReDim Preserve. Its Count is the array's upper bound, so -1 means empty. Save writes that bound
' and then every item to a Visual Basic file number, and Open reads the bound back, sizes the
' array and lets each item read itself, so both must visit items in the same order. Redraw loops
' share the layer's ConObjs/ToTObjs counters so progress runs across collections, and they stop
' early on cancel or Escape.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports SELDATIX.My.Resources
Imports Crisis.Geometry


Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Capa
        ''' <summary>
        ''' Progress callback signature; in this file the values passed are fractions computed as
        ''' index / (total + 1), so they stay below 1.
        ''' </summary>
        Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)
        Partial Public Class ColeccionCirculos
            ''' <summary>
            ''' Starts as a zero-length array rather than Nothing, so loops over Length run zero
            ''' times before anything is loaded.
            ''' </summary>
            Protected ACirculos(-1) As Circulo
            ''' <summary>
            ''' Reads the stored upper bound, then sizes the array only when the layer has no Shape;
            ''' otherwise the existing array length drives the loop. Missing slots get new circles,
            ''' every slot is re-parented to this layer, and only indexes up to the stored bound
            ''' read their data from the file.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)

                Dim TotalCir As Integer
                Dim Avance As Single = 0

                If Not Cap.Ocultar Then EnviarMensaje(Cap.Nombre & ContSELDATIXTxt22)

                FileGet(Archivo, TotalCir)

                If IsNothing(Cap.Shape) Then
                    ' Rejects a stored count larger than the bytes left after it, before the array
                    ' is sized from that count.
                    If TotalCir > LOF(Archivo) - Seek(Archivo) Then Throw New System.IO.EndOfStreamException()
                    Dimensionar(TotalCir)
                End If

                Dim A As Single
                Dim punto As New PointF(0, 0)

                For I As Integer = 0 To Me.ACirculos.Length - 1
                    ' With TotalCir = 99 (100 circles), I = 3 gives 3/100 = 0.03, which exceeds
                    ' the last report of 0 by more than 0.025, so progress is sent and becomes the
                    ' new baseline.
                    A = CSng(I / (TotalCir + 1))

                    If A - Avance > 0.025 Then
                        Avance = A
                        EnviarAvance(Avance)
                    End If

                    ' Slots already filled, as when the array was kept because Shape is set, keep
                    ' their objects; new circles take the slot index as their number.
                    If IsNothing(ACirculos(I)) Then ACirculos(I) = New Circulo(Cap, I, Nothing, 0.001)

                    ACirculos(I).CapaPadre = Cap

                    ' When the kept array is longer than the stored bound, the extra circles are
                    ' created but read nothing from the file.
                    If I <= TotalCir Then
                        ACirculos(I).Open(Archivo)
                    End If

                Next

            End Sub

            Public Sub New(ByVal CapObj As Capa)
                Me.Cap = CapObj
            End Sub
        End Class

        ''' <summary>
        ''' Polyline list in which each element's ID is kept equal to its array index by Add, Remove
        ''' and RemoveAt.
        ''' </summary>
        Public Class ColeccionPoliLineas
            Protected APoliLineas(-1) As PoliLinea
            Protected Friend Cap As Capa
            Public Sub New(ByVal CapObj As Capa)
                Me.Cap = CapObj
            End Sub
            ''' <summary>
            ''' Returns the upper bound, not the number of items: three polylines give 2, an empty
            ''' or cleared list gives -1, so callers loop "0 To Count".
            ''' </summary>
            Public ReadOnly Property Count() As Integer
                Get
                    If Not APoliLineas Is Nothing Then
                        Return APoliLineas.Length - 1
                    Else
                        Return -1
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Appends at the end, stamps the new element's ID with its index and returns Count,
            ''' which then equals that index. With two items present, the new one lands at 2, gets
            ''' ID 2 and 2 is returned.
            ''' </summary>
            Public Function Add(ByRef Pol As PoliLinea) As Integer
                If APoliLineas Is Nothing Then
                    ReDim APoliLineas(0)
                    APoliLineas(0) = Pol

                    APoliLineas(0).ID = 0
                Else
                    Dim UB As Integer = APoliLineas.GetUpperBound(0)
                    ReDim Preserve APoliLineas(UB + 1)
                    APoliLineas(UB + 1) = Pol

                    APoliLineas(UB + 1).ID = UB + 1
                End If

                Add = Count
            End Function
            ''' <summary>
            ''' Drops the references without calling Dispose on the polylines, unlike Remove,
            ''' RemoveAt and Dispose.
            ''' </summary>
            Public Sub Clear()
                If Not IsNothing(APoliLineas) Then
                    Array.Clear(APoliLineas, 0, APoliLineas.Length)
                    APoliLineas = Nothing
                End If
            End Sub
            ''' <summary>
            ''' Total is the new upper bound: -1 leaves an empty array and anything lower is clamped
            ''' to -1. Existing items up to the new bound survive, and added slots start as Nothing.
            ''' </summary>
            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve APoliLineas(Total)
            End Sub
            ''' <summary>
            ''' Positional access through Array.GetValue/SetValue with a Long index; an index
            ''' outside the array throws.
            ''' </summary>
            Default Public Property Item(ByVal Index As Long) As PoliLinea
                Get
                    Return CType(Me.APoliLineas.GetValue(Index), PoliLinea)
                End Get
                Set(ByVal Value As PoliLinea)
                    Me.APoliLineas.SetValue(Value, Index)
                End Set
            End Property
            ''' <summary>
            ''' Linear search for the first element whose ID matches. The getter returns Nothing
            ''' when none does; the setter replaces that slot without changing the new value's ID,
            ''' and does nothing when no match exists.
            ''' </summary>
            Public Property ItemID(ByVal IDBusca As Integer) As PoliLinea
                Get
                    If Not Me.APoliLineas Is Nothing Then
                        For I As Integer = 0 To Me.APoliLineas.Length - 1
                            If Me.APoliLineas(I).ID = IDBusca Then
                                Return APoliLineas(I)
                            End If
                        Next
                    End If

                    Return Nothing
                End Get
                Set(ByVal Value As PoliLinea)
                    If Not Me.APoliLineas Is Nothing Then
                        For I As Integer = 0 To Me.APoliLineas.Length - 1
                            If Me.APoliLineas(I).ID = IDBusca Then
                                Me.APoliLineas(I) = Value
                                Exit Property
                            End If
                        Next
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Finds the element by reference identity, disposes it, shifts later elements one
            ''' place left while renumbering their IDs, then shrinks the array by one. With four
            ''' items, removing index 1 moves items 2 and 3 to slots 1 and 2 with IDs 1 and 2.
            ''' Removing the last item sets the array to Nothing.
            ''' </summary>
            Public Sub Remove(ByRef Value As PoliLinea)

                Dim Ind As Integer = -1

                If (IsNothing(Me.APoliLineas)) Then
                    Exit Sub
                End If

                If IsNothing(Value) Then Exit Sub

                For I As Integer = 0 To Me.APoliLineas.Length - 1
                    If Me.APoliLineas(I) Is Value Then
                        Ind = I
                        Exit For
                    End If
                Next I

                If Ind < 0 Then
                    Exit Sub
                End If
                Me.APoliLineas(Ind).Dispose()
                Me.APoliLineas(Ind) = Nothing
                For I As Integer = Ind To Me.APoliLineas.Length - 2
                    Me.APoliLineas(I) = Me.APoliLineas(I + 1)
                    Me.APoliLineas(I).ID = I
                Next

                ' The final slot still holds a copy of the last element after the shift; it is
                ' cleared before the array is truncated.
                Me.APoliLineas(Me.APoliLineas.Length - 1) = Nothing

                If Me.APoliLineas.Length - 2 >= 0 Then
                    ReDim Preserve Me.APoliLineas(Me.APoliLineas.Length - 2)
                Else
                    Me.APoliLineas = Nothing
                End If

            End Sub
            ''' <summary>
            ''' Same removal by position; Nothing, negative or too-large indexes are silently
            ''' ignored.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)

                If (IsNothing(Me.APoliLineas)) Then
                    Exit Sub
                End If
                If (Index < 0) Then
                    Exit Sub
                End If
                If (Index > Me.APoliLineas.Length - 1) Then
                    Exit Sub
                End If
                Me.APoliLineas(Index).Dispose()
                Me.APoliLineas(Index) = Nothing
                For I As Integer = Index To Me.APoliLineas.Length - 2
                    Me.APoliLineas(I) = Me.APoliLineas(I + 1)
                    Me.APoliLineas(I).ID = I
                Next

                Me.APoliLineas(Me.APoliLineas.Length - 1) = Nothing

                If Me.APoliLineas.Length - 2 >= 0 Then
                    ReDim Preserve Me.APoliLineas(Me.APoliLineas.Length - 2)
                Else
                    Me.APoliLineas = Nothing
                End If

            End Sub
            ''' <summary>
            ''' Redraws each polyline and adds one to the layer's shared ConObjs counter, so
            ''' progress is measured against every object in the layer, not just this list. A report
            ''' is sent each time progress grows by more than 0.05.
            ''' </summary>
            Public Sub Redibujar()

                Dim Avance As Single
                Dim AvanceAct As Single
                For IntP As Integer = 0 To Count
                    Me.APoliLineas(IntP).Redibujar()

                    Cap.ConObjs += 1
                    ' With ToTObjs = 199 and ConObjs reaching 11, 11/200 = 0.055 exceeds the last
                    ' report of 0 by more than 0.05, so it is sent.
                    AvanceAct = CSng(Cap.ConObjs / (Cap.ToTObjs + 1))

                    If AvanceAct - Avance > 0.05 Then
                        EnviarAvance(AvanceAct)
                        Avance = AvanceAct
                    End If

                    CronosActual(False)
                    ' Either stop leaves the loop early, but the outline pass below still runs on
                    ' every polyline.
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For

                Next IntP

                LimDegradar2()

            End Sub

            ''' <summary>
            ''' Draws an outline along each polyline's boundary, Degradar units wide, in the
            ''' polyline's brush color at alpha 127 (half transparent). The first element's parent
            ''' layer decides for all of them; the pass is skipped when the list is empty, Degradar
            ''' is zero or less, or that layer is hidden.
            ''' </summary>
            Private Sub LimDegradar2()
                If (Count() < 0) Then Exit Sub

                Dim CapP As Capa = Me.APoliLineas(0).CapaPadre

                If CapP.Degradar <= 0 Then Exit Sub

                If Not CapP.Visible Then Exit Sub

                ' One pen is reused for all polylines, with only its color and width changed, and
                ' disposed once at the end.
                Dim PlumTemp As New System.Drawing.Pen(Color.Black)

                For IntP As Integer = 0 To Count()
                    ' Requires every Brocha to be a SolidBrush; any other brush type makes CType
                    ' throw.
                    Dim Bro As SolidBrush = CType(Me.APoliLineas(IntP).Brocha, SolidBrush)
                    PlumTemp.Color = Color.FromArgb(127, Bro.Color)
                    PlumTemp.Width = CapP.Degradar
                    Me.APoliLineas(IntP).RedibujarLimite(PlumTemp)
                Next

                PlumTemp.Dispose()

            End Sub

            ''' <summary>
            ''' Disposes every polyline, then drops the array so Count returns -1.
            ''' </summary>
            Public Sub Dispose()
                For I As Integer = 0 To Me.Count
                    Me.APoliLineas(I).Dispose()
                Next
                APoliLineas = Nothing
            End Sub

            ''' <summary>
            ''' Writes the upper bound first, one less than the item count, so an empty list writes
            ''' -1 followed by no items. Open reads this same value to size the array.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)

                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & ContSELDATIXTxt23)
                Dim TotalPL As Integer = Count()
                FilePut(Archivo, TotalPL)

                Dim Avance As Single = 0
                For I As Integer = 0 To TotalPL
                    ' The division of two Integers with / yields a Double, so the 0.025 step
                    ' compares fractions; e.g. 100 polylines report at I = 3, 6, 9 and so on.
                    If I / (TotalPL + 1) - Avance > 0.025 Then
                        Avance = CSng(I / (TotalPL + 1))
                        EnviarAvance(Avance)
                    End If
                    Me.APoliLineas(I).Save(Archivo)
                Next

            End Sub

            ''' <summary>
            ''' Mirrors the circle loader: the stored bound sizes the array only when the layer has
            ''' no Shape. Existing polylines are kept, missing slots get new ones with their index,
            ''' and only indexes up to the stored bound read from the file.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)

                Dim TotalPL As Integer

                FileGet(Archivo, TotalPL)

                If Not Cap.Ocultar Then EnviarMensaje(Cap.Nombre & ContSELDATIXTxt23)

                If IsNothing(Cap.Shape) Then
                    ' Rejects a count larger than the bytes remaining before any allocation is
                    ' made from it.
                    If TotalPL > LOF(Archivo) - Seek(Archivo) Then Throw New System.IO.EndOfStreamException()
                    Dimensionar(TotalPL)
                End If

                Dim A As Single
                Dim Avance As Single = 0

                For I As Integer = 0 To APoliLineas.Length - 1
                    A = CSng(I / (TotalPL + 1))
                    If A - Avance > 0.025 Then
                        Avance = A
                        EnviarAvance(Avance)
                    End If

                    If IsNothing(Me.APoliLineas(I)) Then Me.APoliLineas(I) = New PoliLinea(Cap, I)

                    Me.APoliLineas(I).CapaPadre = Cap

                    If I <= TotalPL Then
                        Me.APoliLineas(I).Open(Archivo)
                    End If

                Next
            End Sub
        End Class

        ''' <summary>
        ''' Text list with the same conventions as the polylines: Count is the upper bound, IDs
        ''' follow array positions and removal disposes.
        ''' </summary>
        Public Class ColeccionTextos
            Protected ATextos(-1) As Texto
            Protected Friend Cap As Capa
            Public Sub New(ByVal CapObj As Capa)
                Me.Cap = CapObj
            End Sub
            Public ReadOnly Property Count() As Integer
                Get
                    If Not Me.ATextos Is Nothing Then
                        Return Me.ATextos.Length - 1
                    Else
                        Return -1
                    End If
                End Get
            End Property
            ''' <summary>
            ''' Appends, sets the new text's ID to its index and returns that index through Count.
            ''' </summary>
            Public Function Add(ByVal Tex As Texto) As Integer
                If ATextos Is Nothing Then
                    ReDim ATextos(0)
                    ATextos(0) = Tex

                    ATextos(0).ID = 0
                Else
                    Dim UB As Integer = ATextos.GetUpperBound(0)
                    ReDim Preserve ATextos(UB + 1)
                    ATextos(UB + 1) = Tex
                    ATextos(UB + 1).ID = UB + 1
                End If

                Return Me.Count
            End Function
            Public Sub Clear()
                If Not IsNothing(Me.ATextos) Then
                    Array.Clear(Me.ATextos, 0, Me.ATextos.Length)
                    Me.ATextos = Nothing
                End If
            End Sub
            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve ATextos(Total)
            End Sub
            Default Public Property Item(ByVal Index As Integer) As Texto
                Get
                    Return CType(Me.ATextos.GetValue(Index), Texto)
                End Get
                Set(ByVal Value As Texto)
                    Me.ATextos.SetValue(Value, Index)
                End Set
            End Property
            Public Property ItemID(ByVal IDBusca As Integer) As Texto
                Get
                    If Not ATextos Is Nothing Then
                        For I As Integer = 0 To Me.ATextos.Length - 1
                            If Me.ATextos(I).ID = IDBusca Then
                                Return ATextos(I)
                            End If
                        Next
                    End If

                    Return Nothing
                End Get
                Set(ByVal Value As Texto)
                    If Not ATextos Is Nothing Then
                        For I As Integer = 0 To Me.ATextos.Length - 1
                            If Me.ATextos(I).ID = IDBusca Then
                                Me.ATextos(I) = Value
                                Exit Property
                            End If
                        Next
                    End If
                End Set
            End Property
            ''' <summary>
            ''' Identity-based removal with the same shift, renumber and shrink steps as the
            ''' polyline list.
            ''' </summary>
            Public Sub Remove(ByRef Value As Texto)

                Dim Ind As Integer = -1

                If (IsNothing(Me.ATextos)) Then
                    Exit Sub
                End If

                If IsNothing(Value) Then Exit Sub

                For I As Integer = 0 To Me.ATextos.Length - 1
                    If Me.ATextos(I) Is Value Then
                        Ind = I
                        Exit For
                    End If
                Next I

                If Ind < 0 Then
                    Exit Sub
                End If
                Me.ATextos(Ind).Dispose()
                Me.ATextos(Ind) = Nothing
                For I As Integer = Ind To Me.ATextos.Length - 2
                    Me.ATextos(I) = Me.ATextos(I + 1)
                    Me.ATextos(I).ID = I
                Next

                Me.ATextos(Me.ATextos.Length - 1) = Nothing

                If Me.ATextos.Length - 2 >= 0 Then
                    ReDim Preserve Me.ATextos(Me.ATextos.Length - 2)
                Else
                    Me.ATextos = Nothing
                End If

            End Sub
            ''' <summary>
            ''' Positional removal; invalid indexes or an empty list are ignored.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)

                If (IsNothing(Me.ATextos)) Then
                    Exit Sub
                End If
                If (Index < 0) Then
                    Exit Sub
                End If
                If (Index > Me.ATextos.Length - 1) Then
                    Exit Sub
                End If
                Me.ATextos(Index).Dispose()
                Me.ATextos(Index) = Nothing
                For I As Integer = Index To Me.ATextos.Length - 2
                    Me.ATextos(I) = Me.ATextos(I + 1)
                    Me.ATextos(I).ID = I
                Next

                Me.ATextos(Me.ATextos.Length - 1) = Nothing

                If Me.ATextos.Length - 2 >= 0 Then
                    ReDim Preserve Me.ATextos(Me.ATextos.Length - 2)
                Else
                    Me.ATextos = Nothing
                End If

            End Sub
            ''' <summary>
            ''' Shares the layer's object counter with the other collections for progress; unlike
            ''' the polyline redraw, no outline pass follows.
            ''' </summary>
            Public Sub Redibujar()

                Dim Avance As Single
                Dim AvanceAct As Single
                For IntI As Long = 0 To Count
                    Me.ATextos(IntI).Redibujar()

                    Cap.ConObjs += 1
                    AvanceAct = CSng(Cap.ConObjs / (Cap.ToTObjs + 1))

                    If AvanceAct - Avance > 0.05 Then
                        EnviarAvance(AvanceAct)
                        Avance = AvanceAct
                    End If

                    CronosActual(False)
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For

                Next IntI

            End Sub

            Public Sub Dispose()
                For I As Integer = 0 To Me.Count
                    Me.ATextos(I).Dispose()
                Next
                ATextos = Nothing
            End Sub

            ''' <summary>
            ''' Writes the upper bound, then each text in index order, the layout Open below
            ''' expects.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)

                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & ContSELDATIXTxt24)

                Dim TotalTex As Integer = Count()
                FilePut(Archivo, TotalTex)

                Dim Avance As Single = 0
                For I As Integer = 0 To TotalTex
                    If I / (TotalTex + 1) - Avance > 0.025 Then
                        Avance = CSng(I / (TotalTex + 1))
                        EnviarAvance(Avance)
                    End If
                    Me.ATextos(I).Save(Archivo)
                Next

            End Sub

            ''' <summary>
            ''' Unlike the other loaders, this one always sizes the array to the stored bound and
            ''' builds a fresh Texto for every slot, whether or not the layer has a Shape. Cap may
            ''' be Nothing here; only the message depends on it.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)

                Dim TotalTex As Integer

                FileGet(Archivo, TotalTex)
                If Not IsNothing(Cap) Then
                    If Not Cap.Ocultar Then EnviarMensaje(Cap.Nombre & ContSELDATIXTxt24)
                End If
                ' The remaining-bytes check runs before Dimensionar allocates from the stored
                ' count.
                If TotalTex > LOF(Archivo) - Seek(Archivo) Then Throw New System.IO.EndOfStreamException()
                Dimensionar(TotalTex)

                Dim Avance As Single = 0

                For I As Integer = 0 To TotalTex
                    If I / (TotalTex + 1) - Avance > 0.025 Then
                        Avance = CSng(I / (TotalTex + 1))
                        EnviarAvance(Avance)
                    End If
                    ' Any text previously in the slot is replaced without being disposed.
                    Me.ATextos(I) = New Texto
                    Me.ATextos(I).CapaPadre = Cap
                    Me.ATextos(I).Open(Archivo)
                Next
            End Sub
        End Class

    End Class

    Partial Public Class Grilla
        ''' <summary>
        ''' Fixed type tag identifying this object as a grid.
        ''' </summary>
        Public Const Tipo As TipoDato = TipoDato.Grilla
        Private IniArch, FinArch As Long
        ''' <summary> unidades del valor de la grilla usualmente micron / SQRT ( m )</summary>
        Public Unidades As String
        Private Datos(,) As Double
        Private MatCOL(,) As Short
        Private CelCAM(,) As Integer
        Private NumDX As Integer
        Private NumDY As Integer

        Private CapIso As Capa

        Private PasIso As Single


        ''' <summary>
        ''' WithEvents lets this class handle events raised by these file objects.
        ''' </summary>
        Private WithEvents Ame As clsAMEFile
        Private WithEvents Grd As clsGRDFile

        ''' <summary>
        ''' Declared as Object, so every member read below is resolved late by name at run time; if
        ''' the object lacks the member or is Nothing, the call fails at run time.
        ''' </summary>
        Private WithEvents ObjVis As Object
#Region "Visual Properties"
#End Region

#Region "Limites"


        ''' <summary>
        ''' Progress event using the layer's delegate signature.
        ''' </summary>
        Public Event Avance As AvanceEventHandler

        ''' <summary>
        ''' Browsable(True) exposes the property in a property grid, under the category given by
        ''' SRCategory.
        ''' </summary>
        <SRCategory("Visualizacion"), _
        SRDescription("ProGriTxt238"), _
        SRDisplayName("ProGriTxt239"), _
        Browsable(True)> _
        Public ReadOnly Property NumDATX() As Integer
            Get
                ' Number of data columns, read from the visual object's ColsDat member.
                Return ObjVis.ColsDat
            End Get
        End Property

        <SRCategory("Visualizacion"), _
        SRDescription("ProGriTxt236"), _
        SRDisplayName("ProGriTxt237"), _
        Browsable(True)> _
        Public ReadOnly Property NumDATY() As Integer
            Get
                ' Number of data rows, read from the visual object's FilsDat member.
                Return ObjVis.FilsDat
            End Get
        End Property

        <SRCategory("Limites"), _
        SRDescription("ProGriTxt235"), _
        SRDisplayName("ProGriTxt248"), _
        Browsable(True)> _
        Public ReadOnly Property LMinX() As Single
            Get
                ' Minimum X of the grid, read from the visual object's IniX member and converted
                ' to Single.
                Return ObjVis.IniX
            End Get
        End Property

        <SRCategory("Limites"), _
        SRDescription("ProGriTxt234"), _
        SRDisplayName("ProGriTxt245"), _
        Browsable(True)> _
        Public ReadOnly Property LMinY() As Single
            Get
                ' Minimum Y of the grid, read from the visual object's IniY member and converted
                ' to Single.
                Return ObjVis.IniY
            End Get
        End Property

#End Region


    End Class
End Class
