Imports WELTEZO.Capra
Imports WELTEZO.LossFunctions
Imports WELTEZO.RandomFunctions

''' <summary>
''' Ash-fall losses of three buildings in two scenarios: reads the vulnerability set in data\, computes
''' the loss of one building, the PML and the loss curve, and writes the .res reports.
''' </summary>
Module Program
    ''' <summary>
    ''' Rho is the correlation used when a collective loss is spread. The same value goes to
    ''' Total(Rho), GetPML and BetaAnu.
    ''' </summary>
    Const Rho As Double = 0.2

    Function Main(ByVal args() As String) As Integer
        Dim Vul As New VulnerabilidadCAPRA
        ' If the vulnerability set cannot be read, the program returns exit code 1.
        If Not Vul.Lee(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "vulnerabilidad.txt")) Then
            Console.WriteLine("No se pudo leer el conjunto de vulnerabilidad")
            Return 1
        End If
        Console.WriteLine("Amenaza: {0}, {1} tipos de elemento", Vul.NombreAmenaza, Vul.NumTipos)

        ' Exposure: vulnerability key, physical value, occupants; ash load (kPa) per scenario as mean and deviation.
        Dim Claves() As String = {"TL", "TL", "TP"}
        Dim Fisico() As Double = {120000, 80000, 450000}
        Dim Humano() As Double = {4, 3, 20}
        ' Each row of Carga is a scenario and each column is a building, so scenario J uses row
        ' J-1. For example, Carga(1, 2) = 2.5 kPa is building 3 in "Erupcion mayor".
        Dim Carga(,) As Double = {{1.5, 1.2, 1.0}, {3.5, 3.0, 2.5}}
        ' Index 0 is a placeholder, because scenarios are numbered from 1, matching the loop J = 1
        ' To 2.
        Dim Frecuencia() As Double = {0, 0.02, 0.004}
        Dim Nombres() As String = {"", "Erupcion moderada", "Erupcion mayor"}

        ' Amenazas(0) is left empty. BetaAnu reads threats from 1 and puts the combined rate in
        ' element 0.
        Dim Amenazas(1) As ResultadosAmenaza
        Amenazas(1) = New ResultadosAmenaza(2)
        For J As Integer = 1 To 2
            Amenazas(1).SetFrecuencia(J, Frecuencia(J))
            Amenazas(1).NombreEscenario(J) = Nombres(J)
            For E As Integer = 0 To 2
                ' The deviation is 30% of the mean load, so 3.5 kPa gets 1.05.
                Dim Intensidad As New VariableAleatoria With {.Central = Carga(J - 1, E), .Dispersion = 0.3 * Carga(J - 1, E)}
                Dim P As PerdidaIndividualMultiple = Vul.GetElemento(Claves(E)).CalPerBruta(Intensidad, Fisico(E), Humano(E))
                Amenazas(1).Perdida(J).AgregaIndividualMultiple(P)
                ' Only building 1 in the second scenario is shown alone, wrapped in its own
                ' collective loss.
                If J = 2 And E = 0 Then
                    Dim Una As New PerdidaColectivaMultiple
                    Una.AgregaIndividualMultiple(P)
                    Console.WriteLine("Elemento 1 ({0}) en '{1}': perdida fisica media {2:F0} (desv. {3:F0}) de {4:F0}; perdida humana media {5:F3}",
                                      Claves(E), Nombres(J), Una.Total.Esperanza, Una.Total(Rho), Una.Total.Expuesto, Una.Humana.Esperanza)
                End If
            Next
            ' Each scenario's collective loss is scaled by its frequency and added to the threat's
            ' annual premium.
            Dim Pr As New PrimaMultiple
            Pr.AgregaColectivaMultiple(Amenazas(1).Perdida(J))
            Amenazas(1).Prima += Pr.Escala(Frecuencia(J))
        Next

        ' Tr(0) is a placeholder, since the loop below starts at 1.
        Dim Tr() As Single = {0, 100, 250, 500}
        Dim PML() As PrimaMultiple = PMLFunctions.GetPML(Amenazas, Tr, Rho)
        For I As Integer = 1 To UBound(Tr)
            Console.WriteLine("PML Tr = {0} anos: fisica {1:F0}, humana {2:F3}", Tr(I), PML(I).Total, PML(I).Humana)
        Next

        ' Loss curve: exceedance rates at 20 losses, log-spaced up to the total exposure.
        Dim Res As New ResultadosCapra(1, 20)
        Res.PerdidasPorAmenaza(1) = Amenazas(1)
        For I As Integer = 1 To 20
            ' The step is six points per decade, ending at the total exposure: 120000 + 80000 +
            ' 450000 = 650000 physical, and 4 + 3 + 20 = 27 people. I = 14 gives 65000, and I = 1
            ' gives about 441.
            Res.PerdidaAbscisasFis(I) = 650000 * 10 ^ ((I - 20) / 6)
            Res.PerdidaAbscisasHum(I) = 27 * 10 ^ ((I - 20) / 6)
            Dim TF() As Double = PMLFunctions.BetaAnu(Res.PerdidaAbscisasFis(I), PMLFunctions.ClaseDePerdida.Total, Amenazas, Rho)
            Dim TH() As Double = PMLFunctions.BetaAnu(Res.PerdidaAbscisasHum(I), PMLFunctions.ClaseDePerdida.Humana, Amenazas, Rho)
            ' Column 0 holds the combined rate and column 1 holds threat 1.
            For K As Integer = 0 To 1
                Res.PerdidaTasasFis(I, K) = TF(K)
                Res.PerdidaTasasHum(I, K) = TH(K)
            Next
        Next
        Console.WriteLine("Perdida fisica a la tasa 1/250 segun la curva: {0:F0}", Res.NuABeta(1 / 250, 0, PMLFunctions.ClaseDePerdida.Total))
        Console.WriteLine("Prima pura anual: fisica {0:F2}, humana {1:F5}", Res.PrimaTotal.Total, Res.PrimaTotal.Humana)

        ' Reports go to the path given as the first argument, or else to "CapraExample" beside the
        ' exe.
        Dim Base As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CapraExample"))
        Res.EscribeResultados(Base, PMLFunctions.ClaseDePerdida.Total)
        Res.EscribeResultados(Base, PMLFunctions.ClaseDePerdida.Humana)
        Console.WriteLine("Reportes: {0}_Total.res, {0}_Humana.res", Base)
        Return 0
    End Function
End Module
