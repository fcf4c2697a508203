' Paints the plot area and keeps its undo history, using shared state so every instance works on
' the same plot. Redibujar clears the plot, redraws grids and layers, and adds a scale bar. It
' then keeps a clean copy of the image in ImaResp and overlays the mouse crosshair. DibujarVentana
' later pastes that copy back on each mouse move to draw the shaded zoom rectangle. The four
' conversion functions map pixels to plan coordinates using Esc, OrigX, OrigY and AltoGraf, with Y
' flipped. GuardaUndo appends a snapshot of every layer and grid to one binary temp file, and
' RestauraUndo reads a snapshot back by matching layer handles.
Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region "Propiedades flobales de pintura"
    ''' <summary>
    ''' Shared, so one flag serves every instance of the control; Redibujar clears it each time it
    ''' repaints.
    ''' </summary>
    Protected Friend Shared EnVisDinamica As Boolean       'True: Se está moviendo un gráfico, False: No se mueve nada

    ''' <summary>
    ''' Redibujar compares this with Comandos.Ninguno to decide whether to draw the crosshair cursor
    ''' after a repaint.
    ''' </summary>
    Protected Friend Shared ComAct As Comandos      'Comandos de usuario, 0: No hay comando activo, 1: Zoom window, 2: Zoom area, 3: Zoom más, 4: Zoom menos, 5: Zoom previo, 6: Zoom extendido, 7: Mover objeto
    Protected Friend Shared CancelUndo As Boolean         'Esta variable se activa cuando se realiza un undo, con el objeto de prevenir que no se salven las capas que van desapareciendo
    ''' <summary>
    ''' Holds the VB file number used for Undos.tmp. The value stays non-zero after FileClose, so
    ''' the next save or restore closes it again before asking FreeFile for a new one.
    ''' </summary>
    Protected Shared NumFilUndo As Integer 'Número de archivo que contiene los datos de UNDO
    ''' <summary>
    ''' Draws both the crosshair cursor in Redibujar and the outline of the zoom rectangle in
    ''' DibujarVentana; its Width also sets how far that rectangle is inflated for invalidation.
    ''' </summary>
    Protected Friend Shared PenCur As Pen 'Pen para dibujar la forma del cursor
    ''' <summary>
    ''' Side in pixels of the square drawn centred on the mouse, so it spans CurMir/2 on each side
    ''' of LastMousePosX/Y.
    ''' </summary>
    Protected Friend Shared CurMir As Integer 'Tamaño del cursor
    ''' <summary>
    ''' Anchor corner of the zoom rectangle; DibujarVentana measures from here to the current mouse
    ''' position, whichever side the mouse is on.
    ''' </summary>
    Protected Friend Shared XBase As Integer 'Coordenadas de la ventana donde inicia el ploteado (Esquina superior izquierda)
    Protected Friend Shared YBase As Integer
    ''' <summary>
    ''' Inflated area of the previous zoom rectangle, invalidated on the next call so its leftover
    ''' pixels are repainted.
    ''' </summary>
    Protected Friend Shared UltArea As Rectangle 'Ultimo rectángulo dibujado en el cursor

