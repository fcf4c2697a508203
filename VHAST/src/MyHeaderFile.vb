''' <summary>
''' Holds twelve distinct integer codes, 1 through 12, named for stages such as presentation,
''' topography, vents, VEI rates, product, calculation, wind field, metadata, exports and volcanoes.
''' </summary>
Public Class MyHeaderFile
    Public Const Presentacion As Integer = 1
    Public Const Topografia As Integer = 2
    Public Const Ventosas As Integer = 3
    Public Const TasaVEI As Integer = 4
    Public Const Producto As Integer = 5
    Public Const Calcular As Integer = 6
    Public Const TipoAnalisis As Integer = 7
    Public Const CampoViento As Integer = 8
    Public Const Metadatos As Integer = 9
    Public Const ExportarGrid As Integer = 10
    Public Const ExportarSurfer As Integer = 11
    Public Const Volcanes As Integer = 12

End Class
