Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports WELTEZO_AGRO
Imports WELTEZO_AGRO.Configuracion
Imports System.Math
Imports WELTEZO_AGRO.CLER

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

#Region "Clase Capa"

    ''' <summary>
    ''' Información de CAPAS de información de mapa y correspondiente a objetos grupos de primitivas
    ''' </summary>
    ''' <remarks>Cualquier mapa es una superposición de capas de datos</remarks>
    Partial Public Class Capa

#Region "Declaraciones"

        '-----------------------Relacionados con MaE

#End Region

#Region "Campos Adicionales"

        ''' <summary>
        ''' Especifica el campo del archivo externo de primitivas que interesa mirar para hallar la posición del centro y de la primitiva
        ''' </summary>
        ''' <value>El valor a usar para hallar la posición del centro de la primitiva</value>
        ''' <remarks>El valor es falso si no se asoció algún campo del archivo externo de primitivas a la posición del centro de la primitiva</remarks>
        <SRCategory("VisualDatos")> _
        <SRDescription("ProGriTxt292")> _
        <SRDisplayName("ProGriTxt293")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property CenYAsoc() As String
            Get
                Dim j As Integer
                ValPos = Nothing

                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ' ValPos is rebuilt on every read as a sorted copy of the first ConDatCol + 1
                ' field names. DatCol keeps its file order, so IDCampoCenY still indexes the
                ' unsorted list.
                ReDim ValPos(ConDatCol)
                For j = 0 To ConDatCol
                    ValPos(j) = DatCol(j)
                Next
                Array.Sort(ValPos)
                ' An index outside DatCol, including the -1 left when the setter found no match,
                ' reads back as an empty string.
                If IDCampoCenY < 0 Or IDCampoCenY > (DatCol.Length - 1) Then Return ""
                Return DatCol(IDCampoCenY)
            End Get
            Set(ByVal value As String)
                ' The lookup ignores case and keeps the first matching name. With no match the
                ' index stays -1, which the getter shows as empty.
                IDCampoCenY = -1
                For Pos As Integer = 0 To ConDatCol
                    If UCase(DatCol(Pos)) = UCase(value) Then
                        IDCampoCenY = Pos
                        Exit For
                    End If
                Next
                ' Data are applied before the redraw, and the redraw happens only while the layer
                ' is visible.
                AplicarDatos(True)
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Especifica el campo del archivo externo de primitivas que interesa mirar para hallar la escala del radio de la primitiva
        ''' </summary>
        ''' <value>Nombre del campo en el archivo externo de primitivas a usar para hallar el radio de la primitva</value>
        ''' <remarks>El valor es falso si no se asoció algún campo del archivo externo de primitivas al radio de la primitiva del grupo de primitivas que representan esta capa</remarks>
        <System.ComponentModel.TypeConverter(GetType(ValExpandibles)), SRDisplayName("ProGriTxt291"), SRCategory("VisualDatos")> _
        <System.ComponentModel.Browsable(True), SRDescription("ProGriTxt290")> _
        Public Property EscalaAsoc() As String
            Get
                Dim j As Integer
                ValPos = Nothing

                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For j = 0 To ConDatCol
                    ValPos(j) = DatCol(j)
                Next
                Array.Sort(ValPos)
                If IDCampoEsc < 0 Or IDCampoEsc > (DatCol.Length - 1) Then Return ""
                Return DatCol(IDCampoEsc)
            End Get
            Set(ByVal value As String)
                Dim Pos As Integer
                IDCampoEsc = -1
                For Pos = 0 To ConDatCol
                    If UCase(DatCol(Pos)) = UCase(value) Then
                        IDCampoEsc = Pos
                        Exit For
                    End If
                Next
                ' After a For loop runs to the end, Pos equals ConDatCol + 1, while Exit For
                ' leaves it at the matching index. So this test means no field matched, and the
                ' scale palette is hidden. With ConDatCol at -1 the loop never runs, Pos stays 0,
                ' and the palette is hidden as well.
                If Pos > ConDatCol Then
                    PalESC.Visible = SiNO.No
                Else
                    PalESC.Visible = SiNO.Si
                End If
                AplicarDatos(True)
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Especifica el campo del archivo externo de primitivas que interesa mirar para hallar el color del borde de la primitiva 
        ''' </summary>
        ''' <value>Nombre del campo del archivo externo de primitivas que interesa guardar en relación  con la variable borde en el shape</value>
        ''' <remarks>El valor es falso si no se asoció algún campo del archivo externo de primitivas al borde de la primitiva</remarks>
        <SRDescription("ProGriTxt288")> _
        <SRDisplayName("ProGriTxt289")> _
        <System.ComponentModel.Browsable(True), System.ComponentModel.TypeConverter(GetType(ValExpandibles)), SRCategory("VisualDatos")> _
        Public Property BordeAsoc() As String
            Get
                Dim j As Integer
                ValPos = Nothing

                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For j = 0 To ConDatCol
                    ValPos(j) = DatCol(j)
                Next
                Array.Sort(ValPos)
                If IDCampoBorde < 0 Or IDCampoBorde > (DatCol.Length - 1) Then Return ""
                Return DatCol(IDCampoBorde)
            End Get
            Set(ByVal value As String)
                IDCampoBorde = -1
                For Pos As Integer = 0 To ConDatCol
                    If UCase(DatCol(Pos)) = UCase(value) Then
                        IDCampoBorde = Pos
                        Exit For
                    End If
                Next
                ' Border and fill colour fields exclude each other. A matched border field clears
                ' the fill field, while an unmatched one leaves the fill field as it was.
                If IDCampoBorde >= 0 Then IDCampoColor = -1
                AplicarDatos(True)
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        '''Especifica el campo del archivo externo de primitivas que interesa mirar para hallar el color del fondo de la primitiva
        ''' </summary>
        ''' <value>Nombre del campo que se usará para dar color a la figura</value>
        ''' <remarks>El valor es falso si no se asoció algún campo del archivo externo de primitivas a un color del relleno de la primitiva</remarks>
        <SRCategory("VisualDatos")> _
        <SRDescription("ProGriTxt286")> _
        <System.ComponentModel.Browsable(True), System.ComponentModel.TypeConverter(GetType(ValExpandibles)), SRDisplayName("ProGriTxt287")> _
        Public Property FondoAsoc() As String
            Get
                Dim j As Integer
                ValPos = Nothing

                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For j = 0 To ConDatCol
                    ValPos(j) = DatCol(j)
                Next
                Array.Sort(ValPos)
                If IDCampoColor < 0 Or IDCampoColor > (DatCol.Length - 1) Then Return ""
                Return DatCol(IDCampoColor)
            End Get
            Set(ByVal value As String)
                Dim Pos As Integer
                IDCampoColor = -1
                ' With no fields the setter stops here after clearing the index. It does not apply
                ' data, set the undo flag or redraw.
                If ConDatCol < 0 Then Exit Property
                For Pos = 0 To ConDatCol
                    If UCase(DatCol(Pos)) = UCase(value) Then
                        IDCampoColor = Pos
                        Exit For
                    End If
                Next
                ' The same rule applies the other way: a matched fill field clears the border
                ' field.
                If IDCampoColor >= 0 Then IDCampoBorde = -1
                AplicarDatos(True)
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Selecciona todos los elementos de la primitiva en una capa o objeto
        ''' </summary>
        <SRDescription("ProGriTxt284"), SRCategory("Edicion"), SRDisplayName("ProGriTxt285")> _
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property PolSel() As Object
            Get
                Return SelPol
            End Get
        End Property
        ''' <summary>
        ''' Nombre del campo ID en el archivo de datos utilizado para relacionar posteriormente la información
        ''' </summary>
        ''' <value>String con la identificación </value>
        ''' <remarks>El valor es falso si no se utilizó un archivo guardado en algunos de los formatos de permitidos por la librería de c++ de shapefiles</remarks>
        Public ReadOnly Property FieldNamID() As String
            Get
                ' Without a shape object the field name is empty.
                If IsNothing(Shape) Then Return "" Else Return Shape.IdField
            End Get
        End Property
        ''' <summary>
        ''' Nomembre del campo en el archivo de datos utilizado para la identificación de objetos a partir de campos (Requerido en los handles)
        ''' </summary>
        ''' <value>String de identificación de datos de la capa</value>
        ''' <remarks>El valor es falso si no se utilizó un archivo guardado en algunos de los formatos de permitidos por la librería de c++ de shapefiles</remarks>
        Public ReadOnly Property FieldNamVIS() As String
            Get
                ' Without a shape object the field name is empty.
                If IsNothing(Shape) Then Return "" Else Return Shape.VisField
            End Get
        End Property

        ''' <summary>
        ''' Capacidad para seleccionar elementos de un grupo de primitivas
        ''' </summary>
        ''' <value>Grupo de primitivas selecionable o no selecionable</value>
        <SRDisplayName("ProGriTxt283")> _
        <SRCategory("Edicion")> _
        <System.ComponentModel.Browsable(True)> _
        <SRDescription("ProGriTxt282")> _
        Public Property Seleccionable() As SiNO
            Get
                Return CType(Sel, SiNO)
            End Get
            Set(ByVal Valor As SiNO)
                CamCONF = True
                ' Any nonzero SiNO value is stored as true.
                Sel = CBool(Valor)
                SELDATIXView.BoolSaveUndo = True
            End Set
        End Property
        ''' <summary>
        ''' Especifica si la capa será usada para dibujar en la vista aérea. Por lo regular se usará para dibujar polígonos de un sector de la pantalla o limites de coberturas
        ''' </summary>
        ''' <value>De verdadero a falso dependiendo de si se desea ver el polígono en la vista aérea</value>
        ''' <remarks>El valor por defecto es falso</remarks>
        <SRDescription("ProGriTxt279"), SRCategory("Edicion"), SRDisplayName("ProGriTxt280")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property Aerea() As SiNO
            Get
                Return CType(VerAerea, SiNO)
            End Get
            Set(ByVal Valor As SiNO)
                ' Any nonzero SiNO value is stored as true.
                VerAerea = CBool(Valor)
                SELDATIXView.BoolSaveUndo = True
                ' The aerial view is redrawn only when it exists.
                If Not IsNothing(SELDATIXView.VistaAerea) Then SELDATIXView.VistaAerea.RedibujarAerea()
                CamCONF = True
            End Set
        End Property
        ''' <summary>
        ''' Nombre con el que se destaca la información de la Capa
        ''' </summary>
        ''' <value>Nombre de la capa para ser desplegado al usuario</value>
        <SRDisplayName("ProGriTxt44"), System.ComponentModel.Browsable(True), SRDescription("ProGriTxt278")> _
        <SRCategory("Edicion")> _
        Public Property Nombre() As String
            Get
                Return CapNam
            End Get
            Set(ByVal Valor As String)
                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                ' CapNam must still hold the old name when it is passed to BUSCAREEMPLAZA together
                ' with the new one. It is updated only afterwards, and then the palette name is
                ' synced to it.
                PalCOL.Descripcion = BUSCAREEMPLAZA(PalCOL.Descripcion, CapNam, Valor)
                CapNam = Valor
                PalCOL.Nombre = CapNam
                ' The layer tree is refreshed after the name change.
                SELDATIXView.CambioDIR()
            End Set
        End Property
        ''' <summary>
        ''' Descripción particular de la Capa
        ''' </summary>
        ''' <value>Texto de la Descripción particular de la Capa</value>
        ''' <remarks>Puede no tener texto</remarks>
        <SRCategory("Edicion"), SRDescription("ProGriTxt277"), SRDisplayName("ProGriTxt46")> _
      <System.ComponentModel.Browsable(True)> _
        Public Property Descripcion() As String
            Get
                Return CapDes
            End Get
            Set(ByVal Valor As String)
                CamCONF = True
                CapDes = Valor
                SELDATIXView.BoolSaveUndo = True
            End Set
        End Property

