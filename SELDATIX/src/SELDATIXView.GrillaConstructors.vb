Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO.Path
Imports System.Math
Imports System.Security.Cryptography
Imports System.Windows.Forms

Imports WELTEZO.HazardGrid
Imports WELTEZO.Shapes
Imports WELTEZO.FileTypes
Imports WELTEZO.Capra
Imports WELTEZO.HazardGrid.AmenazasReadWriteLib
Imports Crisis.Geometry

Partial Public Class SELDATIXView
    Inherits UserControl

#Region "CLASE: Grilla (Grillas del Proyecto de SELDATIXView)"
    Partial Public Class Grilla

#Region "PROPIEDADES GENERALES"
        '------------------------------GENERALES--------------------------

        Friend WithEvents GrillPal As New Paleta
        Protected Friend VarGrillaId As Long = -1
        Protected Friend GrillaHandle As Int64 = -1 'Indicador unico utilizado por la clase Sitio y Población para asociarse con la GRILLA correspondiente. Generado Automáticamente.

        Private GriNam As String = ""
        Private GriDes As String = ""
        Private Vis As Boolean = True
        Private DirUbi As String = ""
        Public Tag As String = ""
        Public NivPon As Integer = 1 'Nivel por defecto para las demás P.P.
        Public NivRef As Integer = 1

        Private CambiosGrilla As Boolean = False
        Private ArcGrilla As String = ""
        Private TotCAM As Integer = -1 'Para saber si se han efectuado cambios en ARC.CAM
        Private VistaRef As Boolean = False 'Para saber si se están visualizando datos de referencia
        Private RiesgoSel As Boolean = False 'Para saber si es necesario ejecutar las accciones en "PLANAreaPLANO_MouseDown"
        Private VulAsoc As String = ""
#End Region

#Region "CONSTRUCTOR"
        ''' <summary>
        ''' Constructor por defecto de la grilla.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Dim DouHan As Double
            GrillPal = New Paleta
            CapIso = New Capa
            CapIso.ShapeAsoc = Nothing
            CapIso.Nombre = "Isolineas"
            ' The handle is built from the current time plus a random term. Rnd returns a
            ' value in [0, 1), so up to 10 is added before scaling. The fractional part of
            ' ToOADate carries the time of day, and scaling by 1e9 keeps sub-second detail in
            ' the integer. For example, (100.25 + 10 × 0.5) × 1e9 = 105250000000.
            DouHan = Now.ToOADate - 40177.5 'GENERAR NUMERO SERIAL PARA EL IDENTIFICADOR DE LA GRILLA

            DouHan = (DouHan + 10 * Rnd()) * 1000000000
            ' With Option Strict Off, the Double is converted implicitly to Int64 and rounded
            ' to the nearest whole number. Two grids get equal handles only if both the time
            ' and the random term coincide.
            GrillaHandle = DouHan
        End Sub

        ''' <summary>
        ''' Esta función permite crear la nueva Grilla para ser adicionada a la lista de Grillas visulizadas.
        ''' </summary>
        ''' <param name="ArcASOC">Cadena que define el archivo a ser asociado con el objeto grilla. El archivo debe ser de tipo [REF,AME, ASC, TXT, GRB, GRD, HDR]</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal ArcASOC As String)
            Dim DouHan As Double
            Dim hbd As DateTime
            GrillPal = New Paleta
            CapIso = New Capa
            CapIso.ShapeAsoc = Nothing
            CapIso.Nombre = "Isolineas"

            ' The extension is upper-cased, so the file type is matched case-insensitively.
            If UCase(NombreEXT(ArcASOC)) = "AME" Then
                Ame = New clsAMEFile
                ObjVis = Ame
            ElseIf UCase(NombreEXT(ArcASOC)) = "GRD" Then
                Grd = New clsGRDFile
                ObjVis = Grd
            End If

            ' If no file object matches the extension or Open fails, the name, file path and
            ' palette link stay at their defaults, but the grid still gets a handle below.
            If ObjVis IsNot Nothing AndAlso ObjVis.Open(ArcASOC) Then
                GriNam = NombreRAIZ(NombreFILE(ObjVis.Archivo))
                GrillPal.Nombre = GriNam

                ArcGrilla = ArcASOC
                ObjVis.ApuntarDatos(0, 0, 0)
                GrillPal.GrillaAsociada = Me
                GrillPal.Expandir_Rango = TipoPaleta.Lineal_Máximo_Mínimo
            End If

            hbd = Now
            ' The identifier here is generated exactly as in the default constructor, so both
            ' constructors produce handles in the same range.
            DouHan = hbd.ToOADate - 40177.5 'GENERAR NUMERO SERIAL PARA EL IDENTIFICADOR DE LA GRILLA

            DouHan = (DouHan + 10 * Rnd()) * 1000000000
            GrillaHandle = DouHan
        End Sub
