' Helpers for the map control: locating data files, geometric measures, text-to-value conversions,
' grouping layers and grids into a named tree, partial redraws and per-command cursors. BuscarFile
' uses the shared flags BuscarLocal and BuscarFiles together with the DirBusqueda list. A Cancel
' reply turns BuscarFiles off, which stops the prompt on every later lookup. DistArbol rebuilds
' AgruOBJS from the Capas and Grillas collections and hands nested paths to the recursive DistDIR.
' RedibujarSeccion erases a map rectangle, redraws the objects that ObjetoPunto reports in layer
' redraw order, and finishes with DibPunCal so the calculation point stays on top.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
Imports System.Windows.Forms
Imports SELDATIX.FileTypes
Imports SELDATIX.Geometry
Imports System.Data.OleDb
Imports Aglobals
Imports ManejoGeo
Imports WELTEZO_GIS
Imports ModOBJS

#End Region

Partial Public Class SELDATIXView
	Inherits System.Windows.Forms.UserControl

#Region " Variables y Objetos "
	''' <summary>
	''' Shared drawing surface: RedibujarSeccion invalidates it, clears with its BackColor and can
	''' snapshot its Image into ImaResp.
	''' </summary>
	Protected Friend Shared AreaPlano As PictureBox
	''' <summary>
	''' Shared cursors that ActivarCursor assigns for the zoom-window and move-window commands.
	''' </summary>
	Private Shared CurZoom As System.Windows.Forms.Cursor
	Private Shared MovVen As System.Windows.Forms.Cursor
	''' <summary>
	''' Root node; DistArbol resets and refills it on every call, so it holds no state between
	''' rebuilds.
	''' </summary>
	Private AgruOBJS As AsocArbol			'---> Clase para almacenar todos los objetos en un arbol de doble ingreso
#End Region

#Region " Archivos "
	''' <summary>
	''' Returns the first existing candidate path, or else the user's choice or the unchanged input,
	''' so the result may not exist. An empty input is returned as is.
	''' </summary>
	Protected Shared Function BuscarFile(ByVal OrigenDatos As String) As String
		Dim Filtro As String		'---> Filtro del dialogo de apertura
		Dim i As Integer			'---> Contador global
		Dim Dialogo As OpenFileDialog
		Dim Ruta As String			'---> Ruta candidata del archivo
		Dim Ext As String			'---> Extension del archivo
		If OrigenDatos = "" Then
			Return OrigenDatos
		Else
			' Without BuscarLocal the given path wins when it exists; with it, the search
			' directories are tried first.
			If Not BuscarLocal Then
				If My.Computer.FileSystem.FileExists(OrigenDatos) Then Return OrigenDatos
			End If
			Ext = UCase(NombreEXT(OrigenDatos))
			' Each search directory is tried twice, first as directory plus file name, then as
			' directory plus the name NombreFILE gives for the source's folder, plus file name.
			For i = 0 To DirBusqueda.Length - 1
				Ruta = DirBusqueda(i) & "\" & NombreFILE(OrigenDatos)
				If My.Computer.FileSystem.FileExists(Ruta) Then Return Ruta
				Ruta = NombreFILE(NombreDIR(OrigenDatos))
				Ruta = DirBusqueda(i) & "\" & Ruta & "\" & NombreFILE(OrigenDatos)
				If My.Computer.FileSystem.FileExists(Ruta) Then Return Ruta
			Next i
			' Reaching here means no directory matched, so the user is asked only while
			' BuscarFiles is still on and the original path is missing.
			If i > DirBusqueda.Length - 1 And BuscarFiles And Not My.Computer.FileSystem.FileExists(OrigenDatos) Then
				i = MsgBox(FormatStr(My.Resources.ContRes.ContSELDATIXTxt8 & NomDirCorto(OrigenDatos, 40) & " " & My.Resources.ContRes.ContSELDATIXTxt9 & vbCrLf & My.Resources.ContRes.ContSELDATIXTxt10, 80), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information)
				If i = MsgBoxResult.Yes Then
					Dialogo = New OpenFileDialog
					Dialogo.CheckPathExists = True
					Dialogo.AddExtension = True
					Dialogo.Multiselect = False
					' The filter label comes from the extension, e.g. "SHP" gives "ESRI Shapefile
					' (*.shp)|*.shp".
					If Ext = "SHP" Then
						Filtro = "ESRI Shapefile"
					ElseIf Ext = "AME" Then
						Filtro = "WELTEZO Hazard file"
					ElseIf Ext = "DAT" Then
						Filtro = "WELTEZO vulnerability file"
					Else
						Filtro = My.Resources.ContRes.ContSELDATIXTxt11
					End If
					Filtro = Filtro & " (*." & LCase(Ext) & ")|*." & LCase(Ext)
					Dialogo.Title = My.Resources.ContRes.ContSELDATIXTxt12 & NomDirCorto(OrigenDatos, 40) & "]"
					Dialogo.Filter = Filtro
					Dialogo.FileName = NombreFILE(OrigenDatos)
					If Dialogo.ShowDialog() = DialogResult.OK Then OrigenDatos = Dialogo.FileName
					Dialogo.Dispose()
					Dialogo = Nothing
				ElseIf i = MsgBoxResult.Cancel Then
					' Cancel clears the shared flag, so later calls skip the prompt; No just
					' leaves the path unchanged.
					BuscarFiles = False
				End If
			End If
			If BuscarLocal Then
				If My.Computer.FileSystem.FileExists(OrigenDatos) Then Return OrigenDatos
			End If
			Return OrigenDatos
		End If
	End Function
#End Region

#Region " Eventos "

#Region " Declaraciones "
#End Region

#Region " Delegados "
	''' <summary>
	''' Raises GrillaCAMBIO only when the matching grid is visible; a matching hidden grid ends the
	''' search at once.
	''' </summary>
	Protected Shared Sub CambioGrilla(ByVal GriOrg As Grilla)
		Dim i As Integer
		For i = 0 To Grillas.Count
			If Grillas.Item(i) Is GriOrg Then
				If Grillas.Item(i).Visible Then
					RaiseEvent GrillaCAMBIO()
				Else : Exit Sub
				End If
			End If
		Next i
	End Sub

	Protected Shared Sub CambioDIR()
		RaiseEvent CambioUbicación()
	End Sub
#End Region

#End Region

#Region " Funciones Calculo "

#Region " Calculos "
	''' <summary>
	''' Shoelace formula; returns -1 for fewer than two points. Example: the square
	''' (0,0),(1,0),(1,1),(0,1), closed back to (0,0), gives a forward sum of 2 and a backward sum
	''' of 0, so the area is 0.5*2 = 1.
	''' </summary>
	Private Function CalAreaPoligono(ByVal Puntos() As PointF) As Double
		'**********************************************************************
		'Calcula el área de un poligono - Determina si son puntos de poligono
		'**********************************************************************
		Dim i As Integer
		Dim j As Integer
		j = Puntos.Length - 1
		If j < 1 Then
			CalAreaPoligono = -1
			Exit Function
		ElseIf Puntos(0).X <> Puntos(j).X Or Puntos(0).Y <> Puntos(j).Y Then
			j += 1
			ReDim Preserve Puntos(j)
			Puntos(j).X = Puntos(0).X
			Puntos(j).Y = Puntos(0).Y
		End If

		CalAreaPoligono = 0
		For i = 0 To j - 1
			CalAreaPoligono += Puntos(i).X * Puntos(i + 1).Y
		Next i
		For i = 0 To j - 1
			CalAreaPoligono -= Puntos(i).Y * Puntos(i + 1).X
		Next i
		'***********************************
		'Calculo valor absoluto
		'***********************************
		CalAreaPoligono = 0.5 * Abs(CalAreaPoligono)
	End Function

	''' <summary>
	''' Angle at PC in radians by the law of cosines, 0 if PC coincides with either point. Example:
	''' PC=(0,0), P1=(1,0), P2=(0,1) gives sides 1, 1 and √2, cosine (1+1-2)/2 = 0, so π/2.
	''' </summary>
	Protected Friend Shared Function CalAngTriangulo(ByVal PC As PointF, ByVal P1 As PointF, ByVal P2 As PointF) As Double
		Dim Ladp1p2 As Double
		Dim Ladp1pc As Double
		Dim Ladp2pc As Double
		Ladp1p2 = ((P1.X - P2.X) ^ 2 + (P1.Y - P2.Y) ^ 2) ^ 0.5
		Ladp1pc = ((P1.X - PC.X) ^ 2 + (P1.Y - PC.Y) ^ 2) ^ 0.5
		Ladp2pc = ((P2.X - PC.X) ^ 2 + (P2.Y - PC.Y) ^ 2) ^ 0.5
		If Ladp1pc = 0 Or Ladp2pc = 0 Then
			CalAngTriangulo = 0
		Else
			CalAngTriangulo = (Ladp1pc ^ 2 + Ladp2pc ^ 2 - Ladp1p2 ^ 2) / (2 * Ladp1pc * Ladp2pc)
			CalAngTriangulo = Acos(CalAngTriangulo)
		End If

	End Function

	''' <summary>
	''' Direction from P1 to P2 in radians within [0, 2π). The deltas are rounded to 7 decimals so
	''' tiny noise counts as zero for the axis cases.
	''' </summary>
	Protected Shared Function CalAngulo(ByVal P1 As PointF, ByVal P2 As PointF) As Double
		Dim dx, dy As Double
		dx = Math.Round((P2.X - P1.X) * 10000000, 0) / 10000000
		dy = Math.Round((P2.Y - P1.Y) * 10000000, 0) / 10000000
		CalAngulo = 0
		If dx <> 0 Then
			CalAngulo = Math.Atan(dy / dx)
		End If
		' Atan gives only (-π/2, π/2); quadrant offsets extend it. Example: dx=-1, dy=-1 gives π/4
		' + π = 5π/4. dx>0 with dy=0 or dy>0 keeps the Atan value unchanged.
		If dx = 0 And dy = 0 Then
			CalAngulo = 0
		ElseIf dx < 0 And dy = 0 Then
			CalAngulo = PI
		ElseIf dx = 0 And dy > 0 Then
			CalAngulo = PI / 2
		ElseIf dx = 0 And dy < 0 Then
			CalAngulo = 3 * PI / 2
		ElseIf dx > 0 And dy > 0 Then
		ElseIf dx < 0 And dy > 0 Then
			CalAngulo = CalAngulo + PI
		ElseIf dx < 0 And dy < 0 Then
			CalAngulo = CalAngulo + PI
		ElseIf dx > 0 And dy < 0 Then
			CalAngulo = CalAngulo + 2 * PI
		End If
	End Function

	''' <summary>
	''' Parses "3;5;7" into DATOS(0..2) and returns the last index (2), or -1 for empty text. DATOS
	''' ends sized exactly to the parsed count, and a trailing ";" adds no element.
	''' </summary>
	Protected Shared Function Str2Array(ByVal TXT As String, ByRef DATOS() As Integer) As Integer
		If TXT = "" Then
			Str2Array = -1
			Exit Function
		End If
		Str2Array = -1
		Do While InStr(TXT, ";") > 0
			Str2Array += 1
			ReDim Preserve DATOS(Str2Array)
			DATOS(Str2Array) = ValNum(Mid(TXT, 1, InStr(TXT, ";") - 1))
			TXT = Mid(TXT, InStr(TXT, ";") + 1)
		Loop
		If TXT <> "" Then
			Str2Array += 1
			ReDim Preserve DATOS(Str2Array)
			DATOS(Str2Array) = ValNum(TXT)
		End If
	End Function
	''' <summary>
	''' Inverse of Str2Array: builds ";3;5;7" and drops the first character. An error jumps to
	''' LOCALERROR and returns what was built so far, Nothing if nothing was built.
	''' </summary>
	Protected Shared Function Array2Str(ByRef DAT() As Integer) As String
		On Error GoTo LOCALERROR
		Dim i As Integer
		For i = 0 To UBound(DAT)
			Array2Str &= ";" & DAT(i)
		Next i
		Array2Str = Mid(Array2Str, 2)
		On Error GoTo 0
