' Gathers general helpers used across the program: splitting and checking file names, making
' temporary copies of database files, converting between number bases, cleaning strings, timing,
' auto-completing a combo box and evaluating algebraic expressions. BuscaReemplaza does the text
' substitution for ValNum, NomDirCorto, ArregloCodIndx and Evaluar, and NombreFILE splits paths
' for NomSeguroDBF and NomDirCorto. Evaluar turns its text into a token array and then reduces the
' innermost parenthesised group again and again through ordered operator passes. It uses Check to
' spot tokens that are not numbers and reports problems through TipErrorEvaluar. The only state
' kept between calls is the static copy table in NomSeguroDBF and the timestamp field read by
' Intervalo.
Imports System.IO
Imports System.Windows.Forms

Module modManFiles

    ''' <summary>
    ''' Codes written to Evaluar's ByRef ErrorInfo. Every value except Ninguno is negative. Only the
    ''' repeated-decimal-point failure also returns its code as the result (-1). Every other failure
    ''' leaves the result at 0, so callers must test ErrorInfo and not the returned number.
    ''' </summary>
    Public Enum TipErrorEvaluar As Short

        '#################################################################################################################################
        '# EN EVALUAR SE CONTROLA EL VALOR DE ERR.NUMBER DESPUES DE SUBPROCESOS CRITICOS PARA DETECTAR ERRORES , LOS ERRORES QUE PUEDEN 
        '# PRODUCIRSE ESTA LISTADOS EN ESTE ENUM DE ERRORES, ASI EVALUAR SE ASEGURA QUE SIEMPRE DEVUELVA UN VALOR NUMERICO O DE ERROR
        '# TAIS Y CAPRA USAN EL ENUM TIPERRORELAR Y SUS RESPECTIVOS VALORES, NO MODIFICARLOS SIN AUTORIZACION Y LIBERACION PREVIAS.
        '#################################################################################################################################

        Ninguno = 0
        Numero_Invalido = -1
        Termino_No_Identificado = -2
        Parentesis_no_Cerrados = -3
        Tipo_Dato_No_Identificado = -4
    End Enum

    '____________________________________________________________
    'FUNCIONES API
    Public Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As UShort

    ''' <summary>
    ''' Returns True while the given key or mouse button is held down at the moment of the call,
    ''' read through the Win32 asynchronous key state.
    ''' </summary>
    Public Function KeyStatus(ByVal Key As Keys) As Boolean
        ' When the system has the mouse buttons swapped, the requested logical button is mapped to
        ' the other physical button, so asking for LButton still reports the primary button.
        If Key = Keys.LButton AndAlso My.Computer.Mouse.ButtonsSwapped = True Then
            Key = Keys.RButton
        ElseIf Key = Keys.RButton AndAlso My.Computer.Mouse.ButtonsSwapped = True Then
            Key = Keys.LButton
        End If
        ' GetAsyncKeyState sets the top bit (bit 15, value 32768) while the key is down, so
        ' masking with 1 << 15 keeps only that flag and drops the low "pressed since last call"
        ' bit.
        Return CBool(GetAsyncKeyState(CInt(Key)) And 1 << 15)
    End Function

    '____________________________________________________________
    'FUNCION   :  NomFileValido
    'OBJETO    :  Determina si el Nombre de archivo incluye rutas válidas
    '____________________________________________________________
    Public Function NomFileValido(ByVal Nombre As String) As Boolean
        ' L walks every character that the platform reports as illegal in a path.
        Dim L As Char
        Dim I As Integer

        ' An empty name is rejected before the character scan, which would otherwise accept it.
        If Nombre = "" Then
            NomFileValido = False
            Exit Function
        End If
        ' Checks only GetInvalidPathChars, so characters such as '*' or '?' that are invalid only
        ' in a file name part can still pass.
        For Each L In Path.GetInvalidPathChars
            If InStr(Nombre, CStr(L)) > 0 Then
                NomFileValido = False
                Exit Function
            End If
        Next L
        NomFileValido = True
    End Function
    '____________________________________________________________
    'FUNCION   :  CARADIVAL
    'OBJETO    :  Convierte un número a dígitos en el rango 0-9;A-Z
    '____________________________________________________________
    Public Function CARADIVAL(ByVal Num As Integer) As Char
        ' Maps 0-9 to Chr(48..57) ("0".."9") and 10-35 to Chr(65..90) ("A".."Z"), e.g. 15 gives
        ' Chr(70) "F". The range 36-60 uses offset 72, so 36 gives Chr(108). Anything from 61 up
        ' returns a null character.
        If Num < 10 Then
            CARADIVAL = Chr(48 + Num)
        ElseIf Num >= 10 And Num < 10 + 10 + 16 Then
            CARADIVAL = Chr(55 + Num)
        ElseIf Num >= 10 + 10 + 16 And Num < 10 + 10 + 16 + 25 Then
            CARADIVAL = Chr(72 + Num)
        Else
            CARADIVAL = vbNullChar
        End If
    End Function
    '____________________________________________________________
    'FUNCION   :  FileDisponible
    'OBJETO    :  Comprueba si el archivo está en uso
    '____________________________________________________________
    Public Function FileDisponible(ByVal Nombre As String) As Boolean
        Dim NumFile As Integer
        Dim Er As Exception
        Dim Existia As Boolean
        ' An invalid or empty name is reported as unavailable without touching the disk.
        If Not NomFileValido(Nombre) Then
            FileDisponible = False
            Exit Function
        End If
        ' FreeFile returns a legacy file channel number not currently open, needed by FileOpen
        ' below.
        NumFile = FreeFile()    '' Numero de canal libre
        Try
            Existia = My.Computer.FileSystem.FileExists(Nombre)
            ' Opening in Append mode needs write access and fails while another process holds the
            ' file locked. It does not truncate, so an existing file keeps its content.
            FileOpen(NumFile, Nombre, OpenMode.Append)
            FileClose(NumFile)
            ' Append creates the file when it was absent, so that file is deleted again to leave
            ' the disk as it was.
            If Not Existia Then My.Computer.FileSystem.DeleteFile(Nombre)
            FileDisponible = True
        Catch Er
            ' Any exception from the open, close or delete is read as "in use" and yields False.
            FileDisponible = False
        End Try
    End Function
    '___________________________________________________
    'FUNCION   :  NomSeguroDBF
    'OBJETO    :  Si el nombre es muy largo para el SGBD
    '           o no es válido devuelve una copia con un
    '           nombre más corto
    '___________________________________________________
    Public Function NomSeguroDBF(ByVal Original As String, Optional ByVal Crear As Boolean = False) As String
        ' Returns the path of a private copy of Original in a temp subfolder, reusing an earlier
        ' copy while the source's last-write time is unchanged. A missing Original gives an empty
        ' string.
        Dim I As Integer
        ' Cache kept for the life of the process: row 0 holds the original path, row 1 the copy
        ' path and row 2 the source's last-write time as an OLE date. It starts with zero columns,
        ' so UBound(LC, 2) is -1 until the first copy.
        Static LC(2, -1) As String
        Dim Nombre As String
        Dim Att As FileInfo
        Dim Dir As String
        Dim Carpeta As String
        ' A missing source returns an empty string and adds nothing to the cache.
        If Not My.Computer.FileSystem.FileExists(Original) Then
            NomSeguroDBF = ""
            Exit Function
        Else
            NomSeguroDBF = ""
            Nombre = NombreFILE(Original)
            ' Because the test ends in Or True, this branch runs for every existing file, so every
            ' call either reuses a cached copy or makes a new one.
            If Len(Nombre) > 8 + 1 + 3 Or InStr(Nombre, " ") > 0 Or True Then
                Att = My.Computer.FileSystem.GetFileInfo(Original)
                For I = 0 To UBound(LC, 2)
                    ' A cache hit needs both the same path (compared without case) and the same
                    ' write time. Editing the source changes the time, so a fresh copy is made and
                    ' a new column is added while the old one stays.
                    If UCase(LC(0, I)) = UCase(Original) AndAlso UCase(LC(2, I)) = UCase(Att.LastWriteTime.ToOADate) Then
                        'EXISTE UNA DUPLICADO, SIMPLEMENTE DEVUELVA LA COPIA EXISTENTE
                        NomSeguroDBF = LC(1, I)
                        Exit Function
                    End If
                Next I
                If I > UBound(LC, 2) Or Crear Then
                    ' Any failure while creating the folder is swallowed. CopyFile below then
                    ' raises if the folder still does not exist.
                    Dir = My.Computer.FileSystem.SpecialDirectories.Temp & "\CapraTmp"
                    If Not My.Computer.FileSystem.DirectoryExists(Dir) Then
                        Try : My.Computer.FileSystem.CreateDirectory(Dir) : Catch : End Try
                    End If
                    Carpeta = Dir
                    ' The name is the current time as hours, minutes, seconds and hundredths, e.g.
                    ' 14:05:09.37 gives "14050937.dbf". It repeats from day to day, hence the
                    ' existence loop.
                    Dir = Carpeta & "\" & Format(Now, "HHmmssff") & ".dbf"
                    ' Waiting 10 ms moves the hundredths field on, so the loop keeps trying until
                    ' it builds a name not yet on disk.
                    Do While My.Computer.FileSystem.FileExists(Dir)
                        System.Threading.Thread.Sleep(10)
                        Dir = Carpeta & "\" & Format(Now, "HHmmssff") & ".dbf"
                    Loop
                    My.Computer.FileSystem.CopyFile(Original, Dir)
                    Att = My.Computer.FileSystem.GetFileInfo(Original)
                    ' Grows the cache by one column. ReDim Preserve may resize only the last
                    ' dimension, which is why entries run along dimension 2.
                    I = UBound(LC, 2) + 1
                    ReDim Preserve LC(2, I)
                    LC(0, I) = Original
                    LC(1, I) = Dir
                    LC(2, I) = Att.LastWriteTime.ToOADate
                    NomSeguroDBF = Dir
                Else
                End If
            Else
                NomSeguroDBF = Original
            End If
        End If
    End Function
    '______________________________________________________________________________
    'SUBRUTINA :  EliminaArchivos
    'OBJETO    :  Elimina los archivos con una determinada extensión de un directoro
    '______________________________________________________________________________
    Public Sub EliminaArchivos(ByVal Directorio As String, ByVal Extensión As String)
        Dim NomFile As String

        ' Adds a trailing backslash so the folder and the pattern join into one valid path.
        If Not Mid$(Directorio, Len(Directorio), 1) = "\" Then Directorio = Directorio + "\"
        ' Extensión is appended straight to the folder, so it is a wildcard pattern such as
        ' "*.tmp" and not a bare extension.
        NomFile = DIR_SER(Directorio + Extensión)
        Try
            ' Dir returns names without a folder, so each one is rejoined with Directorio before
            ' deleting. The first exception stops the loop silently, leaving later files in place.
            Do While NomFile <> ""
                My.Computer.FileSystem.DeleteFile(Directorio + NomFile)
                ' Dir() with no argument continues the search started in DIR_SER, so nothing else
                ' may call Dir in between.
                NomFile = Dir()
            Loop
        Catch : End Try
    End Sub
    '______________________________________________________________________________
    'FUNCION   :  DIR_SER
    'OBJETO    :  Busca archivos protegiendolos de error
    '______________________________________________________________________________
    Public Function DIR_SER(ByVal DirBUS As String, _
                            Optional ByVal Atributos As FileAttribute = FileAttribute.Normal) As String
        ' Wraps the legacy Dir search so that a bad path or pattern gives an empty string instead
        ' of an exception. Callers treat the empty string as "no more files".
        Try
            ' A call with a pattern starts a new search. Later calls to Dir() without arguments
            ' continue that same search.
            DIR_SER = Dir(DirBUS, Atributos)
        Catch EX As Exception
            DIR_SER = ""
        End Try
    End Function
    '_______________________________________________________
    'FUNCION   :  NomDirCorto
    'OBJETO    :  Devuelve el nombre de la ruta más corta
    '_______________________________________________________
    Public Function NomDirCorto(ByVal Nombre As String, Optional ByVal MaxCar As Integer = 25) As String
        Dim I As Integer
        Dim Anterior As Integer
        Dim Dirs() As String

        ReDim Dirs(-1)
        ' Paths already within MaxCar characters come back unchanged, spaces included.
        If Len(Nombre) <= MaxCar Then
            NomDirCorto = Nombre
            Exit Function
        Else
            'Busca l.apariciones de \
            Nombre = BuscaReemplaza(Nombre, " ", "")
            NomDirCorto = Nombre

            ReDim Dirs(-1)
            ' Collects each segment that ends in a backslash. For "C:\Datos\Inf.txt" Dirs becomes
            ' {"C:","Datos"}, and the file name is appended after the loop.
            I = InStr(1, Nombre, "\")
            Anterior = 0
            Do While I > 0
                ReDim Preserve Dirs(UBound(Dirs) + 1)
                Dirs(UBound(Dirs)) = Mid$(Nombre, Anterior + 1, I - Anterior - 1)
                Anterior = I
                I = InStr(I + 1, Nombre, "\")
            Loop
            ' With no backslash the name is cut in the middle. For MaxCar 25 that is CInt(11) = 11
            ' leading characters, then "..", then the last 12, for 25 in all.
            If Dirs.Length = 0 Then
                'LA RUTA TIENE LONGITUD SUPERIOR AL NUMERO DE CARACTERES ADMISIBLES
                NomDirCorto = Mid$(Nombre, 1, CInt((MaxCar - 3) / 2)) & ".."
                NomDirCorto = NomDirCorto & Mid$(Nombre, Len(Nombre) - (MaxCar - Len(NomDirCorto)) + 1)
                NomDirCorto = NomDirCorto
            Else
                NomDirCorto = ""
                ReDim Preserve Dirs(UBound(Dirs) + 1)
                Dirs(UBound(Dirs)) = NombreFILE(Nombre)
                NomDirCorto = ""
                ' Builds the tail from the last segment backwards while it stays under 70% of
                ' MaxCar. For "C:\Datos\Proyectos\Inf.txt" and MaxCar 25, "\Inf.txt" (8) fits but
                ' adding "\Proyectos" (18 > 17.5) does not.
                For I = UBound(Dirs) To 0 Step -1
                    ' The test appends the segment while the build prepends it. The length is the
                    ' same either way.
                    If Len(NomDirCorto & "\" & Dirs(I)) < MaxCar * 0.7 Then
                        NomDirCorto = "\" & Dirs(I) & NomDirCorto
                    Else
                        ' If fewer than three characters would remain for the leading part, five
                        ' characters are cut from the kept tail to make room.
                        If MaxCar - Len(NomDirCorto) - 3 < 3 Then
                            NomDirCorto = Mid$(NomDirCorto, 1, Len(NomDirCorto) - 5)
                        End If
                        If NomDirCorto <> "" Then
                            ' The leading part fills the rest up to MaxCar. In the example, 25 - 8
                            ' - 3 = 14 characters give "C:\Datos\Proye...\Inf.txt". If every
                            ' segment fits, the loop ends with all of them joined, each preceded
                            ' by "\".
                            NomDirCorto = Mid$(Nombre, 1, MaxCar - Len(NomDirCorto) - 3) & "..." & NomDirCorto
                            Exit For
                        Else
                            ' Not even the file name fits in 70%, so the middle-cut rule of the
                            ' no-backslash case is used with "..." as the marker.
                            NomDirCorto = Mid$(Nombre, 1, CInt((MaxCar - 3) / 2)) & "..."
                            NomDirCorto = NomDirCorto & Mid$(Nombre, Len(Nombre) - (MaxCar - Len(NomDirCorto)) + 1)
                            Exit For
                        End If
                    End If
                Next I
                NomDirCorto = NomDirCorto
            End If
        End If
    End Function
    '_________________________________________________________
    'FUNCION   :  NombreRAIZ
    'OBJETO    :  Extrae el nombre de archivo sin extension
    '_________________________________________________________
    Public Function NombreRAIZ(ByVal Archivo As String) As String
        Dim I As Integer
        Dim P As Integer

        ' The last dot marks the extension: "informe.v2.txt" gives "informe.v2".
        P = InStrRev(Archivo, ".")
        If P > 0 Then
            NombreRAIZ = Mid$(Archivo, 1, P - 1)
        Else
            NombreRAIZ = Archivo
        End If
        ' Slashes count as separators only for this search. Replacing one character with one
        ' character keeps positions aligned with Archivo.
        I = InStrRev(Replace(Archivo, "/", "\"), "\")
        ' A dot that comes before the last separator belongs to a folder name, so "C:\v1.2\datos"
        ' comes back whole instead of being cut at "C:\v1".
        If I > P Then NombreRAIZ = Archivo
        NombreRAIZ = NombreRAIZ
    End Function
    '___________________________________________________
    'FUNCION   :  NombreDIR
    'OBJETO    :  Extrae el nombre del directorio
    '___________________________________________________
    Public Function NombreDIR(ByVal Archivo As String) As String
        Dim I As Integer

        ' Returns everything before the last "\" or "/" without the separator, e.g.
        ' "C:\Datos\a.txt" gives "C:\Datos". Input without a separator comes back unchanged.
        I = InStrRev(Replace(Archivo, "/", "\"), "\")
        If I > 0 Then
            NombreDIR = Mid$(Archivo, 1, I - 1)
        Else
            NombreDIR = Archivo
        End If
        NombreDIR = NombreDIR
    End Function
    '___________________________________________________
    'FUNCION   :  NombreFILE
    'OBJETO    :  Extrae el nombre del fichero sin ruta
    '___________________________________________________
    Public Function NombreFILE(ByVal Archivo As String) As String
        Dim I As Integer

        ' Returns everything after the last "\" or "/"; a trailing separator gives an empty
        ' string. Input without a separator comes back whole.
        I = InStrRev(Replace(Archivo, "/", "\"), "\")
        If I > 0 Then
            NombreFILE = Mid$(Archivo, I + 1)
        Else
            NombreFILE = Archivo
        End If
        NombreFILE = NombreFILE
    End Function
    '___________________________________________________
    'FUNCION   :  NombreEXT
    'OBJETO    :  Extrae la extensión del fichero
    '___________________________________________________
    Public Function NombreEXT(ByVal Archivo As String) As String
        Dim I As Integer

        ' Looks only for the last dot in the whole text, so a dot inside a folder name counts too.
        I = InStrRev(Archivo, ".")
        If I > 0 Then
            NombreEXT = Mid$(Archivo, I + 1)
        Else
            ' Without a dot the whole input is returned and not an empty string, so callers cannot
            ' tell "no extension" from an extension equal to the name.
            NombreEXT = Archivo
        End If
        NombreEXT = NombreEXT
    End Function
    '________________________________________________________
    'FUNCION   :  ArregloCodIndx
    'OBJETO    :  Dada una lista de doble índices
    '           No purificada, ordena el arreglo de los
    '           índices y elimina las duplicidades y los
    '           espacios, comas sobrantes y caracteres
    '           ilegales.
    '           Lista Listado de doble índices
    '           Indices Matriz de indices de cada
    '                   componenete: u vector de códigos
    '                   [0,Ubound(Indices)-1)
    '           Devuelve la Lista purificada (separando
    '                   las componentes por comas
    ''LA LISTA DEBE TENER EL FORMATO:
    ''[N1-N2,N3,N4-N5,...]
    ''EL PARAMETRO INDICES DEVELVE UN VECTOR:
    ''[N1,N1+1,N1+2,..N2,N3,N4,N4+1,..N5]
    '________________________________________________________
    Public Function ArregloCodIndx(ByVal Lista As String, ByRef Indices() As Integer) As String
        Dim NL As String
        Dim Nv As String
        Dim P As Integer
        Dim I As Integer
        Dim J As Integer
        Dim Ini As Integer
        Dim Fin As Integer
        Dim K As Integer
        Dim Caracter As Char
        If True Then
            ' Keeps only digits, commas, hyphens and semicolons. The cleaned text is also the
            ' function's result, e.g. "5-7, 2,5" becomes "5-7,2,5".
            NL = EliminaNovalidos(Lista, New String() {",", "-", ";"}, True)
            ArregloCodIndx = NL
            ' Commas and semicolons become one separator, and a final ";" makes sure the last
            ' entry is processed: "5-7;2;5;".
            Lista = BuscaReemplaza(NL, ",", ";") + ";"
            ReDim Indices(1000)
            P = InStr(Lista, ";")
            I = -1
            Do While P > 0 And P <= Len(Lista) And Len(Lista) > 1
                Nv = Mid$(Lista, 1, P - 1)
                If Nv = "" Then
                ElseIf ContarApariciones(Nv, "-") = 0 Then
                    I = I + 1
                    Indices(I) = Val(Nv)
                Else
                    ' Val stops at the hyphen, so Val("5-") is 5. The end is the text after the
                    ' hyphen, so "5-7" adds 5, 6 and 7. A reversed range such as "7-5" adds
                    ' nothing.
                    Ini = Val(Mid$(Nv, 1, InStr(Nv, "-")))
                    Fin = Val(Mid$(Nv, InStr(Nv, "-") + 1))
                    For J = Ini To Fin
                        I = I + 1
                        Indices(I) = J
                        If I = UBound(Indices) Then
                            ReDim Preserve Indices(I + 1000)
                        End If
                    Next J
                End If
                If I = UBound(Indices) Then
                    ReDim Preserve Indices(I + 1000)
                End If
                Lista = Mid$(Lista, P + 1)
                P = InStr(Lista, ";")
            Loop
            ' Trims to the I + 1 values filled, so the sort does not mix in the unused zero slots.
            ' For the example this gives {5,6,7,2,5}, sorted to {2,5,5,6,7}.
            ReDim Preserve Indices(I)
            Array.Sort(Indices)
            P = 0
            ' After sorting, equal values sit next to each other. Each duplicate is closed up by
            ' shifting the tail left, and P steps back so the same slot is compared again:
            ' {2,5,5,6,7} becomes {2,5,6,7}.
            Do While P <= I - 1
                If Indices(P) = Indices(P + 1) Then
                    For J = P + 1 To I - 1
                        Indices(J) = Indices(J + 1)
                    Next J
                    I = I - 1
                    P = P - 1
                End If
                P = P + 1
            Loop
            ' The final ReDim drops the stale copies left at the end by the shifting. An empty
            ' list leaves an empty array, because ReDim to -1 gives zero elements.
            ReDim Preserve Indices(I)
        End If
    End Function

    ''' <summary>
    ''' Returns Cadena with only the characters found in Validos, in their original order. Entries
    ''' longer than one character never match, because each test compares against a single
    ''' character.
    ''' </summary>
    Public Function EliminaNovalidos(ByVal Cadena As String, ByVal Validos() As String, Optional ByVal Numeros As Boolean = False) As String

        Dim I As Integer
        Dim J As Integer
        Dim Caracter As Char
        Dim CantCOD As Integer

        ' A Nothing list is treated as empty, so only digits can pass when Numeros is True.
        If IsNothing(Validos) Then ReDim Validos(-1)
        If Numeros Then
            'NO IMPORTA;INCLUYE LOS NUMEROS COMO VALIDOS
            CantCOD = Validos.Length
            ' ReDim Preserve builds a new array for this parameter, so the caller's Validos keeps
            ' its original size. Its ten new slots receive the digits 0-9 as strings.
            ReDim Preserve Validos(CantCOD + 9)
            For I = 0 To 9
                Validos(I + CantCOD) = I
            Next
        End If
        EliminaNovalidos = ""
        For I = 1 To Len(Cadena)
            For J = 0 To Validos.Length - 1
                ' The first matching entry keeps the character. A character that matches nothing
                ' is dropped.
                If Validos(J) = Mid(Cadena, I, 1) Then
                    EliminaNovalidos = EliminaNovalidos & Mid$(Cadena, I, 1)
                    Exit For
                End If
            Next
        Next I
        EliminaNovalidos = EliminaNovalidos
    End Function
    '______________________________________________________________________________
    'FUNCION   :  BuscaReemplaza
    'OBJETO    :  Sustituye cada ocurrencia de la expresión Key por Sal
    '______________________________________________________________________________
    Public Function BuscaReemplaza(ByVal Cadena As String, _
                                    Optional ByVal Key As String = ",", _
                                    Optional ByVal Sal As String = ".") As String
        Dim I As Integer
        ' Returns at once when nothing would change. ValNum depends on this in cultures whose
        ' decimal separator is already ".".
        If Key = Sal Then
            Return Cadena
        Else
            ' Every pass searches again from the start of the rewritten text, so Sal must not
            ' contain Key or the loop never ends. "a,b,c" with the defaults gives "a.b.c".
            Do While InStr(1, Cadena, Key) > 0
                I = InStr(1, Cadena, Key)
                Cadena = Mid$(Cadena, 1, I - 1) & Sal & Mid$(Cadena, I + Len(Key))
            Loop
            Return Cadena
        End If
    End Function
    '______________________________________________________________________________
    'FUNCION   :  ContarApariciones
    'OBJETO    :  Cuenta cuántas veces se encuentra Key en la Cadena
    '______________________________________________________________________________
    Public Function ContarApariciones(ByVal Cadena As String, ByVal Key As String) As Integer
        Dim I As Integer
        Dim Aps As Integer

        ' An empty Key returns the default 0 instead of searching.
        If Len(Key) = 0 Then Exit Function
        Aps = 0
        I = InStr(1, Cadena, Key)
        ' The next search starts after the whole match, so occurrences do not overlap: "aaa" holds
        ' "aa" once.
        Do While I > 0 And I <= Len(Cadena)
            I = I + Len(Key)
            Aps = Aps + 1
            I = InStr(I, Cadena, Key)
        Loop
        ContarApariciones = Aps
    End Function
    '____________________________________________________________
    'FUNCION   :  OrdenAlf
    'OBJETO    :  Sencilla funcion para saber si una cadena
    '           es anterior o posterior a otra en el orden
    '           alfabético codigo ASCII
    '____________________________________________________________
    Public Function OrdenAlf(ByVal Str1 As String, ByVal Str2 As String) As Boolean
        Dim I As Integer

        ' Compares character codes up to the shorter length and returns True as soon as Str1 has
        ' the larger code, e.g. ("b","a") gives True. Equal prefixes, as in ("ab","abc"), fall
        ' through to the default False.
        For I = 1 To Math.Min(Len(Str1), Len(Str2))
            If Asc(Mid$(Str1, I, 1)) < Asc(Mid$(Str2, I, 1)) Then
                OrdenAlf = False
                Exit Function
            ElseIf Asc(Mid$(Str1, I, 1)) > Asc(Mid$(Str2, I, 1)) Then
                OrdenAlf = True
                Exit Function
            End If
        Next I
    End Function
    '____________________________________________________________
    'FUNCION   :  SumaLetras
    'OBJETO    :  Dado un texto devuelve la suma de los código
    '           ascii de las letras
    '____________________________________________________________
    Private Function SumaLetras(ByVal Texto As String) As Integer
        Dim I As Integer
        Dim Suma As Integer

        ' Upper case makes "a" and "A" count the same. Spaces are skipped, so "ab c" sums 65+66+67
        ' = 198.
        Texto = UCase(Texto)
        Suma = 0
        For I = 1 To Len(Texto)
            If Not Mid$(Texto, I, 1) = " " Then
                Suma = Suma + Asc(Mid$(Texto, I, 1))
            End If
        Next I
        SumaLetras = Suma
    End Function
    '___________________________________________________
    'FUNCION   :  Timer2Str
    'OBJETO    :  Da formato a los sec. de un temporizador
    '___________________________________________________
    Public Function Timer2Str(ByVal Tiempo As Single) As String
        Dim Horas As Integer
        Dim Minutos As Integer
        Dim Segundos As Integer
        Try
            ' Splits seconds into hours, minutes and rounded seconds, e.g. 3725.6 gives 1 h, then
            ' 125.6 s, so 2 min and CInt(5.6) = 6 s, "01:02:06".
            Horas = Fix(Tiempo / 3600)
            Tiempo = Tiempo - Horas * 3600
            Minutos = Fix(Tiempo / 60)
            Segundos = CInt(Tiempo - Minutos * 60)
            ' Rounding can produce 60 seconds. 3599.7 gives 59 min and CInt(59.7) = 60 s, which
            ' carries to 60 min and then to "01:00:00".
            If Segundos = 60 Then Segundos = 0 : Minutos = Minutos + 1
            If Minutos = 60 Then Minutos = 0 : Horas = Horas + 1
            Timer2Str = Format(Horas, "00") & ":" & Format(Minutos, "00") & ":" & Format(Segundos, "00")
        Catch Er As Exception
            Timer2Str = ""
        End Try
    End Function

    ''' <summary>
    ''' Wraps text by replacing the first space found at or after column AnchoMax with a line break.
    ''' Lines can therefore run past AnchoMax up to the next space.
    ''' </summary>
    Public Function FormatStr(ByVal Texto As String, Optional ByVal AnchoMax As Integer = 50) As String
        Dim J As Integer

        FormatStr = ""
        Do While Len(Texto) > 0
            J = InStr(Texto, vbCrLf)
            ' Wrapping stops once no space remains, and the rest is added unbroken.
            If InStr(Texto, " ") = 0 Then Exit Do
            ' A line break already present within AnchoMax + 5 characters is kept. J + 1 takes the
            ' CR and its LF together.
            If J > 0 And J <= AnchoMax + 5 Then
                FormatStr = FormatStr & Mid$(Texto, 1, J + 1)
                Texto = Mid$(Texto, J + 2)
            Else
                ' With AnchoMax 10, "uno dos tres cuatro" breaks at the space in position 13,
                ' giving "uno dos tres" and then "cuatro".
                J = InStr(AnchoMax, Texto, " ")
                If J = 0 Then Exit Do
                FormatStr = FormatStr & Mid$(Texto, 1, J - 1) & vbCrLf
                Texto = Mid$(Texto, J + 1)
            End If
        Loop
        FormatStr = FormatStr & Texto
        FormatStr = FormatStr
    End Function
    '___________________________________________________________
    'FUNCION  : ValNum()
    'OBJETO   : CONVIERTE EN UN NUMERO VALIDO SEGUN LA CULTURA
    '___________________________________________________________
    Public Function ValNum(ByVal Texto As String) As Double
        Dim Msj As String
        ' Currency and number group separators and the currency symbol are removed first. This
        ' matters when the group separator is "." so it is not confused with the decimal point
        ' written below.
        Msj = Application.CurrentCulture.NumberFormat.CurrencyGroupSeparator
        Texto = BuscaReemplaza(Texto, Msj, "")
        Msj = Application.CurrentCulture.NumberFormat.CurrencySymbol
        Texto = BuscaReemplaza(Texto, Msj, "")
        Msj = Application.CurrentCulture.NumberFormat.NumberGroupSeparator
        Texto = BuscaReemplaza(Texto, Msj, "")
        ' Val reads only "." as a decimal point, so the culture's decimal separator is changed to
        ' it: with "." for groups and "," for decimals, "1.234,5" becomes "1234.5".
        Msj = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Texto = BuscaReemplaza(Texto, Msj, ".")
        ' Any exception leaves the result at its default 0.
        Try
            ValNum = Val(Texto)
        Catch
        End Try
    End Function


    '___________________________________________________
    'SUBRUTINA :  RETARDO
    'OBJETO    :  Detiene la ejecucion del módulo hasta que
    '             pasan los Msec. especificados
    '___________________________________________________
    Public Sub Retardo(ByRef Tiempo As Single, Optional ByRef Eventos As Boolean = False)
        Dim T0 As Single

        ' Busy-waits until Tiempo has passed, measured in the seconds of DateAndTime.Timer.
        ' Math.Abs turns the reset at midnight into a large gap, which ends the wait early.
        T0 = CSng(DateAndTime.Timer)
        Do While Math.Abs(DateAndTime.Timer - T0) < Tiempo
            ' With Eventos set, pending window messages are processed on each pass so the
            ' interface keeps responding. Otherwise the thread spins without pausing.
            If Eventos Then Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Time of the last True result from Intervalo, as seconds since midnight. It is one value
    ''' shared by every caller in the module.
    ''' </summary>
    Private T As Single

    ''' <summary>
    ''' Returns True and resets the shared mark when more than Tiempo seconds have passed, or when
    ''' the clock has moved back past midnight. The mark starts at 0, so the first call is True once
    ''' the time of day exceeds Tiempo.
    ''' </summary>
    Public Function Intervalo(ByVal Tiempo As Single) As Boolean

        'Tiempo es una variable que sirve para calcular el tiempo de ejecución de un proceso
        '(si el bucle se llama frecuentemente) por ejemplo:
        '     _______________________________
        '     'Variable Tiempo:Single
        '     '  [Cada cierto tiempo]  ->
        '     If Intervalo(5) Then
        '       Programas...
        '     End if
        '     'Programas...
        '     '__________________________


        If DateAndTime.Timer - T > Tiempo OrElse DateAndTime.Timer < T Then
            T = CSng(DateAndTime.Timer)
            Intervalo = True
        Else
            Intervalo = False
        End If
    End Function
    '_______________________________________________________
    'PROGRAMA  :  AutoCompletar
    'OBJETO    :  Se completa automaticamente la entrada del usuario
    '           en el COMBOBOX dependiendo de la longitud de entrada
    '           del usuario.
    '_______________________________________________________
    Public Sub AutoCompletar(ByRef sender As Object, ByRef e As KeyEventArgs)
        Dim Combo As ComboBox
        Dim c As String
        Dim X As Object
        Dim Temp As String
        ' Key values below 31 (Backspace, Enter and other control keys) are ignored, so deleting
        ' text does not bring the completion straight back.
        If e.KeyValue < 31 Then Exit Sub
        'AQUI EL CONTROL DE ENTRADA POR TECLADO
        Combo = CType(sender, ComboBox)
        Temp = Combo.Text
        For Each X In Combo.Items
            ' Plain string items are compared directly. Any other item is read through a
            ' late-bound ItemString member, which each non-string item must provide.
            If VarType(X) = VariantType.String Then
                c = CStr(X)
            Else
                c = CStr(X.ItemString)
            End If
            ' The first item whose text starts with the typed text, ignoring case, wins, so the
            ' order of the items decides ties.
            If InStr(UCase(c), UCase(Temp)) = 1 Then
                Combo.Text = c
                ' Selects only the added part, so the next keystroke replaces the suggestion
                ' instead of being added after it.
                Combo.SelectionStart = Len(Temp)
                Combo.SelectionLength = Len(c) - Len(Temp)
                Exit For
            End If
        Next X
    End Sub
    '______________________________________________________________________________
    'FUNCION   :  DEC2BAS()
    'OBJETO    :  Convierte Num decimal en cadena de la base
    '           especificada con NumCar dígitos
    '           llena de ceros a la izda si es necesario.
    '______________________________________________________________________________
    Public Function DEC2BAS(ByVal NUM As Integer, ByVal Base As Integer, Optional ByVal NumCAR As Integer = -1) As String
        Dim Res As Integer
        DEC2BAS = ""
        ' Takes remainders least significant first and places each in front of the result. Digits
        ' above 9 use Chr(Res + 55), so 15 gives "F". For 255 in base 16 the first remainder is 15
        ' ("F") and 15 is left over.
        Do
            Res = NUM Mod Base
            If Res > 9 Then
                DEC2BAS = Chr(Res + 55) & DEC2BAS
            Else
                DEC2BAS = Res & DEC2BAS
            End If
            NUM = NUM \ Base
        Loop While NUM >= Base
        ' The last quotient becomes the leading digit: 255 gives "FF". A zero quotient adds
        ' nothing, so 0 gives "0" and 16 gives "10".
        If NUM > 9 Then
            DEC2BAS = Chr(NUM + 55) & DEC2BAS
        ElseIf NUM > 0 Then
            DEC2BAS = NUM & DEC2BAS
        End If
        ' Pads on the left with zeros up to NumCAR characters, so 255 in base 16 with 4 gives
        ' "00FF". Results already longer are not cut.
        If NumCAR > 0 Then
            'LLENAR DE CEROS LA IZDA
            NumCAR = NumCAR - Len(DEC2BAS)
            If NumCAR > 0 Then
                DEC2BAS = New String("0"c, NumCAR) & DEC2BAS
            End If
        End If
    End Function
    '______________________________________________________________________________
    'FUNCION   :  BAS2DEC()
    'OBJETO    :  Convierte un número en la base Base
    '           al sistema decimal (se pierden los ceros de la izda)
    '______________________________________________________________________________
    Public Function BAS2DEC(ByVal NUM As String, ByVal Base As Integer) As Integer
        Dim n As Long
        Dim Temp As String
        Dim numdec As Long
        BAS2DEC = 0
        ' Reads digits right to left and gives each its weight Base^(position from the right):
        ' "FF" in base 16 is 15*16 + 15*1 = 255.
        For n = Len(NUM) To 1 Step -1
            Temp = Mid$(NUM, n, 1)
            ' Characters with codes below "A" are parsed as numbers. Letters count from "A" = 10,
            ' so only upper-case letters give the usual values.
            If Asc(Temp) < Asc("A"c) Then
                numdec = ValNum(Temp)
            Else
                numdec = Asc(Temp) - Asc("A"c) + 10
            End If
            ' Base ^ power is a Double converted to Long, so each weight is exact only while it
            ' stays within Long range.
            numdec = numdec * CLng(Base ^ (Len(NUM) - n))
            BAS2DEC = BAS2DEC + numdec
        Next n
    End Function
    '______________________________________________________________________________
    'FUNCION   :  BAS2BAS()
    'OBJETO    :  Convierte un número en la base BaseORG
    '           a otro en la base BASEDES (máximo 36)
    '______________________________________________________________________________
    Public Function BAS2BAS(ByVal NUMORG As String, ByVal BASEORG As Integer, ByVal BASEDES As Integer, _
                                           Optional ByVal NUMCARDES As Integer = -1) As String
        Dim DEC As Long
        ' Converts through decimal. The value must fit in Integer for the CInt below, and leading
        ' zeros come back only through NUMCARDES.
        DEC = BAS2DEC(NUMORG, BASEORG)
        BAS2BAS = DEC2BAS(CInt(DEC), BASEDES, NUMCARDES)
    End Function
    '____________________________________________________________
    ' FUNCION  :  EVALUA
    ' OBJETO   :  Programa para evaluar expresiones algebraicas
    '____________________________________________________________
    Public Function Evaluar(ByVal Code As String, ByVal X As Double, ByRef ErrorInfo As TipErrorEvaluar, Optional ByVal VarInd As String = "X") As Double
        Dim Ultimo As Short
        Dim Parizq As Short
        Dim ParDer As Short
        Dim PP As Short
        Dim KK As Short
        Dim Caracter As String
        Dim LetraC As String
        Dim POS As Short
        Dim POS2 As Short
        Dim BLOQ As Short
        Dim Numero As Boolean
        Dim PosPun As Integer
        Dim I As Integer
        Dim J As Integer
        ' Token array with a fixed upper bound of 1000. Tokens start at index 1, so index 0 stays
        ' empty and the look-behind for the first token sees "".
        Dim Var(1000) As String

        ErrorInfo = TipErrorEvaluar.Ninguno
        ' Wrapping the whole expression in parentheses means the group reduction below always ends
        ' with one outer group. Upper case makes function names and the variable name match
        ' without regard to case.
        Code = UCase("(" & Code & ")")
        'OJO CON LA VARIABLE 'E' COMO EXPONENCIAL O EULER
        Code = BuscaReemplaza(Code, "PI()", Math.PI.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ' RND() is replaced once with one random number, so every RND() in the text gets that same
        ' value. RND with an argument is handled later as a function.
        Code = BuscaReemplaza(Code, "RND()", Rnd().ToString(System.Globalization.CultureInfo.InvariantCulture))
        ' Rewrites exponent notation into a power of ten before tokenizing. For example "2E3"
        ' becomes "2*(10^(3))" and "1.5E-2" becomes "1.5*(10^(-2))". Every "E" in the text is
        ' visited, and only one between a number and its exponent digits is rewritten.
        I = InStr(Code, "E")
        Do While I > 0
            For J = I + 1 To Len(Code)
                Caracter = Mid$(Code, J, 1)
                Numero = Caracter = "+" And J = I + 1
                Numero = Numero Or Caracter = "-" And J = I + 1
                Numero = Numero Or (Asc(Caracter) >= Asc("0"c) And Asc(Caracter) <= Asc("9"c))
                If Not Numero Then
                    ' An "E" is rewritten only when a digit or dot comes before it and a digit
                    ' ends the run after it. The "E" of EXP follows "(" or an operator and is left
                    ' alone.
                    If I > 1 AndAlso Mid$(Code, I - 1, 1) Like "[0-9.]" AndAlso Mid$(Code, J - 1, 1) Like "[0-9]" Then
                        ' The exponent text, such as "-2", is held in a Short, so it must be
                        ' within Short range.
                        KK = CShort(Mid$(Code, I + 1, J - 1 - I))
                        ' BuscaReemplaza rewrites every identical "E..." run in the text at once,
                        ' so repeated constants are changed in a single pass.
                        Code = BuscaReemplaza(Code, Mid$(Code, I, J - I), "*(10^(" & KK & "))")
                    End If
                    Exit For
                End If
            Next J
            I = InStr(I + 1, Code, "E")
        Loop
        ' POS is the next token slot and POS2 the next character to read.
        POS = 1
        POS2 = 1
        Do
            LetraC = Mid$(Code, CInt(POS2), 1)
            Select Case LetraC
                ' A run of letters forms one word token: a function name, MOD or the variable.
                ' Only the one equal to VarInd becomes the value of X, so VarInd must be given in
                ' upper case.
                Case "A" To "Z" '. LetraC Like "[A-Z]"
                    Do While LetraC Like "[A-Z]"
                        Var(POS) = Var(POS) + LetraC
                        POS2 = POS2 + 1
                        LetraC = Mid$(Code, CInt(POS2), 1)
                    Loop
                    If Var(POS) = VarInd Then Var(POS) = CStr(X)
                    POS = POS + 1
                ' A run of digits and dots becomes one number. Val followed by CStr normalises it,
                ' so "007.50" is stored as 7.5.
                Case "0" To "9", "."
                    PosPun = 0
                    Do While LetraC Like "[0-9.]"
                        If LetraC = "." Then
                            PosPun = PosPun + 1
                            ' A second decimal point stops evaluation and returns the error code
                            ' itself, -1, as the result.
                            If PosPun > 1 Then
                                ErrorInfo = TipErrorEvaluar.Numero_Invalido
                                Evaluar = CShort(ErrorInfo)
                                Exit Function
                            End If
                        End If
                        Var(POS) = Var(POS) + LetraC
                        POS2 = POS2 + 1
                        LetraC = Mid$(Code, CInt(POS2), 1)
                    Loop
                    Var(POS) = CStr(Val(Var(POS)))
                    POS = POS + 1
                Case "^", "*", "/", "(", ")" '. LetraC Like "[\^*/()]"
                    Var(POS) = LetraC
                    ' Parizq counts open parentheses during the scan. It must be zero at the end,
                    ' otherwise the check after the loop reports unclosed parentheses.
                    If Var(POS) = "(" Then Parizq = Parizq + 1
                    If Var(POS) = ")" Then Parizq = Parizq - 1
                    POS2 = POS2 + 1
                    POS = POS + 1
                Case "-"
                    ' A minus right after an operator, "(" or MOD is a sign and becomes the unary
                    ' NEG token. "2*-3" gives "(", "2", "*", "NEG", "3", ")".
                    If Var(POS - 1) = "+" Or Var(POS - 1) = "-" Or Var(POS - 1) = "^" _
                       Or Var(POS - 1) = "*" Or Var(POS - 1) = "/" Or Var(POS - 1) = "(" _
                       Or Var(POS - 1) = "MOD" Then
                        Var(POS) = "NEG"
                    Else
                        Var(POS) = "-"
                    End If
                    POS2 = POS2 + 1
                    POS = POS + 1
                Case "+"
                    ' A plus in the same unary position is dropped, so "+5" and "2*+5" read as "5"
                    ' and "2*5".
                    If Var(POS - 1) <> "+" And Var(POS - 1) <> "-" _
                       And Var(POS - 1) <> "^" And Var(POS - 1) <> "*" _
                       And Var(POS - 1) <> "/" And Var(POS - 1) <> "(" _
                       And Var(POS - 1) <> "MOD" Then
                        Var(POS) = "+"
                        POS = POS + 1
                    End If
                    POS2 = POS2 + 1
                Case " " '. LetraC Like "\s"
                    POS2 = POS2 + 1
                Case Else
                    ' Any other character stops with Termino_No_Identificado and a result of 0.
                    ErrorInfo = TipErrorEvaluar.Termino_No_Identificado
                    Exit Function
            End Select
        Loop While POS2 <= Len(Code)

        If Parizq <> 0 Then
            ErrorInfo = TipErrorEvaluar.Parentesis_no_Cerrados
            Exit Function
        Else
            'QUITAR LOS PARENTESIS Y CALCULAR
            Ultimo = CShort(POS - 1)
            Do
                ' Parizq ends as the last "(" before the first ")". That pair encloses a group
                ' with no parentheses inside, so it is reduced first.
                For PP = 1 To Ultimo
                    If Var(PP) = "(" Then Parizq = PP
                    If Var(PP) = ")" Then ParDer = PP : Exit For
                Next PP
                ' Passes over the group set the precedence: 1 functions, 2 powers, 3 unary minus,
                ' 4 multiply and divide, 5 MOD, 6 add and subtract. Powers come before NEG, so
                ' "-2^2" gives -4.
                For BLOQ = 1 To 6
                    POS = Parizq
                    Do
                        KK = 0
                        ' Each pass scans the group from left to right. A function needs its
                        ' argument already reduced to a single number directly after its name,
                        ' which the earlier reduction of its inner group provides.
                        Select Case BLOQ
                            Case 1
                                If Var(POS) = "SIN" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Sin(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "COS" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Cos(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "TAN" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Tan(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "ASIN" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Asin(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "ACOS" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Acos(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "ATAN" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Atan(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "EXP" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Exp(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "LN" Then
                                    ' LN rejects negative arguments with
                                    ' Tipo_Dato_No_Identificado. LOG below rejects zero and
                                    ' negatives with Numero_Invalido instead.
                                    If Check(Var(POS + 1)) OrElse CDbl(Var(POS + 1)) < 0 Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Log(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "LOG" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    If CDbl(Var(POS + 1)) <= 0 Then
                                        ErrorInfo = TipErrorEvaluar.Numero_Invalido
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Log10(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "RND" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    ' With an argument, RND is the legacy Rnd(Single), whose
                                    ' output depends on the sign of that argument.
                                    Var(POS) = CStr(Rnd(CSng(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "SGN" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Sign(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "SQR" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Sqrt(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "INT" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Int(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                                If Var(POS) = "ABS" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(Math.Abs(CDbl(Var(POS + 1))))
                                    KK = 1
                                End If
                            Case 2
                                If Var(POS) = "^" Then
                                    ' A negative exponent reaches here as "^", "NEG", value. The
                                    ' sign is applied directly and all three tokens are removed,
                                    ' so "2^-1" gives 0.5.
                                    If Var(POS + 1) = "NEG" Then
                                        If Check(Var(POS - 1)) Or Check(Var(POS + 2)) Then
                                            ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                            Exit Function
                                        End If
                                        ' KK is the number of tokens removed: 1 for a function or
                                        ' NEG (the argument), 2 for a binary operator (the
                                        ' operator and right operand), 3 for a power with a
                                        ' negative exponent.
                                        Var(POS - 1) = CStr(Math.Pow(CDbl(Var(POS - 1)), -CDbl(Var(POS + 2))))
                                        KK = 3
                                    Else
                                        If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                            ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                            Exit Function
                                        End If
                                        Var(POS - 1) = CStr(Math.Pow(CDbl(Var(POS - 1)), CDbl(Var(POS + 1))))
                                        KK = 2
                                    End If
                                End If
                            Case 3
                                ' NEG is applied only after all powers in the group are done.
                                If Var(POS) = "NEG" Then
                                    If Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS) = CStr(-CDbl(Var(POS + 1)))
                                    KK = 1
                                End If
                            Case 4
                                ' Multiply and divide share one pass, so they apply from left to
                                ' right: "8/2*2" gives 8.
                                If Var(POS) = "*" Then
                                    If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS - 1) = CStr(CDbl(Var(POS - 1)) * CDbl(Var(POS + 1)))
                                    KK = 2
                                End If
                                If Var(POS) = "/" Then
                                    If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS - 1) = CStr(CDbl(Var(POS - 1)) / CDbl(Var(POS + 1)))
                                    KK = 2
                                End If
                            Case 5
                                ' MOD has its own pass after multiply and divide, so "7*2 MOD 4"
                                ' evaluates 14 MOD 4 = 2.
                                If Var(POS) = "MOD" Then
                                    If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS - 1) = CStr(CDbl(Var(POS - 1)) Mod CDbl(Var(POS + 1)))
                                    KK = 2
                                End If
                            Case 6
                                If Var(POS) = "+" Then
                                    If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    ' Addition reads its operands through ValNum while subtraction
                                    ' uses CDbl.
                                    Var(POS - 1) = CStr(ValNum(Var(POS - 1)) + ValNum(Var(POS + 1)))
                                    KK = 2
                                End If
                                If Var(POS) = "-" Then
                                    If Check(Var(POS - 1)) Or Check(Var(POS + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado
                                        Exit Function
                                    End If
                                    Var(POS - 1) = CStr(CDbl(Var(POS - 1)) - CDbl(Var(POS + 1)))
                                    KK = 2
                                End If
                        End Select
                        ' Closes the gap left by the tokens that were used up by moving the rest
                        ' of the array left by KK, and moves Ultimo, ParDer and POS back by the
                        ' same amount.
                        If KK <> 0 Then
                            ' A function or NEG keeps its result at POS and drops the argument
                            ' after it. A binary operator keeps its result at POS - 1 and drops
                            ' the operator and right operand.
                            If KK = 1 Then POS2 = POS + 1
                            If KK = 2 Or KK = 3 Then POS2 = POS
                            For PP = POS2 To Ultimo
                                Var(PP) = Var(PP + KK)
                            Next PP
                            Ultimo = CShort(Ultimo - KK)
                            ParDer = CShort(ParDer - KK)
                            ' After the increment below, the scan sees the new result again, so
                            ' chains like "2*3*4" are reduced from the left.
                            POS = CShort(POS - KK)
                        End If
                        POS = CShort(POS + 1)
                        ' Reads the legacy Err object. A pending error number is copied into
                        ' ErrorInfo and cleared, and the current token is set to "0" if it is not
                        ' a number.
                        If Err.Number Then
                            If Check(Var(POS)) Then Var(POS) = CStr(0)
                            ErrorInfo = CType(Err.Number, TipErrorEvaluar)
                            Err.Clear()
                        End If
                    Loop While POS <= ParDer
                Next BLOQ
                ' After the six passes the group must be exactly "(", number, ")". Anything else,
                ' such as "()" or two numbers next to each other, gives Numero_Invalido.
                If (ParDer - Parizq) > 2 Or Check(Var(Parizq + 1)) Then
                    ErrorInfo = TipErrorEvaluar.Numero_Invalido
                    Exit Function
                End If
                ' The group's value takes the place of its "(", and the number and ")" are
                ' removed. "(", "-6", ")" becomes "-6", and Ultimo drops by 2.
                Var(Parizq) = Var(Parizq + 1)
                For PP = Parizq + 1 To Ultimo
                    Var(PP) = Var(PP + 2)
                Next PP
                Ultimo = CShort(Ultimo - 2)
            Loop While Ultimo > 1
            ' Because of the outer parentheses added at the start, the last reduction leaves one
            ' token at index 1, which is the result.
            Evaluar = CDbl(Var(1))
        End If
    End Function
    '_______________________________________________________
    'FUNCION  : Check()
    'OBJETO   :Donde TestData = la cadena a verificar;
    '           Devuelve un valor verdadero si el tipo de
    '           dato no es identificado (numero de error).
    '_______________________________________________________
    Public Function Check(ByVal TestData As String) As Boolean
        Dim VarType As Double

        Try
            ' Returns True when the text cannot be converted to Double in the current culture.
            ' True therefore means "not a number", and that is how Evaluar uses it before each
            ' operation.
            VarType = CDbl(TestData)
            Check = False
        Catch ex As Exception
            Check = True
        End Try
    End Function       'Check

End Module
