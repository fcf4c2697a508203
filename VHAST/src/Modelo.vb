''' <summary>
''' Clase que representa un modelo en la arquitectura hecha para VHAST. Un modelo no es solamente
''' un script, no es una colección de parámetros, no es una ventana gráfica, no es un algoritmo, 
''' es la recolección balanceada de todas estas cosas que hacen que un productor de información
''' trabaje.
''' </summary>
''' <remarks></remarks>
Public Class Modelo
    Implements IModelo

    ''' <summary>
    ''' One table holds both simple and compound parameters, so a name must be unique across both.
    ''' </summary>
    Private parametros As Hashtable

    Public Sub New()
        Me.parametros = New Hashtable
    End Sub

    Public Sub agregarParametro(ByVal descripcion As String, ByVal valor As String) Implements IModelo.agregarParametro
        ' Hashtable.Add throws on a duplicate key, so a parameter cannot be set twice. Keys are
        ' case-sensitive.
        Me.parametros.Add(descripcion, valor)
    End Sub

    Public Function darParametro(ByVal descripcion As String) As String Implements IModelo.darParametro
        ' A missing key returns Nothing. CStr fails on a compound value that cannot be converted
        ' to text.
        Return CStr(Me.parametros(descripcion))
    End Function

    Public Sub agregarParametroCompuesto(ByVal descripcion As String, ByVal valor As Object) Implements IModelo.agregarParametroCompuesto
        Me.parametros.Add(descripcion, valor)
    End Sub

    Public Function darParametroCompuesto(ByVal descripcion As String) As Object Implements IModelo.darParametroCompuesto
        Return Me.parametros(descripcion)
    End Function
End Class
