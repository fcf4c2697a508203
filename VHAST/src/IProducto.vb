' Declares a product that runs an analysis over a ModGRN topography from a vent point at a given
' intensity, with an optional accumulate flag and field index, and exposes a field count,
' per-field frequencies and result grids.
Imports WELTEZO.FileTypes
Imports Crisis.Geometry

Public Interface IProducto
    Function darTipoProducto() As String

    ReadOnly Property FieldCount() As Integer

    Default ReadOnly Property FieldFrequency(ByVal FieldID As Integer) As Double
    Sub SetFieldID(ByVal newID As Integer)
    Sub correrAnalisis(ByVal topo As ModGRN, ByVal vent As PointType, ByVal intensidad As Double, Optional ByVal acumulativo As Boolean = False, Optional ByVal FieldIdx As Integer = 0)

    Sub setModelo(ByVal modelo As IModelo)

    Sub setvolumen(ByVal VEI As Integer)
    Sub saveGrid(ByVal fileName As String)
    Function getGrid() As ModGRN
    Function getGridAdicional() As ModGRN
    Sub cleanAcumulativo()
End Interface
