''' <summary>
''' Holds only a private topography grid that no member uses.
''' </summary>
Public Class Proyecto
    Private _TopoFile As WELTEZO.FileTypes.ModGRN
End Class
