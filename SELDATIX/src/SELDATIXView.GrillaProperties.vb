' Exposes one grid layer's state to a property browser and to code: bounds, counts and cell values
' are read live from ObjVis, while settable properties store into the grid's own fields. Most
' setters then raise the shared flags BoolSaveUndo, CamCONF and sometimes CambiosGrilla, and
' finally ask for a refresh. That refresh is either CambioGrilla(Me) when the displayed scenario,
' intensity or moment or the smoothing levels change, or SELDATIXView.Redibujar(True, True, True)
' for purely visual changes. The Visible setter also coordinates with every other grid in Grillas
' so that turning one on hides the rest. Isoline setters recompute or clear the CapIso polylines
' before redrawing.
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports System.Math
Imports System.Diagnostics.Debug
Imports System.threading
Imports System.ComponentModel
Imports Crisis.Geometry



Partial Public Class SELDATIXView
    Inherits UserControl

    Partial Public Class Grilla


#Region "Declaraciones"


#End Region


#Region "Propiedades generales"


        ''' <summary>
        ''' The SR-prefixed attributes supply category, caption and description text for a property
        ''' browser, and Browsable decides whether the property is listed there. The value is read
        ''' from ObjVis on every call, so it always reflects the grid currently loaded there.
        ''' </summary>
        <SRCategoryAttribute("Limites"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt243"), _
         SRDescription("ProGriTxt233")> _
        Public ReadOnly Property LMaxX() As Single
            Get

                Return ObjVis.FinX

            End Get
        End Property
        <SRCategoryAttribute("Limites"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt241"), _
         SRDescription("")> _
        Public ReadOnly Property LMaxY() As Single
            Get

                Return ObjVis.FinY

            End Get
        End Property
        ''' <summary>
        ''' LMaxZ and LMinZ read MaxDat and MinDat, while MaxDatos and MinDatos below read MaximoAme
        ''' and MinimoAme, so the two pairs of limits come from different members and can differ.
        ''' </summary>
        <SRCategoryAttribute("Limites"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt230"), _
         SRDescription("ProGriTxt231")> _
        Public ReadOnly Property LMaxZ() As Single
            Get

                Return ObjVis.MaxDat

            End Get
        End Property
        <SRCategoryAttribute("Limites"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt229"), _
         SRDescription("ProGriTxt228")> _
         Public ReadOnly Property LMinZ() As Single
            Get

                Return ObjVis.MinDat

            End Get
        End Property
        <SRCategoryAttribute("Limites"), _
        Browsable(True), _
        SRDisplayName("ProGriTxt227"), _
        SRDescription("ProGriTxt226")> _
        Public ReadOnly Property MaxDatos() As Single
            Get

                Return ObjVis.MaximoAme

            End Get
        End Property
        <SRCategoryAttribute("Limites"), _
        Browsable(True), _
        SRDisplayName("ProGriTxt225"), _
        SRDescription("ProGriTxt224")> _
        Public ReadOnly Property MinDatos() As Single
            Get

                Return ObjVis.MinimoAme

            End Get
        End Property
        ''' <summary>
        ''' Browsable(False) hides ID and Handle from the property browser while keeping them
        ''' available to code; both only return stored fields.
        ''' </summary>
        <SRCategoryAttribute("Configuracion"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt87"), _
         SRDescription("ProGriTxt223")> _
        Public ReadOnly Property ID() As Integer
            Get
                Return VarGrillaId
            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), _
        Browsable(False), _
        SRDisplayName("ProGriTxt87"), _
        SRDescription("ProGriTxt223")> _
        Public ReadOnly Property Handle() As Long
            Get
                Return GrillaHandle
            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), _
         SRDescription("ProGriTxt222"), _
         Browsable(False), _
         SRDisplayName("Riesgo")> _
        Public Property SelRiesgo() As SiNO
            Get
                Return RiesgoSel
            End Get
            Set(ByVal value As SiNO)
                ' Without an Ame object the selection is forced off whatever value was passed, and
                ' CamCONF is still set in both branches.
                If IsNothing(Ame) Then
                    RiesgoSel = False
                Else
                    RiesgoSel = value
                End If
                CamCONF = True
            End Set
        End Property

        Public ReadOnly Property TipoObj() As String
            Get
                ' Returns an empty string instead of touching ObjVis when no grid object exists.
                If IsNothing(ObjVis) Then
                    Return ""
                Else
                    Return ObjVis.TipoObj
                End If

            End Get
        End Property

        <SRCategoryAttribute("Visualizacion"), _
        Browsable(True), _
        SRDisplayName("Visible"), _
        SRDescription("ProGriTxt221")> _
        Public Property Visible() As SiNO
            Get
                ' Reports No when there is no ObjVis; otherwise the result is true only if Vis is
                ' set and ObjVis has a file name, e.g. Vis true but Archivo "" gives false.
                If IsNothing(ObjVis) Then
                    Return SiNO.No
                Else
                    Return Vis And ObjVis.Archivo <> ""
                End If
            End Get
            Set(ByVal value As SiNO)
                ' The Static flag keeps its value between calls on the same instance and blocks
                ' re-entry: hiding the other grids or the GrillaEncendida and GrillaApagada calls
                ' may set Visible again, and a nested set then exits without effect.
                Static SeEstaEncendiendo As Boolean = False
                Dim Contador As Integer

                ' With no ObjVis nothing changes; with no file Vis is cleared directly, without
                ' the undo or configuration flags or any notification.
                If IsNothing(ObjVis) Then
                ElseIf ObjVis.Archivo = "" Then
                    Vis = False
                Else
                    If SeEstaEncendiendo Then Exit Property
                    SeEstaEncendiendo = True
                    BoolSaveUndo = True
                    Vis = value
                    ' The palette follows the visibility value, so hiding the grid also hides its
                    ' palette.
                    GrillPal.Visible = value
                    ' Turning a grid on calls Hide(False) on every other grid in Grillas before
                    ' GrillaEncendida(Me), so only this grid stays shown.
                    If value Then
                        For Contador = 0 To Grillas.Count
                            If Grillas(Contador) IsNot Me Then Grillas(Contador).Hide(False)
                        Next

                        GrillaEncendida(Me)
                    Else
                        GrillaApagada(Me)
                    End If
                    SeEstaEncendiendo = False
                    CamCONF = True
                End If

            End Set
        End Property
        <SRCategoryAttribute("Visualizacion"), _
         Browsable(True), _
         SRDescription("ProGriTxt220"), _
         SRDisplayName("ProGriTxt267")> _
         Public Property VerPaleta() As SiNO
            Get
                ' The getter reads the palette itself, so after setting True on a hidden grid it
                ' still returns false.
                Return GrillPal.Visible
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                BoolSaveUndo = True
                ' The palette is shown only when requested and the grid is visible, e.g. value
                ' True with Vis False leaves it hidden.
                GrillPal.Visible = value And Vis
            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), _
         SRDescription("ProGriTxt219"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt44")> _
        Public Property Nombre() As String
            Get
                Return GriNam
            End Get
            Set(ByVal value As String)


                ' The name is stored before CambioDIR runs, so CambioDIR sees the new name;
                ' CambiosGrilla marks the grid as having unsaved changes.
                GriNam = value
                BoolSaveUndo = True
                CambioDIR()
                CambiosGrilla = True
                CamCONF = True

            End Set
        End Property
        ''' <summary>
        ''' Does nothing when Ame is missing; otherwise the read-only choice is passed straight to
        ''' Ame.DisplayMetadata.
        ''' </summary>
        Public Sub VentanaMetadatos(Optional ByVal SoloLectura As Boolean = False)
            If IsNothing(Ame) Then
            Else
                Ame.DisplayMetadata(SoloLectura)
            End If
        End Sub

        <SRCategoryAttribute("Configuracion"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt46"), _
         SRDescription("ProGriTxt218")> _
        Public Property Descripcion() As String
            Get
                Return GriDes
            End Get
            Set(ByVal value As String)

                ' Unlike UbiArbol and Vulnerabilidad, changing the description also sets
                ' CambiosGrilla.
                GriDes = value
                CambiosGrilla = True
                BoolSaveUndo = True
                CamCONF = True

            End Set
        End Property
        <Browsable(True), _
        SRCategoryAttribute("Configuracion"), _
         SRDisplayName("Ubicacion"), _
         SRDescription("ProGriTxt254")> _
        Public Property UbiArbol() As String
            Get
                Return DirUbi
            End Get
            Set(ByVal value As String)

                ' The location is stored before CambioDIR is called, the same order used by
                ' Nombre.
                DirUbi = value
                CambioDIR()
                BoolSaveUndo = True
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt261"), _
        Browsable(False), _
        SRDisplayName("ProGriTxt262")> _
       Public Property Transparencia() As Single
            Get
                Return TransFondo
            End Get
            Set(ByVal value As Single)
                Dim Ite As Integer
                Dim ColorAc As SolidBrush
                Dim Upper As Integer

                ' The value is clamped to 0..1, and an unchanged value exits before any flag is
                ' set or anything is redrawn.
                If value > 1 Then value = 1
                If value < 0 Then value = 0
                If TransFondo = value Then Exit Property
                CamCONF = True
                TransFondo = value

                ' Each palette brush is rebuilt with alpha 255 * TransFondo and its RGB unchanged,
                ' so 1 gives alpha 255 and 0 gives alpha 0. For example, 0.4 gives alpha 102. The
                ' modified brush is assigned back through Brocha(Ite).
                Upper = GrillPal.TotalRangos - 1
                For Ite = 0 To Upper
                    ColorAc = GrillPal.Brocha(Ite)
                    ColorAc.Color = Color.FromArgb(255 * TransFondo, ColorAc.Color.R, ColorAc.Color.G, ColorAc.Color.B)
                    GrillPal.Brocha(Ite) = ColorAc
                Next
                BoolSaveUndo = True
                ' A full redraw is requested, and DoEvents lets pending window messages, including
                ' painting, run before the setter returns.
                SELDATIXView.Redibujar(True, True, True)
                Application.DoEvents()

            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt217"), _
        Browsable(False), _
        SRDisplayName("ProGriTxt216")> _
       Public ReadOnly Property Archivo() As String
            Get
                Return ArcGrilla
            End Get
        End Property
        'Propiedad que indica si se hicieron cambios
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("Se han hecho cambios sobre la grilla actual."), _
        Browsable(False), _
        SRDisplayName("ProGriTxt33")> _
        Public ReadOnly Property Cambios() As SiNO

            Get

                Return CambiosGrilla

            End Get

        End Property
        'Cantidad de celdas validas en el grilla
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt214"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt215")> _
       Public ReadOnly Property CelValidas() As Integer

            Get
                ' Returns 0 when there is no grid object or no file is loaded, instead of asking
                ' ObjVis.
                If IsNothing(ObjVis) Then Return 0
                If ObjVis.Archivo = "" Then Return 0
                Return ObjVis.CeldasValidas

            End Get

        End Property

        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt212"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt213")> _
        Public Property Ponderado() As Integer
            Get
                Return NivPon
            End Get
            Set(ByVal PonderadoAsig As Integer)

                ' Values of zero or below are replaced by 1, e.g. -3 becomes 1, so the level is
                ' always at least 1. CambioGrilla(Me) is then called to apply the new level.
                If PonderadoAsig <= 0 Then PonderadoAsig = 1
                NivPon = PonderadoAsig
                BoolSaveUndo = True
                CambiosGrilla = True 'Hay que activar la posibilidad de guardar la capa en el archivo .sgf
                CambioGrilla(Me)
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt210"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt211")> _
        Public Property Refinado() As Integer
            Get
                Return NivRef
            End Get
            Set(ByVal value As Integer)

                ' Same rule and sequence as Ponderado: values of zero or below become 1 before
                ' CambioGrilla(Me) runs.
                If value <= 0 Then value = 1
                NivRef = value
                BoolSaveUndo = True
                CambiosGrilla = True 'Hay que activar la posibilidad de guardar la capa en el archivo .sgf
                CambioGrilla(Me)
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Configuracion"), _
         SRDescription("ProGriTxt208"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt209")> _
        Public ReadOnly Property NumEsc() As Integer
            Get

                ' Returns -1 when there is no grid object, so callers can tell this case apart
                ' from a loaded grid with zero scenarios.
                Return (If(IsNothing(ObjVis), -1, ObjVis.TotEscen))

            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt206"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt207")> _
        Public ReadOnly Property TipoAmenaza() As String
            Get

                Return (ObjVis.Tipo)

            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), _
         SRDescription("ProGriTxt204"), _
        Browsable(True), _
         SRDisplayName("ProGriTxt205")> _
        Public ReadOnly Property NumMom() As Integer
            Get

                Return (ObjVis.TotMomen)

            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt202"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt203")> _
        Public ReadOnly Property NumInt() As Integer
            Get

                Return (ObjVis.TotInten)

            End Get
        End Property


        ''' <summary>
        ''' Default property, so a Grilla can be indexed directly as grilla(x, y). This overload
        ''' passes only the position, leaving any scenario, intensity or moment handling to ObjVis.
        ''' </summary>
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt200"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt201")> _
        Default Public ReadOnly Property Valor(ByVal PosX As Single, ByVal PosY As Single) As Double
            Get
                Return ObjVis.Valor(PosX, PosY)
            End Get
        End Property
        'Sobrecarga del otro
        <SRCategoryAttribute("Configuracion"), _
        SRDescription("ProGriTxt200"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt201")> _
        Default Public ReadOnly Property Valor(ByVal PosX As Single, ByVal PosY As Single, ByVal Esc As Integer, ByVal Int As Integer, ByVal Mom As Integer) As Double
            Get
                ' This overload passes explicit scenario, intensity and moment indices to ObjVis
                ' along with the position.
                Return ObjVis.Valor(PosX, PosY, Esc, Int, Mom)
            End Get
        End Property

        <SRCategoryAttribute("Archivo"), _
         SRDescription("ProGriTxt198"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt199")> _
        Public ReadOnly Property InicioArchivo() As Long
            Get
                ' InicioArchivo and FinalArchivo only return the stored IniArch and FinArch
                ' values.
                Return IniArch
            End Get
        End Property

        <SRCategoryAttribute("Archivo"), _
         SRDescription("ProGriTxt196"), _
         SRDisplayName("ProGriTxt197"), _
         Browsable(False)> _
        Public ReadOnly Property FinalArchivo() As Long
            Get
                Return FinArch
            End Get
        End Property

        <SRCategoryAttribute("Archivo"), _
         SRDescription("ProGriTxt194"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt195")> _
        Public Property Vulnerabilidad() As String
            Get
                Return VulAsoc
            End Get
            Set(ByVal value As String)

                ' Sets only the undo and configuration flags; no redraw and no CambiosGrilla.
                VulAsoc = value
                BoolSaveUndo = True
                CamCONF = True

            End Set
        End Property

        <SRCategoryAttribute("Visualizacion"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt193"), _
         SRDescription("ProGriTxt192")> _
        Public Property RefVista() As SiNO
            Get
                Return VistaRef
            End Get
            Set(ByVal NuevaVistaRef As SiNO)

                ' Changes only drawing, so it triggers a full redraw instead of CambioGrilla.
                VistaRef = NuevaVistaRef
                BoolSaveUndo = True
                SELDATIXView.Redibujar(True, True, True)
                CamCONF = True

            End Set
        End Property
        Public ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
            Get

                ' The property name itself is assigned as the return value; it is empty when there
                ' is no grid object.
                If IsNothing(ObjVis) Then
                    NomEscenario = ""
                Else
                    NomEscenario = ObjVis.NomEscenario(Escenario)
                End If

            End Get
        End Property
        <SRCategoryAttribute("Visualizacion"), _
        Browsable(True), _
         SRDisplayName("ProGriTxt189"), _
         SRDescription("ProGriTxt188")> _
        Public ReadOnly Property Frecuencia() As Single
            Get

                Return (ObjVis.FrecEscenario)

            End Get
        End Property

        <SRCategoryAttribute("Visualizacion"), _
        Browsable(True), _
         SRDisplayName("ProGriTxt187"), _
         SRDescription("ProGriTxt186")> _
        Public Property Intensidad() As Integer
            Get
                Return (ObjVis.Intensidad)
            End Get
            Set(ByVal Inten As Integer)

                ' Intensidad, Momento and Escenario share one pattern. An unchanged value exits
                ' before any flag is set. Otherwise ObjVis is updated first, so that ActNomPal,
                ' which rebuilds the palette description, and CambioGrilla both see the new
                ' selection.
                If ObjVis.Intensidad = Inten Then Exit Property
                ObjVis.Intensidad = Inten
                BoolSaveUndo = True
                GrillPal.Descripcion = ActNomPal()
                CambioGrilla(Me)
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Visualizacion"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt185"), _
         SRDescription("ProGriTxt184")> _
        Public Property Momento() As Integer
            Get

                Momento = (ObjVis.Momento)

            End Get
            Set(ByVal Mom As Integer)

                ' Same sequence as Intensidad: compare, store in ObjVis, refresh the palette
                ' description, then call CambioGrilla(Me).
                If ObjVis.Momento = Mom Then Exit Property
                ObjVis.Momento = Mom
                BoolSaveUndo = True
                GrillPal.Descripcion = ActNomPal()
                CambioGrilla(Me)
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Visualizacion"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt183"), _
         SRDescription("ProGriTxt182")> _
        Public Property Escenario() As Integer
            Get

                Return (ObjVis.Escenario())

            End Get
            Set(ByVal Esc As Integer)

                ' Here BoolSaveUndo is set before ObjVis changes, but both happen before the
                ' palette description and CambioGrilla are updated, so the result is the same.
                If ObjVis.Escenario = Esc Then Exit Property
                BoolSaveUndo = True
                ObjVis.Escenario = Esc
                GrillPal.Descripcion = ActNomPal()
                CambioGrilla(Me)
                CamCONF = True

            End Set
        End Property
        <SRCategoryAttribute("Visualizacion"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt181"), _
         SRDescription("ProGriTxt180")> _
        Public Property ColPal() As ColDist
            Get
                Return GrillPal.AutoColor
            End Get
            Set(ByVal PalGri As ColDist)

                ' Only CamCONF is set; no undo flag and no redraw is requested here.
                GrillPal.AutoColor = PalGri
                CamCONF = True

            End Set
        End Property

        ''' <summary>
        ''' Returns the palette object itself, so changes a caller makes through it act directly on
        ''' this grid's palette.
        ''' </summary>
        <SRCategoryAttribute("Visualizacion"), _
         Browsable(False), _
         SRDisplayName("ProGriTxt181"), _
         SRDescription("ProGriTxt179")> _
         Public ReadOnly Property Paleta() As Paleta
            Get
                Return GrillPal
            End Get
        End Property


#End Region
#Region "Isolineas"


        <SRCategoryAttribute("Isolineas"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt177"), _
         SRDescription("ProGriTxt176")> _
         Public Property Paso() As Single
            Get
                Return PasIso
            End Get
            Set(ByVal Pas As Single)

                ' Negative steps are made positive, e.g. -0.5 becomes 0.5. A zero step clears the
                ' existing isolines instead of recalculating them, and both branches redraw.
                Pas = Abs(Pas)
                PasIso = Pas
                BoolSaveUndo = True
                If Pas = 0 Then
                    CapIso.CapPoliLineas.Clear()
                    SELDATIXView.Redibujar(True, True, True)
                Else
                    RecalISOlineas()
                    SELDATIXView.Redibujar(True, True, True)
                End If

                CamCONF = True

            End Set
        End Property


        <SRCategoryAttribute("Isolineas"), _
        SRDescription("ProGriTxt176A"), _
        Browsable(True), _
        SRDisplayName("ProGriTxt177A")> _
        Public Property ForTextIsol() As String
            Get
                Return IsolForText
            End Get

            Set(ByVal value As String)
                ' Ignored while the isoline step is zero, since no isolines exist; otherwise the
                ' new text format triggers RecalISOlineas and a redraw.
                If PasIso = 0 Then Exit Property
                IsolForText = value
                BoolSaveUndo = True
                RecalISOlineas()
                SELDATIXView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property

        <SRCategoryAttribute("Isolineas"), _
        SRDescription("ProGriTxt175"), _
         Browsable(True), _
         SRDisplayName("ProGriTxt258")> _
        Public Property ColTexto() As Color
            Get
                Return CapIso.TextoColor
            End Get
            Set(ByVal txtCol As Color)
                ' ActivarREDIB is switched off only while the text colour is assigned, then
                ' restored to its saved value rather than to True. This keeps a caller's disabled
                ' state intact before the single explicit redraw.
                Dim ActRed As Boolean = ActivarREDIB

                ActivarREDIB = False
                CapIso.TextoColor = txtCol
                BoolSaveUndo = True
                ActivarREDIB = ActRed
                SELDATIXView.Redibujar(True, True, True)
                CamCONF = True

            End Set
        End Property


#End Region


    End Class

End Class