#End Region

#Region "Propiedades de Visualización"
        ''' <summary>
        '''  Especifica el nivel de degradación de los colores, para resaltar ciertas primitivas
        ''' </summary>
        ''' <value>Un valor previamente establecido por el desarrollador</value>
        ''' <remarks>El valor a usar para la degradación interna de ciertos colores obedece a un sistema interno</remarks>
        <SRDisplayName("ProGriTxt276"), SRDescription("ProGriTxt275"), System.ComponentModel.Browsable(True)> _
        <SRCategory("Visualizacion")> _
        Public Property Degradar() As Integer
            Get
                Return DegCAPA
            End Get
            Set(ByVal Valor As Integer)
                CamCONF = True
                DegCAPA = Valor
                SELDATIXView.BoolSaveUndo = True
                ' Any integer is accepted without range checks, and the map is redrawn only while
                ' the layer is visible.
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Valor de la razón para la escala a nivel de la pantalla con respecto al terreno
        ''' </summary>
        ''' <value>Razón entre la escala del dibujo en la pantalla con respecto a la del terreno real.</value>
        <SRDisplayName("ProGriTxt273"), SRDescription("ProGriTxt272"), SRCategory("Visualizacion")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property EscalaGlo() As Single
            Get
                Return EscGlo
            End Get
            Set(ByVal Valor As Single)
                CamCONF = True
                ' The scale is kept positive and never zero: -250 becomes 250, and 0 becomes
                ' 0.000001.
                EscGlo = Abs(Valor)
                If EscGlo = 0 Then EscGlo = 0.000001

                ' Limits are recalculated before the radii. MaxRAD and MinRAD are copied to the
                ' scale palette only after CalcularRadios, so the palette holds the values from
                ' this pass before ExpRan runs.
                CalLimites()
                CalcularRadios()
                PalESC.MaxRAD = MaxRAD
                PalESC.MinRAD = MinRAD
                PalESC.CapaAsociada = Me
                PalESC.ExpRan()
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Define la fuente usada para los rótulos 
        ''' </summary>
        ''' <value>Una fuente válida de Windows</value>
        ''' <remarks>El valor por defecto es Arial</remarks>
        <System.ComponentModel.Browsable(True), SRDisplayName("ProGriTxt51"), SRCategory("Visualizacion")> _
        <SRDescription("ProGriTxt271")> _
        Public Overloads Property Fuente() As Font
            Get
                Return CapFuente
            End Get
            Set(ByVal Valor As System.Drawing.Font)
                If CapFuente IsNot Nothing Then
                    CapFuente.Dispose()
                End If
                ' Text heights scale by the ratio of new to old font size. Going from 10 pt to 12
                ' pt gives a factor of 1.2, so a height of 5 becomes 6.
                Dim factor As Single = Valor.Size / CapFuente.Size
                CapFuente = Valor
                For j As Integer = 0 To CapTextos.Count
                    CapTextos(j).Fuente = Valor
                    CapTextos(j).Altura = CapTextos(j).Altura * factor
                Next

                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Define el ancho de las líneas de la capa
        ''' </summary>
        ''' <value>Un valor real con el ancho del lápiz</value>
        <SRDisplayName("ProGriTxt59"), SRCategory("Visualizacion"), SRDescription("ProGriTxt270")> _
        <System.ComponentModel.Browsable(True)> _
        Public Shadows Property Ancho() As Single
            Get
                Return CapLap.Width
            End Get
            Set(ByVal Valor As Single)
                Dim Pos As Integer
                CamCONF = True
                CapLap.Width = Valor
                ' Every range pen of the colour palette gets the same width as the layer pen, so
                ' the ranges stay in step with it.
                For Pos = 0 To PalCOL.TotalRangos - 1
                    PalCOL.Lapiz(Pos).Width = Valor
                Next
                SELDATIXView.BoolSaveUndo = True
                ' This redraw happens whether or not the layer is visible, unlike most setters
                ' here.
                SELDATIXView.Redibujar(True, True, True)
                ' The aerial view receives the current drawing area converted to map coordinates:
                ' 0 to AnchoGraf across and AltoGraf to 0 down.
                If Not IsNothing(SELDATIXView.VistaAerea) Then SELDATIXView.VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(SELDATIXView.AltoGraf), Dib2GeoX(SELDATIXView.AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
        ''' <summary>
        ''' Especifica la visibilidad de la Escala
        ''' </summary>
        ''' <value>De verdadero a falso dependiendo de si se desea o no ver la escala del terreno</value>
        ''' <remarks>El valor por defecto es no</remarks>
        <SRDisplayName("ProGriTxt269"), SRCategory("Visualizacion"), System.ComponentModel.Browsable(True)> _
        <SRDescription("ProGriTxt268")> _
        Public Property VerEscala() As SiNO
            Get
                Return PalESC.Visible
            End Get
            Set(ByVal Valor As SiNO)
                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                ' The scale legend cannot be switched on while no scale field is chosen; the
                ' request is turned into No.
                If IDCampoEsc < 0 Then Valor = SiNO.No
                PalESC.Visible = Valor
            End Set
        End Property
        ''' <summary>
        ''' Especifica la visibilidad de la Paleta lateral de colores 
        ''' </summary>
        ''' <value>De verdadero a falso determinando su visibilidad en la pantalla</value>
        ''' <remarks>El valor por defecto es falso</remarks>
        <SRDescription("ProGriTxt266"), System.ComponentModel.Browsable(True), SRCategory("Visualizacion")> _
        <SRDisplayName("ProGriTxt267")> _
        Public Property VerPaleta() As SiNO
            Get
                Return PalCOL.Visible
            End Get
            Set(ByVal Valor As SiNO)
                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                ' The colour palette can be shown only when a fill field or a border field is
                ' chosen; otherwise the request is turned into No.
                If IDCampoColor < 0 And IDCampoBorde < 0 Then Valor = SiNO.No
                PalCOL.Visible = Valor
            End Set
        End Property
        ''' <summary>
        ''' Color que da el valor de relleno a la capa, para identificarla del resto, 
        ''' </summary>
        ''' <value>Color de relleno de la capa</value>
        ''' <remarks>El valor por defecto es Transparente</remarks>
        <SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SRDescription("ProGriTxt265")> _
        <SRDisplayName("ProGriTxt265")> _
        Public Shadows Property Relleno() As Color
            Get
                Dim Coin As String = Broc.ToString, ColRel As Color
                ' A brush that is not a SolidBrush reads back as an empty Color.
                If InStr(Coin, "SolidBrush") > 0 Then
                    With DirectCast(Broc, SolidBrush)
                        ColRel = .Color
                    End With
                Else
                End If
                Return ColRel
            End Get
            Set(ByVal Valor As Color)
                CamCONF = True
                ' Alpha comes from TransFondo while the chosen RGB stays. With TransFondo at 0.5
                ' the alpha is CInt(127.5) = 128. Color.Transparent is stored as it is and does
                ' not receive that alpha.
                If Valor <> Color.Transparent Then
                    ColRelleno = Color.FromArgb(CInt(255 * TransFondo), Valor.R, Valor.G, Valor.B)
                Else
                    ColRelleno = Valor
                End If
                Dim Coin As String = Broc.ToString
                ' Only a SolidBrush, detected by its type name, takes the new colour. Other brush
                ' types keep theirs.
                If InStr(Coin, "SolidBrush") > 0 Then
                    With DirectCast(Broc, SolidBrush)
                        .Color = ColRelleno
                    End With
                Else
                End If
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then
                    SELDATIXView.Redibujar(True, True, True)
                    ' DoEvents processes pending window messages, including paints, before the
                    ' aerial view is updated.
                    Application.DoEvents()
                End If
                ' The aerial view is updated even when the layer is hidden, because this call is
                ' outside the visibility test.
                If Not IsNothing(SELDATIXView.VistaAerea) Then SELDATIXView.VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(SELDATIXView.AltoGraf), Dib2GeoX(SELDATIXView.AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
        ''' <summary>
        ''' Color que da un valor de dibujo a la capa, para identificarla del resto, 
        ''' </summary>
        ''' <value>Color del lápiz de la capa</value>
        ''' <remarks>El valor por defecto es un elemento de la paleta de colores estándar</remarks>
        <SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SRDescription("ProGriTxt263")> _
        <SRDisplayName("ProGriTxt264")> _
        Public Shadows Property Color() As Color
            Get
                Return CapLap.Color
            End Get
            Set(ByVal Valor As Color)
                CamCONF = True
                CapLap.Color = Valor
                SELDATIXView.BoolSaveUndo = True
                ' The redraw here does not depend on visibility.
                SELDATIXView.Redibujar(True, True, True)
                Application.DoEvents()
                If Not IsNothing(SELDATIXView.VistaAerea) Then SELDATIXView.VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(SELDATIXView.AltoGraf), Dib2GeoX(SELDATIXView.AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
        ''' <summary>
        ''' Especifica el grado de transparencia de la Capa
        ''' </summary>
        ''' <value>Valor real entre cero y uno de transparencia<ul><li>0 Transparente</li><li>1 Opaco</li></ul></value>
        <SRDescription("ProGriTxt261"), SRCategory("Visualizacion"), SRDisplayName("ProGriTxt262")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property Transparencia() As Single
            Get
                Return TransFondo
            End Get
            Set(ByVal Valor As Single)
                ' The value is clamped to the range 0 to 1. The fill keeps its RGB and only alpha
                ' changes; for example, 0.25 gives CInt(63.75) = 64.
                If Valor > 1 Then Valor = 1
                If Valor < 0 Then Valor = 0
                CamCONF = True
                TransFondo = Valor
                ColRelleno = Color.FromArgb(CInt(255 * TransFondo), ColRelleno.R, ColRelleno.G, ColRelleno.B)
                Dim Coin As String = Broc.ToString
                ' As in Relleno, only a SolidBrush receives the recomputed colour.
                If InStr(Coin, "SolidBrush") > 0 Then
                    With DirectCast(Broc, SolidBrush)
                        .Color = ColRelleno
                    End With
                Else
                End If
                Fotos = ArcFot
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then
                    SELDATIXView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
                If Not IsNothing(SELDATIXView.VistaAerea) Then _
                    SELDATIXView.VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(SELDATIXView.AltoGraf), _
                    Dib2GeoX(SELDATIXView.AnchoGraf), Dib2GeoY(0), _
                    False)
            End Set
        End Property
        ''' <summary>
        ''' Especifica todos los aspectos del ternura a dibujar en primitiva tipo texto
        ''' </summary>
        ''' <value>Una nueva brocha para manejar el texto</value>
        ''' <remarks>Por lo regular el valor de BLANCO</remarks>
        <SRDisplayName("ProGriTxt260"), SRDescription("ProGriTxt259"), SRCategory("Visualizacion")> _
        <System.ComponentModel.Browsable(False)> _
        Public Shadows Property TextoBrocha() As SolidBrush
            Get
                Return DirectCast(ColTexto, SolidBrush)
            End Get
            Set(ByVal Valor As SolidBrush)
                CamCONF = True
                ColTexto = Valor
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then
                    SELDATIXView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Especifica el color de la letra a dibujar, con un objeto SolidBrush
        ''' </summary>
        ''' <value>Un color de intensidad Alfa que tiene 4 bytes: (R,G,B,Alfa)</value>
        ''' <remarks>Por lo regular el valor es un tipo Color de BLANCO</remarks>
        <SRDescription("ProGriTxt257"), SRCategory("Visualizacion"), SRDisplayName("ProGriTxt258")> _
        <System.ComponentModel.Browsable(True)> _
        Public Shadows Property TextoColor() As Color
            Get
                ' The getter has the same requirement: ColTexto must be a SolidBrush.
                Dim Sol As SolidBrush = DirectCast(ColTexto, SolidBrush)
                Return Sol.Color
            End Get
            Set(ByVal Valor As Color)
                CamCONF = True
                ' The existing brush is changed in place rather than replaced. ColTexto must hold
                ' a SolidBrush, because DirectCast throws InvalidCastException for any other brush
                ' type.
                Dim Sol As SolidBrush = DirectCast(ColTexto, SolidBrush)
                Sol.Color = Valor
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then
                    SELDATIXView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Especifica el color y ancho de todas las primitivas 
        ''' </summary>
        ''' <value>Un objeto válido de creación de Pens de gl+s primitivas</value>
        <SRCategory("Visualizacion"), System.ComponentModel.Browsable(False), SRDescription("ProGriTxt256")> _
        <SRDisplayName("ProGriTxt42")> _
        Public Shadows Property Lapiz() As Pen
            Get
                Return CapLap
            End Get
            Set(ByVal Valor As Pen)
                Dim j As Integer
                ' The previous pen is disposed before the new one is stored, so the layer owns the
                ' pen it receives. That same pen object is then assigned to the polylines and
                ' circles.
                If CapLap IsNot Nothing Then CapLap.Dispose()
                CapLap = Valor
                For j = 0 To CapPoliLineas.Count
                    CapPoliLineas(j).Lapiz = Valor
                Next
                For j = 0 To CapCirculos.Count
                    CapCirculos(j).Lapiz = Valor
                Next
                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                If EsVis Then SELDATIXView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Una asignación global de la brocha de relleno de la capa
        ''' </summary>
        ''' <value>Un objeto tipo Broc válido para hacer el relleno global de Figuras</value>
        <SRCategory("Visualizacion"), SRDisplayName("ProGriTxt40"), SRDescription("ProGriTxt255")> _
        <System.ComponentModel.Browsable(False)> _
        Public Shadows Property Brocha() As Brush
            Get
                Return Broc
            End Get
            Set(ByVal Valor As Brush)
                Dim Pos As Integer
                ' The brush follows the same ownership rule: the old one is disposed, and the new
                ' one is assigned to the polylines, texts and circles. There is no redraw here, so
                ' the change appears with the next redraw.
                If Broc IsNot Nothing Then Broc.Dispose()
                CamCONF = True
                Broc = Valor
                For Pos = 0 To CapPoliLineas.Count
                    CapPoliLineas(Pos).Brocha = Valor
                Next
                For Pos = 0 To CapTextos.Count
                    CapTextos(Pos).Brocha = Valor
                Next
                For Pos = 0 To CapCirculos.Count
                    CapCirculos(Pos).Brocha = Valor
                Next
                SELDATIXView.BoolSaveUndo = True
            End Set
        End Property
        ''' <summary>
        ''' Cadena de caracteres resultado de la búsqueda de ubicación de la Capa en el Árbol de directorios
        ''' </summary>
        ''' <value>cadena de caracteres que especifica la ubicación de la Capa de imágenes</value>
        <SRDisplayName("Ubicacion"), SRCategory("Visualizacion"), SRDescription("ProGriTxt254")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property UbiArbol() As String
            Get
                Return DirUbi
            End Get
            Set(ByVal Valor As String)
                CamCONF = True
                SELDATIXView.BoolSaveUndo = True
                DirUbi = Valor
                ' The layer tree is refreshed so the layer appears under its new location.
                SELDATIXView.CambioDIR()
            End Set
        End Property
        ''' <summary>
        ''' Especifica la visibilidad de la Capa
        ''' </summary>
        ''' <value>De verdadero a falso dependiendo de si se desea ver la <see cref="Capa">capa</see> correspondiente</value>
        ''' <remarks>Brocha, Ancho y Color del lápiz, transparencia, degradación y relleno son algunos de los atributos de Forma</remarks>
        <System.ComponentModel.Browsable(True), SRCategory("Visualizacion"), SRDescription("ProGriTxt253"), SRDisplayName("ProGriTxt48")> _
        Public Overloads Property Visible() As SiNO
            Get
                ' The layer reads as visible only when it is switched on and has visual
                ' characteristics. If it has a shape object, that object's file name must also be
                ' non-empty.
                Dim VisArch As Boolean = EsVis And CapCar
                If Shape IsNot Nothing Then VisArch = VisArch And (Shape.Archivo <> "")

                Return CType(VisArch, SiNO)
            End Get
            Set(ByVal Valor As SiNO)
                CamCONF = True
                ' A layer whose shape has no file name is forced hidden. The setter then stops
                ' before the palettes, the undo flag or CambioCapa are touched.
                If Shape IsNot Nothing Then
                    If Shape.Archivo = "" Then
                        EsVis = False
                        Exit Property
                    End If
                End If
                Dim OldVis As Boolean = EsVis
                EsVis = CBool(Valor)
                ' Showing the layer shows the colour palette only when a fill or border field is
                ' chosen. The scale palette follows what PalESC.Redibujar returns. Hiding the
                ' layer hides both.
                If CBool(Valor) Then
                    If FondoAsoc <> "" Or BordeAsoc <> "" Then
                        PalCOLOR.Visible = SiNO.Si
                    Else
                        PalCOLOR.Visible = SiNO.No
                    End If
                    PalESC.Visible = CType(PalESC.Redibujar(), SiNO)
                Else
                    PalCOLOR.Visible = SiNO.No
                    PalESC.Visible = SiNO.No
                End If
                SELDATIXView.BoolSaveUndo = True

                ' CambioCapa is called only when the visibility actually changed, not on every
                ' assignment.
                If OldVis <> EsVis Then CambioCapa(Me)
            End Set
        End Property

#End Region

#Region "Propiedades de Proyecto"
        ''' <summary>
        ''' Posición inicial en el archivo de datos en la escritura de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Entero tipo Long</value>
        <SRDescription("ProGriTxt251"), SRCategory("Archivo")> _
        <SRDisplayName("ProGriTxt252")> _
        <System.ComponentModel.Browsable(False)> _
        Protected Friend Property PosIniArc() As Long
            Get
                Return IniArch
            End Get
            Set(ByVal Valor As Long)
                IniArch = Valor
            End Set
        End Property
        ''' <summary>
        ''' Posición al final de los datos de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Contador Long</value>
        ''' <remarks>Especificación del número de definiciones</remarks>
        <SRDescription("ProGriTxt249"), SRDisplayName("ProGriTxt250")> _
        <System.ComponentModel.Browsable(False)> _
        <SRCategory("Archivo")> _
        Protected Friend Property PosFinArc() As Long
            Get
                Return FinArch
            End Get
            Set(ByVal Valor As Long)
                FinArch = Valor
            End Set
        End Property
#End Region

#Region "Propiedades de Coordenadas"
        ''' <summary>
        ''' Valor de la limite inferior en X de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Valor tipo Single</value>
        <SRCategory("Limites"), SRDisplayName("ProGriTxt248"), System.ComponentModel.Browsable(True), SRDescription("ProGriTxt247")> _
        Public ReadOnly Property LMinX() As Single
            Get
                Return LimMinX
            End Get
        End Property
        ''' <summary>
        ''' Valor de la limite inferior en Y de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Valor tipo Single</value>
        <SRDescription("ProGriTxt244"), SRDisplayName("ProGriTxt245"), SRCategory("Limites")> _
        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property LMinY() As Single
            Get
                Return LimMinY
            End Get
        End Property
        ''' <summary>
        ''' Valor de la limite superior en X de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Valor tipo Single</value>
        <SRDisplayName("ProGriTxt243"), SRCategory("Limites"), System.ComponentModel.Browsable(True), SRDescription("ProGriTxt242")> _
        Public ReadOnly Property LMaxX() As Single
            Get
                Return LimMaxX
            End Get
        End Property
        ''' <summary>
        ''' Valor de la limite superior en Y de la <see cref="Capa">capa</see>
        ''' </summary>
        ''' <value>Valor tipo Single</value>
        <System.ComponentModel.Browsable(True), SRCategory("Limites"), SRDisplayName("ProGriTxt241"), SRDescription("ProGriTxt240")> _
        Public ReadOnly Property LMaxY() As Single
            Get
                Return LimMaxY
            End Get
        End Property

#End Region

    End Class
#End Region

End Class
