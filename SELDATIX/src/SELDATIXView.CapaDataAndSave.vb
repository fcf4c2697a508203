' Maps columns of a layer's data table onto its drawn shapes, writes the layer's state to a
' sequential binary file for undo and for a full save, and opens a reader over the layer's table.
' AplicarDatos first resets every polyline, circle and text to the layer's default brush, pen,
' scale and offset. It then walks six field roles, reads each column's range, and sets position,
' scale, tag, or a colour taken from a palette on the shape that matches each row. SaveUndo and
' Save write their fields in a fixed sequence, so any reader must consume them in exactly that
' order. Option Strict Off lets the shapes be handled late-bound as Object.
Option Strict Off
Option Explicit On
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports Crisis.Geometry
Imports System.Math
Imports WELTEZO.Capra
Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl
    Partial Public Class Capa

        'Archivo
        'Estado    
        'Apariencia
        'Datos

        Public Function AplicarDatos(Optional ByVal CamPalFondo As Boolean = True) As Boolean

            'CamPalFondo, 
            ' Siu true desplaza el maximo y el minimo de la paleta para abarcar 
            ' todos los valores de la tabla.

            Static Evaluando As Boolean

            ' The Static flag guards against re-entry: a nested call while one is running does
            ' nothing and returns the function's default, False.
            If Not Evaluando Then
                Evaluando = True
                AplicarDatos = False
                ' Palette events stay off while both palettes are reconfigured, and are switched
                ' back on after TermFun.
                PalCOL.GenEvento = False
                PalESC.GenEvento = False
                ' The caller's redraw setting is kept here, redraws are suppressed below, and the
                ' setting is restored at the end.
                Dim VerREDIB As Boolean = ActivarREDIB

                ' With no command or an empty table name, the code skips to TermFun without
                ' setting the result to True. Limits, palette visibility and flags are still
                ' restored.
                If IsNothing(SQLComan) Then GoTo TermFun
                If NomTab = "" Then GoTo TermFun

                CamCONF = True
                EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt30)
                ActivarREDIB = False
                Dim J As Integer

                'Aplicar Capa y Estilo por defecto
                For J = 0 To CapPoliLineas.Count
                    With CapPoliLineas(J)
                        .Brocha = Brocha
                        .Escala = 1
                        .PosRelX = 0
                        .PosRelY = 0
                        .Lapiz = Lapiz
                    End With
                Next J
                For J = 0 To CapCirculos.Count
                    With CapCirculos(J)
                        .Brocha = Brocha
                        .Escala = 1
                        .PosRelX = 0
                        .PosRelY = 0
                        .Lapiz = Lapiz
                    End With
                Next J
                For J = 0 To CapTextos.Count
                    With CapTextos(J)
                        .Brocha = ColTexto
                        .Escala = 1
                        .PosRelX = 0
                        .PosRelY = 0
                    End With
                Next J
                ' Tag drawing starts off and is switched on at SigCampo only when a tag field is
                ' assigned.
                Dibujar_TAG = SiNO.No

                'Verficar Visibilidad de la Paleta
                If (IDCampoColor < 0 And IDCampoBorde < 0) Or Not EsVis Then
                    PalCOL.Visible = SiNO.No
                End If
                If IDCampoEsc < 0 Or Not EsVis Then
                    PalESC.Visible = SiNO.No
                End If


                'Actualizar valores de los campos Posición X, Posición Y, Escala. Color, Tag y Borde de la Capa.
                Dim I As Integer, NCam As Integer
                For I = 0 To 5
                    Select Case I
                        Case 0 : NCam = IDCampoCenX
                        Case 1 : NCam = IDCampoCenY
                        Case 2 : NCam = IDCampoEsc
                        Case 3 : NCam = IDCampoColor
                        Case 4 : NCam = IDCampoTag
                        Case 5 : NCam = IDCampoBorde
                    End Select
                    If NCam < 0 Then Continue For
                    ' An index beyond the known data columns triggers a table refill and a field
                    ' refresh. If it is still out of range, the role is skipped.
                    If NCam > ConDatCol Then Shape.LlenarTabla() : ActualizarCampos()
                    If NCam > ConDatCol Then GoTo SigCampo
                    ' Non-value-type columns such as text are skipped. For the colour and border
                    ' roles, the colour palette is also hidden.
                    If Not DatTip(NCam).IsValueType Then
                        If I = 3 Or I = 5 Then PalCOL.Visible = SiNO.No
                        GoTo SigCampo
                    End If
                    Dim A As Single, B As Single
                    ' A receives the column maximum and B the minimum, which is how they are later
                    ' given to the palettes' Max and Min.
                    If Not LeerMAXMIN(SETDatos.Tables(0), DatCol(NCam), A, B) Then GoTo SigCampo

                    Dim C As Integer
                    ' NCam changes from an index into DatCol to the table's column position, found
                    ' by a case-insensitive name match. Without a match it keeps the DatCol index.
                    For C = 0 To SETDatos.Tables(0).Columns.Count - 1
                        If UCase(DatCol(NCam)) = UCase(SETDatos.Tables(0).Columns(C).ColumnName) Then
                            NCam = C
                            Exit For
                        End If
                    Next C

                    Dim DescREGS() As Single, HASTA As Single
                    ' Only the colour and border roles fill DescREGS and HASTA, and only those
                    ' roles reach the Case Else branch that reads them.
                    If I = 3 Or I = 5 Then
                        Dim H As Integer
                        For H = 0 To PalCOL.TotalRangos - 1
                            PalCOL.Lapiz(H).Brush = PalCOL(H)
                            PalCOL.Lapiz(H).Width = Ancho
                        Next H
                        If CamPalFondo Then
                            PalCOL.Max = A
                            PalCOL.Min = B
                            PalCOL.Expandir_Rango = TipoPaleta.Lineal_Máximo_Mínimo
                        End If
                        PalCOL.Nombre = CapNam
                        PalCOL.Descripcion = My.Resources.ContRes.ContSELDATIXTxt31 + NomDirCorto(CapNam, 10) + My.Resources.ContRes.ContSELDATIXTxt32 + NomDirCorto(UCase((SETDatos.Tables(0).Columns(NCam).ColumnName)), 10)
                        PalCOL.RedibPaleta()
                        If EsVis Then PalCOL.Visible = SiNO.Si
                        DescREGS = PalCOL.Rangos
                        HASTA = PalCOL.TotalRangos - 1
                    End If

                    'Llenador de la paleta

                    Dim F As Integer
                    ' Rows map to shapes in order: polylines, then circles, then texts. For
                    ' example, with CapPoliLineas.Count = 2 and CapCirculos.Count = 1, rows 0–2 go
                    ' to polylines 0–2, rows 3–4 go to circles 0–1, and row 5 onward goes to text
                    ' F − 5.
                    For F = 0 To SETDatos.Tables(0).Rows.Count - 1
                        Dim Elemento As Object
                        If F <= CapPoliLineas.Count Then
                            Elemento = CapPoliLineas(F)
                        Else
                            If F - (CapPoliLineas.Count + 1) <= CapCirculos.Count And F >= 0 Then
                                Elemento = CapCirculos(F - (CapPoliLineas.Count + 1))
                            Else
                                If F - (CapPoliLineas.Count + CapCirculos.Count + 2) <= CapTextos.Count And F >= 0 Then Elemento = CapTextos(F - (CapPoliLineas.Count + CapCirculos.Count + 2))
                            End If
                        End If
                        ' DBNull cells report vbNull, so a null value leaves the shape's current
                        ' setting untouched.
                        If VarType(SETDatos.Tables(0).Rows(F).Item(NCam)) <> vbNull Then
                            Dim Dato As Single = CSng(SETDatos.Tables(0).Rows(F)(NCam))
                            Select Case I
                                Case 0
                                    ' The offset moves the bounding-box centre onto the value. For
                                    ' example, MinX 2 and MaxX 6 give a centre of 4, so Dato 10
                                    ' yields PosRelX 6.
                                    Elemento.PosRelX = Dato - ((Elemento.MaxX + Elemento.MinX) / 2)
                                Case 1
                                    Elemento.PosRelY = Dato - ((Elemento.MaxY + Elemento.MinY) / 2)
                                Case 2
                                    Elemento.Escala = CSng(Dato)
                                    ' VarRAD is the mean of width and height. MinRAD and MaxRAD
                                    ' track its extremes across rows for the scale palette.
                                    Dim VarRAD As Single = (Math.Abs(Elemento.MaxX - Elemento.MinX) + Math.Abs(Elemento.MaxY - Elemento.MinY)) / 2
                                    If VarRAD < MinRAD Then MinRAD = VarRAD
                                    If VarRAD > MaxRAD Then MaxRAD = VarRAD
                                Case 4 : Elemento.Tag = Dato
                                Case Else
                                    Dim Reg As Single
                                    ' Values at or below the first bound take range 0. Otherwise
                                    ' the loop stops at the first Reg with DescREGS(Reg) < Dato ≤
                                    ' DescREGS(Reg + 1). With bounds 0, 10, 20 and HASTA 2, Dato
                                    ' 15 gives Reg 1. Dato 25 runs the loop to its end, leaving
                                    ' Reg at 2.
                                    If Dato <= DescREGS(0) Then
                                        Reg = 0
                                    Else
                                        For Reg = 0 To HASTA - 1
                                            If Dato > DescREGS(Reg) And Dato <= DescREGS(Reg + 1) Then
                                                Exit For
                                            End If
                                        Next Reg
                                    End If
                                    ' The fill role sets the brush and the border role sets the
                                    ' pen. With BorFon each also sets the other, and since role 5
                                    ' runs after role 3, the border's choice is applied last.
                                    If I = 3 Then
                                        Elemento.Brocha = PalCOL(Reg)
                                        If BorFon Then
                                            Elemento.Lapiz = PalCOL.Lapiz(Reg)
                                        End If
                                    ElseIf I = 5 Then
                                        Elemento.Lapiz = PalCOL.Lapiz(Reg)
                                        If BorFon Then
                                            Elemento.Brocha = PalCOL(Reg)
                                        End If
                                    End If

                            End Select
                        End If
                    Next F