#End Region
#Region " Procedimientos de pintura"
#Region "procedimientos de ploteado macro"
    ''' <summary>
    ''' Full repaint, in this order: pending undo, clear, grids, layers, grid iso lines, then the
    ''' optional scale bar. After that it snapshots the image, overlays the cursor, recomputes the
    ''' visible plan rectangle and refreshes the aerial view. When ActivarREDIB is False it only
    ''' frees its brushes and font and returns; RestauraUndo sets that flag while it reloads layers.
    ''' </summary>
    Public Shared Sub Redibujar(Optional ByVal IcluirGrillas As Boolean = True, Optional ByVal IcluirEscala As Boolean = True, Optional ByVal IncluirVisAerea As Boolean = True)
        Dim Blanco As New SolidBrush(Color.White)
        Dim Negro As New SolidBrush(Color.Black)
        Dim TamLet As New SizeF
        Dim TexEscLL() As Single = {1, 2, 2.5, 5, 7.5}
        Dim FEsc As New Font("Arial", 8)
        Dim MedRegLin As Long                   'MedRagLin: Tamaño en coordenadas de pantalla del intervalo mínimo de la regla
        Dim ConSub As Integer
        Dim Escala As Double                    'Escala en unidades reales/píxel
        Dim ConPar As Integer
        Dim UniEsc As String
        Dim TEXTOESC As String
        CancelRedraw = False
        If Not ActivarREDIB Then Blanco.Dispose() : Negro.Dispose() : FEsc.Dispose() : Exit Sub
        VentVal = False
        ' A pending undo snapshot is taken before the plot is cleared and redrawn, and the flag is
        ' reset so the same state is not saved twice.
        If BoolSaveUndo Then GuardaUndo()
        BoolSaveUndo = False

        ' The current thread, which is the one doing the painting, is made a foreground thread at
        ' normal priority while it draws.
        Dim ThreDib As System.Threading.Thread
        ThreDib = System.Threading.Thread.CurrentThread
        ThreDib.IsBackground = False
        ThreDib.Priority = System.Threading.ThreadPriority.Normal
        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSELDATIXTxt14)
        Graficos.Clear(AreaPlano.BackColor)
        EnVisDinamica = False
        ' The plot control is disabled for the whole repaint and enabled again near the end of the
        ' method.
        AreaPlano.Enabled = False
        If IcluirGrillas Then Grillas.Redibujar()
        Capas.Redibujar()

        If IcluirGrillas Then
            For i As Long = 0 To Grillas.Count
                Grillas.Item(CInt(i)).RedibIso()
            Next
        End If

        CronosActual(True)

        If IcluirEscala Then
            If TipEsc = EscPlano.Grados Then
                ' Escala is the pixel length of one plan unit, which equals Esc. In degree mode
                ' that length is divided by the constant 111120 before a bar length is chosen.
                Escala = (Geo2DibX(1) - Geo2DibX(0)) / 111120
            Else
                Escala = Geo2DibX(1) - Geo2DibX(0)
            End If
            ' Tries candidate bar lengths from largest to smallest: 7.5e8, 5e8, 2.5e8, 2e8, 1e8,
            ' 7.5e7 and so on down to 1. The first one whose pixel length is under 60 is drawn.
            ' Example: with Escala = 0.02, 7500 gives 150 px and 5000 gives 100 px, then 2500
            ' gives 50 px, which is chosen.
            For ConPar = 8 To 0 Step -1 'ConPar: Permite multiplicar por potencias de 10 el valor de TexEscLL
                For ConSub = UBound(TexEscLL) To 0 Step -1 'ConSub: Permite asignar valores de TexEscLL a MedRegLin
                    MedRegLin = 10 ^ ConPar * TexEscLL(ConSub)
                    MedRegLin = (MedRegLin * Escala)        'MedRegLin: Equivale al tamaño del intervalo mínimo en la regla
                    ' The box is 2*MedRegLin+22 pixels wide, anchored 20 pixels from the right
                    ' edge and 26 from the bottom, with a label row of the measured "999" height
                    ' above the bar.
                    If MedRegLin < 60 Then
                        Dim FTime As New Font("Arial", 7)
                        TamLet = Graficos.MeasureString("999", FEsc)
                        Graficos.FillRectangle(Blanco, CSng(AreaPlano.ClientSize.Width - (2 * MedRegLin + 23) - 2), AreaPlano.ClientSize.Height - 28 - TamLet.Height, CSng(2 * MedRegLin + 22), 21 + TamLet.Height) 'Dibuja la zona de la escala
                        Graficos.DrawRectangle(Pens.Black, CSng(AreaPlano.ClientSize.Width - (2 * MedRegLin + 23) - 2), AreaPlano.ClientSize.Height - 28 - TamLet.Height, CSng(2 * MedRegLin + 22), 21 + TamLet.Height) 'Dibuja el borde de la escala
                        Graficos.DrawString(My.Resources.ContRes.ContSELDATIXTxt15, FTime, Negro, CInt(AreaPlano.ClientSize.Width - (2 * MedRegLin + 23)), CInt(AreaPlano.ClientSize.Height - 26 + 7))
                        'Dibuja la letra "Time"

                        'Dibuja la recta acumulada
                        Graficos.FillRectangle(Negro, CInt(AreaPlano.ClientSize.Width - (MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 26), CInt(MedRegLin), 6) 'Barra superior
                        ' The bar has two segments, each MedRegLin long: the right one filled
                        ' black and the left one white. Ticks are drawn at the left end, the
                        ' midpoint and the right end.
                        Graficos.FillRectangle(Blanco, CInt(AreaPlano.ClientSize.Width - (2 * MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 26), CInt(MedRegLin), 6) 'Barra superior
                        Graficos.DrawLine(Pens.Black, CInt(AreaPlano.ClientSize.Width - (MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 26), CInt(AreaPlano.ClientSize.Width - (MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 28))
                        Graficos.DrawLine(Pens.Black, CInt(AreaPlano.ClientSize.Width - (2 * MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 26), CInt(AreaPlano.ClientSize.Width - (2 * MedRegLin + 20)), CInt(AreaPlano.ClientSize.Height - 28))
                        Graficos.DrawLine(Pens.Black, AreaPlano.ClientSize.Width - 20, CInt(AreaPlano.ClientSize.Height - 26), CType(AreaPlano.ClientSize.Width - 20, Integer), AreaPlano.ClientSize.Height - 28)
                        'Dibuja el borde de la recta acumulada
                        Graficos.DrawRectangle(Pens.Black, CSng(AreaPlano.ClientSize.Width - (2 * MedRegLin + 20)), CSng(AreaPlano.ClientSize.Height - 26), CSng(2 * MedRegLin), 6.0F)

                        ' Escala now becomes the real length of one segment instead of a pixel
                        ' ratio, so the labels match the drawn bar. In the 2500 example the labels
                        ' read 0, 2.5, and 5 Km.
                        Escala = (10 ^ ConPar) * TexEscLL(ConSub) 'Escala debe coincidir con el tamaño de la regla
                        'Calcula la unidad de medida
                        If Escala >= 1000 Then
                            Escala = Escala / 1000
                            UniEsc = " Km"
                        Else
                            UniEsc = " m"
                        End If
                        ' Writes labels at 0, 1 and 2 segments, each centred on its tick; only the
                        ' last label carries the unit.
                        For i As Integer = 0 To 2
                            If i = 2 Then
                                TEXTOESC = CStr(Escala * i) & UniEsc
                            Else
                                TEXTOESC = CStr(Escala * i)
                            End If
                            TamLet = Graficos.MeasureString(TEXTOESC, FEsc)
                            Graficos.DrawString(TEXTOESC, FEsc, Negro, CSng(AreaPlano.ClientSize.Width - (2 * MedRegLin + 20) + i * MedRegLin) - TamLet.Width / 2, AreaPlano.ClientSize.Height - 28 - TamLet.Height)
                        Next
                        FTime.Dispose()
                        Exit For
                    End If
                Next
                ' A Step -1 loop that finishes leaves ConSub at -1. Any other value means a length
                ' was drawn, so the outer search stops. If no candidate fits under 60 px, no bar
                ' is drawn.
                If ConSub <> -1 Then Exit For
            Next
        End If
        AreaPlano.Refresh()
        ' Copies the image before the cursor is drawn, so DibujarVentana can paste this clean plot
        ' back and erase old overlays.
        ImaResp = CType(AreaPlano.Image.Clone, Image)
        DibPunCal()
        AnchoImag = AreaPlano.Image.Width
        AltoImag = AreaPlano.Image.Height

        ' The crosshair is drawn only when no command is active. It goes straight onto the image
        ' after the snapshot, so ImaResp stays free of it.
        If ComAct = Comandos.Ninguno Then
            Dim RectCur As New Rectangle(CInt(LastMousePosX - CurMir / 2), CInt(LastMousePosY - CurMir / 2), CurMir, CurMir)
            Graficos.DrawRectangle(PenCur, RectCur)
            Graficos.DrawLine(PenCur, 0, LastMousePosY, AreaPlano.ClientSize.Width, LastMousePosY)
            Graficos.DrawLine(PenCur, LastMousePosX, 0, LastMousePosX, AreaPlano.ClientSize.Height)
            AreaPlano.Refresh()
        End If
        ' AreaVis holds the visible window in plan coordinates. Its Y comes from the bottom pixel
        ' row, because pixel Y grows downward while plan Y grows upward.
        AreaVis.X = CSng(Dib2GeoX(0))
        AreaVis.Y = CSng(Dib2GeoY(AreaPlano.ClientSize.Height))
        AreaVis.Width = CSng(Dib2GeoX(AreaPlano.ClientSize.Width) - AreaVis.X)
        AreaVis.Height = CSng(Dib2GeoY(0) - AreaVis.Y)

        If Not IsNothing(VistaAerea) And IncluirVisAerea Then
            VistaAerea.RedibujarSeccionAerea()
        End If
        RaiseEvent MensajeProceso("")
        RaiseEvent Avance(100)
        AreaPlano.Enabled = True
        ThreDib.Priority = System.Threading.ThreadPriority.Normal
        ThreDib = Nothing
        Blanco.Dispose()
        Negro.Dispose()
        FEsc.Dispose()
        ' CambioVentana is raised only after AreaVis has been updated, so handlers see the new
        ' visible window.
        RaiseEvent CambioVentana()
    End Sub
#End Region

#Region "Conversión de coordenadas de la ventana"
    ''' <summary>
    ''' Inverse of Geo2DibX. Example: Esc = 2 and OrigX = 100 turn pixel 50 into 125, and
    ''' Geo2DibX(125) gives back 50. With Esc zero the pixel value is returned unchanged.
    ''' </summary>
    Public Shared Function Dib2GeoX(ByVal CoordX As Single) As Double
        If Esc = 0 Then
            Return CoordX
        Else
            Return CoordX / Esc + OrigX
        End If
    End Function
    ''' <summary>
    ''' Flips Y around AltoGraf. Example: AltoGraf = 400, Esc = 2 and OrigY = 0 turn pixel 0 (top)
    ''' into 200 and pixel 400 (bottom) into 0.
    ''' </summary>
    Public Shared Function Dib2GeoY(ByVal CoordY As Single) As Double
        If Esc = 0 Then
            Return CoordY
        Else
            Return (AltoGraf - CoordY) / Esc + OrigY
        End If
    End Function
    ''' <summary>
    ''' Has no zero-scale branch, so with Esc zero every X maps to 0.
    ''' </summary>
    Public Shared Function Geo2DibX(ByVal CoordX As Double) As Double
        Return (CoordX - OrigX) * Esc
    End Function
    Public Shared Function Geo2DibY(ByVal CoordY As Double) As Double
        Return (AltoGraf - (CoordY - OrigY) * Esc)
    End Function
#End Region
#End Region
#Region "Procedimientos y funciones para el manejo de UNDO's "
    ''' <summary>
    ''' Empties the history and saves the current state as entry 0, so undo cannot go past this
    ''' point.
    ''' </summary>
    Public Sub DelUndo()
        PosUnd = -1
        ReDim Undos(-1)
        GuardaUndo()
    End Sub
    ''' <summary>
    ''' Appends a snapshot at PosUnd+1. ReDim Preserve cuts the array to that index, which drops any
    ''' redo entries left by an earlier Deshacer. The snapshot records scale, origin, each layer and
    ''' grid handle, and the file offset where each one was written. CancelUndo makes it do nothing
    ''' while a restore is running.
    ''' </summary>
    Public Shared Sub GuardaUndo()
        If CancelUndo Then Exit Sub
        PosUnd = PosUnd + 1
        ReDim Preserve Undos(PosUnd)
        Undos(PosUnd).NumCap = Capas.Count
        Undos(PosUnd).NumGrid = Grillas.Count
        ' These arrays are sized to index Count, matching the loops below that run from 0 to Count
        ' inclusive.
        ReDim Undos(PosUnd).IDCap(Capas.Count)
        ReDim Undos(PosUnd).IniFileCap(Capas.Count)
        ReDim Undos(PosUnd).IDGrid(Grillas.Count)
        ReDim Undos(PosUnd).IniFileGrid(Grillas.Count)

        Undos(PosUnd).Esc = Esc
        Undos(PosUnd).OrgX = OrigX
        Undos(PosUnd).OrgY = OrigY

        If NumFilUndo <> 0 Then FileClose(NumFilUndo)

        Dim strArchUndo As String = (NombreDIR(Application.ExecutablePath) & "\Undos.tmp")
        NumFilUndo = FreeFile()
        FileOpen(NumFilUndo, strArchUndo, OpenMode.Binary)

        ' Each snapshot starts where the previous one ended, so snapshots sit end to end in
        ' Undos.tmp. Saving after an undo writes over the bytes of the dropped redo states.
        If PosUnd > 0 Then
            Seek(NumFilUndo, Undos(PosUnd - 1).FinFile)
        End If
        Undos(PosUnd).IniFile = Seek(NumFilUndo)

        For j As Integer = 0 To Capas.Count 'Salvar las capas
            Undos(PosUnd).IDCap(j) = Capas.Item(j).Handle
            Undos(PosUnd).IniFileCap(j) = Seek(NumFilUndo)
            Capas.Item(j).SaveUndo(NumFilUndo)
        Next

        For i As Integer = 0 To Grillas.Count 'Salvar las grillas
            Undos(PosUnd).IDGrid(i) = Grillas.Item(i).Handle
            Undos(PosUnd).IniFileGrid(i) = Seek(NumFilUndo)
            Grillas.Item(i).SaveUndo(NumFilUndo)
        Next

        Undos(PosUnd).FinFile = Seek(NumFilUndo)

        FileClose(NumFilUndo)

        BoolSaveUndo = False

        Dim MasUndo, MenUndo As Boolean
        MasUndo = (PosUnd > 0)
        ' The array was just cut to PosUnd, so MenUndo is always False here: redo is never
        ' available right after a save.
        MenUndo = (PosUnd <> (Undos.Length - 1))
        RaiseEvent EventoUndo(MasUndo, MenUndo, True)
    End Sub
    ''' <summary>
    ''' Restores the snapshot at PosUnd. A current layer or grid is reloaded only if its Handle is
    ''' among the saved IDs; saved entries with no matching current item are ignored. CancelUndo
    ''' blocks nested saves during the reload, and ActivarREDIB = False stops each OpenUndo from
    ''' triggering a repaint.
    ''' </summary>
    Private Sub RestauraUndo()
        CancelUndo = True
        Esc = Undos(PosUnd).Esc
        OrigX = Undos(PosUnd).OrgX
        OrigY = Undos(PosUnd).OrgY
        If NumFilUndo <> 0 Then FileClose(NumFilUndo)

        Dim strArchUndo As String = (NombreDIR(Application.ExecutablePath) & "\Undos.tmp")
        NumFilUndo = FreeFile()
        FileOpen(NumFilUndo, strArchUndo, OpenMode.Binary)
        For i As Integer = 0 To Capas.Count
            For j As Integer = 0 To Undos(PosUnd).NumCap
                If Undos(PosUnd).IDCap(j) = Capas.Item(i).Handle Then
                    ' Moves the file pointer to the offset recorded for this layer, so OpenUndo
                    ' reads exactly the bytes that SaveUndo wrote.
                    Seek(NumFilUndo, Undos(PosUnd).IniFileCap(j))
                    ActivarREDIB = False
                    Capas.Item(i).OpenUndo(NumFilUndo)
                    Exit For
                End If
            Next
        Next
        For i As Integer = 0 To Grillas.Count
            For j As Integer = 0 To Undos(PosUnd).NumGrid
                If Undos(PosUnd).IDGrid(j) = Grillas.Item(i).Handle Then
                    Seek(NumFilUndo, Undos(PosUnd).IniFileGrid(j))
                    ActivarREDIB = False
                    Grillas.Item(i).OpenUndo(NumFilUndo)
                    Exit For
                End If
            Next
        Next
        FileClose(NumFilUndo)
        Dim MasUndo, MenUndo As Boolean
        MasUndo = (PosUnd > 0)
        MenUndo = (PosUnd <> (Undos.Length - 1))
        CamCONF = True
        BoolSaveUndo = False
        CancelUndo = False
        VentVal = True
        HabilitarRedibujado = True 'Habilita nuevamente el redibujado
        RaiseEvent EventoUndo(MasUndo, MenUndo, False)
    End Sub
    ''' <summary>
    ''' Steps back one snapshot. At index 0 it stays there and sends a message instead of restoring.
    ''' </summary>
    Public Sub Deshacer()
        PosUnd = PosUnd - 1
        If PosUnd < 0 Then
            PosUnd = 0
            EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt16)
        Else
            VentVal = False
            HabilitarRedibujado = False 'Inhabilita redibujado para cargar múltiples capas
            RestauraUndo()
        End If
    End Sub
    ''' <summary>
    ''' Steps forward one snapshot, limited to the last index of Undos.
    ''' </summary>
    Public Sub ReaHacer()
        PosUnd = PosUnd + 1
        If PosUnd > (Undos.Length - 1) Then
            PosUnd = (Undos.Length - 1)
            EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt17)
        Else
            VentVal = False
            HabilitarRedibujado = False 'Inhabilita redibujado para cargar múltiples capas
            RestauraUndo()
        End If
    End Sub
#End Region
#Region "Proedimiento que calcula y redibuja los ejes de coordenadas"
    ''' <summary>
    ''' Draws the coordinate rulers around pbAreaGraf, with labels for the left, middle and right X
    ''' values and the top, middle and bottom Y values. With no image passed it replaces the
    ''' control's BackgroundImage; otherwise it returns a new bitmap through the ByRef argument.
    ''' </summary>
    Private Sub RedCoord(Optional ByRef ImaRed As Image = Nothing)
        Dim LapiColo As New Pen(Color.FromArgb(90, 90, 90))
        Dim PinColo As New SolidBrush(LapiColo.Color)

        Dim EjesEj As Single
        Dim EjeOrd As Single
        Dim CreGraCon As Boolean = False
        Dim TexSE1, TexSE2 As String
        If AnchoGraf <= 0 Then Exit Sub
        If AltoGraf <= 0 Then Exit Sub
        If IsNothing(ImaRed) Then CreGraCon = True 'Crear Graficos por primera vez, Es posible que se redimensione la ventena
        ' Picks the number of decimals from the plan span across the width: log10(1/span),
        ' rounded, plus one, with a minimum of one. A span of 0.05 gives log10(20) = 1.3, so 2
        ' decimals and "0.00"; a span of 1000 gives -2, raised to 1.
        EjesEj = CSng(1 / Math.Abs((Dib2GeoX(AnchoGraf) - Dib2GeoX(0))))
        EjesEj = CInt(Math.Log10(EjesEj)) + 1
        If EjesEj < 1 Then EjesEj = 1

        TexSE1 = "0." & New String("0"c, CInt(EjesEj))

        EjeOrd = CSng(1 / Math.Abs((Dib2GeoY(AltoGraf) - Dib2GeoY(0))))
        EjeOrd = CInt(Math.Log10(EjeOrd)) + 1
        If EjeOrd < 1 Then EjeOrd = 1

        TexSE2 = "0." & New String("0"c, CInt(EjeOrd))

        If GrafCon IsNot Nothing Then GrafCon.Dispose() ' released while its image is alive; Mono frees them in any order
        If CreGraCon Then
            Dim FondoAnt As Image = Me.BackgroundImage
            ' The old background bitmap is disposed only after the new one is assigned, so the
            ' control never holds a disposed image.
            Me.BackgroundImage = New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            If FondoAnt IsNot Nothing Then FondoAnt.Dispose()
            ImaRed = Me.BackgroundImage
            GrafCon = Graphics.FromImage(ImaRed)
            GrafCon.Clear(Me.BackColor)
        Else
            ImaRed = New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            GrafCon = Graphics.FromImage(ImaRed)
            GrafCon.Clear(pbAreaGraf.BackColor)
        End If


        'Redibuja las coordenadas en X
        'Línea superior
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left, pbAreaGraf.Top - 3, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 3)
        'Ramificaciones superiores
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left, pbAreaGraf.Top - 3, pbAreaGraf.Left, pbAreaGraf.Top - 8)
        ' Tick marks are 5 px at the two ends and 3 px at the midpoint.
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 3, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 8)
        GrafCon.DrawLine(LapiColo, CInt(pbAreaGraf.Left + AnchoGraf / 2), pbAreaGraf.Top - 3, CInt(pbAreaGraf.Left + AnchoGraf / 2), pbAreaGraf.Top - 6)

        Dim FontEjes As New Font(Me.Font.Name, 6)
        'Coordenadas eje x
        Dim CoordX As SizeF
        Dim AuxEjeX As String
        AuxEjeX = Format(Dib2GeoX(0), TexSE1)
        ' Text size is measured with Graficos but drawn with GrafCon; both use FontEjes, so the
        ' centring offsets still apply.
        CoordX = Graficos.MeasureString(AuxEjeX, FontEjes)
        GrafCon.DrawString(AuxEjeX, FontEjes, PinColo, pbAreaGraf.Left - CoordX.Width / 2, pbAreaGraf.Top - CoordX.Height - 7)
        AuxEjeX = Format(Dib2GeoX(AnchoGraf), TexSE1)
        CoordX = Graficos.MeasureString(AuxEjeX, FontEjes)
        GrafCon.DrawString(AuxEjeX, FontEjes, PinColo, pbAreaGraf.Left + AnchoGraf - CoordX.Width / 2, pbAreaGraf.Top - CoordX.Height - 7)
        AuxEjeX = Format(Dib2GeoX(CSng(AnchoGraf / 2)), TexSE1)
        CoordX = Graficos.MeasureString(AuxEjeX, FontEjes)
        GrafCon.DrawString(AuxEjeX, FontEjes, PinColo, CSng(pbAreaGraf.Left + AnchoGraf / 2 - CoordX.Width / 2), pbAreaGraf.Top - CoordX.Height - 7)

        'Redibuja las coordenadas en Y
        'Línea lateral ¿Izquierdo
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left - 3, pbAreaGraf.Top, pbAreaGraf.Left - 3, pbAreaGraf.Top + AltoGraf)

        'Ramificaciones laterales
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left - 3, pbAreaGraf.Top, pbAreaGraf.Left - 8, pbAreaGraf.Top)
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left - 3, pbAreaGraf.Top + AltoGraf, pbAreaGraf.Left - 8, pbAreaGraf.Top + AltoGraf)
        GrafCon.DrawLine(LapiColo, pbAreaGraf.Left - 3, CInt(pbAreaGraf.Top + AltoGraf / 2), pbAreaGraf.Left - 6, CInt(pbAreaGraf.Top + AltoGraf / 2))
        ' After a -90 degree rotation a drawing point (x, y) lands at device (y, -x). That is why
        ' the X arguments below are negative Top offsets, and why Y labels read bottom to top.
        GrafCon.RotateTransform(-90)
        'Coordenadas eje y
        Dim CoordY As SizeF
        Dim AuxEjeY As String
        AuxEjeY = Format(Dib2GeoY(0), TexSE2)
        CoordY = Graficos.MeasureString(AuxEjeY, FontEjes)
        'Parte más elevada de la escala
        GrafCon.DrawString(AuxEjeY, FontEjes, PinColo, -pbAreaGraf.Top - CoordY.Width, pbAreaGraf.Left - 8 - CoordY.Height)
        AuxEjeY = Format(Dib2GeoY(AltoGraf), TexSE2)
        CoordY = Graficos.MeasureString(AuxEjeY, FontEjes)
        'Parte menos elevada de la escala
        GrafCon.DrawString(AuxEjeY, FontEjes, PinColo, CSng(-pbAreaGraf.Top - AltoGraf), pbAreaGraf.Left - 8 - CoordY.Height)
        AuxEjeY = Format(Dib2GeoY(CSng(AltoGraf / 2)), TexSE2)
        CoordY = Graficos.MeasureString(AuxEjeY, FontEjes)
        'Parte media de la escala
        GrafCon.DrawString(AuxEjeY, FontEjes, PinColo, CSng(-pbAreaGraf.Top - AltoGraf / 2 - CoordY.Width / 2), pbAreaGraf.Left - 8 - CoordY.Height)
        Graficos.ResetTransform()

        Refresh()
        GrafCon.Dispose()
        LapiColo.Dispose()
        FontEjes.Dispose()
        PinColo.Dispose()
    End Sub
