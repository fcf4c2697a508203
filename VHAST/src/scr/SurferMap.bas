'SurferMap.bas: the Surfer Scripter script that VHAST's Surfer export copies to C:\VTemp and runs as
'  "<scripter>" -x C:\VTemp\SurferMap.bas
'It builds the hazard map from the files the export writes to C:\VTemp:
'  MapConfig.dat       three lines True/False (lava, pyroclastic, ash contours), then the plot file (.srf)
'  3DSurfaceTopo.grd   the topography, drawn as a 3D surface
'  ContourL.grd, ContourP.grd, ContourC.grd   the hazard grids, drawn as contour maps when their flag is True
Sub Main
	Dim Flags(1 To 3) As String, PlotFile As String, i As Integer
	Open "C:\VTemp\MapConfig.dat" For Input As #1
	For i = 1 To 3
		Line Input #1, Flags(i)
	Next i
	Line Input #1, PlotFile
	Close #1
	Set SurferApp = CreateObject("Surfer.Application")
	Set Plot = SurferApp.Documents.Add(srfDocPlot)
	Plot.Shapes.AddSurface(GridFileName:="C:\VTemp\3DSurfaceTopo.grd")
	If Flags(1) = "True" Then Plot.Shapes.AddContourMap(GridFileName:="C:\VTemp\ContourL.grd")
	If Flags(2) = "True" Then Plot.Shapes.AddContourMap(GridFileName:="C:\VTemp\ContourP.grd")
	If Flags(3) = "True" Then Plot.Shapes.AddContourMap(GridFileName:="C:\VTemp\ContourC.grd")
	Plot.SaveAs(FileName:=PlotFile)
	SurferApp.Quit
End Sub
