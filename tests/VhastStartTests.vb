Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Xunit

''' <summary>VHAST's start job: the program's own Main form (My.Forms.Main) is shown, its Load runs
''' the splash and Start() with the data files shipped beside the exe.</summary>
Public Class VhastStartTests

    Private Shared Function FormaPrincipal() As VHAST.Main
        ' A Main left by another test is disposed, so that Load runs on a new one as at the program's start.
        Principal = Nothing
        Return Principal
    End Function

    <Fact>
    Public Sub StartShowsFirstCountryVolcanoesTreeAndMap()
        Dim dirApp As String = Path.GetDirectoryName(GetType(VHAST.Main).Assembly.Location)
        Directory.CreateDirectory("C:/VTemp")
        Dim main As VHAST.Main = FormaPrincipal()
        main.Show()
        Application.DoEvents()

        ' The first country of VPVA is the one whose volcanoes Start() lists, in Vol.xml order.
        Dim pais As String = File.ReadAllLines(Path.Combine(dirApp, "VPVA"))(0)
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(dirApp, "Vol.xml"))
        Dim esperados As New List(Of String)
        Dim descripcion As String = Nothing
        For Each v As XmlElement In doc.GetElementsByTagName("Volcan")
            If v.ChildNodes(0).InnerText <> pais Then Continue For
            esperados.Add(v.ChildNodes(1).InnerText)
            If descripcion Is Nothing Then descripcion = v.ChildNodes(8).InnerText
        Next
        Assert.NotEmpty(esperados)
        Assert.Equal(pais, main.weltezo.PasiActual)
        Dim lista As ListBox = CType(Miembro(main.panelVolcanes, "ListVolcanes"), ListBox)
        Assert.Equal(esperados, lista.Items.Cast(Of VHAST.Volcan)().Select(Function(v) v.Nombre).ToList())
        ' The first volcano is selected and its data (with its photo from img\) fill the pane.
        Assert.Equal(descripcion, CType(Miembro(main.panelVolcanes, "TextBoxDesc"), TextBox).Text)
        Assert.NotNull(CType(Miembro(main.panelVolcanes, "PictureBoxFotos"), PictureBox).Image)

        ' Configuration tree from the NodeText resources, map control in the map pane.
        Dim arbol As TreeView = CType(Miembro(main, "TreeView1"), TreeView)
        Assert.Equal({"Topography", "Analysis", "Vents", "VEI exceedance rate", "Products"}, arbol.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Dim mapa As SplitContainer = CType(Miembro(main, "SplitContainerVol"), SplitContainer)
        Assert.Contains(Miembro(main, "SELDATIXView1"), mapa.Panel1.Controls.Cast(Of Object)())
    End Sub
End Class