#End Region

#Region "Proedimientos y funciones que permiten dibujar gadget's eventuales en el las ventanas de los gráficos"
    ''' <summary>
    ''' Draws the rubber-band zoom rectangle from the anchor (XBase, YBase) to the mouse. It first
    ''' pastes the clean ImaResp over the plot, then blends a gradient fill at 30% opacity and
    ''' outlines the rectangle with PenCur. Finally it invalidates both the old and the new area so
    ''' only those parts repaint.
    ''' </summary>
    Private Sub DibujarVentana()
        'Crea el sombreado de la zona del zoom window
        Dim ClipEsc As Integer
        Dim ClipErre As Integer
        Dim Sombra As New Imaging.ImageAttributes
        Dim pinceAux As Brush = Nothing
        Dim LugX, LugY As Single
        Dim ImaAux As Bitmap
        Dim Sombrear As New Imaging.ColorMatrix
        ' Corners are normalised so the rectangle always starts at its top-left. Example: XBase =
        ' 100 and mouse X = 40 give LugX = 40 and width 60. A zero width or height draws nothing.
        ClipEsc = XBase - LastMousePosX
        LugX = XBase
        If ClipEsc > 0 Then LugX = LastMousePosX
        ClipEsc = Math.Abs(ClipEsc)
        ClipErre = YBase - LastMousePosY
        LugY = YBase
        If ClipErre > 0 Then LugY = LastMousePosY
        ClipErre = Math.Abs(ClipErre)
        If ClipEsc = 0 Or ClipErre = 0 Then Exit Sub
        Dim ClipRect As New Rectangle(CType(LugX, Integer), CType(LugY, Integer), ClipEsc, ClipErre)
        If Not (ImaResp Is Nothing) Then
            Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
            ImaAux = New Bitmap(AnchoImag, AltoImag)
            Dim GrafAux As Graphics
            GrafAux = Graphics.FromImage(ImaAux)
            Dim temprect As New RectangleF(LugX, LugY, ClipEsc, ClipErre)
            pinceAux = New System.Drawing.Drawing2D.LinearGradientBrush(temprect, Color.FromArgb(214, 223, 247), Color.FromArgb(99, 117, 222), -45)
            GrafAux.FillRectangle(pinceAux, temprect)
            ' Matrix33 scales the alpha channel, so the gradient is blended at 30% over the
            ' restored plot.
            Sombrear.Matrix33 = 0.3F 'Asigna la transparencia que mantendrá el rectángulo (sombreado)
            Sombra.SetColorMatrix(Sombrear)
            Graficos.DrawImage(ImaAux, ClipRect, LugX, LugY, ClipEsc, ClipErre, GraphicsUnit.Pixel, Sombra)

            ImaAux.Dispose()
            Sombra.Dispose()
            GrafAux.Dispose()
        End If

        Graficos.DrawRectangle(PenCur, ClipRect)

        ' Grows the rectangle by the pen width plus 5 on every side so the outline is fully
        ' repainted. Example: pen width 1 turns X 40, width 60 into X 34, width 72.
        ClipRect.X = CInt(CSng(ClipRect.X - (PenCur.Width + 5)))
        ClipRect.Y = CInt(CSng(ClipRect.Y - (PenCur.Width + 5)))
        ClipRect.Width = CInt(CSng(ClipRect.Width + (2 * (PenCur.Width + 5))))
        ClipRect.Height = CInt(CSng(ClipRect.Height + (2 * (PenCur.Width + 5))))
        pbAreaGraf.Invalidate(UltArea)
        pbAreaGraf.Invalidate(ClipRect)
        UltArea = ClipRect
        If pinceAux IsNot Nothing Then pinceAux.Dispose()
        DibPunCal()
        ' Update forces the invalidated areas to paint at once instead of waiting for the next
        ' message loop pass.
        pbAreaGraf.Update()

    End Sub
#End Region
End Class