#End Region

#Region "Apuntamineto hacía la extensión del archivo"
#End Region

#Region "Métodos para OCULTAR y REDIBUJAR las grillas visualizadas."
        ''' <summary>
        ''' Método protegido para ocultar o desocultar la Gilla.
        ''' </summary>
        ''' <param name="Estado">Define si se desea mostrar (True) u ocultar (False) la Grilla.</param>
        ''' <remarks></remarks>
        Protected Sub Hide(ByVal Estado As Boolean)
            Vis = Estado
            GrillPal.Visible = Estado
            AreaPlano.Refresh()
        End Sub

        ''' <summary>
        ''' Función protegida para redibujar las isolineas asociadas con la grilla.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Friend Sub RedibIso()
            ' Hidden grids skip the isoline redraw. Hide only refreshes the plane.
            If Vis = False Then
                Exit Sub
            End If

            CapIso.Redibujar()
        End Sub
#End Region

#Region "Enumeraciones utilizadas para visualizar las grillas."
#Region "Clases para conexión con las DLLs de Amenazas."

#End Region

        Public Sub AplicarCambios()
            ' The configuration is applied to the file object first, so Recalcular and
            ' RecalISOlineas work on the new settings.
            ObjVis.AplicarConf()
            Recalcular()
            RecalISOlineas()
            CamCONF = True
        End Sub
#End Region

#Region "Propiedades Públicas de la grilla."
        Private TextoColor As Color = Color.Black
        Private TransFondo As Single = 1.0
        Private IsolForText As String = "0.00"

        <SRCategoryAttribute("Isolineas"), SRDescriptionAttribute("ProGriTxt173"), SRDisplayName("ProGriTxt174"), System.ComponentModel.Browsable(True)>
        Public Property Color() As Color
            Get
                Return CapIso.Color
            End Get
            Set(ByVal value As Color)
                CapIso.Color = value
                ' Brocha must be a SolidBrush, otherwise DirectCast throws.
                DirectCast(CapIso.Brocha, SolidBrush).Color = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        <System.ComponentModel.Browsable(True), SRDisplayName("ProGriTxt59"), SRCategoryAttribute("Isolineas"), SRDescriptionAttribute("ProGriTxt172")>
        Public Property Espesor() As Integer
            Get
                ' Pen width is a Single; it is rounded when returned as Integer.
                Return CapIso.Lapiz.Width
            End Get
            Set(ByVal value As Integer)
                CapIso.Lapiz.Width = value
                BoolSaveUndo = True
                SELDATIXView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property

        <SRDescriptionAttribute("ProGriTxt171"), System.ComponentModel.Browsable(True), SRDisplayName("ProGriTxt51"), SRCategoryAttribute("Isolineas")>
        Public Property Textos() As Font
            Get
                Return CapIso.Fuente
            End Get
            Set(ByVal value As Font)
                ' ActivarREDIB is turned off while the font is assigned and then restored to
                ' its previous value. The single explicit redraw therefore runs with the
                ' caller's setting back in place.
                Dim ActivarRedibBACK As Boolean = ActivarREDIB
                ActivarREDIB = False
                CapIso.Fuente = value
                BoolSaveUndo = True
                ActivarREDIB = ActivarRedibBACK
                SELDATIXView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property
#End Region

    End Class 'Grilla
#End Region
    'CLASE Grilla

End Class 'SELDATIXView
