''' <summary>
''' Holds descriptive data for one volcano, all set through the constructor, with the maximum VEI
''' kept within 0 to 8.
''' </summary>
Public Class Volcan

    Private _maximoVEI As Integer

    Public Property Pais As String
    Public Property Nombre As String
    Public Property TipoEstructura As String
    Public Property TipoErupcion As String
    Public Property TipoActividad As String
    Public Property MaximoVEI As Integer
        Get
            Return _maximoVEI
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values are dropped silently, leaving the previous value, which is 0 for
            ' a new object.
            If value >= 0 AndAlso value <= 8 Then
                _maximoVEI = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The date is kept as free text; no format is enforced.
    ''' </summary>
    Public Property FechaUltimaActividad As String
    Public Property RutaFoto As String
    Public Property Descripcion As String


    Public Sub New(ByVal paisPrm As String, ByVal nombrePrm As String, ByVal tipoEstructuraPrm As String, ByVal tipoErupcionPrm As String, _
        ByVal tipoActividadPrm As String, ByVal maximoVEIPrm As Integer, _
        ByVal fechaUltimaActividadPrm As String, _
        ByVal rutafotoPrm As String, ByVal descripcionPrm As String)

        Me.Pais = paisPrm
        Me.Nombre = nombrePrm
        Me.TipoEstructura = tipoEstructuraPrm
        Me.TipoErupcion = tipoErupcionPrm
        Me.TipoActividad = tipoActividadPrm
        ' Assigning through the property applies the range check here too: passing 9 leaves
        ' MaximoVEI at 0.
        Me.MaximoVEI = maximoVEIPrm
        Me.FechaUltimaActividad = fechaUltimaActividadPrm
        Me.RutaFoto = rutafotoPrm
        Me.Descripcion = descripcionPrm
    End Sub


End Class
