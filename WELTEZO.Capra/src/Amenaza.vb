' Holds the inputs and outputs of a loss computation. ResultadosCapra collects the scenario losses
' for each temporality and the exceedance curves for physical and human loss, writes them to a
' text report, and reads a loss value off a curve at a given rate. Temporalidad is a flag list
' that says which temporalities apply. Vulnerability data flows from VulnerabilidadCAPRA.Lee,
' which reads an index file and one file per element, into keyed ElementoVul objects that each
' hold copies of a physical and a human FuncionDeVulnerabilidad and a TipoEstructural.
' ElementoVul.CalPerBruta then turns a random intensity into physical and human losses by
' interpolating those functions.
Imports System.Math
Imports WELTEZO.LossFunctions
Imports WELTEZO.LossFunctions.PMLFunctions
Imports WELTEZO.SiteEffects
Imports WELTEZO.RandomFunctions
Imports WELTEZO.HazardGrid

''' <summary>
''' Objeto para guardar los resultados de CAPRA.
''' </summary>
''' <remarks>
''' ¿Podríamos definir cada uno de los arrays como una región (key) con valores asociados. La región sería el número de temporalidad, el archivo de exposición, la zona climática...
''' </remarks>
Public Class ResultadosCapra
    ''' <summary>
    ''' Passed to ConvierteEnIndividual when EscribeResultados writes out each scenario loss.
    ''' </summary>
    Private Const Rho As Double = 0.2 'Para las leyes de pérdida
    ''' <summary>
    ''' Used at indices 1..NumTemporalidades. The constructor allocates slot 0, but no code here
    ''' reads it, and PrimaTotal skips it.
    ''' </summary>
    Public PerdidasPorAmenaza() As ResultadosAmenaza
    Public PerdidaAbscisasFis() As Double
    Public PerdidaAbscisasHum() As Double
    ''' <summary>
    ''' The first index is the curve point (1..NumPuntosDeCurva) and the second is the temporality.
    ''' Column 0 is printed as the total curve and columns 1..N as one curve per temporality.
    ''' PerdidaTasasHum uses the same layout.
    ''' </summary>
    Public PerdidaTasasFis(,) As Double
    Public PerdidaTasasHum(,) As Double

    Public ReadOnly Property NumPuntosDeCurva() As Integer
        Get
            If PerdidaAbscisasFis Is Nothing Then
                Return 0
            Else
                ' UBound rather than Length because points sit in 1..n, so an object built with
                ' New(t, m) reports m points.
                Return UBound(PerdidaAbscisasFis)
            End If
        End Get
    End Property
    Public ReadOnly Property NumTemporalidades() As Integer
        Get
            If PerdidasPorAmenaza Is Nothing Then
                Return 0
            Else
                Return UBound(PerdidasPorAmenaza)
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaTotal() As PrimaMultiple
        Get
            Dim i As Integer
            ' Starts from a cleared value and adds each temporality's premium with the
            ' PrimaMultiple + operator. With zero temporalities the cleared value is returned.
            PrimaTotal = New PrimaMultiple
            PrimaTotal.Clear()
            For i = 1 To NumTemporalidades
                PrimaTotal += PerdidasPorAmenaza(i).Prima
            Next i
        End Get
    End Property

    ''' <summary>
    ''' ReDim gives indices 0..n, so 1..numTemporalities and 1..numValoresPerdida are usable. Column
    ''' 0 of the rate arrays is where the total curve is kept.
    ''' </summary>
    Public Sub New(ByVal numTemporalities As Integer, ByVal numValoresPerdida As Integer)
        ReDim PerdidasPorAmenaza(numTemporalities)
        ReDim PerdidaAbscisasFis(numValoresPerdida)
        ReDim PerdidaTasasFis(numValoresPerdida, numTemporalities)
        ReDim PerdidaAbscisasHum(numValoresPerdida)
        ReDim PerdidaTasasHum(numValoresPerdida, numTemporalities)
    End Sub

    ''' <summary>
    ''' Writes ArchivoBase_&lt;clase&gt;.res in three parts: the scenarios with positive exposure,
    ''' then the exceedance curve (a total column, plus one column per temporality when
    ''' PMLPorAmenaza), then the premiums per temporality and their sum. An existing file of that
    ''' name is overwritten.
    ''' </summary>
    Public Sub EscribeResultados(ByVal ArchivoBase As String, ByVal clase As WELTEZO.LossFunctions.PMLFunctions.ClaseDePerdida, Optional ByVal PMLPorAmenaza As Boolean = True)

        'abre el archivo 
        Dim Archivo As String = ArchivoBase & "_" & clase.ToString & ".res"
        Dim iFile As Integer = FreeFile()
        Dim i As Integer
        Dim j As Integer
        FileOpen(iFile, Archivo, OpenMode.Output, OpenAccess.Write)

        'Escribe las escenarios
        PrintLine(iFile, "No. de temporalidades:             " & NumTemporalidades)
        PrintLine(iFile, "No. de puntos:               " & NumPuntosDeCurva)
        PrintLine(iFile, "                             ")
        PrintLine(iFile, "Escenarios de todas las temporalidades. Lás pérdidas incluyen todos los archivos de exposición")
        PrintLine(iFile, "Temporalidad            Escenario                           Frecuencia       EP          VarP        a           b          EXP")
        Dim alpha As Double, beta As Double

        Dim linea As String


        For i = 1 To NumTemporalidades
            For j = 1 To PerdidasPorAmenaza(i).NumEscenarios
                ' Scenarios with no exposed value for this class are left out of the listing.
                If PerdidasPorAmenaza(i).Perdida(j).PorClase(clase).Expuesto > 0 Then
                    With PerdidasPorAmenaza(i).Perdida(j).PorClase(clase).ConvierteEnIndividual(Rho)
                        ' alpha and beta are filled by this call and reused for every line, so
                        ' they are read here before the next scenario overwrites them.
                        .ObtenerAB5Parametros(alpha, beta)
                        ' The temporality is written as two digits and the scenario as five, and
                        ' the name is cut to its first 40 characters. TAB(60) then pads to a fixed
                        ' column, so the numbers line up.
                        linea = "   " & Format(i, "00") & "    " & Format(j, "00000") & "  " & Mid(PerdidasPorAmenaza(i).NombreEscenario(j), 1, 40) & " "
                        Print(iFile, linea, TAB(60))
                        ' The variance column is the square of the standard deviation. Every
                        ' number uses the same fixed scientific format.
                        Print(iFile, Format(PerdidasPorAmenaza(i).Frecuencia(j), " 0.00000E+00") & _
                                     Format(.Esperanza, " 0.00000E+00") & _
                                     Format(Pow(.DesviacionEstandar, 2), " 0.00000E+00") & _
                                     Format(alpha, " 0.00000E+00") & _
                                     Format(beta, " 0.00000E+00") & _
                                     Format(.ValorExpuesto, " 0.00000E+00") _
                                     )
                        PrintLine(iFile, " ")
                    End With
                End If
            Next
        Next

        PrintLine(iFile, "  ")
        PrintLine(iFile, "  ")
        PrintLine(iFile, "Curva de pérdidas globales (todos los archivos de exposición")
        Print(iFile, "Pérdida        Total    ")
        If PMLPorAmenaza Then
            For i = 1 To NumTemporalidades
                Print(iFile, "Temporalidad " & CStr(i) & "  ")
            Next i
        End If
        PrintLine(iFile, "  ")

        'Da la curva global
        For i = 1 To NumPuntosDeCurva
            Select Case clase
                Case ClaseDePerdida.Total
                    ' Each row is the loss abscissa followed by column 0 of the rate array. Total
                    ' reads the physical arrays and Humana reads the human ones.
                    Print(iFile, Format(PerdidaAbscisasFis(i), "scientific"), Format(PerdidaTasasFis(i, 0), "scientific") & "   ")
                ' Retenida (the social part) prints no values, but the line break below is still
                ' written, so each curve point gives an empty line.
                Case ClaseDePerdida.Retenida 'beta
                    'no tiene parte social
                Case ClaseDePerdida.Humana
                    Print(iFile, Format(PerdidaAbscisasHum(i), "scientific"), Format(PerdidaTasasHum(i, 0), "scientific") & "   ")
            End Select
            ' The per-temporality columns follow in the same order as the header written above.
            If PMLPorAmenaza Then
                For j = 1 To NumTemporalidades
                    Select Case clase
                        Case ClaseDePerdida.Total
                            Print(iFile, Format(PerdidaTasasFis(i, j), "scientific") & "   ")
                        Case ClaseDePerdida.Retenida 'beta
                            'no tiene parte social
                        Case ClaseDePerdida.Humana
                            Print(iFile, Format(PerdidaTasasHum(i, j), "scientific") & "   ")
                    End Select
                Next j
            End If
            PrintLine(iFile, "  ")
        Next i
        PrintLine(iFile, "  ")

        'Calcula e imprime la prima 
        'da las primas por temporalidad y total, en el mismo orden que la curva
        PrintLine(iFile, "  ")
        PrintLine(iFile, "Primas")
        For i = 1 To NumTemporalidades
            PrintLine(iFile, "  ")
            PrintLine(iFile, "Amenaza ", i)
            ' The premium is taken from the same class as the curve, so each file reports a single
            ' class.
            PrintLine(iFile, "Prima total  :", Format(PerdidasPorAmenaza(i).Prima.PorClase(clase), "currency"))
        Next i

        'Da la prima total
        Dim pr As PrimaMultiple = PrimaTotal
        PrintLine(iFile, "  ")
        PrintLine(iFile, "Todas las temporalidades y archivos de exposición")
        PrintLine(iFile, "Prima total  :", Format(pr.PorClase(clase), "currency"))


        FileClose(iFile)

    End Sub

    ''' <summary>
    ''' Returns the loss whose exceedance rate on curve indexCurva (0 for the total column, 1..N for
    ''' a temporality) equals tasaObjetivo. It does this by log-log interpolation between the two
    ''' curve points whose rates bracket the target. Retenida loads no points, so it always gets 0.
    ''' </summary>
    Public Function NuABeta(ByVal tasaObjetivo As Double, ByVal indexCurva As Integer, ByVal clase As WELTEZO.LossFunctions.PMLFunctions.ClaseDePerdida) As Double
        'saca la integral de abscisa por ordenada  desde cero hasta el punto donde la tasa acumulada es tasaobjetivo
        'Se emplea en el cálculo de la prima multianual

        If indexCurva < 0 Or indexCurva > NumTemporalidades Then Throw New IndexOutOfRangeException("No existe la amenaza " & indexCurva)

        ' This is the index of the last point with a positive rate; the curve is cut after it.
        Dim iblmz As Integer  'el último punto en la curva (el colindante a la izquierda del último ascendente)
        Dim abscisa() As Double
        Dim tasa() As Double
        Dim i As Integer, im As Integer
        Dim psi As Double, mu As Double, beta As Double, lambda As Double

        'empieza a buscar el punto donde la tasa acumulada es menor que tasaObjetivo
        'aprovecha y guarda los puntos de la curva en abscisa() y tasa().
        iblmz = 0
        'los pone como ascendentes
        ReDim abscisa(NumPuntosDeCurva)
        ReDim tasa(NumPuntosDeCurva)
        ' Points are copied until the first rate that is zero or negative. That point is excluded,
        ' so every retained rate is positive.
        For im = 1 To NumPuntosDeCurva
            Select Case clase
                Case ClaseDePerdida.Total
                    abscisa(im) = PerdidaAbscisasFis(im)
                    tasa(im) = PerdidaTasasFis(im, indexCurva)
                Case ClaseDePerdida.Retenida 'Beta
                    'no tiene social
                Case ClaseDePerdida.Humana
                    abscisa(im) = PerdidaAbscisasHum(im)
                    tasa(im) = PerdidaTasasHum(im, indexCurva)
            End Select
            If tasa(im) <= 0 Then Exit For
            iblmz = im
        Next

        'Encuentra el punto donde las tasas pasan de ascendente a descendente
        ReDim Preserve abscisa(iblmz)
        ' After the cut: fewer than two points returns 0. A target above the first rate returns
        ' the smallest loss, and a target below the last rate returns the largest.
        ReDim Preserve tasa(iblmz)

        'si no hay tasa ascendente, retorna cero.
        'en el evento increíble de que la tasa a ser analizada es tal que todas las amenazas la cumplen, retorna zero.
        If iblmz < 2 Then Return 0
        'si hay alguna tasa ascendente, verifica que la tasa objetivo se cumpla entre 0 y la primera tasa:
        If tasaObjetivo > tasa(1) Then Return abscisa(1)
        'verifica que sí haya al menos un punto de la curva con tasa menor que la objetivo
        If tasaObjetivo < tasa(iblmz) Then Return abscisa(iblmz)

        'Busca el punto donde tasa_objetivo pasa de tasa acendente a tasa descendente
        For i = 1 To iblmz - 1
            ' The product is zero or negative when tasaObjetivo lies between tasa(i) and
            ' tasa(i+1), either end included.
            If (tasaObjetivo - tasa(i)) * (tasaObjetivo - tasa(i + 1)) <= 0 Then
                'interpola el beta
                lambda = Log(tasa(i + 1) / tasa(i))
                mu = Log(abscisa(i + 1) / abscisa(i))
                beta = -lambda / mu
                'interpola la prima
                psi = abscisa(i) * (tasa(i) / tasaObjetivo) ^ (1 / beta)
                Return psi
            End If
        Next i
        ' The range checks above make tasaObjetivo - tasa reach zero or change sign between some
        ' consecutive pair. This line is therefore reached only when those comparisons fail, as
        ' with NaN rates.
        Throw New IndexOutOfRangeException("Falla inesperada en NuABeta " & indexCurva)
    End Function
End Class

''' <summary>
''' Dice cuales escenarios hay que tener en cuenta para una temporalidad
''' </summary>
''' <remarks></remarks>
Public Class Temporalidad
    ''' <summary>
    ''' Flags sit in 1..Count. Slot 0 is a placeholder that keeps its default False because nothing
    ''' writes it.
    ''' </summary>
    Private mvarTempo() As Boolean
    Public Sub New()
        ReDim mvarTempo(0)
    End Sub
    Public Sub Clear()
        ReDim mvarTempo(0)
    End Sub
    Public Sub Add(ByVal valor As Boolean)
        Dim n As Integer
        n = UBound(mvarTempo)
        ' Grows by one per call, copying the array each time.
        ReDim Preserve mvarTempo(n + 1)
        mvarTempo(n + 1) = valor
    End Sub
    Public Sub SetValue(ByVal numTemporalidad As Integer, ByVal value As Boolean)
        If numTemporalidad < 1 Or numTemporalidad > UBound(mvarTempo) Then Throw New IndexOutOfRangeException("No existe la temporalidad solicitada")
        mvarTempo(numTemporalidad) = value
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return UBound(mvarTempo)
        End Get
    End Property

    ''' <summary>
    ''' Unlike SetValue, this accepts index 0 and returns the placeholder, which is False.
    ''' </summary>
    Default Public ReadOnly Property Elemento(ByVal index As Integer) As Boolean
        Get
            If index < 0 Or index > UBound(mvarTempo) Then Throw New IndexOutOfRangeException("Se ha tratado de leer una temporalidad que no existe")
            Return mvarTempo(index)
        End Get
    End Property
    ''' <summary>
    ''' Builds n flags with only position actual set to True. An actual outside 1..n gives all
    ''' False, and n &lt;= 0 gives an empty list.
    ''' </summary>
    Public Shared Function DefaultTemporalidad(ByVal n As Integer, ByVal actual As Integer) As Temporalidad
        Dim i As Integer
        DefaultTemporalidad = New Temporalidad
        For i = 1 To n
            If i = actual Then
                DefaultTemporalidad.Add(True)
            Else
                DefaultTemporalidad.Add(False)
            End If
        Next
    End Function

End Class

#Region "Vulnerabilidad"
Public Class TipoEstructural
    Public Descripcion As String
    ''' <summary>
    ''' Holds the intensity-measure number for this structural type; Lee fills it from the index
    ''' file.
    ''' </summary>
    Private mvarMedidaIntensidad As Integer

    Public Sub Clear()
        Descripcion = ""
        mvarMedidaIntensidad = 0
    End Sub
    ''' <summary>
    ''' Copies the field values, so later changes to newTE do not reach this instance.
    ''' </summary>
    Public Sub IgualaCon(ByVal newTE As TipoEstructural)
        Descripcion = newTE.Descripcion
        mvarMedidaIntensidad = newTE.mvarMedidaIntensidad
    End Sub

    Public Sub SetMedidaIntensidad(ByVal NumMedidaIntensidad As Integer)
        mvarMedidaIntensidad = NumMedidaIntensidad
    End Sub
    Public Function GetMedidaIntensidad() As Integer
        GetMedidaIntensidad = mvarMedidaIntensidad
    End Function
    Public Sub New()
        Descripcion = ""
        mvarMedidaIntensidad = 0
    End Sub
    Public Sub New(ByVal newDescripcion As String, ByVal newMedInt As Integer)
        Descripcion = newDescripcion
        mvarMedidaIntensidad = newMedInt
    End Sub
End Class
Public Class VulnerabilidadCAPRA
    Public NombreAmenaza As String
    Public FileName As String
    ''' <summary>
    ''' Maps element keys from the index file to ElementoVul objects. Hashtable.Add throws on a
    ''' duplicate key.
    ''' </summary>
    Private Elementos As Hashtable
    ''' <summary>
    ''' A missing key returns Nothing instead of throwing, as in the other getters.
    ''' </summary>
    Public Function GetFVFisica(ByVal clave As String) As FuncionDeVulnerabilidad
        If Elementos.ContainsKey(clave) Then
            Dim e As ElementoVul = CType(Elementos(clave), ElementoVul)
            Return e.FVFisica
        Else
            Return Nothing
        End If
    End Function
    Public Function GetFVHumana(ByVal clave As String) As FuncionDeVulnerabilidad
        If Elementos.ContainsKey(clave) Then
            Dim e As ElementoVul = CType(Elementos(clave), ElementoVul)
            Return e.FVHumana
        Else
            Return Nothing
        End If
    End Function

    Public Function GetTipoEstructural(ByVal clave As String) As TipoEstructural
        If Elementos.ContainsKey(clave) Then
            Dim e As ElementoVul = CType(Elementos(clave), ElementoVul)
            Return e.TipoEstructural
        Else
            Return Nothing
        End If
    End Function

    Public Function GetElemento(ByVal clave As String) As ElementoVul
        If Elementos.ContainsKey(clave) Then
            Return CType(Elementos(clave), ElementoVul)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Each element is emptied before the table is cleared, so a caller still holding an
    ''' ElementoVul from this table sees it emptied. FileName is left unchanged.
    ''' </summary>
    Public Sub Clear()
        NombreAmenaza = ""
        Dim de As Object
        For Each de In Elementos
            Dim DE_OBJ As DictionaryEntry = de
            Dim e As ElementoVul = DE_OBJ.Value
            e.Clear()
        Next
        Elementos.Clear()
    End Sub
    Public Sub IgualaCon(ByVal newVC As VulnerabilidadCAPRA)
        NombreAmenaza = newVC.NombreAmenaza
        FileName = newVC.FileName
        Elementos.Clear()
        Dim New_DE_OBJ As Object
        ' Each ElementoVul is copied, so the two instances hold separate functions afterwards
        ' and Clear on either one leaves the other intact.
        For Each New_DE_OBJ In newVC.Elementos
            Dim New_DE As DictionaryEntry = New_DE_OBJ
            Dim New_E As ElementoVul = New_DE.Value
            Elementos.Add(New_DE.Key, New ElementoVul(New_E.FVFisica, New_E.FVHumana, New_E.TipoEstructural))
        Next
    End Sub

    ''' <summary>
    ''' The ElementoVul constructor copies the given functions and type, so the caller may reuse or
    ''' change them afterwards.
    ''' </summary>
    Public Sub AddVulnerabilityElement(ByVal Clave As String, ByVal newFuncVulFis As FuncionDeVulnerabilidad, ByVal newFuncVulHum As FuncionDeVulnerabilidad, ByVal newTipo As TipoEstructural)
        Dim Vul As New ElementoVul(newFuncVulFis, newFuncVulHum, newTipo)
        Elementos.Add(Clave, Vul)
    End Sub

    Public ReadOnly Property NumTipos() As Integer
        Get
            Return Elementos.Count
        End Get

    End Property
    Public Sub New()
        NombreAmenaza = ""
        Elementos = New Hashtable
        Elementos.Clear()
    End Sub

    ''' <summary>
    ''' The index file holds the hazard name on the first line and then the element count. Each
    ''' element follows as a key, an intensity-measure number and, on the rest of that line, the
    ''' path of its vulnerability file. Each vulnerability file holds a description line, then the
    ''' physical function, then the human function. Any exception makes this return False with
    ''' FileName emptied; elements added before the failure remain, and existing entries are not
    ''' cleared first.
    ''' </summary>
    Public Function Lee(ByVal Archivo As String) As Boolean
        Dim iFile As Integer = FreeFile()
        ' One set of objects is reused for every element, which works because
        ' AddVulnerabilityElement stores copies.
        Dim FVF As New FuncionDeVulnerabilidad
        Dim FVH As New FuncionDeVulnerabilidad
        Dim NumElementos As Integer
        Dim TipoEst As New TipoEstructural
        Dim Archivo_Vulnerabilidad As String = ""
        Dim iFileVul As Integer = 0
        Try
            FileOpen(iFile, Archivo, OpenMode.Input, OpenAccess.Read)

            NombreAmenaza = LineInput(iFile)

            'Lee todos los archivos de vulnerabilidad de la amenaza
            Input(iFile, NumElementos)
            'Caso para cada tipo de elemento
            Dim ElementoP, NumTipoEst As Integer
            Dim ClaveElemento As String
            For ElementoP = 1 To NumElementos

                'Lee la clave del elemento
                ClaveElemento = ""
                Input(iFile, ClaveElemento)
                ClaveElemento = Trim(ClaveElemento)

                Input(iFile, NumTipoEst)
                Archivo_Vulnerabilidad = Trim(LineInput(iFile))
                ' Relative paths are resolved against the folder of the index file.
                If IO.Path.IsPathRooted(Archivo_Vulnerabilidad) Then
                    'es absoluta
                Else
                    'es relativa
                    Archivo_Vulnerabilidad = IO.Path.GetDirectoryName(Archivo) & "\" & Archivo_Vulnerabilidad
                End If

                'lee el archivo de vulnerabilidad
                iFileVul = FreeFile()

                FileOpen(iFileVul, Archivo_Vulnerabilidad, OpenMode.Input, OpenAccess.Read)
                TipoEst.Descripcion = LineInput(iFileVul)
                FVF.Lee(iFileVul)
                FVH.Lee(iFileVul)
                FileClose(iFileVul)
                ' Reset to 0 so the Catch block closes the per-element file only while it is open.
                iFileVul = 0
                TipoEst.SetMedidaIntensidad(NumTipoEst)
                AddVulnerabilityElement(ClaveElemento, FVF, FVH, TipoEst)
            Next
            FileName = Archivo
            FileClose(iFile)
            Return True
        Catch ex As Exception
            FileName = ""
            If iFileVul <> 0 Then FileClose(iFileVul)
            FileClose(iFile)
            Return False
        End Try
    End Function

End Class
Public Class FuncionDeVulnerabilidad
    ''' <summary>
    ''' X holds intensities, and Media and Sigma hold the central value and dispersion at each one.
    ''' All three share indices 1..NumPuntos, and GetVul expects X in ascending order.
    ''' </summary>
    Friend X() As Double
    Friend Media() As Double
    Friend Sigma() As Double
    Public Sub Clear()
        ReDim X(0) : ReDim Media(0) : ReDim Sigma(0)
    End Sub

    Public Sub IgualaCon(ByVal newFV As FuncionDeVulnerabilidad)
        Dim im, NumPuntos As Integer
        NumPuntos = newFV.NumPuntos
        ReDim X(NumPuntos)
        ReDim Media(NumPuntos)
        ReDim Sigma(NumPuntos)
        For im = 1 To NumPuntos
            X(im) = newFV.X(im)
            Media(im) = newFV.Media(im)
            Sigma(im) = newFV.Sigma(im)
        Next im
    End Sub
    ''' <summary>
    ''' The text format is one line that is skipped, then the point count, then X, Media and Sigma
    ''' for each point.
    ''' </summary>
    Friend Sub Lee(ByVal ifile As Integer)
        Dim buffer As String
        Dim i, NumPuntos As Integer
        buffer = LineInput(ifile)
        Input(ifile, NumPuntos)
        ReDim X(NumPuntos)
        ReDim Media(NumPuntos)
        ReDim Sigma(NumPuntos)
        For i = 1 To NumPuntos
            Input(ifile, X(i))
            Input(ifile, Media(i))
            Input(ifile, Sigma(i))
        Next i

    End Sub
    ''' <summary>
    ''' The binary format is an Int32 count, then X, Media and Sigma as Doubles for each point.
    ''' </summary>
    Friend Sub LeeBinaria(ByVal fs As System.IO.FileStream)
        ' Create a new BinaryReader
        Dim br As New System.IO.BinaryReader(fs)

        Dim i, NumPuntos As Integer
        NumPuntos = br.ReadInt32
        ReDim X(NumPuntos)
        ReDim Media(NumPuntos)
        ReDim Sigma(NumPuntos)
        For i = 1 To NumPuntos
            X(i) = br.ReadDouble
            Media(i) = br.ReadDouble
            Sigma(i) = br.ReadDouble
        Next i


    End Sub
    Public Sub New()
        ReDim X(0) : ReDim Media(0) : ReDim Sigma(0)
    End Sub
    Public Sub New(ByVal numPuntos As Integer)
        ReDim X(numPuntos)
        ReDim Media(numPuntos)
        ReDim Sigma(numPuntos)
    End Sub
    Public ReadOnly Property NumPuntos() As Integer
        Get
            If X Is Nothing Then
                Return 0
            Else
                Return UBound(X)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Needs at least one point; a function with no points throws here and in GetVul.
    ''' </summary>
    Public ReadOnly Property Xmin() As Double
        Get
            Return X(1)
        End Get
    End Property
    Public ReadOnly Property Xmax() As Double
        Get
            Return X(NumPuntos)
        End Get
    End Property

    Public Sub Llena(ByVal newNumPuntos As Integer, ByVal newX() As Double, ByVal newE() As Double, ByVal newS() As Double)
        Dim im As Integer
        ReDim X(newNumPuntos)
        ReDim Media(newNumPuntos)
        ReDim Sigma(newNumPuntos)
        For im = 1 To newNumPuntos
            X(im) = newX(im)
            Media(im) = newE(im)
            Sigma(im) = newS(im)
        Next im
    End Sub

    ''' <summary>
    ''' Returns a lognormal variable whose central value and dispersion are linear interpolations of
    ''' Media and Sigma at Intensidad. Outside [X(1), X(imax)] they are held at the end values.
    ''' Example: X = 0.1, 0.3 with Media = 0.2, 0.6 and an intensity of 0.2 give fint = 0.5 and a
    ''' central value of 0.4.
    ''' </summary>
    Public Function GetVul(ByVal Intensidad As Double) As VariableAleatoria
        Dim ivul As Integer
        Dim imax As Integer
        Dim fint As Double
        imax = NumPuntos
        If Intensidad < X(1) Then
            GetVul.Central = Media(1)
            GetVul.Dispersion = Sigma(1)
        ElseIf Intensidad >= X(imax) Then
            GetVul.Central = Media(imax)
            GetVul.Dispersion = Sigma(imax)
        Else
            ' The first X above the intensity is the upper bracket; the range checks above
            ' guarantee that one exists.
            For ivul = 2 To imax
                If Intensidad < X(ivul) Then
                    fint = (Intensidad - X(ivul - 1)) / (X(ivul) - X(ivul - 1))
                    GetVul.Central = Media(ivul - 1) + (Media(ivul) - Media(ivul - 1)) * fint
                    GetVul.Dispersion = Sigma(ivul - 1) + (Sigma(ivul) - Sigma(ivul - 1)) * fint
                    Exit For
                End If
            Next

        End If
        GetVul.Tipo = TipoDistribucion.Lognormal
    End Function

End Class
''' <summary>
''' Pairs the physical and human vulnerability functions of one element with its structural type,
''' each held as a private copy.
''' </summary>
Public Class ElementoVul
    Private mvarFVFisica As New FuncionDeVulnerabilidad
    Private mvarFVHumana As New FuncionDeVulnerabilidad
    Private mvarTipoEstruc As New TipoEstructural

    Public ReadOnly Property TipoEstructural() As TipoEstructural
        Get
            Return mvarTipoEstruc
        End Get
    End Property
    Public ReadOnly Property FVFisica() As FuncionDeVulnerabilidad
        Get
            Return mvarFVFisica
        End Get
    End Property

    Public ReadOnly Property FVHumana() As FuncionDeVulnerabilidad
        Get
            Return mvarFVHumana
        End Get
    End Property
    Public Sub Clear()
        mvarFVFisica.Clear()
        mvarFVHumana.Clear()
        mvarTipoEstruc.Clear()
    End Sub

    ''' <summary>
    ''' Each argument is copied with IgualaCon, so the element never shares arrays with the caller.
    ''' </summary>
    Public Sub New(ByVal newVulFisica As FuncionDeVulnerabilidad, ByVal newVulHumana As FuncionDeVulnerabilidad, ByVal newTipo As TipoEstructural)
        mvarFVFisica.IgualaCon(newVulFisica)
        mvarFVHumana.IgualaCon(newVulHumana)
        mvarTipoEstruc.IgualaCon(newTipo)
    End Sub

    ''' <summary>
    ''' Splits Intensidad into two weighted intensity values and evaluates both vulnerability
    ''' functions at each. The weighted results are merged with CombinaMedia and scaled by the
    ''' exposed values. Example: a combined physical central value of 0.4 and dispersion of 0.1 with
    ''' ValorFisico 1000 give m = 400 and s = 100. The middle slot of the result is PerdidaNula.
    ''' </summary>
    Public Function CalPerBruta(ByVal Intensidad As VariableAleatoria, ByVal ValorFisico As Double, ByVal ValorHumano As Double) As PerdidaIndividualMultiple
        Dim ntrm As Integer = 2
        Dim Concentracion() As ProbabilityConcentration
        Dim i As Integer
        Dim vulFisicas(ntrm) As VariableAleatoria
        Dim vulHumanas(ntrm) As VariableAleatoria
        Dim vulfisicacomp As VariableAleatoria
        Dim vulHumanaComp As VariableAleatoria

        Dim vf As Double
        Dim vh As Double
        'calcula las funciones de vulnerabilidad con dos puntos
        'intensidades necesarias
        ReDim Concentracion(ntrm)
        ' The returned array replaces the one made by the ReDim, and only indices 1 and 2 are
        ' read.
        Concentracion = SacaDosConcentraciones(Intensidad)
        For i = 1 To ntrm 'las dos intensidades
            vulFisicas(i) = mvarFVFisica.GetVul(Concentracion(i).Value)
            vulFisicas(i).Peso = Concentracion(i).Weight

            vulHumanas(i) = mvarFVHumana.GetVul(Concentracion(i).Value)
            vulHumanas(i).Peso = Concentracion(i).Weight

        Next i

        'toma la intensidad media
        vulfisicacomp = CombinaMedia(vulFisicas)
        vulHumanaComp = CombinaMedia(vulHumanas)

        vf = ValorFisico
        vh = ValorHumano
        Dim m, s As Double
        m = vulfisicacomp.Central * ValorFisico
        s = vulfisicacomp.Dispersion * ValorFisico
        Dim p As New PerdidaIndividual(m, s, vf, 0, 0)

        m = vulHumanaComp.Central * ValorHumano
        s = vulHumanaComp.Dispersion * ValorHumano
        Dim pp As New PerdidaIndividual(m, s, vh, 0, 0)

        Return New PerdidaIndividualMultiple(p, PerdidaIndividual.PerdidaNula(), pp)

    End Function

End Class
#End Region
