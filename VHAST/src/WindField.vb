''' <summary>
''' Holds one wind field: a speed per height level, a frequency, a direction, a name and a table U.
''' FillUTable copies heights, speeds and directions into U, so speeds must be set before it is
''' called.
''' </summary>
Public Class WindField

    Private _Vel() As Double
    Private _Frequency As Double
    Private _Direction As Double
    Private _Name As String
    Private _U(,) As Double
    Private Const NP As Integer = 2

    Public Sub New(ByVal NH As Integer, ByVal ID As Integer)
        ' ReDim to NH allocates indexes 0 to NH, so there are NH + 1 levels and U has NH + 1 rows
        ' of three columns.
        ReDim _Vel(NH)
        ' The integer ID is stored converted to text.
        Name = ID
        ReDim _U(NH, 2)
    End Sub

    ReadOnly Property U() As Double(,)
        Get
            Return _U
        End Get
    End Property
    Default Property Velocidad(ByVal Idx As Integer) As Double
        Get
            Return _Vel(Idx)
        End Get
        Set(ByVal Value As Double)
            _Vel(Idx) = Value
        End Set
    End Property

    Property Frequency() As Double
        Get
            Return _Frequency
        End Get
        Set(ByVal Value As Double)
            _Frequency = Value
        End Set
    End Property

    Property Direction() As Double
        Get
            Return _Direction
        End Get
        Set(ByVal Value As Double)
            _Direction = Value
        End Set
    End Property

    Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Sub FillUTable(ByVal Height() As Double)
        'Esta subrutina se usa sólo para los vientos homogéneos.

        Dim i As Integer

        For i = LBound(_U, 1) To UBound(_U, 1)
            ' Column 0 holds height, 1 speed and 2 direction; Height needs at least NH + 1
            ' entries.
            _U(i, 0) = Height(i)
            '            Velocidad
            _U(i, 1) = Velocidad(i)
            '            Direccion
            _U(i, 2) = Direction
        Next i
    End Sub

    Sub FillUTable(ByVal Height() As Double, ByVal newDirection As Double())
        'Esta subrutina se usa sólo para los vientos inhomogéneos.

        Dim i As Integer

        For i = LBound(_U, 1) To UBound(_U, 1)
            ' Unlike the single-direction overload, heights are multiplied by 1000 here, so 2.5 is
            ' stored as 2500; newDirection needs NH + 1 entries.
            _U(i, 0) = Height(i) * 1000
            '            Velocidad
            _U(i, 1) = Velocidad(i)
            '            Direccion
            _U(i, 2) = newDirection(i)
        Next i
    End Sub

End Class
