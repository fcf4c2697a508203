''' <summary>
''' Declares a store of named parameters, looked up by description, holding either plain strings or
''' arbitrary objects.
''' </summary>
Public Interface IModelo

    Function darParametro(ByVal descripcion As String) As String

    Sub agregarParametro(ByVal descripcion As String, ByVal valor As String)

    Function darParametroCompuesto(ByVal descripcion As String) As Object
    Sub agregarParametroCompuesto(ByVal descripcion As String, ByVal valor As Object)
End Interface