SigCampo:
                    If IDCampoTag >= 0 And I = 4 Then Dibujar_TAG = SiNO.Si

                    ' Equal bounds are widened so the scale range is never empty. For example, A =
                    ' B = 5 gives A = 5.5, and A = B = 0 gives A = 1.
                    If IDCampoEsc >= 0 And I = 2 Then
                        If A = B Then
                            If A <> 0 Then A *= 1.1 Else A = 1
                        End If
                        PalESC.CapaAsociada = Me
                        PalESC.MaxDato = A
                        PalESC.MinDato = B
                        ' The scale palette keeps its user range unless its Max and Min are equal.
                        If PalESC.Max = PalESC.Min Then PalESC.Max = A : PalESC.Min = B
                        PalESC.MaxRAD = MaxRAD
                        PalESC.MinRAD = MinRAD
                        PalESC.ExpRan()
                        If EsVis Then PalCOL.Visible = SiNO.Si
                        PalESC.Descripcion = My.Resources.ContRes.ContSELDATIXTxt31 + NomDirCorto(CapNam, 10) + My.Resources.ContRes.ContSELDATIXTxt33 + NomDirCorto(DatCol(IDCampoEsc), 10)
                        PalESC.Nombre = CapNam
                        PalESC.Redibujar()
                    End If

                Next I
                ' Only reached when all six roles finish. Every early exit jumps past this line to
                ' TermFun.
                AplicarDatos = True
