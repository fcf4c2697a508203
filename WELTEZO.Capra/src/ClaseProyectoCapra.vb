''' <summary>
''' A loss project on an exposure file: a shapefile whose table (.dbf next to it) gives for each
''' element the vulnerability key CLAVE and the exposed values FISICO (physical) and HUMANO (human).
''' </summary>
Public Class ClaseProyectoCapra
    Private Shared ReadOnly CamposExposicion() As String = {"CLAVE", "FISICO", "HUMANO"}
    Private Tabla As IO.FileStream
    Private Errores As New ArrayList

    ''' <summary>Checks the exposure file and returns its errors; none means it can be used.</summary>
    Public Function ValidaArchivoExposicion(ByVal Archivo As String) As ArrayList
        Close()
        Errores = New ArrayList
        Dim Dbf As String = IO.Path.ChangeExtension(Archivo, ".dbf")
        If Not IO.File.Exists(Archivo) Then Errores.Add("No existe el archivo de exposición " & Archivo)
        If Not IO.File.Exists(Dbf) Then
            Errores.Add("No existe la tabla " & Dbf)
            Return Errores
        End If
        Tabla = New IO.FileStream(Dbf, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim Lector As New IO.BinaryReader(Tabla)
        ' dBase header: record count at 4, header and record lengths at 8 and 10, then 32-byte field descriptors up to &H0D.
        Tabla.Position = 4
        Dim NumRegistros As Integer = Lector.ReadInt32
        Dim LargoCabeza As Integer = Lector.ReadInt16
        Dim LargoRegistro As Integer = Lector.ReadInt16
        Dim Nombres As New List(Of String), Inicios As New List(Of Integer), Largos As New List(Of Integer)
        Dim Inicio As Integer = 1
        Tabla.Position = 32
        Do While Tabla.Position + 32 <= LargoCabeza
            Dim Descriptor() As Byte = Lector.ReadBytes(32)
            If Descriptor(0) = &HD Then Exit Do
            Nombres.Add(Text.Encoding.ASCII.GetString(Descriptor, 0, 11).TrimEnd(Chr(0), " "c).ToUpper)
            Inicios.Add(Inicio)
            Largos.Add(Descriptor(16))
            Inicio += Descriptor(16)
        Loop
        For Each Campo As String In CamposExposicion
            If Not Nombres.Contains(Campo) Then Errores.Add("Falta el campo " & Campo)
        Next
        If Errores.Count > 0 Then Return Errores
        If NumRegistros = 0 Then Errores.Add("El archivo no tiene elementos")
        For R As Integer = 1 To NumRegistros
            Tabla.Position = LargoCabeza + CLng(R - 1) * LargoRegistro
            Dim Registro As String = Text.Encoding.Default.GetString(Lector.ReadBytes(LargoRegistro))
            If Registro.Length < LargoRegistro OrElse Registro(0) = "*"c Then Continue For
            For C As Integer = 0 To 2
                Dim K As Integer = Nombres.IndexOf(CamposExposicion(C))
                Dim Valor As String = Registro.Substring(Inicios(K), Largos(K)).Trim
                Dim Numero As Double
                If C = 0 Then
                    If Valor = "" Then Errores.Add("Elemento " & R & ": sin " & CamposExposicion(C))
                ElseIf Not Double.TryParse(Valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Numero) OrElse Numero < 0 Then
                    Errores.Add("Elemento " & R & ": " & CamposExposicion(C) & " no es un valor válido (" & Valor & ")")
                End If
            Next
        Next
        Return Errores
    End Function

    Public Sub Clear()
        Errores = New ArrayList
    End Sub

    ''' <summary>Releases the exposure table.</summary>
    Public Sub Close()
        If Tabla IsNot Nothing Then Tabla.Close()
        Tabla = Nothing
    End Sub
End Class
