Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Partial Public Class SELDATIXView

#Region "CLASE PALETA DE COLORES"

    Partial Public Class Paleta

        Public Const Tipo As TipoDato = TipoDato.Paleta

#Region "Variables globales"

        'al objeto que contine el mapa.

        Public Event CambioConf As CambioConfEventHandler

#End Region

#Region "Propiedades"

        'Propiedad que devuelve el número de rangos 

        <Browsable(True), SRCategoryAttribute("Rangos"), SRDescriptionAttribute("ProGriTxt39"), SRDisplayName("ProGriTxt1")> _
        Public Property TotalRangos() As Integer
            Get
                ' This returns a count, one more than the highest index.
                Return NumRan + 1
            End Get

            Set(ByVal value As Integer)
                Dim NumR As Integer
                ' Setting 10 gives highest index 9. After the clamp below, TotalRangos is always
                ' between 3 and 256.
                NumR = value - 1

                If NumR > 255 Then NumR = 255
                If NumR < 2 Then NumR = 2

                ' An unchanged count returns early, with no event, redraw or undo flag.
                If NumRan = NumR Then Exit Property

                ' Growing fills only the new last index here, by copying the old last value and
                ' colour into it.
                If NumR > NumRan Then
                    ReDim Preserve Rango(NumR)
                    ReDim Preserve Brochas(NumR)
                    ReDim Preserve Lapices(NumR)
                    Rango(NumR) = Rango(NumRan)
                    ' A slot just added by ReDim Preserve is Nothing. Its pen takes the layer
                    ' pen's width when there is a layer, otherwise 1.
                    If Brochas(NumR) Is Nothing Then
                        Brochas(NumR) = New System.Drawing.SolidBrush(Brochas(NumRan).Color)
                        If Not IsNothing(Cap) Then
                            Lapices(NumR) = New System.Drawing.Pen(Brochas(NumR), Cap.Lapiz.Width)
                        Else
                            Lapices(NumR) = New System.Drawing.Pen(Brochas(NumR), 1)
                        End If
                    Else
                        Brochas(NumR).Color = Brochas(NumRan).Color
                        Lapices(NumR).Brush = Brochas(NumRan)
                    End If
                Else
                    ' Shrinking copies the old top entry down before truncating, so the highest
                    ' range keeps its value and colour.
                    Rango(NumR) = Rango(NumRan)
                    Brochas(NumR).Color = Brochas(NumRan).Color
                    Lapices(NumR).Brush = Brochas(NumRan)
                    For I As Integer = NumR + 1 To NumRan
                        If Not Brochas(I) Is Nothing Then Brochas(I).Dispose()
                        If Not Lapices(I) Is Nothing Then Lapices(I).Dispose()
                    Next
                    ReDim Preserve Rango(NumR)
                    ReDim Preserve Brochas(NumR)
                    ReDim Preserve Lapices(NumR)
                End If
                NumRan = NumR

                ' Colours are rebuilt before ranges, and both before the event and redraw, so
                ' listeners see the final arrays.
                ExpCol()
                ExpRan()
                BoolSaveUndo = True
                ' This is raised only when GenEvento is set, unlike AutoColor.
                If GenEvento Then RaiseEvent CambioConf()
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        'Propiedad que define un solo rango del vector de categorias. En este nivel no importa si el
        'rango es ascendente o no. Recibe dos parámetros, índice que especifica la posición dentro
        'del rango y la doble que especifica la posición del rango dentro del vector.

        <SRCategoryAttribute("Colores"), Browsable(False), SRDescriptionAttribute("ProGriTxt41"), SRDisplayName("ProGriTxt40")> _
        Default Public Property Brocha(ByVal Indice As Integer) As SolidBrush
            Get
                ' An index outside 0..NumRan returns Nothing.
                If Indice >= 0 And Indice <= NumRan Then Brocha = Brochas(Indice)
            End Get

            Set(ByVal value As SolidBrush)
                ' An index outside 0..NumRan is ignored, but the change and undo flags are still
                ' set.
                If Indice >= 0 And Indice <= NumRan Then Brochas(Indice) = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        Public Property Lapiz(ByVal Indice As Integer) As Pen
            Get
                If Indice >= 0 And Indice <= NumRan Then Lapiz = Lapices(Indice)
            End Get
            Set(ByVal value As Pen)
                If Indice >= 0 And Indice <= NumRan Then Lapices(Indice) = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        'Propiedad que especifica  el valor más alto que se encuentra almacenado en un rango 

        <SRCategoryAttribute("Rangos"), BrowsableAttribute(True), SRDescriptionAttribute("ProGriTxt68"), SRDisplayName("ProGriTxt69")> _
        Public Property Max() As Single
            Get
                Max = MaxVAL
            End Get

            Set(ByVal value As Single)
                MaxVAL = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        'Propiedad que especifica  el valor más bajo que se encuentra almacenado en un rango 

        <SRDisplayName("ProGriTxt67"), SRCategoryAttribute("Rangos"), BrowsableAttribute(True), SRDescriptionAttribute("ProGriTxt66")> _
        Public Property Min() As Single
            Get
                Min = MinVAL
            End Get

            Set(ByVal value As Single)
                MinVAL = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        'Propiedad de lectura y escritura que especificará el arreglo que contiene las categorias
        'para la paleta.

        <SRCategoryAttribute("Rangos"), BrowsableAttribute(False), SRDescriptionAttribute("ProGriTxt65"), SRDisplayName("Rangos")> _
        Public Property Rangos() As Array
            Get
                ' The getter returns the live array, so changes by the caller affect the legend
                ' directly.
                Return Rango
            End Get

            Set(ByVal value As Array)
                ' NumRan and the brush and pen arrays are not resized here, so the array is
                ' expected to hold NumRan + 1 values.
                Rango = value
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        'Propiedad que hace referencia al nombre de la paleta

        <SRCategoryAttribute("Configuracion"), BrowsableAttribute(True), SRDescriptionAttribute("ProGriTxt45"), SRDisplayName("ProGriTxt44")> _
        Public Property Nombre() As String
            Get
                Return Nom
            End Get
            Set(ByVal value As String)
                ' VB Trim turns Nothing into an empty string.
                Nom = Trim(value)
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        'Propiedad que hace referencia  o almacena la descripción de la paleta 

        <SRCategoryAttribute("Configuracion"), BrowsableAttribute(True), SRDescriptionAttribute("ProGriTxt47"), SRDisplayName("ProGriTxt46")> _
        Public Property Descripcion() As String
            Get
                Return Desc
            End Get

            Set(ByVal value As String)
                Desc = Trim(value)
                CamCONF = True
            End Set
        End Property

        'Propiedad que hará que la paleta sea visible sobre la capa asociada al visor

        <BrowsableAttribute(True), SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt49"), SRDisplayName("ProGriTxt48")> _
        Public Property Visible() As SiNO
            Get
                Visible = Vis
            End Get
            Set(ByVal value As SiNO)

                Vis = value

                BorPal.Visible = Vis
                If BorPal.Visible Then
                    ' When shown, the legend is pulled back inside the drawing area. It snaps to 0
                    ' if it lies fully off the left or top, and is aligned to the far edge if it
                    ' overruns the right or bottom.
                    If (BorPal.Left + BorPal.Width) <= 0 Then
                        BorPal.Left = 0
                    End If
                    If (BorPal.Left + BorPal.Width) >= AnchoGraf Then
                        BorPal.Left = AnchoGraf - BorPal.Width
                    End If
                    If (BorPal.Top + BorPal.Height) >= AltoGraf Then
                        BorPal.Top = AltoGraf - BorPal.Height
                    End If
                    If (BorPal.Top + BorPal.Height) <= 0 Then
                        BorPal.Top = 0
                    End If
                    'funcion de redimensionamiento y redibujo de la paleta
                    RedibPaleta()
                Else
                    ' Only the hide path sets the undo flag here.
                    BoolSaveUndo = True
                End If
                CamCONF = True
            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt50"), SRDisplayName("ProGriTxt15"), BrowsableAttribute(False)> _
        Public ReadOnly Property Imagen() As Image
            Get
                Return BorPal.Image
            End Get
        End Property

        <SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt63"), BrowsableAttribute(False), SRDescriptionAttribute("ProGriTxt64")> _
        Public Property Tag() As String
            Get
                Return TagExt
            End Get

            Set(ByVal value As String)
                TagExt = value
                CamCONF = True
            End Set
        End Property

        <BrowsableAttribute(True), SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt51"), SRDescriptionAttribute("ProGriTxt62")> _
        Public Property Fuente() As Font
            Get
                Return Fuen
            End Get
            Set(ByVal value As Font)
                Fuen = value

                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        'Propiedad que requiere una capa como parametro y devuelve la capa asociada a la paleta

        <SRDescriptionAttribute("ProGriTxt52"), SRDisplayName("ProGriTxt53"), BrowsableAttribute(False), SRCategoryAttribute("Configuracion")> _
         Public Property CapaAsociada() As Capa
            Get
                Return Cap
            End Get

            Set(ByVal value As Capa)
                Cap = value
                ' When no font is set yet, value must not be Nothing, because its Fuente is read.
                If IsNothing(Fuen) Then Fuen = Cap.Fuente
                CamCONF = True
            End Set
        End Property

        'Propiedad que requiere como parametro una grilla y que devuelve la grilla asociada a la paleta.

        <SRDisplayName("ProGriTxt55"), SRDescriptionAttribute("ProGriTxt54"), BrowsableAttribute(False), SRCategoryAttribute("Configuracion")> _
         Public Property GrillaAsociada() As Grilla
            Get
                Return Gri
            End Get

            Set(ByVal value As Grilla)
                Gri = value
                ' Setting Nothing detaches the grid but keeps the previous Max and Min.
                If Not value Is Nothing Then
                    MaxVAL = Gri.MaxDatos
                    MinVAL = Gri.MinDatos
                End If
                CamCONF = True
            End Set
        End Property

        'Propiedad que hace referencia a la posición en X de la paleta en píxeles 

        <SRCategoryAttribute("Ubicacion"), BrowsableAttribute(True), SRDisplayName("ProGriTxt23"), SRDescriptionAttribute("ProGriTxt61")> _
         Public Property Left() As Integer
            Get
                Left = Lf
            End Get
            Set(ByVal value As Integer)
                Lf = value
                ' Left is applied as stored, with no offset.
                BorPal.Left = Lf
                CamCONF = True
            End Set
        End Property

        'Propiedad que contiene la ordenada Y en donde se ubicará el objeto paleta

        <BrowsableAttribute(True), SRDescriptionAttribute("ProGriTxt60"), SRDisplayName("ProGriTxt29"), SRCategoryAttribute("Ubicacion")> _
         Public Property Top() As Integer
            Get
                Top = Tp
            End Get
            Set(ByVal value As Integer)
                Tp = value
                ' Tp is relative to the plot area. For example, Tp 20 with AreaPlano.Top 30 puts
                ' BorPal at 50.
                BorPal.Top = Tp + AreaPlano.Top
                CamCONF = True
            End Set
        End Property

        'Propiedad que contiene el ancho en Píxeles de la paleta 

        <SRDescriptionAttribute("ProGriTxt58"), SRDisplayName("ProGriTxt59"), SRCategoryAttribute("Ubicacion"), BrowsableAttribute(True)> _
         Public Property Width() As Integer
            Get
                ' Width and Height come from BorPal itself and have no backing field.
                Width = BorPal.Width
            End Get
            Set(ByVal value As Integer)
                BorPal.Width = value
                CamCONF = True
                RedibPaleta()
            End Set
        End Property

        <SRDisplayName("ProGriTxt57"), SRDescriptionAttribute("ProGriTxt56"), BrowsableAttribute(True), SRCategoryAttribute("Ubicacion")> _
         Public Property Height() As Integer
            Get
                Height = BorPal.Height
            End Get
            Set(ByVal value As Integer)

                BorPal.Height = value
                CamCONF = True
                RedibPaleta()
            End Set
        End Property

        'Propiedad que contiene el formato para recibir los datos de acuerdo a la precisiçon de los valores almacenados en el grid
        '(Consultar función CadeStr()

        <SRDisplayName("ProGriTxt100"), BrowsableAttribute(True), SRCategoryAttribute("Rangos"), SRDescriptionAttribute("ProGriTxt101")> _
        Public Property Formato() As String
            Get
                Formato = FRM
            End Get
            Set(ByVal value As String)
                FRM = value
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        'Propiedad que contiene el tipo predefinido de rangos que se implementará sobre la paleta. 

        'Tipo de paleta que se aplicara sobre la paleta de colores.

        <SRCategoryAttribute("Rangos"), BrowsableAttribute(True), SRDisplayName("Rangos"), SRDescriptionAttribute("ProGriTxt99")> _
         Public Property Expandir_Rango() As TipoPaleta
            Get
                Expandir_Rango = TipPal
            End Get
            Set(ByVal value As TipoPaleta)
                ' Manual is never stored. TipPal becomes Libre and the dialog edits the palette
                ' through PalAsoc.
                If value = TipoPaleta.Manual Then
                    Dim Prompt As New frmConfPAL
                    TipPal = TipoPaleta.Libre
                    Prompt.PalAsoc = Me
                    Prompt.ShowDialog()
                    Prompt.Dispose()
                Else
                    ' Exponential types need every range value above 0. Any value of 0 or less
                    ' shows the message and leaves TipPal and the ranges unchanged.
                    If value = TipoPaleta.Exponencial_Creciente Or value = TipoPaleta.Exponencial_Decreciente Then
                        For I As Integer = 0 To NumRan
                            If Rango(I) <= 0 Then
                                MsgBox(FormatStr(My.Resources.ContRes.ContSELDATIXTxt19 & vbCr & My.Resources.ContRes.ContSELDATIXTxt21, 50), MsgBoxStyle.Critical)
                                Exit Property
                            End If
                        Next
                    End If
                    TipPal = value
                    ExpRan()
                    If GenEvento Then RaiseEvent CambioConf()
                    RedibPaleta()
                    CamCONF = True
                End If
            End Set
        End Property

        'Propiedad que definirá la manera en que se distribuyen los colores para el caso de una paleta Rango-Color

        'Propiedad que indica si la paleta se asociara a una paleta Rango-Color, o que almacene la posición
        'de los colores en donde se cambiaran los tintes a lo largo de la paleta.  

        <SRCategoryAttribute("Colores"), SRDescriptionAttribute("ProGriTxt97"), SRDisplayName("ProGriTxt98"), BrowsableAttribute(True)> _
         Public Property AutoColor() As ColDist
            Get
                AutoColor = Exp
            End Get
            Set(ByVal value As ColDist)
                ' Manual is never stored. Exp becomes Libre before the dialog opens.
                If value = ColDist.Manual Then
                    Dim Prompt As New frmConfPAL
                    Exp = ColDist.Libre
                    Prompt.PalAsoc = Me
                    Prompt.ShowDialog()
                    Prompt.Dispose()
                Else
                    Exp = value
                    ' The wait cursor is set before DoEvents, so the cursor and status message
                    ' appear before the ExpCol work begins.
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()
                    EnviarMensaje(My.Resources.ContRes.ContSELDATIXTxt21)
                    ExpCol()
                    RedibPaleta()
                    ' This is raised regardless of GenEvento.
                    RaiseEvent CambioConf()
                    ' An empty message clears the status text set above.
                    EnviarMensaje("")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    CamCONF = True
                End If
            End Set
        End Property

#End Region

    End Class

#End Region

End Class
