''' <summary>
''' Declares a product panel's iterations, analysis mode, intensity, model output and chart refresh.
''' </summary>
Public Interface IPanelProducto

    Function getIteraciones() As Integer
    Sub setProbabilista()
    Sub setDeterminista()
    Function getIntensidad() As Double
    Sub getModelo(ByRef modelo As Modelo)
    Sub actualizargrafica()
End Interface
