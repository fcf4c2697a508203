Imports System.IO
Imports System.Reflection
Imports SELDATIX
Imports Xunit

''' <summary>The SELDATIX map control hosted in a Form, with a hand-made Surfer-6 grid and shapefile.</summary>
Public Class SeldatixTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a new folder, as xUnit builds one instance per test, and Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "seldatix" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Frm As New Form With {.Width = 420, .Height = 340}
    ''' <summary>
    ''' The map fills the form, so the form's size sets the scale that Geo2DibX and Geo2DibY apply.
    ''' </summary>
    Private ReadOnly Vista As New SELDATIXView With {.Dock = DockStyle.Fill}

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Frm.Controls.Add(Vista)
        ' Showing the form and pumping messages gives the control a handle and its docked size
        ' before any test converts coordinates.
        Frm.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Frm.Close() : Frm.Dispose()
        ' Errors while deleting are ignored, so Dispose does not fail the test.
        Try : Directory.Delete(Dir, True) : Catch : End Try
    End Sub

    ''' <summary>DSBB grid of 4 x 3 nodes over x 10..13, y 20..22; node (c, r) holds c + 10 r.</summary>
    Private Function HacerGrd() As String
        ' The Surfer 6 binary layout is "DSBB", node counts as 16-bit integers, x, y and z ranges
        ' as doubles, then the node values as singles, row by row from the bottom.
        Dim f As String = Path.Combine(Dir, "t.grd")
        Using w As New BinaryWriter(File.Create(f))
            w.Write("DSBB".ToCharArray()) : w.Write(CShort(4)) : w.Write(CShort(3))
            ' The z range 0..23 is the least and greatest of c + 10 r over c 0..3 and r 0..2.
            For Each d As Double In {10, 13, 20, 22, 0, 23} : w.Write(d) : Next
            For r As Integer = 0 To 2
                For c As Integer = 0 To 3 : w.Write(CSng(c + 10 * r)) : Next
            Next
        End Using
        Return f
    End Function

    Private Shared Sub BE(w As BinaryWriter, v As Integer)
        ' Shapefile headers and record headers are big-endian while BinaryWriter writes
        ' little-endian, so the bytes are reversed.
        Dim b() As Byte = BitConverter.GetBytes(v) : Array.Reverse(b) : w.Write(b)
    End Sub

    ''' <summary>Polygon shapefile (.shp + .shx): a square (1,1)-(3,3) and the triangle (5,0) (9,0) (5,4).</summary>
    Private Function HacerShp(Optional Nombre As String = "t") As String
        ' Each figure is a flat list of x, y pairs closed by repeating its first point, giving 5
        ' points for the square and 4 for the triangle.
        Dim figs()() As Double = {New Double() {1, 1, 1, 3, 3, 3, 3, 1, 1, 1}, New Double() {5, 0, 5, 4, 9, 0, 5, 0}}
        Dim f As String = Path.Combine(Dir, Nombre & ".shp")
        Dim shx As New List(Of Integer)
        Using w As New BinaryWriter(File.Create(f))
            ' The file code 9994, five unused integers and the file length (left at 0) are
            ' big-endian. The version 1000 and shape type 5, polygon, are little-endian.
            BE(w, 9994) : For i = 1 To 5 : BE(w, 0) : Next : BE(w, 0) : w.Write(1000) : w.Write(5)
            ' Next comes the bounding box of both figures, x 1..9 and y 0..4, then zero z and m
            ' ranges.
            For Each d As Double In {1, 0, 9, 4, 0, 0, 0, 0} : w.Write(d) : Next
            For n As Integer = 0 To figs.Length - 1
                Dim p() As Double = figs(n), np As Integer = p.Length \ 2
                ' Each record's byte offset is kept for the .shx index.
                shx.Add(CInt(w.BaseStream.Position))
                ' The record number counts from 1, and the content length is in 16-bit words. Type
                ' 4, box 32, part and point counts 4 each and one part start 4 make 48 bytes, plus
                ' 16 per point, so the square gives (48 + 80) \ 2 = 64.
                BE(w, n + 1) : BE(w, (48 + 16 * np) \ 2) : w.Write(5)
                Dim xs = Enumerable.Range(0, np).Select(Function(i) p(2 * i)), ys = Enumerable.Range(0, np).Select(Function(i) p(2 * i + 1))
                For Each d As Double In {xs.Min, ys.Min, xs.Max, ys.Max} : w.Write(d) : Next
                ' The record has one part of np points, starting at point 0.
                w.Write(1) : w.Write(np) : w.Write(0)
                For Each d As Double In p : w.Write(d) : Next
            Next
        End Using
        Using w As New BinaryWriter(File.Create(Path.ChangeExtension(f, "shx")))
            ' The .shx keeps a zero 100-byte header and, per record, its offset in 16-bit words.
            w.Write(New Byte(99) {}) : For Each o In shx : BE(w, o \ 2) : BE(w, 0) : Next
        End Using
        Return f
    End Function

    ''' <summary>dBASE table beside the shapefile: one numeric field VALOR, one row per figure.</summary>
    Private Sub HacerDbf(shp As String)
        Using w As New BinaryWriter(File.Create(Path.ChangeExtension(shp, "dbf")))
            ' The dBASE header holds version 3, a date, 2 records, a header of 32 + 32 + 1 = 65
            ' bytes, and 9-byte records of one flag plus the 8-wide field.
            w.Write(New Byte() {3, 126, 1, 1}) : w.Write(2) : w.Write(CShort(65)) : w.Write(CShort(9)) : w.Write(New Byte(19) {})
            ' The one 32-byte field descriptor has an 11-byte name, type N, 4 address bytes, width
            ' 8, 0 decimals and 14 reserved bytes.
            w.Write("VALOR".PadRight(11, Chr(0)).ToCharArray()) : w.Write("N"c) : w.Write(0) : w.Write(New Byte() {8, 0}) : w.Write(New Byte(13) {})
            ' The header end mark 13, then the two rows and the end-of-file mark 26.
            w.Write(CByte(13)) : w.Write(" 12.5   ".ToCharArray()) : w.Write(" 30     ".ToCharArray()) : w.Write(CByte(26))
        End Using
    End Sub

    ''' <summary>Lets the control's timers run (the deferred redraw).</summary>
    Private Shared Sub Esperar(ms As Integer)
        Dim Fin As Date = Now.AddMilliseconds(ms)
        ' Timers only fire while messages are pumped, so sleeping alone would not let the deferred
        ' redraw run.
        Do While Now < Fin : Application.DoEvents() : Threading.Thread.Sleep(5) : Loop
    End Sub

    ''' <summary>A mouse event on the map area at map point (x, y).</summary>
    Private Sub Raton(Evento As String, x As Double, y As Double, Optional Boton As MouseButtons = MouseButtons.Left, Optional Delta As Integer = 0)
        ' Map coordinates become pixels through the shared Geo2DibX and Geo2DibY. The event is
        ' raised on the inner picture box through Control's protected On method, and OnClick takes
        ' plain EventArgs.
        Dim e As New MouseEventArgs(Boton, 1, CInt(SELDATIXView.Geo2DibX(x)), CInt(SELDATIXView.Geo2DibY(y)), Delta)
        GetType(Control).GetMethod("On" & Evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(GetType(SELDATIXView).GetField("_pbAreaGraf", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Vista), {If(Evento = "Click", EventArgs.Empty, e)})
    End Sub

    Private Sub Arrastrar(x0 As Double, y0 As Double, x1 As Double, y1 As Double)
        ' This is a drag as the control sees it: a move with no button, a press, a move held, then
        ' Click before MouseUp.
        Raton("MouseMove", x0, y0, MouseButtons.None) : Raton("MouseDown", x0, y0)
        Raton("MouseMove", x1, y1)
        Raton("Click", x1, y1) : Raton("MouseUp", x1, y1)
    End Sub

    Private Function Pixel(Ima As Image, x As Double, y As Double) As Integer
        Dim pb As Control = CType(GetType(SELDATIXView).GetField("_pbAreaGraf", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Vista), Control)
        ' Imagen draws the whole control, so the picture box's offset is added to the map point's
        ' pixel.
        Return CType(Ima, Bitmap).GetPixel(pb.Left + CInt(SELDATIXView.Geo2DibX(x)), pb.Top + CInt(SELDATIXView.Geo2DibY(y))).ToArgb()
    End Function

    Private Function Ventana() As Single()
        Return {Vista.MinX, Vista.MaxX, Vista.MinY, Vista.MaxY}
    End Function

    Private Function Seleccion(x As Single, y As Single, Optional x2 As Single = Single.NaN, Optional y2 As Single = Single.NaN) As Integer()
        Dim Objs() As Object = Nothing, N As Integer
        ' A lone point is passed as a zero-size box. N comes back as the last index, so N + 1
        ' objects are read, and −1 gives an empty array.
        Vista.ObjetoPunto(x, y, If(Single.IsNaN(x2), x, x2), If(Single.IsNaN(y2), y, y2), Objs, N)
        Return Enumerable.Range(0, N + 1).Select(Function(i) CInt(Objs(i).ID)).ToArray()
    End Function

    <Fact>
    Public Sub GridLoadsWithItsExtentRangeAndNearestNodeValue()
        Dim g As New SELDATIXView.Grilla(HacerGrd())
        SELDATIXView.Grillas.Add(g)
        g.Visible = True
        Assert.Equal({10.0F, 13.0F, 20.0F, 22.0F}, {g.LMinX, g.LMaxX, g.LMinY, g.LMaxY})
        Assert.Equal({0.0F, 23.0F}, {g.LMinZ, g.LMaxZ})
        ' The indexer takes the nearest node: (11.2, 21.1) is node (1, 1), 1 + 10 = 11, and (11.7,
        ' 21.6) is node (2, 2), 22. x 9 lies west of the grid.
        Assert.Equal(11.0, g(11.2F, 21.1F))
        Assert.Equal(22.0, g(11.7F, 21.6F))
        Assert.True(Double.IsNaN(g(9.0F, 21.0F)))
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        ' Extending the zoom shows the whole grid with at most half a unit of margin.
        Assert.InRange(Vista.MinX, 9.5F, 10.0F) : Assert.InRange(Vista.MaxX, 13.0F, 13.5F)
        SELDATIXView.Redibujar()
    End Sub

    <Fact>
    Public Sub AmeHazardGridLoadsWithItsScenarioAndValues()
        ' Node (i, j) holds i + 10 (j − 1) over x 10..12 and y 20..21, at unit spacing.
        Dim g As New WELTEZO.FileTypes.ModGRN(WELTEZO.FileTypes.Enumeraciones.TipoVariable.hazardtype, 3, 2, 10, 12, 20, 21, 0, 12)
        For i = 1 To 3 : For j = 1 To 2 : g.SetZValue(i, j, i + 10 * (j - 1)) : Next : Next
        Dim e As New WELTEZO.HazardGrid.EscenarioNormal("VEI 3", 0.25, 1, 1)
        e.mvarGrids(1, 1) = g
        Dim f As String = Path.Combine(Dir, "t.ame")
        WELTEZO.HazardGrid.AMENormal.WriteAME(f, WELTEZO.HazardGrid.TipoAmenaza.FlujosLava, New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA, {e})
        Dim gr As New SELDATIXView.Grilla(f)
        SELDATIXView.Grillas.Add(gr)
        gr.Visible = True
        Assert.Equal({10.0F, 12.0F, 20.0F, 21.0F}, {gr.LMinX, gr.LMaxX, gr.LMinY, gr.LMaxY})
        ' Scenario names are indexed from 0.
        Assert.Equal("VEI 3", gr.NomEscenario(0))
        Assert.Equal(0.25F, gr.Frecuencia)
        ' (11, 21) is node (2, 2), 2 + 10 = 12, and (12, 20) is node (3, 1), 3.
        Assert.Equal(12.0, gr(11.0F, 21.0F), 3)
        Assert.Equal(3.0, gr(12.0F, 20.0F), 3)
        ' Midway among the nodes 2, 3, 12 and 13, the value is their mean 7.5, so this grid is
        ' read between nodes and not from the nearest one.
        Assert.Equal(7.5, gr(11.5F, 20.5F), 3)
    End Sub

    <Fact>
    Public Sub GridPaletteContoursAndSmoothing()
        Dim g As New SELDATIXView.Grilla(HacerGrd())
        SELDATIXView.Grillas.Add(g)
        g.Visible = True
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        ' Rojo_Azul runs from blue at the lowest range to red at the highest.
        g.Paleta.AutoColor = SELDATIXView.ColDist.Rojo_Azul
        Vista.Regenerar()
        Dim Ima As Image = Vista.Imagen(False, False), Medio As Integer = Pixel(Ima, 11.5, 21)
        ' Next to node (0, 0), whose value is 0, the pixel takes the lowest colour.
        Assert.Equal(Color.Blue.ToArgb(), Pixel(Ima, 10.1, 20.1))
        Assert.Equal(Color.Red.ToArgb(), g.Paleta(g.Paleta.TotalRangos - 1).Color.ToArgb())
        Assert.NotEqual(Color.Blue.ToArgb(), Medio)

        ' Contours pass through the centres of the cells that Redibujar paints (one cell per node).
        g.Paso = 5
        ' CapIso is the grid's private contour layer.
        Dim Iso As SELDATIXView.Capa = GetType(SELDATIXView.Grilla).GetField("CapIso", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(g)
        ' Counts are last indexes, so 3 means four contours: 5, 10, 15 and 20 within 0..23.
        Assert.Equal(3, Iso.CapPoliLineas.Count)
        For i = 0 To Iso.CapPoliLineas.Count
            ' Tag holds the level: 5 and 10 lie on y 20.5, and 15 and 20 on y 21.5.
            Dim pl = Iso.CapPoliLineas(i), y As Single = If(CSng(pl.Tag) < 15, 20.5F, 21.5F)
            Assert.All(Enumerable.Range(0, pl.TotalPuntos + 1), Sub(k) Assert.Equal(y, pl(k).Y, 3))
        Next

        ' Smoothing with weight 2 changes the colour at the middle point.
        g.Ponderado = 2
        Vista.Regenerar()
        Assert.NotEqual(Medio, Pixel(Vista.Imagen(False, False), 11.5, 21))
    End Sub

    <Fact>
    Public Sub ShapefileLayerLoadsAndSelectsThePolygonUnderThePoint()
        Dim c As New SELDATIXView.Capa(HacerShp())
        ' Add returns the new layer's index, 0 for the first.
        Assert.Equal(0, SELDATIXView.Capas.Add(c))
        Assert.Equal({1.0F, 9.0F, 0.0F, 4.0F}, {c.LMinX, c.LMaxX, c.LMinY, c.LMaxY})
        ' No .dbf lies beside this .shp, so the layer has no table.
        Assert.Equal(SELDATIXView.SiNO.No, c.DatosAsociados)
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        Vista.Regenerar()
        ' (2, 2) is inside the square, and (6, 1) is inside the triangle since 6 + 1 ≤ 9. (8, 3)
        ' lies beyond its edge x + y = 9, (4, 2) falls between the figures, and the box 4.5..7 by
        ' 0.5..3.5 meets only the triangle.
        Assert.Equal({0}, Seleccion(2, 2))
        Assert.Equal({1}, Seleccion(6, 1))
        Assert.Empty(Seleccion(8, 3))
        Assert.Empty(Seleccion(4, 2))
        Assert.Equal({1}, Seleccion(4.5, 0.5, 7, 3.5))
        ' A layer that is not selectable gives nothing to a box either.
        c.Seleccionable = SELDATIXView.SiNO.No
        Assert.Empty(Seleccion(4.5, 0.5, 7, 3.5))
    End Sub

    <Fact>
    Public Sub PointShapefileWithoutIndexPlacesEveryPoint()
        ' 1100 points at (i / 10, i / 10) and no .shx, which leaves room for 1001 figures at first.
        Dim f As String = Path.Combine(Dir, "p.shp")
        Using w As New BinaryWriter(File.Create(f))
            ' The file length is 50 + 14 × 1100 words: a 100-byte header, then 1100 records of 8
            ' header bytes and 20 content bytes (type and two doubles), which is the 10 words
            ' written per record. Shape type 1 is point.
            BE(w, 9994) : For i = 1 To 5 : BE(w, 0) : Next : BE(w, 50 + 14 * 1100) : w.Write(1000) : w.Write(1)
            For Each d As Double In {0, 0, 109.9, 109.9, 0, 0, 0, 0} : w.Write(d) : Next
            For i As Integer = 0 To 1099
                BE(w, i + 1) : BE(w, 10) : w.Write(1) : w.Write(i / 10) : w.Write(i / 10)
            Next
        End Using
        Dim c As New SELDATIXView.Capa(f)
        ' 1099 is the last index of 1100 points, so every point loads beyond the first 1001 slots.
        Assert.Equal(1099, c.CapCirculos.Count)
        ' Point 1050 sits at 1050 / 10 = 105 on both axes.
        Assert.Equal(105.0, (c.CapCirculos(1050).MinX + c.CapCirculos(1050).MaxX) / 2, 3)
    End Sub

    <Fact>
    Public Sub ShapefileWithDbfLoadsItsFiguresWhenTheTableCannotBeRead()
        Dim shp As String = HacerShp()
        HacerDbf(shp)
        Dim c As New SELDATIXView.Capa(shp)
        Assert.Equal(0, SELDATIXView.Capas.Add(c))
        ' Count 1 is the last index, so both figures load even though the table does not.
        Assert.Equal(1, c.CapPoliLineas.Count)
        Assert.Equal(SELDATIXView.SiNO.No, c.DatosAsociados)
    End Sub

    <Fact>
    Public Sub LayersReorderAndRemove()
        Dim c() As SELDATIXView.Capa = {New SELDATIXView.Capa(HacerShp("a")), New SELDATIXView.Capa(HacerShp("b")), New SELDATIXView.Capa(HacerShp("c"))}
        For Each k In c : SELDATIXView.Capas.Add(k) : Next
        ' OrdenRedib is the shared drawing order of layer indexes.
        Dim Orden = Function() CType(GetType(SELDATIXView.ColeccionCapas).GetField("OrdenRedib", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Integer())
        SELDATIXView.Capas.AlFondo(2)
        Assert.Equal({2, 1, 0}, Orden())
        SELDATIXView.Capas.AlFrente(2)
        Assert.Equal({0, 1, 2}, Orden())
        ' A layer can be moved by its index or by the object itself.
        SELDATIXView.Capas.AlFondo(c(2))
        Assert.Equal({2, 0, 1}, Orden())
        ' Removing c(1) moves c(2) from index 2 to 1. The order is renumbered and keeps it first,
        ' giving {1, 0}, and Count 1 means two layers remain.
        SELDATIXView.Capas.Remove(c(1))
        Assert.Equal(1, SELDATIXView.Capas.Count)
        Assert.Same(c(2), SELDATIXView.Capas(1))
        Assert.Equal({1, 0}, Orden())
    End Sub

    <Fact>
    Public Sub OverviewMapShowsItsLayersAndMovesTheMainView()
        Dim c As New SELDATIXView.Capa(HacerShp())
        SELDATIXView.Capas.Add(c)
        ' Aerea shows the layer on the overview map as well.
        c.Aerea = SELDATIXView.SiNO.Si
        Dim pb As New PictureBox With {.Size = New Size(90, 60), .BackColor = Color.White}
        Frm.Controls.Add(pb) : pb.BringToFront()
        ' The overview is shared, so it is set back to Nothing at the end.
        SELDATIXView.VistaAerea = New SELDATIXView.VisAer(pb)
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        Vista.Regenerar()
        Dim Ima As Bitmap = CType(pb.Image, Bitmap)
        ' Only the top 50 of the 60 pixel rows are scanned for a drawn, non-white pixel.
        Assert.Contains(Enumerable.Range(0, 90).SelectMany(Function(x) Enumerable.Range(0, 50).Select(Function(y) Ima.GetPixel(x, y).ToArgb())), Function(p) p <> Color.White.ToArgb())
        SELDATIXView.VistaAerea.Herramienta = SELDATIXView.VisAer.ComandosAerea.PuntoVisual
        ' With PuntoVisual, releasing at the overview point (45, 25) recentres the main view at
        ' (5, 2), the middle of the figures' extent x 1..9 and y 0..4.
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pb, {New MouseEventArgs(MouseButtons.Left, 1, 45, 25, 0)})
        Assert.Equal(5.0, (Vista.MinX + Vista.MaxX) / 2, 0) : Assert.Equal(2.0, (Vista.MinY + Vista.MaxY) / 2, 0)
        Assert.InRange(Vista.MaxX - Vista.MinX, 0.001, 0.01)
        Dim pb2 As New PictureBox With {.Size = New Size(150, 110)}
        ' Assigning a new picture box resizes the overview's image to that box.
        SELDATIXView.VistaAerea.AreaDibujo = pb2
        Assert.Equal(150, pb2.Image.Width)
        SELDATIXView.VistaAerea = Nothing
    End Sub

    <Fact>
    Public Sub ToolsZoomPanMeasureSelectAndRaiseMouseEvents()
        SELDATIXView.Capas.Add(New SELDATIXView.Capa(HacerShp()))
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        Vista.Regenerar()
        Dim V() As Single = Ventana(), Ancho As Single = V(1) - V(0)
        Vista.Herramienta = SELDATIXView.Comandos.ZoomMas
        ' ZoomMas narrows the width to 0.8 of its value about the same centre.
        Assert.Equal(Ancho * 0.8, Vista.MaxX - Vista.MinX, 2)
        Assert.Equal((V(0) + V(1)) / 2, (Vista.MinX + Vista.MaxX) / 2, 2)

        Vista.Herramienta = SELDATIXView.Comandos.ZoomVentana
        Assert.Equal(SELDATIXView.Comandos.ZoomVentana, Vista.Herramienta)
        ' A window from (5, 0) to (7, 2) centres the view at (6, 1) with a height near 2.
        Arrastrar(5, 0, 7, 2)
        Assert.Equal(6.0, (Vista.MinX + Vista.MaxX) / 2, 1) : Assert.Equal(1.0, (Vista.MinY + Vista.MaxY) / 2, 1)
        Assert.InRange(Vista.MaxY - Vista.MinY, 1.9, 2.1)

        Vista.Herramienta = SELDATIXView.Comandos.MoverVenta
        V = Ventana()
        ' Moving the mouse 0.5 left and 0.5 up drags the map along, shifting the window 0.5 right
        ' and 0.5 down.
        Arrastrar(6, 1, 5.5, 1.5)
        Assert.Equal(V(0) + 0.5, Vista.MinX, 1) : Assert.Equal(V(2) - 0.5, Vista.MinY, 1)

        V = Ventana()
        ' One wheel notch of 120 widens the view by 1.12.
        Raton("MouseWheel", 6, 1, MouseButtons.None, 120)
        Assert.Equal((V(1) - V(0)) * 1.12, Vista.MaxX - Vista.MinX, 1)
        ' Waiting lets the redraw the wheel deferred finish before the next step.
        Esperar(700)

        Vista.Herramienta = SELDATIXView.Comandos.MedirDistancia
        Assert.Equal(SELDATIXView.Comandos.MedirDistancia, Vista.Herramienta)
        Vista.Herramienta = SELDATIXView.Comandos.ZoomDinamico
        Assert.Equal(SELDATIXView.Comandos.ZoomDinamico, Vista.Herramienta)
        V = Ventana()
        ' Alto is the view's height in pixels, and Sube is a quarter of the height in map units.
        Dim Alto As Double = SELDATIXView.Geo2DibY(V(2)) - SELDATIXView.Geo2DibY(V(3)), Sube As Double = (V(3) - V(2)) / 4
        Arrastrar(6, 1, 6, 1 + Sube)
        ' Dragging up by a quarter of the height widens the view by 1 + 0.05 × 0.25 = 1.0125.
        Assert.Equal((V(1) - V(0)) * (1 + 0.05 * Alto / 4 / Alto), Vista.MaxX - Vista.MinX, 2)
        Esperar(200)

        Dim Sel As Object() = Nothing, Clic As PointF, Mov As PointF
        Dim hSel As SELDATIXView.SelObjEventHandler = Sub(n As Integer, x As Single, y As Single, ByRef o() As Object) Sel = o
        Dim hClic As SELDATIXView.ClickMouseEventHandler = Sub(x, y, b) Clic = New PointF(x, y)
        Dim hMov As SELDATIXView.ChangeMouseEventHandler = Sub(x, y, m) Mov = New PointF(x, y)
        ' These events are shared, so the handlers are removed in Finally even if a step throws.
        AddHandler SELDATIXView.SelObj, hSel : AddHandler SELDATIXView.ClickMouse, hClic : AddHandler SELDATIXView.ChangeMouse, hMov
        Try
            Vista.Herramienta = SELDATIXView.Comandos.Seleccion
            Vista.Regenerar()
            Arrastrar(6, 1, 6, 1)
        Finally
            RemoveHandler SELDATIXView.SelObj, hSel : RemoveHandler SELDATIXView.ClickMouse, hClic : RemoveHandler SELDATIXView.ChangeMouse, hMov
        End Try
        ' The click at (6, 1) selects the triangle, ID 1, and both mouse events report that map
        ' point.
        Assert.Equal(1, Sel.Length) : Assert.Equal(1, CInt(Sel(0).ID))
        Assert.Equal(6.0, Clic.X, 1) : Assert.Equal(1.0, Clic.Y, 1) : Assert.Equal(6.0, Mov.X, 1)
    End Sub

    <Fact>
    Public Sub ImageExportShowsFillBackgroundAndCalculationPoint()
        Dim c As New SELDATIXView.Capa(HacerShp())
        SELDATIXView.Capas.Add(c)
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        ' With Transparencia 1 the square is painted solid red over the lime background.
        c.Transparencia = 1 : c.Relleno = Color.Red
        Vista.BackColorPlano = Color.Lime
        Dim Punto As Boolean = False
        Dim h As SELDATIXView.CambioPuntoEventHandler = Sub() Punto = True
        AddHandler SELDATIXView.CambioPunto, h
        ' With ActivarPunto set, a click sets PuntoCalculo and raises the shared CambioPunto.
        Vista.ActivarPunto = True
        Arrastrar(4, 3, 4, 3)
        RemoveHandler SELDATIXView.CambioPunto, h
        Assert.True(Punto)
        Assert.Equal(4.0, Vista.PuntoCalculo.X, 1) : Assert.Equal(3.0, Vista.PuntoCalculo.Y, 1)
        Vista.Regenerar()
        ' The second flag draws the calculation point, which is red at (4, 3) here and lime in the
        ' image drawn without it.
        Dim Ima As Image = Vista.Imagen(False, True)
        Assert.Equal(Color.Red.ToArgb(), Pixel(Ima, 2, 2))
        Assert.Equal(Color.Lime.ToArgb(), Pixel(Ima, 4, 1))
        Assert.Equal(Color.Red.ToArgb(), Pixel(Ima, 4, 3))
        Assert.Equal(Color.Lime.ToArgb(), Pixel(Vista.Imagen(False, False), 4, 3))
    End Sub

    <Fact>
    Public Sub UndoAndRedoRestoreTheViews()
        SELDATIXView.Capas.Add(New SELDATIXView.Capa(HacerShp()))
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        Vista.Regenerar()
        Dim V1() As Single = Ventana()
        Vista.Herramienta = SELDATIXView.Comandos.ZoomMas
        Vista.Regenerar()
        Dim V2() As Single = Ventana()
        ' Undo returns to the extended view, and redo returns to the zoomed one.
        Vista.Deshacer()
        Assert.Equal(V1, Ventana())
        Vista.ReaHacer()
        Assert.Equal(V2, Ventana())
    End Sub

    <Fact>
    Public Sub ViewProjectSavesAndReopens()
        SELDATIXView.Capas.Add(New SELDATIXView.Capa(HacerShp()))
        SELDATIXView.Capas.Add(New SELDATIXView.Capa(HacerShp("b")))
        SELDATIXView.Grillas.Add(New SELDATIXView.Grilla(HacerGrd()))
        SELDATIXView.Grillas.Add(New SELDATIXView.Grilla(HacerGrd()))
        SELDATIXView.Capas(0).Nombre = "Lotes"
        Vista.Herramienta = SELDATIXView.Comandos.ZoomExtender
        Dim Ventana() As Single = {Vista.MinX, Vista.MaxX, Vista.MinY, Vista.MaxY}
        Dim f As String = Path.Combine(Dir, "v.sdx")
        Vista.Save(f, 1)
        Vista.Close()
        ' Close empties the shared layer list, and −1 is the last index of an empty list.
        Assert.Equal(-1, SELDATIXView.Capas.Count)
        Assert.True(Vista.Open(f, 1, 1))
        ' Count 1 is a last index, so both layers and both grids come back.
        Assert.Equal(1, SELDATIXView.Capas.Count) : Assert.Equal(1, SELDATIXView.Grillas.Count)
        Assert.Equal("Lotes", SELDATIXView.Capas(0).Nombre)
        Assert.Equal(Ventana, {Vista.MinX, Vista.MaxX, Vista.MinY, Vista.MaxY})
        Vista.Regenerar()
        Assert.Equal(11.0, SELDATIXView.Grillas(0)(11.2F, 21.1F))
        ' Both layers hold the same square at (2, 2), so the point selects two objects, each with
        ' ID 0.
        Assert.Equal({0, 0}, Seleccion(2, 2))
    End Sub
End Class
