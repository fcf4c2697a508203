' Builds a susceptibility grid over the extent of a topography grid from a set of vents,
' normalises it so its cells sum to one, and locates its local maxima. setTopo must run first,
' because probmapper copies the topography's size and bounds and the maxima search scans topo.Nx
' by topo.Ny cells. probmapper fills sgrid and reports progress on the Main form's status strip.
' findParametrosSusceptibilidad then finds the box around the nonzero cells, fills the
' matrizPuntosX/Y direction tables and Maximo, and resets delta. buscarMaximos reuses those tables
' with a threshold that widens on each call.
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports Crisis.Geometry

Public Class Susceptibility
#Region "Varibles"
    ''' <summary>
    ''' probmapper replaces this grid, and the maxima search reads it, so the vent mapping must run
    ''' before either search.
    ''' </summary>
    Public sgrid As New ModGRN(Enumeraciones.TipoVariable.Float) 'Matriz de susceptibilidad
    ''' <summary>
    ''' Passed unchanged as the last argument to PDF.PDF for every vent and cell.
    ''' </summary>
    Public tipo As Int32 = 1 'Tipo de distribución 1: Probabilistica, 2: Zipf truncada, 3: Exponencial truncada
    Private topo As ModGRN 'Matriz de topografía
    ''' <summary>
    ''' Holds grid cell indices, not map coordinates, and is filled by
    ''' findParametrosSusceptibilidad.
    ''' </summary>
    Private limite As BoundingBox
    Private maximos As List(Of PointType)
    Private _numeroMaximos As Integer
    Private _maximo As Double
    ''' <summary>
    ''' The box spans puntosX + 1 by puntosY + 1 cells, because both limits are inclusive.
    ''' </summary>
    Private puntosX As Integer
    Private puntosY As Integer
    ''' <summary>
    ''' Band below Maximo that buscarMaximos accepts. It is reset to 0.1 by each full search.
    ''' </summary>
    Private delta As Double
    ''' <summary>
    ''' Index (m, n) stands for grid cell (m + limite.Xmin, n + limite.Ymin).
    ''' </summary>
    Private matrizPuntosX(,) As Integer
    Private matrizPuntosY(,) As Integer
#End Region