TermFun:
                Try
                    ' Any exception raised by the forced collection is swallowed.
                    GC.WaitForPendingFinalizers()
                    GC.Collect()
                Catch
                End Try

                ' Bounds are recomputed, and final palette visibility is derived afresh from the
                ' field indexes and EsVis, overriding earlier choices.
                CalLimites()
                PalCOL.Visible = ((IDCampoColor >= 0 Or IDCampoBorde >= 0) And EsVis)
                PalESC.Visible = IDCampoEsc >= 0 And EsVis
                PalCOL.GenEvento = True
                PalESC.GenEvento = True
                EnviarMensaje("")
                Evaluando = False
                ActivarREDIB = VerREDIB
            End If
        End Function

        ''' <summary>
        ''' Writes the layer's settings without the shape collections or the scale palette. It
        ''' stores CapaHandle where Save stores VarCapaId, and it omits OrigenDatos.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
            GuardaSTR(Archivo, CapNam)
            GuardaSTR(Archivo, CapDes)
            GuardaSTR(Archivo, CapaHandle)
            FilePut(Archivo, EsVis)
            FilePut(Archivo, Ocul)
            FilePut(Archivo, VerAerea)
            'Salvar Fuente
            GuardaFuente(Archivo, CapFuente)
            Dim Capa3D As System.Drawing.SolidBrush
            Dim Pal3D As System.Type
            Pal3D = Broc.GetType
            GuardaSTR(Archivo, Pal3D.ToString)
            ' A colour follows only for a SolidBrush. For any other brush type just its type name
            ' is written, so a reader must branch on that name.
            Select Case Pal3D.ToString
                Case "System.Drawing.SolidBrush"
                    Capa3D = CType(Broc, System.Drawing.SolidBrush)
                    GuardaSTR(Archivo, Capa3D.Color.ToString)
            End Select
            FilePut(Archivo, CSng(CapLap.Width))
            GuardaSTR(Archivo, CapLap.Color.ToString)
            ' CType raises InvalidCastException if the text brush is not a SolidBrush.
            Capa3D = CType(ColTexto, System.Drawing.SolidBrush)
            GuardaSTR(Archivo, Capa3D.Color.ToString)
            FilePut(Archivo, Sel)
            GuardaSTR(Archivo, ArcFot)
            FilePut(Archivo, EscGlo)
            FilePut(Archivo, TABLA_VIS)
            GuardaSTR(Archivo, DirUbi)
            FilePut(Archivo, DegCAPA)
            FilePut(Archivo, RiesgoSel)
            FilePut(Archivo, VerID)
            FilePut(Archivo, VerTag)
            FilePut(Archivo, TransFondo)
            FilePut(Archivo, IDCampoCenX)
            FilePut(Archivo, IDCampoCenY)
            FilePut(Archivo, IDCampoEsc)
            FilePut(Archivo, IDCampoColor)
            FilePut(Archivo, IDCampoTag)
            FilePut(Archivo, IDCampoBorde)
            FilePut(Archivo, BorFon)
            ' The colour palette's undo data is written last, after BorFon.
            PalCOL.SaveUndo(Archivo)
        End Sub

        Protected Friend Sub Save(ByVal Archivo As Integer)
            ' IniArch is the file position where this layer's block begins. It is written near the
            ' end so the block's start can be found from its tail.
            IniArch = Seek(Archivo)
            GuardaSTR(Archivo, OrigenDatos)
            GuardaSTR(Archivo, CapNam)
            GuardaSTR(Archivo, CapDes)
            GuardaSTR(Archivo, VarCapaId)
            FilePut(Archivo, EsVis)
            FilePut(Archivo, Ocul)
            FilePut(Archivo, VerAerea)
            'Salvar Fuente
            GuardaFuente(Archivo, CapFuente)
            Dim Capa3D As System.Drawing.SolidBrush
            Dim Pal3D As System.Type
            Pal3D = Broc.GetType
            GuardaSTR(Archivo, Pal3D.ToString)
            Select Case Pal3D.ToString
                Case "System.Drawing.SolidBrush"
                    Capa3D = CType(Broc, System.Drawing.SolidBrush)
                    GuardaSTR(Archivo, Capa3D.Color.ToString)
            End Select
            FilePut(Archivo, CSng(CapLap.Width))
            GuardaSTR(Archivo, CapLap.Color.ToString)
            Capa3D = CType(ColTexto, System.Drawing.SolidBrush)
            GuardaSTR(Archivo, Capa3D.Color.ToString)
            FilePut(Archivo, Sel)
            ' Unlike SaveUndo, this places the collections and palettes between Sel and ArcFot, in
            ' the order polylines, texts, colour palette, scale palette, circles.
            CapPoliLineas.Save(Archivo)
            CapTextos.Save(Archivo)
            PalCOL.Save(Archivo)
            PalESC.Save(Archivo)
            CapCirculos.Save(Archivo)
            GuardaSTR(Archivo, ArcFot)
            FilePut(Archivo, EscGlo)
            FilePut(Archivo, TABLA_VIS)
            GuardaSTR(Archivo, DirUbi)
            FilePut(Archivo, DegCAPA)
            FilePut(Archivo, RiesgoSel)
            FilePut(Archivo, VerID)
            FilePut(Archivo, VerTag)
            FilePut(Archivo, TransFondo)
            FilePut(Archivo, IDCampoCenX)
            FilePut(Archivo, IDCampoCenY)
            FilePut(Archivo, IDCampoEsc)
            FilePut(Archivo, IDCampoColor)
            FilePut(Archivo, IDCampoTag)
            FilePut(Archivo, IDCampoBorde)
            FilePut(Archivo, BorFon)
            FilePut(Archivo, IniArch)
            ' FinArch is the position where FinArch itself is stored, so the block ends with two
            ' positions: its start, then the offset of that final value.
            FinArch = Seek(Archivo)
            FilePut(Archivo, FinArch)
        End Sub

        Protected Function ConecBas() As OleDbDataReader
            Try
                ' The table name is bracket-quoted with closing brackets doubled, so a]b becomes
                ' [a]]b]. Any failure returns Nothing, and the caller receives an open reader.
                SQLComan.CommandText = "SELECT * FROM [" + Replace(NomTab, "]", "]]") + "]"
                ConecBas = SQLComan.ExecuteReader
            Catch
                ConecBas = Nothing
            End Try
        End Function

    End Class


End Class
