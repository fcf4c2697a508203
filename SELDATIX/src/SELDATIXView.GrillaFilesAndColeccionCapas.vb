' Persists a grid's settings to an open VB file handle and rebuilds them from it, and keeps the
' map layers in an array alongside a separate draw-order array. Grilla.Save writes the data file
' path, its descriptive fields, the scenario selectors, the palette and the isoline layer, and
' Open reads them back in the same order after attaching a clsAMEFile or clsGRDFile reader chosen
' by file extension. ColeccionCapas holds layers in ACapas, where each layer's VarCapaId equals
' its slot, while the shared OrdenRedib lists slot numbers in the order Redibujar paints them.
' Add, Remove, RemoveAt, Dimensionar and the AlFondo/AlFrente overloads edit both arrays together
' so every slot appears once in OrdenRedib.
Imports System.ComponentModel
Imports Crisis.Geometry
Imports WELTEZO.AMESCER
Imports WELTEZO.Capra
Imports WELTEZO.FileTypes
Imports WELTEZO.GRD

Imports Microsoft.Win32

Imports System.Runtime.InteropServices

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl


    Partial Public Class Grilla
        ''' <summary>
        ''' Progress callback signature whose Single argument carries the progress value.
        ''' </summary>
        Public Delegate Sub AvanceEventHandler(ByVal Valor As Single)
        '------------------------------------------------------------
        '--> para reordenar la grilla en la coleccion
        'VarGrillaId: indice de la grilla dentro de la coleccion Grillas



        'INFORMATIVAS

        'DatosFISICOS

        'PROPIEDADES DE LAS GRILLAS


        Protected Friend Sub Save(ByVal Archivo As Integer) 'guarda la linea de la grilla
            'debe leer si hay un objeto ame o grd asociado

            'Guardando valores INTERNOS
            IniArch = Seek(Archivo)
            ' Field order here must match the read order in Open exactly, since the record carries
            ' no field names; the data file path comes first so Open can attach the reader before
            ' reading the rest.
            SELDATIXView.GuardaSTR(Archivo, ArcGrilla)
            SELDATIXView.GuardaSTR(Archivo, GriNam)
            SELDATIXView.GuardaSTR(Archivo, GriDes)
            SELDATIXView.GuardaSTR(Archivo, VarGrillaId)
            SELDATIXView.GuardaSTR(Archivo, DirUbi)
            SELDATIXView.GuardaSTR(Archivo, Tag)
            SELDATIXView.GuardaSTR(Archivo, Unidades)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NivPon)
            FilePut(Archivo, NivRef)

            FilePut(Archivo, NumDX)
            FilePut(Archivo, NumDY)
            FilePut(Archivo, VistaRef)
            FilePut(Archivo, RiesgoSel)
            SELDATIXView.GuardaSTR(Archivo, VulAsoc)

            ' With no reader attached, three zero integers stand in for scenario, intensity and
            ' moment, keeping the record the same length either way.
            If IsNothing(ObjVis) Then
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
            Else
                FilePut(Archivo, CInt(ObjVis.Escenario))
                FilePut(Archivo, CInt(ObjVis.Intensidad))
                FilePut(Archivo, CInt(ObjVis.Momento))
            End If

            'Guardando configuracion de GRILLPAL
            GrillPal.Save(Archivo)

            FilePut(Archivo, PasIso)
            ' The isoline layer writes its own presence flag, so no check is made here.
            CapIso.Save(Archivo) ' El objeto capa se encarga de saber si está o no

            ' The record ends with its start offset and FinArch, the position reached before
            ' FinArch itself is written.
            FilePut(Archivo, IniArch)
            FinArch = Seek(Archivo)
            FilePut(Archivo, FinArch)
        End Sub
        ''' <summary>
        ''' Reads one grid record written by Save and returns False when the data file has an
        ''' unknown extension, the reader fails to open, or a later field fails to read.
        ''' </summary>
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
            Dim ExisteGrillObj As Boolean = False

            IniArch = Seek(Archivo)

            ArcGrilla = SELDATIXView.LeerSTR(Archivo)

            '-- liberando memoria de clases
            If Not IsNothing(ObjVis) Then
                ' Any reader left from an earlier load is closed and released before a new one is
                ' made.
                ObjVis.Close()
                ObjVis.Dispose()
                ObjVis = Nothing
            End If

            'crea el objeto asociado
            ArcGrilla = SELDATIXView.BuscarFile(ArcGrilla)
            SELDATIXView.EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt41 & NombreFILE(ArcGrilla))

            ' ExisteGrillObj set here only suppresses the warning box in the Catch below.
            If ArcGrilla = "" Then
                ExisteGrillObj = True
                If Not IsNothing(ObjVis) Then ObjVis.Dispose()
                ObjVis = Nothing
                Ame = Nothing
                Grd = Nothing
            Else
                ' The extension, compared in upper case, picks the reader; any other extension
                ' returns False right after the path is read, leaving the rest of the record
                ' unread.
                If UCase(NombreEXT(ArcGrilla)) = "AME" Then
                    'AME
                    Ame = New clsAMEFile
                    ObjVis = Ame

                ElseIf UCase(NombreEXT(ArcGrilla)) = "GRD" Then
                    'GRD
                    Grd = New clsGRDFile
                    ObjVis = Grd

                Else
                    Return False
                End If

                '-- abriendo objeto
                Try
                    ' After opening, ApuntarDatos(0, 0, 0) sets the reader's starting data pointer
                    ' before the stored scenario values are applied.
                    ObjVis.Open(ArcGrilla)
                    '-- definiendo puntero de datos INTERNOS
                    ObjVis.ApuntarDatos(0, 0, 0)

                Catch excErr As Exception
                    'Libera el objeto
                    ObjVis.Close()
                    ' On failure the half-built reader is released and False is returned without
                    ' reading the rest of the record.
                    ObjVis.Dispose()
                    ObjVis = Nothing
                    Return False
                End Try
            End If

            Try
                'Leyendo los datos EXTERNOS
                SELDATIXView.LeerSTR(Archivo, GriNam)
                SELDATIXView.LeerSTR(Archivo, GriDes)

                ' These reads follow the same sequence as the writes in Save.
                SELDATIXView.LeerSTR(Archivo, VarGrillaId)
                SELDATIXView.LeerSTR(Archivo, DirUbi)
                SELDATIXView.LeerSTR(Archivo, Tag)
                SELDATIXView.LeerSTR(Archivo, Unidades)
                FileGet(Archivo, Vis)
                FileGet(Archivo, NivPon)
                FileGet(Archivo, NivRef)

                FileGet(Archivo, NumDX)
                FileGet(Archivo, NumDY)
                FileGet(Archivo, VistaRef)
                FileGet(Archivo, RiesgoSel)
                SELDATIXView.LeerSTR(Archivo, VulAsoc)

                ' The associated vulnerability path is resolved through BuscarFile like the grid's
                ' own file, but only when one was stored.
                If VulAsoc <> "" Then VulAsoc = SELDATIXView.BuscarFile(VulAsoc)

                Dim Tip As Integer
                ' Tip is reused for the three integers Save wrote for the scenario, intensity and
                ' moment.
                FileGet(Archivo, Tip)
                ObjVis.Escenario = Tip

                FileGet(Archivo, Tip)
                ObjVis.Intensidad = Tip

                FileGet(Archivo, Tip)
                ObjVis.Momento = Tip

                ' The palette is linked to this grid both before and after it reads its own
                ' section, so the link is in place once Open returns.
                GrillPal.GrillaAsociada = Me
                GrillPal.Open(Archivo)
                GrillPal.GrillaAsociada = Me

                FileGet(Archivo, PasIso)
                CapIso.Open(Archivo)
                ' The isoline layer is read without an associated shape reference.
                CapIso.ShapeAsoc = Nothing

                ' The palette takes the grid's name just read.
                GrillPal.Nombre = GriNam

                ' The stored offsets replace the Seek position taken at the start of this method.
                FileGet(Archivo, IniArch)
                FileGet(Archivo, FinArch)
            Catch
                ' Any failure while reading the record shows a warning with the grid name
                ' shortened to 20 characters, unless the record had no data file.
                If Not ExisteGrillObj Then MsgBox(FormatStr(My.Resources.ContRes.ContSELDATIXTxt42 & NomDirCorto(GriNam, 20) & My.Resources.ContRes.ContSELDATIXTxt43, 50), MsgBoxStyle.Exclamation)
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' Closes the reader and drops references to it, the data arrays and the palette, which is
        ''' disposed as well.
        ''' </summary>
        Public Sub Dispose()
            If Not IsNothing(ObjVis) Then ObjVis.Close()
            ObjVis = Nothing
            Ame = Nothing
            Grd = Nothing
            GrillPal.Dispose()
            Datos = Nothing

            MatCOL = Nothing
            CelCAM = Nothing
        End Sub

        ''' <summary>
        ''' Whenever the palette configuration changes, the grid recalculates and the whole view is
        ''' redrawn.
        ''' </summary>
        Private Sub GrillPal_CambioConf() Handles GrillPal.CambioConf
            Recalcular()
            SELDATIXView.Redibujar(True, True, True)
        End Sub

    End Class 'FIN DE CLASE GRILLA
#Region "ArregloCapas"
    Partial Public Class ColeccionCapas
        'NOTA: Al cerrar los archivos hay que llamar al DISPOSE para liberar recursos
        '------------------------------------------
        'Delegates y Variables sin actualizar
        '------------------------------------------

        Protected ACapas() As Capa
        ''' <summary>
        ''' Being Shared, one order array serves every ColeccionCapas instance; each entry is an
        ''' ACapas slot, and entry 0 is painted first.
        ''' </summary>
        Protected Friend Shared OrdenRedib() As Integer 'se almacena aqui para que al abrirlos se grabe su estado
        '------------------------------------------
        'Delegates y Variables Actualizados
        '------------------------------------------


        Public Sub New()
            MyBase.New()
            ' Starts with an empty array rather than Nothing, so Count returns -1 and Add goes
            ' through its append branch.
            ACapas = New Capa(-1) {}
        End Sub

        ''' <summary>
        ''' Returns the highest index, one less than the number of layers, and -1 when empty;
        ''' callers loop For i = 0 To Count().
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                If Not ACapas Is Nothing Then
                    Return ACapas.Length - 1
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Null layers and layers whose Cargado is False are refused with -1; otherwise the layer
        ''' is appended, given its slot as VarCapaId, and placed last in the draw order so it is
        ''' painted on top. For example, with two layers the new one gets slot 2, OrdenRedib(2) = 2,
        ''' and the return value is 2.
        ''' </summary>
        Public Function Add(ByVal Cap As Capa) As Integer
            If Cap Is Nothing Then
                Return -1
            ElseIf Not Cap.Cargado Then
                Return -1
            ElseIf ACapas Is Nothing Then
                ReDim ACapas(0)
                ReDim OrdenRedib(0)
                ACapas(0) = Cap
                ACapas(0).VarCapaId = 0
                OrdenRedib(0) = 0
            Else
                Dim NumEls As Integer = ACapas.GetUpperBound(0)
                ReDim Preserve ACapas(NumEls + 1)
                ReDim Preserve OrdenRedib(NumEls + 1)
                ACapas(NumEls + 1) = Cap
                OrdenRedib(NumEls + 1) = UBound(OrdenRedib)
                ACapas(NumEls + 1).VarCapaId = NumEls + 1
            End If
            Return Count()
        End Function

        ''' <summary>
        ''' Empties and drops the layer array without disposing the layers; the shared OrdenRedib is
        ''' left unchanged.
        ''' </summary>
        Public Sub Clear()
            If Not IsNothing(ACapas) Then
                Array.Clear(ACapas, 0, ACapas.Length)
                ACapas = Nothing
            End If
        End Sub

        Public Function Contains(ByVal Cap As Capa) As Boolean
            Dim CapEnum As IEnumerator

            ' After Clear, Dispose or the last Remove there is no array, as in the grids' Contains.
            If ACapas Is Nothing Then Return False
            CapEnum = ACapas.GetEnumerator()

            While CapEnum.MoveNext()
                If CapEnum.Current Is Cap Then
                    Return True
                End If
            End While
            Return False
        End Function

        ''' <summary>
        ''' Any previous array is discarded first, so the result is Total + 1 empty slots.
        ''' </summary>
        Public Sub DimLineas(ByVal Total As Long)
            ACapas = Nothing
            ReDim Preserve ACapas(Total)
        End Sub

        Default Public Property Item(ByVal Index As Integer) As Capa
            Get
                ' Negative indexes give Nothing; an index past the end raises the array's
                ' out-of-range exception.
                If Index < 0 Then Return Nothing
                Return ACapas.GetValue(Index)
            End Get

            Set(ByVal Value As Capa)
                ACapas.SetValue(Value, Index)
            End Set
        End Property

        ''' <summary>
        ''' The getter matches Nombre ignoring case and returns the first hit, while the setter
        ''' converts IDBusca to a number and compares it with each layer's ID.
        ''' </summary>
        Default Public Property Item(ByVal IDBusca As String) As Capa
            Get
                If Not IsNothing(ACapas) Then
                    Dim a As Integer
                    For a = 0 To ACapas.Length - 1
                        If LCase(ACapas(a).Nombre) = LCase(IDBusca) Then Return ACapas(a)
                    Next
                End If
                Return Nothing
            End Get

            Set(ByVal Value As Capa)
                If Not IsNothing(ACapas) Then
                    Dim a As Integer
                    For a = 0 To ACapas.Length - 1
                        If ACapas(a).ID = CDbl(IDBusca) Then
                            ACapas(a) = Value
                            Exit Property
                        End If
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Disposes the matched layer, shifts later slots down and renumbers their VarCapaId, then
        ''' removes its entry from OrdenRedib and lowers every higher slot number by one. Example:
        ''' layers A, B, C with OrdenRedib {2, 0, 1}; removing A (Pos 0) gives ACapas {B, C}, the
        ''' order becomes {2, 1, 1}, then {1, 0, 1}, and is trimmed to {1, 0}, so C still paints
        ''' before B.
        ''' </summary>
        Public Sub Remove(ByRef Value As Capa) 'para reordenar la coleccion
            Dim Pos As Integer = -1
            If IsNothing(ACapas) Then
                Exit Sub
            ElseIf IsNothing(Value) Then
                Exit Sub
            End If

            'Liberando recursos de la capa que se va
            Dim i As Integer

            For i = 0 To ACapas.Length - 1
                If ACapas(i) Is Value Then
                    Pos = i
                    Exit For
                End If
            Next
            If Pos < 0 Then Exit Sub

            'Reorganizando objeto
            ACapas(Pos).Dispose()
            ACapas(Pos) = Nothing
            For i = Pos To ACapas.Length - 2
                ACapas(i) = ACapas(i + 1)
                ACapas(i).VarCapaId = i
            Next i
            ACapas(ACapas.Length - 1) = Nothing

            'Reordenando las capas
            Dim BandBorraCama As Boolean = False
            For i = 0 To ACapas.Length - 2
                If OrdenRedib(i) = Pos Then BandBorraCama = True
                If BandBorraCama Then OrdenRedib(i) = OrdenRedib(i + 1)
            Next i

            'Quitando indices de objeto a borrar
            For i = 0 To ACapas.Length - 2
                If OrdenRedib(i) > Pos Then OrdenRedib(i) -= 1
            Next i

            ' Removing the only layer leaves both arrays as Nothing rather than empty.
            If ACapas.Length - 2 >= 0 Then
                ReDim Preserve ACapas(ACapas.Length - 2)
                ReDim Preserve OrdenRedib(OrdenRedib.Length - 2)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
            End If


        End Sub

        ''' <summary>
        ''' Same steps as Remove, with the slot given directly; out-of-range indexes are ignored.
        ''' </summary>
        Public Sub RemoveAt(ByVal Index As Integer) 'para reordenar la coleccion
            If IsNothing(ACapas) Then
                Exit Sub
            ElseIf Index < 0 Then
                Exit Sub
            ElseIf Index > ACapas.Length - 1 Then
                Exit Sub
            End If

            'Liberando recursos de la capa que se va
            Dim i As Integer

            'Reorganizando objeto
            ACapas(Index).Dispose()
            ACapas(Index) = Nothing
            For i = Index To ACapas.Length - 2
                ACapas(i) = ACapas(i + 1)
                ACapas(i).VarCapaId = i
            Next i
            ACapas(ACapas.Length - 1) = Nothing

            'Reordenando las capas
            Dim BandBorraCama As Boolean = False
            For i = 0 To ACapas.Length - 2
                If OrdenRedib(i) = Index Then BandBorraCama = True
                If BandBorraCama Then OrdenRedib(i) = OrdenRedib(i + 1)
            Next i

            'Quitando indices de objeto a borrar
            For i = 0 To ACapas.Length - 2
                If OrdenRedib(i) > Index Then OrdenRedib(i) -= 1
            Next i

            If ACapas.Length - 2 >= 0 Then
                ReDim Preserve ACapas(ACapas.Length - 2)
                ReDim Preserve OrdenRedib(OrdenRedib.Length - 2)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Total is the highest index, so both arrays get Total + 1 slots; even with Conservar the
        ''' draw order is reset to 0, 1, ... Total.
        ''' </summary>
        Protected Friend Sub Dimensionar(ByVal Total As Long, Optional ByVal Conservar As Boolean = False)
            If Conservar Then
                ReDim Preserve ACapas(Total)
                ReDim Preserve OrdenRedib(Total)
            Else
                ACapas = Nothing
                OrdenRedib = Nothing
                ReDim ACapas(Total)
                ReDim OrdenRedib(Total)
            End If
            'Colocando por defecto el orden de redibujado
            Dim Cont As Integer
            For Cont = 0 To Total
                OrdenRedib(Cont) = Cont
            Next
        End Sub

        ''' <summary>
        ''' Paints layers in OrdenRedib order under a wait cursor; the length check covers an order
        ''' array shorter than the layer array, and the loop stops early on CancelRedraw or the
        ''' Escape key.
        ''' </summary>
        Public Sub Redibujar()
            Dim Cont As Long = 0

            Dim OldCursor As System.Windows.Forms.Cursor
            ControlBase.Cursor = Cursors.WaitCursor
            OldCursor = AreaPlano.Cursor
            AreaPlano.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            For Cont = 0 To Count()
                If Cont <= OrdenRedib.Length - 1 Then 'para cuando la la coleccion es bajada de tamaño.
                    ACapas(OrdenRedib(Cont)).Redibujar()
                    ' CronosActual is called after each layer is painted.
                    CronosActual(True)
                End If
                If CancelRedraw OrElse KeyStatus(Keys.Escape) Then Exit For
            Next

            ControlBase.Cursor = Cursors.Default
            AreaPlano.Cursor = OldCursor
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Sub

        ''' <summary>
        ''' Unlike the Capa overload, this swaps rather than shifts: with {0, 1, 2}, sending layer 2
        ''' to the back gives {2, 1, 0}.
        ''' </summary>
        Public Sub AlFondo(ByVal IndiceCapa As Integer)
            ' Swaps layer IndiceCapa's order entry with the one at position 0. All other positions
            ' stay where they are.
            If OrdenRedib(0) = IndiceCapa Then Exit Sub
            Dim x As Integer = OrdenRedib(0)
            OrdenRedib(Array.IndexOf(OrdenRedib, IndiceCapa)) = x
            OrdenRedib(0) = IndiceCapa
        End Sub

        ''' <summary>
        ''' Moves the layer's entry to position 0 and shifts the entries before it up one: with {0,
        ''' 1, 2}, sending layer 2 to the back gives {2, 0, 1}. A layer not in the collection leaves
        ''' the order unchanged.
        ''' </summary>
        Public Sub AlFondo(ByVal SupCapa As Capa)
            Dim i As Integer
            For i = 0 To Count()
                If ACapas(i) Is SupCapa Then Exit For
            Next
            If i > Count() Then Exit Sub
            Dim j, Lim As Integer
            For j = 0 To UBound(OrdenRedib)
                If i = OrdenRedib(j) Then Exit For
            Next
            For Lim = j To 1 Step -1
                OrdenRedib(Lim) = OrdenRedib(Lim - 1)
            Next
            OrdenRedib(0) = i
        End Sub

        ''' <summary>
        ''' Swaps with the last entry: with {0, 1, 2}, layer 0 gives {2, 1, 0}.
        ''' </summary>
        Public Sub AlFrente(ByVal IndiceCapa As Integer)
            ' Swaps layer IndiceCapa's order entry with the one at the last position.
            If OrdenRedib(UBound(OrdenRedib)) = IndiceCapa Then Exit Sub
            Dim x As Integer = OrdenRedib(UBound(OrdenRedib))
            OrdenRedib(Array.IndexOf(OrdenRedib, IndiceCapa)) = x
            OrdenRedib(UBound(OrdenRedib)) = IndiceCapa
        End Sub

        ''' <summary>
        ''' Moves the layer's entry to the end and shifts later entries down one, so with {0, 1, 2},
        ''' bringing layer 0 forward gives {1, 2, 0}.
        ''' </summary>
        Public Sub AlFrente(ByVal SupCapa As Capa)
            Dim i As Integer
            For i = 0 To Count()
                If ACapas(i) Is SupCapa Then Exit For
            Next
            If i > Count() Then Exit Sub
            Dim j, Lim As Integer
            For j = 0 To UBound(OrdenRedib)
                If i = OrdenRedib(j) Then Exit For
            Next
            For Lim = j To UBound(OrdenRedib) - 1
                OrdenRedib(Lim) = OrdenRedib(Lim + 1)
            Next
            OrdenRedib(UBound(OrdenRedib)) = i
        End Sub

        ''' <summary>
        ''' The scan does not stop at a match, so the last matching slot is returned, or -1 when
        ''' none matches or the array is Nothing.
        ''' </summary>
        Public Function IndexOf(ByVal CapBus As Capa) As Integer
            Dim i As Integer
            Dim Indice As Integer = -1
            For i = 0 To Count()
                If ACapas(i) Is CapBus Then Indice = i
            Next
            Return Indice
        End Function

        ''' <summary>
        ''' Disposes every layer still present and drops the array; OrdenRedib is not touched.
        ''' </summary>
        Public Sub Dispose()
            Dim i As Integer
            For i = 0 To Count()
                If Not IsNothing(ACapas(i)) Then ACapas(i).Dispose()
            Next
            ACapas = Nothing
        End Sub

        Public Sub ConfObjetos()
            Dim i As Integer
            For i = 0 To Count()
                ACapas(i).ConfOBJETOS()
            Next
        End Sub

        ''' <summary>
        ''' The whole draw-order array is written first, then each layer's record in slot order,
        ''' with a status message before and one progress step after each layer.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            FilePut(Archivo, OrdenRedib)

            Dim Capa As Integer
            For Capa = 0 To Count()
                EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt44 & ACapas(Capa).Nombre)
                ACapas(Capa).Save(Archivo)
                EnviarAvance(1)
            Next
        End Sub
    End Class
#End Region
End Class