#Region "Properties"
    Public Property NumeroMaximos() As Integer
        Get
            Return _numeroMaximos
        End Get
        Set(ByVal value As Integer)
            _numeroMaximos = value
        End Set
    End Property
    Public Property Maximo() As Double
        Get
            Return _maximo
        End Get
        Set(ByVal value As Double)
            _maximo = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns True when every cell from (0,0) to (Nx,Ny) equals the value at (0,0), so a grid of
    ''' any one constant value passes. The scan does not stop early.
    ''' </summary>
    Public Shared Function iszero(ByVal grid As ModGRN) As Boolean
        Dim result As Boolean = True
        Dim first As Single = CSng(grid.GetZ(0, 0))
        For ix As Integer = 0 To grid.Nx
            For iY As Integer = 0 To grid.Ny
                If grid.GetZ(ix, iY) <> first Then
                    result = False
                End If
            Next
        Next
        Return result
    End Function

    Public Function getMaximos() As List(Of PointType)
        Return maximos
    End Function

    Public Sub probmapper(ByVal vent() As PointType)

        Dim others As Integer
        Dim r As Double
        Dim lamb As Double
        Dim temp As Double
        Dim Maxi As Double = 0
        Dim y As Double
        Dim x As Double

        sgrid = New ModGRN(Enumeraciones.TipoVariable.Float, topo.Nx, topo.Ny, topo.Xlo, topo.Xhi, topo.Ylo, topo.Yhi, 0.0, 1.0)

        Main.ToolStripProgressBar1.Value = 0
        Main.ToolStripProgressBar1.Step = 1
        Main.ToolStripProgressBar1.Maximum = CInt(sgrid.Nx)
        Main.ToolStripStatusLabel2.Text = My.Resources.RunSuscepGrid
        Main.ToolStripProgressBar1.Visible = True
        Main.ToolStripStatusLabel2.Visible = True
        Main.StatusStrip1.Refresh()

        ' Adding half a step to the end makes floating-point stepping still reach the last column
        ' or row. The loops visit cell centres from Xlo/Ylo upward.
        For x = sgrid.Xlo To sgrid.Xhi + sgrid.Dx / 2 Step sgrid.Dx
            For y = sgrid.Ylo To sgrid.Yhi + sgrid.Dy / 2 Step sgrid.Dy

                r = 0.0
                For others = 0 To UBound(vent)
                    ' Each vent's z is handed to PDF.PDF together with the plain distance to the
                    ' cell, and the results add up over all vents.
                    lamb = Math.Sqrt((x - vent(others).x) ^ 2 + (y - vent(others).y) ^ 2)
                    r = r + PDF.PDF(lamb, vent(others).z, 0.0, tipo)
                Next

                ' round5 truncates rather than rounds, for example 0.1234567 becomes 0.12345.
                If r <> 0.0 Then
                    r = round5(r) 'Segun NTC 4596 La probabilidad con la que debe contar: 5 decimales, que en el sextante se traducen en 1.000003
                End If

                ' With r = 0.5 and Dx = Dy = 1, temp = 1 - e^-0.5 ≈ 0.3935. r = 0 gives 0.
                temp = 1.0 - Math.Exp(-1.0 * r * sgrid.Dx * sgrid.Dy)

                ' The store below maps Xlo to index 1, so the grid is filled 1-based. Maxi only
                ' feeds the header written after the loops, which checkgridsum overwrites.
                If Maxi < temp Then Maxi = temp

                ' enviar 1-er^{-a lambda}
                sgrid.SetZValue(CInt((x - sgrid.Xlo) / sgrid.Dx) + 1, CInt((y - sgrid.Ylo) / sgrid.Dy) + 1, temp)

            Next

            ' One step per column, matching the Maximum of Nx set above.
            Main.ToolStripProgressBar1.PerformStep()
        Next

        sgrid.FillGridHeader(sgrid.Nx, sgrid.Ny, sgrid.Xlo, sgrid.Xhi, sgrid.Ylo, sgrid.Yhi, 0, Maxi)

        ' This is where each cell is divided by the grid total.
        checkgridsum()

        Main.ToolStripProgressBar1.Visible = False
        Main.ToolStripStatusLabel2.Visible = False

    End Sub
    ''' <summary>
    ''' Sums cells 1..Nx by 1..Ny, divides each cell by that total and records the new maximum for
    ''' the header. For example, cells 1, 1 and 2 become 0.25, 0.25 and 0.5.
    ''' </summary>
    Private Sub checkgridsum()
        'this is very strange, thus we're checking by hand...
        Dim j, i As Integer
        Dim sum, max As Double

        sum = 0

        ' sum the entire grid 
        For j = 1 To sgrid.Nx
            For i = 1 To sgrid.Ny
                sum = sum + sgrid.GetZ(j, i)
            Next
        Next

        ' The maximum is taken after the division, so the header describes the normalised values.
        max = 0.0
        For j = 1 To sgrid.Nx
            For i = 1 To sgrid.Ny
                ' Dividing by the grid total makes the scanned cells sum to one. If every cell is
                ' zero the total is 0 and the cells are left at zero, which happens when the vent
                ' array is empty.
                If sum <> 0 Then sgrid.SetZValue(j, i, sgrid.GetZ(j, i) / sum)
                If (sgrid.GetZ(j, i) > max) Then
                    max = CDbl(sgrid.GetZ(j, i))
                End If
            Next
        Next

        sgrid.FillGridHeader(sgrid.Nx, sgrid.Ny, sgrid.Xlo, sgrid.Xhi, sgrid.Ylo, sgrid.Yhi, 0, max)

    End Sub
    Public Sub save_sgrid(ByVal outfile As String)
        sgrid.WriteGRNToFile(outfile)
    End Sub
    ''' <summary>
    ''' Int floors, so negative inputs move away from zero: -0.0000012 becomes -0.00001.
    ''' </summary>
    Private Function round5(ByVal x As Double) As Double
        Dim newx As Double = Int(x * 10.0 ^ 5) / 10.0 ^ 5
        Return newx
    End Function
#End Region
#Region "Encontrar posición de máximos de funciones de susceptibilidad"
    ''' <summary>
    ''' Must be called before probmapper and findParametrosSusceptibilidad.
    ''' </summary>
    Public Sub setTopo(ByVal topoPrm As ModGRN)
        topo = topoPrm
    End Sub
    ''' <summary>
    ''' Marks a cell as a local maximum when it is higher than both neighbours along y and both
    ''' along x, with runs of equal values counted as part of the peak. Results go to maximos and
    ''' NumeroMaximos, and limite, matrizPuntosX/Y, Maximo and delta are kept for buscarMaximos.
    ''' </summary>
    Public Sub findParametrosSusceptibilidad()

        Dim s1 As Double
        Dim sh As Double
        Dim x As Integer
        Dim y As Integer

        delta = 0.1
        maximos = New List(Of PointType)

        limite = New BoundingBox

        '*************************************************
        'BUSCO LOS LIMITES QUE DELIMITAN EL STATUS
        '*************************************************
        Dim Atencion As Boolean = False
        Dim Primer_Ciclo As Boolean = False
        ' Scans column by column. Xmin becomes the first column holding a positive cell. Xmax
        ' becomes the column of the last zero cell met after a positive one in scan order.
        For IDIJ = 1 To topo.Nx
            For IDIJ2 = 1 To topo.Ny
                If IDIJ = 1 And CDbl(sgrid.GetZ(IDIJ, IDIJ2)) > 0 Then
                    limite.Xmin = IDIJ
                    Atencion = True
                Else
                    If Atencion = False Then
                        If CDbl(sgrid.GetZ(IDIJ, IDIJ2)) > 0 Then
                            limite.Xmin = IDIJ
                            Atencion = True

                        End If

                    Else ' Cuando atención = True

                        If Primer_Ciclo = True And CDbl(sgrid.GetZ(IDIJ, IDIJ2)) > 0 Then Primer_Ciclo = False
                        If Primer_Ciclo = False And CDbl(sgrid.GetZ(IDIJ, IDIJ2)) = 0 Then
                            limite.Xmax = IDIJ
                            Primer_Ciclo = True
                        End If
                    End If

                End If

            Next
        Next
        ' If the scan ended on positive cells, the box reaches the last column.
        If Primer_Ciclo = False Then limite.Xmax = topo.Nx

        Atencion = False
        Primer_Ciclo = False
        ' The same scan row by row sets Ymin and Ymax.
        For JDIJ = 1 To topo.Ny
            For JDIJ2 = 1 To topo.Nx
                If JDIJ = 1 And CDbl(sgrid.GetZ(JDIJ2, JDIJ)) > 0 Then
                    limite.Ymin = JDIJ
                    Atencion = True

                Else

                    If Atencion = False Then
                        If CDbl(sgrid.GetZ(JDIJ2, JDIJ)) > 0 Then
                            limite.Ymin = JDIJ
                            Atencion = True

                        End If
                    Else ' Cuando atención = True

                        If Primer_Ciclo = True And CDbl(sgrid.GetZ(JDIJ2, JDIJ)) > 0 Then Primer_Ciclo = False
                        If Primer_Ciclo = False And CDbl(sgrid.GetZ(JDIJ2, JDIJ)) = 0 Then
                            limite.Ymax = JDIJ
                            Primer_Ciclo = True
                        End If
                    End If
                End If
            Next
        Next
        If Primer_Ciclo = False Then limite.Ymax = topo.Ny

        ' Widens the box by one cell on each side that is not already at the grid edge, so the
        ' cells just inside have a neighbour to compare with.
        If limite.Xmin <> 1.0 Then limite.Xmin = limite.Xmin - 1
        If limite.Xmax <> topo.Nx Then limite.Xmax = limite.Xmax + 1
        If limite.Ymin <> 1.0 Then limite.Ymin = limite.Ymin - 1
        If limite.Ymax <> topo.Ny Then limite.Ymax = limite.Ymax + 1

        puntosX = CInt(limite.Xmax - limite.Xmin)
        puntosY = CInt(limite.Ymax - limite.Ymin)

        ' VB upper bounds are inclusive, so offsets 0..puntosX and 0..puntosY fit.
        ReDim matrizPuntosX(puntosX, puntosY)
        ReDim matrizPuntosY(puntosX, puntosY)

        '*************************************************
        'BUSCO LOS HEIGTH(K,H)
        '*************************************************
        Dim heightxa(puntosX, puntosY) As Integer
        Dim wx As Integer
        Dim jj As Integer
        Dim jx As Integer
        Dim jr As Integer

        ' Largest value inside the box. buscarMaximos measures its threshold against it.
        Maximo = 0
        For x = CInt(limite.Xmin) To CInt(limite.Xmax)
            For y = CInt(limite.Ymin) To CInt(limite.Ymax)
                If sgrid.GetZ(x, y) > Maximo Then Maximo = CDbl(sgrid.GetZ(x, y))

            Next
        Next

        ' heightxa at a cell is 1 when the cell is above its +y neighbour, -1 when below and 0
        ' when equal. The last row is never set and stays 0.
        For x = CInt(limite.Xmin) To CInt(limite.Xmax)
            For y = CInt(limite.Ymin) To CInt(limite.Ymax - 1)
                ' Neighbours are compared at full precision, so only equal values compare as
                ' equal (flat). Normalized values are small, so rounding would make many tie.
                s1 = sgrid.GetZ(x, y)
                sh = sgrid.GetZ(x, y + 1)

                '************************************************************ SUBIENDO ******************************************************
                If s1 < sh Then
                    heightxa(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = -1
                ElseIf s1 = sh Then
                    heightxa(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 0
                Else
                    heightxa(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 1
                End If

            Next
        Next

        ' A flat run just before a drop is marked as dropping too, so a plateau's cells all count
        ' as higher than the +y side. For 0.3, 0.3, 0.2 along y, both 0.3 cells get 1.
        For wx = 0 To puntosX - 1
            For jj = 0 To puntosY - 2
                If heightxa(wx, jj) = 1 Then
                    jx = jj - 1
                    Do While jx >= 0 AndAlso heightxa(wx, jx) = 0
                        heightxa(wx, jx) = 1
                        jx = jx - 1
                    Loop
                End If
            Next
        Next

        '************************************************************ BAJANDO ******************************************************

        Dim heightxd(puntosX, puntosY) As Integer

        ' heightxd is the same comparison against the -y neighbour. Offset 0 stays 0.
        For x = CInt(limite.Xmin) To CInt(limite.Xmax)
            For y = CInt(limite.Ymax) To CInt(limite.Ymin + 1) Step -1
                s1 = sgrid.GetZ(x, y)
                sh = sgrid.GetZ(x, y - 1)

                If s1 < sh Then
                    heightxd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = -1
                ElseIf s1 = sh Then
                    heightxd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 0
                Else
                    heightxd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 1
                End If
            Next
        Next

        ' Flat cells after a rise toward +y inherit the 1, so plateaus also count as higher than
        ' the -y side.
        For wx = 0 To puntosX - 1
            For jj = puntosY To 1 Step -1
                If heightxd(wx, jj) = 1 Then
                    jx = jj + 1
                    Do While jx <= puntosY AndAlso heightxd(wx, jx) = 0
                        heightxd(wx, jx) = 1
                        jx = jx + 1
                    Loop
                End If
            Next
        Next

        '************************************** BUSCO HEIGTH(H,K) ***********************

        '************************************************************ SUBIENDO ******************************************************
        Dim heighty(puntosX, puntosY) As Integer

        ' heighty and heightyd repeat both passes along x, comparing with the +x and -x
        ' neighbours.
        For y = CInt(limite.Ymin) To CInt(limite.Ymax)
            For x = CInt(limite.Xmin) To CInt(limite.Xmax - 1)
                s1 = sgrid.GetZ(x, y)
                sh = sgrid.GetZ(x + 1, y)

                If s1 < sh Then
                    heighty(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = -1
                ElseIf s1 = sh Then
                    heighty(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 0
                Else
                    heighty(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 1
                End If

            Next
        Next

        For jj = 0 To puntosY - 1
            For wx = 0 To puntosX - 2
                If heighty(wx, jj) = 1 Then
                    jr = wx - 1
                    Do While jr >= 0 AndAlso heighty(jr, jj) = 0
                        heighty(jr, jj) = 1
                        jr = jr - 1
                    Loop
                End If

            Next
        Next

        '************************************************************ BAJANDO ******************************************************

        Dim heightyd(puntosX, puntosY) As Integer

        For y = CInt(limite.Ymin) To CInt(limite.Ymax)
            For x = CInt(limite.Xmax) To CInt(limite.Xmin + 1) Step -1
                s1 = sgrid.GetZ(x, y)
                sh = sgrid.GetZ(x - 1, y)

                If s1 < sh Then
                    heightyd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = -1
                ElseIf s1 = sh Then
                    heightyd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 0
                Else
                    heightyd(CInt(x - limite.Xmin), CInt(y - limite.Ymin)) = 1
                End If

            Next
        Next

        ' Flat runs after a rise toward +x take the 1.
        For jj = 0 To puntosY
            For wx = puntosX To 1 Step -1

                If heightyd(wx, jj) = 1 Then
                    jr = wx + 1
                    Do While jr <= puntosX AndAlso heightyd(jr, jj) = 0
                        heightyd(jr, jj) = 1
                        jr = jr + 1
                    Loop
                End If

            Next
        Next

        '**********************************************************************************************************************
        For m = 0 To puntosX - 1
            ' A sum of 2 means the cell is above both y-neighbours. For 0.1, 0.3, 0.2 along y, the
            ' middle cell gets 1 + 1 = 2. Edge offsets hold a 0, so they cannot reach 2.
            For n = 0 To puntosY - 1
                matrizPuntosX(m, n) = heightxd(m, n) + heightxa(m, n)
            Next n
        Next m

        ' A sum of 2 here means the cell is above both x-neighbours.
        For n = 0 To puntosY - 1
            For m = 0 To puntosX - 1
                matrizPuntosY(m, n) = heighty(m, n) + heightyd(m, n)
            Next m
        Next n
        '***********************************************************************************************************************
        Dim contmax As Integer = 0
        For m = 0 To puntosX - 1
            For n = 0 To puntosY - 1
                ' Both sums must be 2, so the cell peaks in x and in y. Offsets are turned back
                ' into grid indices before asking for coordinates.
                If (matrizPuntosX(m, n) = 2 AndAlso matrizPuntosY(m, n) = 2) Then
                    contmax = contmax + 1

                    maximos.Add(sgrid.GetCoordinates(CInt(m + limite.Xmin), CInt(n + limite.Ymin)))
                End If
            Next n
        Next m

        NumeroMaximos = contmax

    End Sub

    ''' <summary>
    ''' Needs findParametrosSusceptibilidad first. It accepts cells that peak in either direction, a
    ''' looser test than the And used there, if their value exceeds Maximo - delta.
    ''' </summary>
    Public Sub buscarMaximos()
        Dim ContarMaximos As Integer = 0
        maximos = New List(Of PointType)

        'Encontrando Maximos Locales
        For i As Integer = 0 To puntosX - 1
            For j As Integer = 0 To puntosY - 1
                If (matrizPuntosX(i, j) = 2 Or matrizPuntosY(i, j) = 2) Then
                    If sgrid.GetZ(CInt(i + limite.Xmin), CInt(j + limite.Ymin)) > Maximo - delta Then
                        ContarMaximos = ContarMaximos + 1
                        ' Each search starts a new list, so NumeroMaximos is its length.
                        maximos.Add(sgrid.GetCoordinates(CInt(i + limite.Xmin), CInt(j + limite.Ymin)))
                    End If
                End If
            Next
        Next
        ' The band widens on each call and is capped at Maximo, so the threshold never goes below
        ' 0. With Maximo = 0.5 the thresholds are 0.4, 0.3, … and end at 0.
        delta += 0.1
        If delta > Maximo Then delta = Maximo
        NumeroMaximos = ContarMaximos
    End Sub

#End Region
End Class
