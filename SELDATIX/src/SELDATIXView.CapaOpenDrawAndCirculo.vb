Imports Crisis.Geometry
Imports System.Drawing.Drawing2D
Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

  Partial Public Class Capa
    ''' <summary>
    ''' Restores a layer's settings from an undo record. The record has the same fields as a project
    ''' layer from the name up to Sel, then fields 15 to 22. It has no data source, no objects and
    ''' no stored positions, and it always includes IDCampoBorde and BorFon. Reads must follow that
    ''' order exactly, and the palette settings follow last.
    ''' </summary>
    Protected Friend Function OpenUndo(ByVal Archivo As Integer) As Boolean
      Dim AuxOpe As Boolean = False
      Dim AuxStr As String
      Dim AuxS As Single
            Dim Bro As System.Drawing.SolidBrush
      Dim StrAux As String
      Dim Opri As Boolean
      ' Old values are taken before any read so that, afterwards, the setters for Fotos,
      ' Transparencia, BordeFondo and the Asoc fields run only for values that changed.
      Dim AuxAnterior As String = Me.ArcFot
      Dim S1, S2, S3, S4, S5, S6 As String
      Dim TAuxFon As Single = Me.TransFondo
      ' Field indexes are kept as text and compared as text once the new ones are read.
      S1 = CType(Me.IDCampoCenX, String)
      S2 = CType(Me.IDCampoCenY, String)
      S3 = CType(Me.IDCampoEsc, String)
      S4 = CType(Me.IDCampoColor, String)
      S5 = CType(Me.IDCampoTag, String)
      S6 = CType(Me.IDCampoBorde, String)
      Opri = Me.BorFon

      Me.CapNam = LeerSTR(Archivo)
      Me.PalCOL.Nombre = Me.CapNam
      Me.CapDes = LeerSTR(Archivo)
      ' Here the identifier goes into CapaHandle as a Long, where Open puts it into VarCapaId as
      ' an Integer.
      Me.CapaHandle = CType(LeerSTR(Archivo), Long)
            FileGet(Archivo, Me.EsVis)
            FileGet(Archivo, Me.Ocul)
            FileGet(Archivo, Me.VerAerea)

      'leo propiedades de fuente de texto de esta capa
      Me.CapFuente = LeerFuente(Archivo)
      'leo propiedad de brocha de esta capa
      StrAux = LeerSTR(Archivo)
            Select Case StrAux
                Case "System.Drawing.SolidBrush"
                    StrAux = LeerSTR(Archivo)
                    Me.Broc = New System.Drawing.SolidBrush(Str2Color(StrAux))
            End Select
            'leo propiedad de Lapiz de esta capa
            FileGet(Archivo, AuxS)
      Me.CapLap.Width = AuxS
      StrAux = LeerSTR(Archivo)
      Me.CapLap.Color = Str2Color(StrAux)
      'leo propiedad de Color de texto de esta capa
      StrAux = LeerSTR(Archivo)
      Bro = CType(Me.ColTexto, System.Drawing.SolidBrush)
      Bro.Color = Str2Color(StrAux)
      FileGet(Archivo, Me.Sel)
      'campo 15 = Fotos
      Me.ArcFot = LeerSTR(Archivo)
      Me.ArcFot = BuscarFile(Me.ArcFot)
      'campo 16 = ESCALA
      FileGet(Archivo, Me.EscGlo)
      'campo 17 = estado de tabla virtual
      FileGet(Archivo, Me.TABLA_VIS)
      'campo 18 = DIRUBI
      Me.DirUbi = LeerSTR(Archivo)
      'campo 19 = DEGMIN
      FileGet(Archivo, Me.DegCAPA)
      'campo 20 = RIESTET
      FileGet(Archivo, Me.RiesgoSel)
      'campo 21 = Visualizacion de ID de registros
      FileGet(Archivo, Me.VerID)
      FileGet(Archivo, Me.VerTag)
      'campo 22 = Transparencia del fondo
      FileGet(Archivo, Me.TransFondo)
      FileGet(Archivo, Me.IDCampoCenX)
      FileGet(Archivo, Me.IDCampoCenY)
      FileGet(Archivo, Me.IDCampoEsc)
      FileGet(Archivo, Me.IDCampoColor)
      FileGet(Archivo, Me.IDCampoTag)
      FileGet(Archivo, Me.IDCampoBorde)
      FileGet(Archivo, Me.BorFon)
      ' The BordeFondo setter runs only when the border flag changed; the stored flag passes
      ' through Integer to become a SiNO value.
      If Opri <> Me.BorFon Then
        Me.BordeFondo = CType(CType(Me.BorFon, Integer), SiNO)
      End If

      ' An unchanged resolved path does not go through the Fotos setter again.
      If AuxAnterior <> Me.ArcFot Then Me.Fotos = Me.ArcFot
      If TAuxFon <> Me.TransFondo Then Me.Transparencia = Me.TransFondo
      ' An index with no matching column gives an empty name instead of stopping the restore. The
      ' same pattern repeats for each field below, and each name is applied only when its index
      ' changed.
      Try
        StrAux = Me.DatCol(Me.IDCampoCenX)
      Catch
        StrAux = ""
      End Try
      If S1 <> Me.IDCampoCenX Then Me.CenXAsoc = StrAux
            
            Try
                StrAux = Me.DatCol(Me.IDCampoCenY)
            Catch
                StrAux = ""
            End Try
            If S2 <> Me.IDCampoCenY Then Me.CenYAsoc = StrAux

            Try
                StrAux = Me.DatCol(Me.IDCampoEsc)
            Catch
                StrAux = ""
            End Try
            If S3 <> Me.IDCampoEsc Then Me.EscalaAsoc = StrAux

            Try
                StrAux = Me.DatCol(Me.IDCampoColor)
            Catch
                StrAux = ""
            End Try
            If S4 <> Me.IDCampoColor Then Me.FondoAsoc = StrAux

            Try
                StrAux = Me.DatCol(Me.IDCampoTag)
            Catch
                StrAux = ""
            End Try
            If S5 <> Me.IDCampoTag Then Me.TextoAsoc = StrAux
            Try
                StrAux = Me.DatCol(Me.IDCampoBorde)
            Catch
                StrAux = ""
            End Try
            If S6 <> Me.IDCampoBorde Then Me.BordeAsoc = StrAux
            Me.PalCOL.OpenUndo(Archivo)
    End Function
    ''' <summary>
    ''' The reads below are the file layout and must match the writer field for field: data source,
    ''' name, description, id, flags, font, brush, pen, text colour, Sel, polylines, texts, both
    ''' palettes, circles, fields 15 to 22, then the stored start and end positions.
    ''' </summary>
    Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
      '--------------------------------------------------
      'PROPOSITO: Abre de disco una capa.
      'PARAMETROS: 
      'Archivo: Es el numero de archivo del cual se va a leer la capa.
      Dim No_PuedeAbrirCapa As Boolean = False
      '--------------------------------------------------
      'guardo la posicion
      '--------------------------------------------------
      Me.IniArch = Seek(Archivo)
      '--------------------------------------------------
      'PROPOSITO: Leer los parametros de las regiones(Shapes).
      'PARAMETROS: 
      'Archivo: Es el numero de archivo del cual se va a leer.
      'Campo 1: se refiere al DBF asociado y a la ruta del mismo.
      'Campo 2: Se refiere al nombre con el que se conoce a la capa.
      'NOTA: Tambien aqui se crearan las polilineas
      'dentro de la CAPA ya que tendran limites comunes. 
      '     (se ubican al final del archivo).
      'NOTA: Se obtienen los objetos de la capa destinados a mostrarse por pantalla y que incorporan el
      'conocimiento acerca de las coordenadas del campo de visualizacion.

      Me.OrigenDatos = LeerSTR(Archivo)
      ' Any shapefile from an earlier open is closed before the path is resolved again, so the
      ' layer holds one file at a time.
      If Not IsNothing(Me.Shape) Then
        Me.Shape.Close()
        Me.Shape = Nothing
      End If
      Me.OrigenDatos = BuscarFile(Me.OrigenDatos)
      ' An empty path after BuscarFile leaves the layer with no shapefile, and its data limits are
      ' not taken here.
      If Me.OrigenDatos <> "" Then
        Me.Shape = New clsShapeFile()
        EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt34 & NomDirCorto(Me.OrigenDatos, 25))
        If Me.Shape.Open(Me.OrigenDatos, Me) Then
          ' A shapefile without a table name still supplies the layer limits; only the table links
          ' are skipped.
          If Me.Shape.TablaNom <> "" Then
            Me.BaseCon = Me.Shape.ConectorBase
            Me.SQLComan = Me.Shape.RecordSQL
            Me.NomTab = Me.Shape.TablaNom
            Me.SETDatos = Shape.DBFDataSET
            ActualizarCampos()
          End If
          Me.LimMinX = Me.Shape.ShapeMIN.X
          Me.LimMinY = Me.Shape.ShapeMIN.Y
          Me.LimMaxX = Me.Shape.ShapeMAX.X
          Me.LimMaxY = Me.Shape.ShapeMAX.Y
        Else
          ' A shapefile that fails to open is closed and dropped, so later code sees no Shape.
          Me.Shape.Close()
          Me.Shape = Nothing
        End If
      End If

      '--------------------------------------------------
      'PROPOSITO: Leer los parametros comunes de las regiones(Shapes), van listados de acuerdo a la estructura interna del archivo
      'de informacion: 
      'PARAMETROS: 
      'Archivo: Es el numero de archivo del cual se va a leer.
      'Campo 3: Se refiere al nombre de la capa (este nombre ya fue guardado para que sirva
      'de dato visible para el usuario).
      'Campo 4: Se refiere a la descripcion que el usuario, eventualmente, oportunamente repuso.
      'Campo 5: Se refiere al identificador de la capa
      '--------------------------------------------------
      Me.CapNam = LeerSTR(Archivo)
      Me.PalCOL.Nombre = Me.CapNam
      Me.CapDes = LeerSTR(Archivo)
      ' CType throws on a non-numeric id; this read is outside the Try, so that error leaves Open
      ' to the caller.
      Me.VarCapaId = CType(LeerSTR(Archivo), Integer)

            FileGet(Archivo, Me.EsVis)
            FileGet(Archivo, Me.Ocul)

            ' Hidden layers post an empty message, which clears the status text.
            If Me.Ocul = False Then
                EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt35 + NomDirCorto(Me.CapNam, 50))
            Else
                EnviarMensaje("")
            End If
            FileGet(Archivo, Me.VerAerea)
            'leo propiedades de fuente de texto de esta capa
            Me.CapFuente = LeerFuente(Archivo)
            'leo propiedad de brocha de esta capa
            Dim LetrPro As String = LeerSTR(Archivo)
            Select Case LetrPro
                Case "System.Drawing.SolidBrush"
                    LetrPro = LeerSTR(Archivo)
                    Me.Broc = New System.Drawing.SolidBrush(Str2Color(LetrPro))
            End Select
            'leo propiedad de Lapiz de esta capa
            Dim LetrPS As Single
            FileGet(Archivo, LetrPS)
            Me.CapLap.Width = LetrPS
            LetrPro = LeerSTR(Archivo)
            Me.CapLap.Color = Str2Color(LetrPro)

            'leo propiedad de Color de texto de esta capa
            LetrPro = LeerSTR(Archivo)
            Dim BroAux As System.Drawing.SolidBrush = CType(Me.ColTexto, System.Drawing.SolidBrush)
            BroAux.Color = Str2Color(LetrPro)
            FileGet(Archivo, Me.Sel)

            ' Back-references are set before reading and again after each Open, so each collection
            ' is linked to this layer at both points.
            Me.CapPoliLineas.Cap = Me
            Me.CapTextos.Cap = Me
            Me.PalCOL.CapaAsociada = Me
            Me.PalESC.CapaAsociada = Me
            Me.CapCirculos.Cap = Me
            Try
                Me.CapPoliLineas.Open(Archivo)
                Me.CapPoliLineas.Cap = Me
                Me.CapTextos.Open(Archivo)
                Me.CapTextos.Cap = Me
                Me.PalCOL.Open(Archivo)
                Me.PalCOL.CapaAsociada = Me
                Me.PalESC.Open(Archivo)
                Me.PalESC.CapaAsociada = Me
                If Not Me.EsVis Then Me.PalCOL.Visible = SiNO.No
                If Not Me.EsVis Then Me.PalESC.Visible = SiNO.No
                'Campo 13 : Se guardan en disco las propiedades de la capa. 
                'Campo 14 : Se guardan en disco los objetos circulares.
                Me.CapCirculos.Open(Archivo)
                Me.CapCirculos.Cap = Me

                ' Limits are recalculated once all objects are read, before the trailing fields.
                Me.CalLimites()

                'campo 15 = Fotos
                Me.ArcFot = LeerSTR(Archivo)
                Me.ArcFot = BuscarFile(Me.ArcFot)
                'campo 16 = ESCALA
                FileGet(Archivo, Me.EscGlo)
                'campo 17 = estado de tabla virtual
                FileGet(Archivo, Me.TABLA_VIS)
                'campo 18 = DIRUBI
                Me.DirUbi = LeerSTR(Archivo)
                'campo 19 = DEGMIN
                FileGet(Archivo, Me.DegCAPA)
                'campo 20 = RIESTET
                FileGet(Archivo, Me.RiesgoSel)
                'campo 21 = Visualizacion de ID de registros
                FileGet(Archivo, Me.VerID)
                FileGet(Archivo, Me.VerTag)
                'campo 22 = Transparencia del fondo
                FileGet(Archivo, Me.TransFondo)
                FileGet(Archivo, Me.IDCampoCenX)
                FileGet(Archivo, Me.IDCampoCenY)
                FileGet(Archivo, Me.IDCampoEsc)
                FileGet(Archivo, Me.IDCampoColor)
                FileGet(Archivo, Me.IDCampoTag)
                ' Border fields exist only in files newer than version 1.0; older files keep the
                ' current IDCampoBorde and BorFon.
                If VersionFile > 1.0 Then
                    FileGet(Archivo, Me.IDCampoBorde)
                    FileGet(Archivo, Me.BorFon)
                End If
                '------------------------------------------
                FileGet(Archivo, Me.IniArch)
                FileGet(Archivo, Me.FinArch)
                'los datos abajo se difieren para el final de la
                'lectura dado que se necesita crear previamente
                'las propiedades de color y lapiz que pudiera
                'estar asociadas a las capas
                Me.PalCOL.Visible = SiNO.No
                Me.PalESC.Visible = SiNO.No

                ' Fotos is applied last, after the palettes and pen exist.
                Me.Fotos = Me.ArcFot
                Open = True
            Catch Excep As Exception
                ' On any read failure, polylines and texts are emptied (a count of -1 means no
                ' items) and Open returns False.
                Me.CapPoliLineas.Dimensionar(-1)
                Me.CapTextos.Dimensionar(-1)
                If No_PuedeAbrirCapa = False Then MsgBox(FormatStr(My.Resources.ContRes.ContSELDATIXTxt36 & NomDirCorto(Me.CapNam, 20) & My.Resources.ContRes.ContSELDATIXTxt37, 50), MsgBoxStyle.Exclamation)
                Open = False
            End Try
            Return Open
    End Function
    ''' <summary>
    ''' Sorts polylines and circles by area, largest first, so drawing in index order puts small
    ''' shapes over large ones. Count is the last index, so -1 means empty and the loops do not run.
    ''' This is an exchange sort with O(n²) comparisons.
    ''' </summary>
    Public Sub OrdenRedibujado()
      '--------------------------------------------------
      'PROPOSITO: Ordena los objetos de manera imvisible 
      'en la capa para facilitar
      'que los chicos den la impresión de estar encima 
      'de los mas grandes  

      Dim I, J As Long
      Dim Surf() As Single
      Dim Tempora As Circulo

      If CapPoliLineas.Count >= 0 Then
        ReDim Surf(0 To CapPoliLineas.Count)
      End If
      For I = 0 To CapPoliLineas.Count
        ' Polyline area is its bounding box. A 10 by 4 box gives 40 and sorts ahead of a 3 by 3
        ' box with 9.
        Surf(I) = (CapPoliLineas(I).MaxX - CapPoliLineas(I).MinX) * (CapPoliLineas(I).MaxY - CapPoliLineas(I).MinY)
      Next I

      Dim JTemp As Single
      Dim STmp As SELDATIXView.Capa.PoliLinea
      For I = 0 To CapPoliLineas.Count
                For J = I + 1 To CapPoliLineas.Count
                    ' Areas and shapes are swapped together so Surf stays aligned with the list.
                    If Surf(I) < Surf(J) Then
                        JTemp = Surf(I)
                        STmp = CapPoliLineas(I)
                        Surf(I) = Surf(J)
                        CapPoliLineas(I) = CapPoliLineas(J)
                        Surf(J) = JTemp
                        CapPoliLineas(J) = STmp
                    End If
          Next
      Next

            ' Surf is reallocated for the circles; the polyline areas are no longer needed.
            If CapCirculos.Count >= 0 Then ReDim Surf(0 To CapCirculos.Count)
            For I = 0 To CapCirculos.Count
                ' Circle area uses the raw Radio, without EscCir or the layer scale. A radius of 2
                ' gives about 12.57.
                Surf(I) = Math.PI * (CapCirculos(I).Radio ^ 2.0#)
            Next

            For I = 0 To CapCirculos.Count
                For J = I + 1 To CapCirculos.Count
                    If Surf(I) < Surf(J) Then
                        JTemp = Surf(I)
                        Tempora = CapCirculos(I)
                        Surf(I) = Surf(J)
                        CapCirculos(I) = CapCirculos(J)
                        Surf(J) = JTemp
                        CapCirculos(J) = Tempora
                    End If
                Next
            Next
    End Sub
    ''' <summary>
    ''' Screen Y grows downward, so the geographic maximum gives the top edge. If LMaxY maps to 100
    ''' and LMinY to 400, the rectangle has Y 100 and height 300.
    ''' </summary>
    Protected Friend Sub DibujarFondo()
      Dim InfIzqX, InfIzqY As Single
      Dim SupDerX, SupDerY As Single
      If IsNothing(Me.NewIma) Then Exit Sub
            SupDerX = Geo2DibX(Me.LMaxX)
            SupDerY = Geo2DibY(Me.LMaxY)
            InfIzqX = Geo2DibX(Me.LMinX)
            InfIzqY = Geo2DibY(Me.LMinY)
            Dim ys As Boolean = ObjetoVisiblePantalla(InfIzqX, SupDerY, SupDerX, InfIzqY)
            ' Off-screen layers are skipped only once CapCar is True.
            If Not ys And CapCar = True Then Exit Sub

      'con este metodo se reemplazó la función de llenado 
      'para ganarle velocidad al dibujo de las imágenes
      '------------------------------------------
      '------------------------------------------
      'Actualización 13 de Febrero del 2.015
      Dim rctfondo As Rectangle
            ' CType to Int32 rounds to the nearest value, so an edge can move by up to half a
            ' pixel.
            rctfondo.X = CType(InfIzqX, Int32)
            rctfondo.Y = CType(SupDerY, Int32)
            rctfondo.Width = CType(SupDerX - InfIzqX, Int32)
            rctfondo.Height = CType(InfIzqY - SupDerY, Int32)

            Graficos.DrawImage(Me.NewIma, rctfondo, 0, 0, NewIma.Width, NewIma.Height, GraphicsUnit.Pixel, attr)
    End Sub
    Public Sub Redibujar()
      '--------------------------------------------------
      'PROPOSITO: Dibuja los objetos de la capa.
      Dim A, B As Single
      Dim InfIzqX, InfIzqY As Single
      Dim SupDerX, SupDerY As Single
      If Not Me.Visible Then Exit Sub
            SupDerX = Geo2DibX(Me.LMaxX)
            SupDerY = Geo2DibY(Me.LMaxY)
            InfIzqX = Geo2DibX(Me.LMinX)
            InfIzqY = Geo2DibY(Me.LMinY)
            A = SupDerX - InfIzqX
            B = InfIzqY - SupDerY
            Dim ys As Boolean = ObjetoVisiblePantalla(InfIzqX, SupDerY, SupDerX, InfIzqY)
            ' A layer marked not visible hides both palettes once CapCar is True, even when its
            ' area is on screen.
            If Not EsVis And CapCar = True Then PalCOL.Visible = SiNO.No
            If Not EsVis And CapCar = True Then PalESC.Visible = SiNO.No
            If Not ys And CapCar = True Then Exit Sub
            Me.ToTObjs = CapCirculos.Count + CapPoliLineas.Count + CapTextos.Count
            Me.ConObjs = 0
            ' The background is drawn first so shapes, texts and palettes paint over it.
            DibujarFondo()
            ' Any drawing error silently stops the rest of this layer, while the caller keeps
            ' going.
            Try
                CapCirculos.Redibujar()
                CapPoliLineas.Redibujar()
                CapTextos.Redibujar()
                PalCOL.RedibPaleta()
                PalESC.Redibujar()
            Catch
            End Try

    End Sub
    ''' <summary>
    ''' Writes 1 or 0 into the visibility column for each row. Row i is paired with circle i and
    ''' polyline i by position. When both exist, the polyline pass runs second and decides the
    ''' value. With SoloVisibles False, every paired row is set to 1.
    ''' </summary>
    Public Sub ActTablaVisual(Optional ByVal SoloVisibles As Boolean = True)
      If Not Me.DatosAsociados Then Exit Sub
            If Me.ShapeAsoc.DBFDataSET.Tables.Count = 0 Then Me.ShapeAsoc.LlenarTabla()
            Dim i As Integer
            Dim Tabla As DataTable
            Dim Col As Integer
            'Tomo la tabla de datos asociada
            Tabla = Me.ShapeAsoc.DBFTabla

            ' The column is searched from the last one. If none has the caption VisField, Col ends
            ' at -1 and nothing changes.
            For Col = Tabla.Columns.Count - 1 To 0 Step -1
                If Tabla.Columns(Col).Caption = Shape.VisField Then Exit For
            Next
            If Col < 0 Then Exit Sub 'si los registros no van a ser visibles
            Dim Registro As System.Data.DataRow
            Dim LetrPV As Single, Porc As Single
            'Partiendo desde 0 recorro todos los registros de la tabla
            i = 0
            For Each Registro In Tabla.Rows
                ' Rows beyond the last circle or polyline index keep their value.
                If (i <= Me.CapCirculos.Count) Then
                    If Not SoloVisibles Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 1
                        Registro.EndEdit()
                        '--------------------------------------------------
                        '--------------------------------------------------
                    ElseIf CapCirculos(i).Visible = True And Registro.Item(Col) = 0 Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 1
                        Registro.EndEdit()
                        '--------------------------------------------------
                        '--------------------------------------------------
                    ElseIf CapCirculos(i).Visible = False And Registro.Item(Col) = 1 Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 0
                        Registro.EndEdit()
                    End If
                End If
                '--------------------------------------------------
                If (i <= Me.CapPoliLineas.Count) Then
                    If Not SoloVisibles Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 1
                        Registro.EndEdit()
                        '--------------------------------------------------
                        '--------------------------------------------------
                    ElseIf CapPoliLineas(i).Visible = True And Registro.Item(Col) = 0 Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 1
                        Registro.EndEdit()
                        '--------------------------------------------------
                        '--------------------------------------------------
                    ElseIf CapPoliLineas(i).Visible = False And Registro.Item(Col) = 1 Then
                        Registro.BeginEdit()
                        Registro.Item(Col) = 0
                        Registro.EndEdit()
                    End If
                End If
                '--------------------------------------------------
                i += 1
                ' Progress is i/(rows+1), so it stays below 1, and it is sent only after a rise of
                ' more than 5%. With 100 rows, that is about every 6 rows.
                Porc = CType(i / (Tabla.Rows.Count + 1), Single)
                If Porc - LetrPV > 0.05 Then
                    SELDATIX.SELDATIXView.EnviarAvance(Porc)
                    LetrPV = Porc
                End If
            Next
            ' Changes are accepted once, after all rows.
            Me.ShapeAsoc.AceptarCambios()
    End Sub
    Public Sub Dispose()
            '--------------------------------------------------
            'PROPOSITO: Destructor de la clase, libera recursos de la maquina.
            'PARAMETROS: Ninguno
            CapNam = ""
      CapDes = ""
      IniArch = -1
      FinArch = -1
      VarCapaId = -1
      CapaHandle = -1
      EsVis = False
      Broc.Dispose()
      CapLap.Dispose()
      CapPoliLineas.Dispose()
      CapTextos.Dispose()
      PalCOLOR.Dispose()
      PalESC.Dispose()
      If Not IsNothing(Me.GrillaDatos) Then
        Me.GrillaDatos.DataSource = Nothing
      End If
      ' Shape is closed before it is disposed.
      If Not IsNothing(Shape) Then
        Shape.Close()
        Shape.Dispose()
            End If
            '--------------------------------------------------
            Try
                ' Errors from the forced collection are ignored so disposal always reaches IdCap.
                GC.WaitForPendingFinalizers()
                GC.Collect()
            Catch
            End Try
            '--------------------------------------------------
            IdCap = 0
    End Sub

    Private Sub Shape_Avance(ByVal Porc As Single) Handles Shape.Avance
            '--------------------------------------------------
            'PROPOSITO: Levanta la barra de progreso de lectura y la avanza en el formulario.
            'PARAMETROS:
            'Porc: Avance del procesamiento del evento, expresada en formato porcentual (singles comprendidos entre 0 y 1).
            Call SELDATIXView.EnviarAvance(Porc)

    End Sub
    Private Sub Shape_CambioOrigen() Handles Shape.CambioOrigen
      '--------------------------------------------------
      'PROPOSITO: Especifica que debe hacerse en el evento de que
      'desde el shapefile se pida el cambio de posicion del archivo
      'con el que está asociado, es decir desde el formulario abierto
      'de GeoSChema de la capa.
      Me.SQLComan = Nothing
      Me.BaseCon = Nothing
            Me.NomTab = Nothing
            Me.SETDatos = Nothing
            Try
                GC.WaitForPendingFinalizers()
                GC.Collect()
            Catch
            End Try
            '--------------------------------------------------
            Me.SQLComan = Me.Shape.RecordSQL
            Me.BaseCon = Me.Shape.ConectorBase
            Me.NomTab = Me.Shape.TablaNom
            Me.SETDatos = Me.Shape.DBFDataSET
            ActualizarCampos()

    End Sub
    Private Sub PalCOL_CambioConf() Handles PalCOL.CambioConf
            '--------------------------------------------------
            'PROPOSITO: Redibujar la capa completa y las paletas.
            'Para esto es importante tener la capa activa.
            If Me.PalCOL.GenEvento = False Then Exit Sub
            ' Data is reapplied to the layer before the full redraw, so the redraw shows the new
            ' palette.
            Me.AplicarDatos(False)
            SELDATIXView.Redibujar(True, True, True)
    End Sub
    Partial Public Class Circulo
      '--------------------------------------------------
      'PROPOSITO: Propiedades de la región circular del tipo Collection.

      Private CenX As Single
      ''' <summary>
      ''' Bounds are the center plus the RelX/RelY offset, plus or minus Rad scaled by EscCir and
      ''' the layer's EscalaGlo.
      ''' </summary>
      Private CenY As Single
      Private Rad As Single
      Private Lap As Pen
      Private Broc As Brush
      Private Vis As Boolean
      Private Cap As Capa
      Public ID As Integer = -1
      Private Hid As Boolean
      Public Const Tipo As SELDATIXView.TipoDato = TipoDato.Circulo
      Private EscCir As Single = 1
      Private Sel As TipoSelección
      Public Tag As String = ""
      Private RelX As Single = 0
      Private RelY As Single = 0

      '--------------------------------------------------
      Public Sub New(ByRef CapaOrg As SELDATIX.SELDATIXView.Capa,
                     ByVal IdCIR As Integer,
                     ByVal Cen As PointF,
                     ByVal CirRadio As Single)
        Me.ID = IdCIR
        Me.Cap = CapaOrg
        Me.Lap = CapaOrg.Lapiz
        Me.Broc = CapaOrg.Broc
        Me.CenY = Cen.Y
        Me.CenX = Cen.X
        Me.Rad = CirRadio
      End Sub
      '--------------------------------------------------
      Public Sub New(ByRef CapaOrg As SELDATIX.SELDATIXView.Capa,
                     ByVal IdCIR As Integer,
                     ByVal Cen As PointF, 
                     ByVal CirRadio As Single, 
                     ByVal Lapiz As Pen)
        Me.ID = IdCIR
        Me.Cap = CapaOrg
        Me.Lap = Lapiz
        Me.Broc = CapaOrg.Broc
        Me.CenY = Cen.Y
        Me.CenX = Cen.X
        Me.Rad = CirRadio
      End Sub
      '--------------------------------------------------
      Public Sub New(ByRef CapaOrg As SELDATIXView.Capa, 
                     ByVal IdCIR As Integer, 
                     ByVal Cen As PointF, 
                     ByVal CirRadio As Single, 
                     ByVal CirBrocha As Brush)
        ' This constructor leaves the pen Nothing until Lapiz is assigned.
        Me.ID = IdCIR
        Me.Cap = CapaOrg
        Me.Broc = CirBrocha
        Me.CenY = Cen.Y
        Me.CenX = Cen.X
        Me.Rad = CirRadio
      End Sub
      '--------------------------------------------------
      Public Property PosRelX() As Single
        Get
          Return Me.RelX
        End Get
        Set(ByVal Valor As Single)
          Me.RelX = Valor
        End Set
      End Property
      Public Property PosRelY() As Single
        Get
          Return Me.RelY
        End Get
        Set(ByVal Valor As Single)
          Me.RelY = Valor
        End Set
      End Property
        Public Property CapaPadre() As Capa
            Get
                Return Cap
            End Get
            Set(ByVal Value As Capa)
                Cap = Value
            End Set
        End Property
        Public Property Brocha() As Brush
            Get
                Return Broc
            End Get
            Set(ByVal Value As Brush)
                Broc = Value
            End Set
        End Property
        Public Property Lapiz() As Pen
            Get
                Return Lap
            End Get
            Set(ByVal Value As Pen)
                Lap = Value
            End Set
        End Property
      Public Property Centro() As PointF
        Get
          Return New PointF(CenX, CenY)
        End Get
        Set(ByVal Value As PointF)
          CenX = Value.X
          CenY = Value.Y
        End Set
      End Property
      Public ReadOnly Property MaxY() As Single
        Get
          ' CenX 10, RelX 2, Rad 3, EscCir 1 and EscalaGlo 2 give MaxX 18 and MinX 6. The bounds
          ' need Cap set, and every constructor sets it.
          Dim EscEva As Single = EscCir * Rad
          EscEva *= Cap.EscalaGlo
          Return CenY + RelY + EscEva
        End Get
      End Property
      Public ReadOnly Property MinY() As Single
        Get
          Dim EscEva As Single = EscCir * Rad
          EscEva *= Cap.EscalaGlo
          Return CenY + RelY - EscEva
        End Get
      End Property
      Public ReadOnly Property MaxX() As Single
        Get
          Dim EscEva As Single = EscCir * Rad
          EscEva *= Cap.EscalaGlo
          Return CenX + RelX + EscEva
        End Get
      End Property
      Public ReadOnly Property MinX() As Single
        Get
          Dim EscEva As Single = EscCir * Rad
          EscEva *= Cap.EscalaGlo
          Return CenX + RelX - EscEva
        End Get
      End Property
      Public Property Seleccionada() As TipoSelección
        Get
          Return Sel
        End Get
        Set(ByVal Value As TipoSelección)
          ' Selecting makes this circle the layer's SelPol. Clearing resets SelPol only when it
          ' still holds this ID, so another circle's selection survives.
          If Value <> TipoSelección.Ninguno Then
            Cap.SelPol = ID
          ElseIf Cap.SelPol = ID Then
            Cap.SelPol = -1
          End If
          Sel = Value
        End Set
      End Property
      Public Property Hide() As Boolean
        Get
          Return Hid
        End Get
        Set(ByVal Value As Boolean)
          Hid = Value
        End Set
      End Property
      Public Property CentroX() As Single
        Get
          Return Me.CenX
        End Get
        Set(ByVal value As Single)
          Me.CenX = value
        End Set
      End Property
      Public Property CentroY() As Single
        Get
          Return Me.CenY
        End Get
        Set(ByVal value As Single)
          Me.CenY = value
        End Set
      End Property
      Public Property Radio() As Single
        Get
          Return Me.Rad
        End Get
        Set(ByVal value As Single)
          Me.Rad = value
        End Set
      End Property
    End Class
  End Class
End Class