LOCALERROR:
	End Function

	''' <summary>
	''' Places CapFin and/or GriFin at the node named by the slash path DirecOrg, matching names
	''' case-insensitively and creating nodes as needed. Trace for "A/B" on an unnamed node: it is
	''' named A and the call is repeated. The matching head A with rest "B" recurses on the same
	''' node. B differs from A, so child B is found or created and recursed into. That unnamed child
	''' is named B, and with no rest left the objects are appended there.
	''' </summary>
	Private Sub DistDIR(ByRef UbiDir As AsocArbol, ByVal DirecOrg As String, Optional ByRef CapFin As Capa = Nothing, Optional ByRef GriFin As Grilla = Nothing)
		Dim DirAct As String	'---> Almacena el nombre de directorio actual
		Dim DirRes As String	'---> Almacena el directorio restante
		Dim i As Integer	'---> Contador Global
		If InStr(DirecOrg, "/") > 0 Then
			DirAct = Mid(DirecOrg, 1, InStr(DirecOrg, "/") - 1)
			DirRes = Mid(DirecOrg, InStr(DirecOrg, "/") + 1)
		Else
			DirAct = DirecOrg
			DirRes = ""
		End If

		If UbiDir.Nombre = "" Then
			UbiDir.Nombre = DirAct
			DistDIR(UbiDir, DirecOrg, CapFin, GriFin)
		ElseIf UCase(DirAct) <> UCase(UbiDir.Nombre) Then
			'===============================================================================
			'Busca el directorio para los siguientes subgrupos si no lo ha definido CREALO
			'===============================================================================
			With UbiDir
				For i = 0 To .ConSubGrupos
					If UCase(.SubGrupos(i).Nombre) = UCase(DirAct) Then
						Exit For
					End If
				Next i
				If i > .ConSubGrupos Then
					.ConSubGrupos = .ConSubGrupos + 1
					i = .ConSubGrupos
					ReDim Preserve .SubGrupos(i)
					' -1 counters mark the new node's arrays as empty, which the append steps and
					' the search loops rely on.
					.SubGrupos(i).ConSubGrupos = -1
					.SubGrupos(i).ConCapas = -1
					.SubGrupos(i).ConGrillas = -1
					.SubGrupos(i).Nombre = ""
				End If
				DistDIR(.SubGrupos(i), DirecOrg, CapFin, GriFin)
			End With
		ElseIf UCase(DirAct) = UCase(UbiDir.Nombre) And DirRes = "" Then
			With UbiDir
				If Not IsNothing(CapFin) Then
					.ConCapas += 1
					ReDim Preserve .Capas(.ConCapas)
					.Capas(.ConCapas) = CapFin
				End If
				If Not IsNothing(GriFin) Then
					.ConGrillas += 1
					ReDim Preserve .Grillas(.ConGrillas)
					.Grillas(.ConGrillas) = GriFin
				End If
			End With
		ElseIf UCase(DirAct) = UCase(UbiDir.Nombre) And DirRes <> "" Then
			DistDIR(UbiDir, DirRes, CapFin, GriFin)
		End If
	End Sub

	''' <summary>
	''' Layers go in first, then grids, so each node lists its layers and grids in collection order.
	''' An empty UbiArbol attaches the object directly to the root.
	''' </summary>
	Public Sub DistArbol()
		Dim i As Integer	'---> Contador Global
		Dim j As Integer	'---> Contador en Coleccion
		Dim DirAct As String	'---> Almacena el nombre de directorio actual
		Dim DirRes As String	'---> Almacena el directorio restante
		AgruOBJS.ConCapas = -1
		AgruOBJS.ConGrillas = -1
		AgruOBJS.Nombre = ""
		AgruOBJS.ConSubGrupos = -1
		AgruOBJS.Grillas = Nothing
		AgruOBJS.Capas = Nothing
		For i = 0 To Capas.Count
			DirAct = Capas.Item(i).UbiArbol
			If DirAct = "" Then
				AgruOBJS.ConCapas += 1
				ReDim Preserve AgruOBJS.Capas(AgruOBJS.ConCapas)
				AgruOBJS.Capas(AgruOBJS.ConCapas) = Capas.Item(i)
			Else
				' Only the first path segment picks the root's child here; DistDIR receives the
				' full path and matches that segment again.
				If InStr(DirAct, "/") > 0 Then
					DirRes = Mid(DirAct, 1, InStr(DirAct, "/") - 1)
				Else
					DirRes = DirAct
				End If
				'===============================================================================
				'Busca el directorio para los siguientes subgrupos si no lo ha definido CREALO
				'===============================================================================
				With AgruOBJS
					For j = 0 To .ConSubGrupos
						If UCase(.SubGrupos(j).Nombre) = UCase(DirRes) Then
							Exit For
						End If
					Next j
					If j > .ConSubGrupos Then
						.ConSubGrupos = .ConSubGrupos + 1
						j = .ConSubGrupos
						ReDim Preserve .SubGrupos(j)
						.SubGrupos(j).ConCapas = -1
						.SubGrupos(j).ConGrillas = -1
						.SubGrupos(j).Nombre = ""
						.SubGrupos(j).ConSubGrupos = -1
					End If
					Call DistDIR(.SubGrupos(j), DirAct, Capas.Item(i), Nothing)
				End With
			End If
		Next i
		'==========================
		' Distribuye las Grillas
		'==========================
		For i = 0 To Grillas.Count
			DirAct = Grillas.Item(i).UbiArbol
			If DirAct = "" Then
				AgruOBJS.ConGrillas += 1
				ReDim Preserve AgruOBJS.Grillas(AgruOBJS.ConGrillas)
				AgruOBJS.Grillas(AgruOBJS.ConGrillas) = Grillas.Item(i)
			Else
				If InStr(DirAct, "/") > 0 Then
					DirRes = Mid(DirAct, 1, InStr(DirAct, "/") - 1)
				Else
					DirRes = DirAct
				End If
				'===============================================================================
				'Busca el directorio para los siguientes subgrupos si no lo ha definido CREALO
				'===============================================================================
				With AgruOBJS
					For j = 0 To .ConSubGrupos
						If UCase(.SubGrupos(j).Nombre) = UCase(DirRes) Then
							Exit For
						End If
					Next j
					If j > .ConSubGrupos Then
						.ConSubGrupos = .ConSubGrupos + 1
						j = .ConSubGrupos
						ReDim Preserve .SubGrupos(j)
						.SubGrupos(j).ConCapas = -1
						.SubGrupos(j).ConGrillas = -1
						.SubGrupos(j).Nombre = ""
						.SubGrupos(j).ConSubGrupos = -1
					End If
					Call DistDIR(.SubGrupos(j), DirAct, Nothing, Grillas.Item(i))
				End With
			End If
		Next i
	End Sub
#End Region

#Region " Dibujar "
	''' <summary>
	''' Draws PCal as a 4-pixel red dot with a white outline; any exception from conversion or
	''' drawing is swallowed so a redraw still completes.
	''' </summary>
	Protected Shared Sub DibPunCal()
		Dim pp As System.Drawing.Pen
		Dim b As Brush
		Dim PCalD As PointF
		pp = New Pen(Color.White, 1)
		b = New SolidBrush(Color.Red)
		Try
			PCalD.X = Geo2DibX(PCal.X)
			PCalD.Y = Geo2DibY(PCal.Y)
			Graficos.FillEllipse(b, PCalD.X - 2, PCalD.Y - 2, 4, 4)
			Graficos.DrawEllipse(pp, PCalD.X - 2, PCalD.Y - 2, 4, 4)
		Catch ex As Exception
		End Try
		pp.Dispose()
		b.Dispose()
	End Sub

	''' <summary>
	''' X1..X2 and Y1..Y2 are map coordinates. The rectangle's top comes from Y2 and its bottom from
	''' Y1, so with Y1 &lt; Y2 the height is positive only when Geo2DibY falls as Y rises.
	''' </summary>
	Public Sub RedibujarSeccion(ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, Optional ByVal GuardarCambios As Boolean = False)
		Dim ROI As Rectangle
		Dim OBJ() As Object		'---> Almacena Todos los objetos que se cruzan con el area
		Dim ObjNUM As Integer	'---> Almacena el N° de objetos que se cruzan con el area
		Dim i As Integer		'---> Contador global
		Dim j As Integer		'---> Contador global
		Dim B As Brush			'---> Define el tipo de brocha para borrar
		B = New SolidBrush(AreaPlano.BackColor)
		With ROI
			.X = Geo2DibX(X1)
			.Y = Geo2DibY(Y2)
			.Width = Geo2DibX(X2) - .X
			.Height = Geo2DibY(Y1) - .Y
			'=========================
			'BORRA
			'=========================
			AreaPlano.Invalidate(ROI)
			Graficos.FillRectangle(B, ROI)
			'=========================
			'REDIBUJA
			'=========================
			ObjetoPunto(X1, Y1, X2, Y2, OBJ, ObjNUM)
			' The outer loop follows OrdenRedib, so intersecting objects are drawn layer by layer
			' and later layers paint over earlier ones. Every object is checked once per layer.
			For i = 0 To Capas.Count
				For j = 0 To ObjNUM
					If Capas.Item(ColeccionCapas.OrdenRedib(i)) Is OBJ(j).CapaPadre Then
						OBJ(j).Redibujar()
					End If
				Next j
			Next i
		End With
		B.Dispose()
		' The point is drawn after the objects so it stays visible. Update forces the repaint
		' before the optional ImaResp snapshot.
		DibPunCal()
		AreaPlano.Update()
		If GuardarCambios Then ImaResp = AreaPlano.Image.Clone
	End Sub

#End Region

#Region " Conversiones "
	''' <summary>
	''' Reads the Name= and Size= fields, each ending at the next comma, as in a Font.ToString text.
	''' Example: "Name=Arial, Size=10," gives Mid from position 6 with length 5, which is "Arial".
	''' Tama is Integer, so fractional sizes are rounded.
	''' </summary>
	Protected Shared Function Str2Font(ByVal Cadena As String, Optional ByVal Negrita As Boolean = False) As Font
		Dim Ini As Integer	'---> Almacena la posición de inicio de un cammpo
		Dim Final As Integer	'---> Almacena la posición del final de un campo
		Dim NombF As String	'---> Almacena el nombre de la fuente
		Dim Tama As Integer	'---> Almacena el Tamaño de la fuente
		Ini = InStr(1, Cadena, "Name=", CompareMethod.Text)
		Final = InStr(Ini, Cadena, ",", CompareMethod.Text) - 1
		NombF = Mid(Cadena, Ini + 5, Final - (Ini + 4))

		Ini = InStr(1, Cadena, "Size=", CompareMethod.Text)
		Final = InStr(Ini, Cadena, ",", CompareMethod.Text) - 1
		Tama = ValNum(Mid(Cadena, Ini + 5, Final - (Ini + 4)))
		If Negrita = True Then
			Str2Font = New Font(NombF, Tama, FontStyle.Bold)
		Else
			Str2Font = New Font(NombF, Tama)
		End If
	End Function
	''' <summary>
	''' Accepts the Color.ToString shapes: "Color [Red]" goes through Color.FromName, and an "A=...,
	''' R=..., G=..., B=..." form goes through FromArgb. Empty text gives black.
	''' </summary>
	Protected Shared Function Str2Color(ByVal Cadena As String) As Color
		Dim A As Integer
		Dim R As Integer
		Dim G As Integer
		Dim B As Integer
		Dim X1 As Integer
		Dim X2 As Integer
		If Cadena = "" Then
			Str2Color = Color.Black
		ElseIf InStr(Cadena, "A=", CompareMethod.Text) = 0 Then
			X1 = InStr(Cadena, "[", CompareMethod.Binary) + 1
			X2 = InStr(Cadena, "]", CompareMethod.Binary)
			Cadena = Mid(Cadena, X1, X2 - X1)
			Str2Color = Color.FromName(Cadena)
		Else
			X1 = InStr(Cadena, "A=", CompareMethod.Text)
			X2 = InStr(X1, Cadena, ",", CompareMethod.Text)
			A = ValNum(Mid(Cadena, X1 + 2, X2 - X1 - 2))

			X1 = InStr(Cadena, "R=", CompareMethod.Text)
			X2 = InStr(X1, Cadena, ",", CompareMethod.Text)
			R = ValNum(Mid(Cadena, X1 + 2, X2 - X1 - 2))

			X1 = InStr(Cadena, "G=", CompareMethod.Text)
			X2 = InStr(X1, Cadena, ",", CompareMethod.Text)
			G = ValNum(Mid(Cadena, X1 + 2, X2 - X1 - 2))

			' B has no following comma, so its field is read from "B=" to the end of the text.
			X1 = InStr(Cadena, "B=", CompareMethod.Text)
			B = ValNum(Mid(Cadena, X1 + 2))

			Str2Color = Color.FromArgb(A, R, G, B)
		End If
	End Function
#End Region

#Region " Cursor Propio "
	''' <summary>
	''' The control's own cursor is reset, and the drawing area gets the cursor for ComAct. Commands
	''' not listed leave pbAreaGraf's cursor as it was.
	''' </summary>
	Public Sub ActivarCursor()
		'***********************************************
		'Modifica la forma del cursor del programa
		'***********************************************
		Me.Cursor = Cursors.Default
		Select Case ComAct
			Case Comandos.MoverVenta
				pbAreaGraf.Cursor = MovVen
			Case Comandos.ZoomVentana
				pbAreaGraf.Cursor = CurZoom
			Case Comandos.ModifInfo
				pbAreaGraf.Cursor = Cursors.Hand
			Case Comandos.MedirDistancia
				pbAreaGraf.Cursor = Cursors.Cross
			Case Comandos.Ninguno
				pbAreaGraf.Cursor = CurVacio
		End Select
	End Sub
#End Region

#End Region

End Class
