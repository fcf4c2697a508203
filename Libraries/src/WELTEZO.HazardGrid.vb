Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Namespace WELTEZO.HazardGrid

    ''' <summary>Kind of hazard that an .ame file holds.</summary>
    Public Enum TipoAmenaza
        FlujosLava = 1
        FlujosPiroclasticos = 2
        CaidaCeniza = 3
    End Enum

    ''' <summary>A hazard file (.ame).</summary>
    Public Interface IAME
    End Interface

    ''' <summary>What every hazard file gives: scenarios (1-based) of intensities x moments of grids.</summary>
    Public Interface IAMEGeneral
        Inherits IAME
        ReadOnly Property FileName As String
        ReadOnly Property HazardType As TipoAmenaza
        ReadOnly Property NumScenarios As Integer
        ReadOnly Property NumIntensities As Integer
        ReadOnly Property NumMoments As Integer
        ReadOnly Property ScenarioName(index As Integer) As String
        ReadOnly Property Frequency(index As Integer) As Double
        ReadOnly Property CurrentScenarioNumber As Integer
        ReadOnly Property CurrentScenarioGridHeader(intensity As Integer, moment As Integer) As GridHeader
        Sub ReadScenario(index As Integer)
        Sub GetIntensityGrid(ByRef mat(,) As Double, scenario As Integer, intensity As Integer, moment As Integer)
        Function GetIntensidad(scenario As Integer, intensity As Integer, moment As Integer, punto As PointType, extra As Object) As Object
        Sub DisplayMetadata(Optional soloLectura As Boolean = False)
    End Interface

    ''' <summary>Opening and closing a hazard file of one format.</summary>
    Public Interface IAMEParticular
        Inherits IAME
        Function OpenRead(fileName As String) As Boolean
        Sub Close()
    End Interface

    ''' <summary>One scenario of a hazard file: its name, annual frequency and grids mvarGrids(intensity, moment), 1-based.</summary>
    Public Class EscenarioNormal
        Public mvarName As String
        Public mvarFrequency As Double
        Public mvarGrids(,) As ModGRN

        Public Sub New()
        End Sub

        Public Sub New(name As String, frequency As Double, numIntensities As Integer, numMoments As Integer)
            mvarName = name
            mvarFrequency = frequency
            ReDim mvarGrids(numIntensities, numMoments)
        End Sub
    End Class

    ''' <summary>
    ''' A hazard file (.ame). Binary, little-endian; str = length-prefixed UTF-8 (BinaryWriter.Write(String));
    ''' grid = one Surfer-6 binary grid as ModGRN writes it (DSBB header and float32 nodes):
    '''   "AME1" | int32 hazard type (TipoAmenaza) | int32 n, then n x (str field name, str value) of MetaDatosCAPRA
    '''   | int32 NumIntensities | int32 NumMoments | int32 NumScenarios
    '''   | per scenario: str name, double annual frequency, NumIntensities x NumMoments grids (moment varies fastest).
    ''' OpenRead reads the scenario list; ReadScenario loads one scenario's grids.
    ''' </summary>
    Public Class AMENormal
        Implements IAMEGeneral, IAMEParticular

        Private Const Firma As String = "AME1"
        Private mFileName As String
        Private mTipo As TipoAmenaza
        Private mMeta As MetadatosCAPRA.MetaDatosCAPRA
        Private mNumInt, mNumMom As Integer
        Private mNombres As New List(Of String), mFrecuencias As New List(Of Double), mPosiciones As New List(Of Long)
        Private mBounds(,) As GridHeader
        Private mActual As EscenarioNormal, mNumActual As Integer

        ''' <summary>Writes a hazard file; every scenario holds mvarGrids(1..NumIntensities, 1..NumMoments) sized as the first one's.</summary>
        Public Shared Sub WriteAME(fileName As String, tipo As TipoAmenaza, metadatos As MetadatosCAPRA.MetaDatosCAPRA, escenarios As IList(Of EscenarioNormal))
            Dim g(,) As ModGRN = If(escenarios.Count > 0, escenarios(0).mvarGrids, New ModGRN(0, 0) {})
            Using w As New IO.BinaryWriter(IO.File.Create(fileName))
                w.Write(Text.Encoding.ASCII.GetBytes(Firma))
                w.Write(CInt(tipo))
                Dim campos As List(Of KeyValuePair(Of String, String)) = If(metadatos, New MetadatosCAPRA.MetaDatosCAPRA).Campos()
                w.Write(campos.Count)
                For Each c As KeyValuePair(Of String, String) In campos
                    w.Write(c.Key)
                    w.Write(c.Value)
                Next
                w.Write(UBound(g, 1))
                w.Write(UBound(g, 2))
                w.Write(escenarios.Count)
                For Each esc As EscenarioNormal In escenarios
                    w.Write(If(esc.mvarName, ""))
                    w.Write(esc.mvarFrequency)
                    For i As Integer = 1 To UBound(g, 1)
                        For m As Integer = 1 To UBound(g, 2)
                            esc.mvarGrids(i, m).WriteGRN(w)
                        Next
                    Next
                Next
            End Using
        End Sub

        ''' <summary>Reads the header and scenario list of a hazard file; False when it is missing or not an .ame.</summary>
        Public Function OpenRead(fileName As String) As Boolean Implements IAMEParticular.OpenRead
            Close()
            If Not IO.File.Exists(fileName) Then Return False
            Using r As New IO.BinaryReader(IO.File.OpenRead(fileName))
                If Text.Encoding.ASCII.GetString(r.ReadBytes(4)) <> Firma Then Return False
                mTipo = CType(r.ReadInt32(), TipoAmenaza)
                mMeta = New MetadatosCAPRA.MetaDatosCAPRA
                For k As Integer = 1 To r.ReadInt32()
                    mMeta.SetCampo(r.ReadString(), r.ReadString())
                Next
                mNumInt = r.ReadInt32()
                mNumMom = r.ReadInt32()
                Dim n As Integer = r.ReadInt32()
                ReDim mBounds(mNumInt, mNumMom)
                For s As Integer = 1 To n
                    mNombres.Add(r.ReadString())
                    mFrecuencias.Add(r.ReadDouble())
                    mPosiciones.Add(r.BaseStream.Position)
                    For i As Integer = 1 To mNumInt
                        For m As Integer = 1 To mNumMom
                            Dim g As New ModGRN(Enumeraciones.TipoVariable.hazardtype)
                            g.ReadGRN(r, True)
                            If mBounds(i, m) Is Nothing Then mBounds(i, m) = g
                            mBounds(i, m).Zlo = Math.Min(mBounds(i, m).Zlo, g.Zlo)
                            mBounds(i, m).Zhi = Math.Max(mBounds(i, m).Zhi, g.Zhi)
                        Next
                    Next
                Next
            End Using
            mFileName = fileName
            Return True
        End Function

        Public Sub Close() Implements IAMEParticular.Close
            mFileName = Nothing
            mMeta = Nothing
            mNombres.Clear()
            mFrecuencias.Clear()
            mPosiciones.Clear()
            mActual = Nothing
            mNumActual = 0
        End Sub

        Public Sub ReadScenario(index As Integer) Implements IAMEGeneral.ReadScenario
            mActual = LeeEscenario(index)
            mNumActual = index
        End Sub

        Private Function LeeEscenario(index As Integer) As EscenarioNormal
            If index = mNumActual AndAlso mActual IsNot Nothing Then Return mActual
            Dim esc As New EscenarioNormal(mNombres(index - 1), mFrecuencias(index - 1), mNumInt, mNumMom)
            Using r As New IO.BinaryReader(IO.File.OpenRead(mFileName))
                r.BaseStream.Position = mPosiciones(index - 1)
                For i As Integer = 1 To mNumInt
                    For m As Integer = 1 To mNumMom
                        esc.mvarGrids(i, m) = New ModGRN(Enumeraciones.TipoVariable.hazardtype)
                        esc.mvarGrids(i, m).ReadGRN(r)
                    Next
                Next
            End Using
            Return esc
        End Function

        Public ReadOnly Property CurrentScenario As EscenarioNormal
            Get
                Return mActual
            End Get
        End Property

        Public ReadOnly Property CurrentScenarioNumber As Integer Implements IAMEGeneral.CurrentScenarioNumber
            Get
                Return mNumActual
            End Get
        End Property

        Public ReadOnly Property currentScenarioName As String
            Get
                Return mActual.mvarName
            End Get
        End Property

        Public ReadOnly Property FileName As String Implements IAMEGeneral.FileName
            Get
                Return mFileName
            End Get
        End Property

        Public ReadOnly Property HazardType As TipoAmenaza Implements IAMEGeneral.HazardType
            Get
                Return mTipo
            End Get
        End Property

        Public ReadOnly Property NumScenarios As Integer Implements IAMEGeneral.NumScenarios
            Get
                Return mNombres.Count
            End Get
        End Property

        Public ReadOnly Property NumIntensities As Integer Implements IAMEGeneral.NumIntensities
            Get
                Return mNumInt
            End Get
        End Property

        Public ReadOnly Property NumMoments As Integer Implements IAMEGeneral.NumMoments
            Get
                Return mNumMom
            End Get
        End Property

        Public ReadOnly Property ScenarioName(index As Integer) As String Implements IAMEGeneral.ScenarioName
            Get
                Return mNombres(index - 1)
            End Get
        End Property

        Public ReadOnly Property Frequency(index As Integer) As Double Implements IAMEGeneral.Frequency
            Get
                Return mFrecuencias(index - 1)
            End Get
        End Property

        Public ReadOnly Property CurrentScenarioGridHeader(intensity As Integer, moment As Integer) As GridHeader Implements IAMEGeneral.CurrentScenarioGridHeader
            Get
                Return mActual.mvarGrids(intensity, moment)
            End Get
        End Property

        ''' <summary>Extent of grid (intensity, moment), with Zlo..Zhi taken over all scenarios.</summary>
        Public Function GetBoundsXYZ(intensity As Integer, moment As Integer) As GridHeader
            Return mBounds(intensity, moment)
        End Function

        ''' <summary>Fills mat(1..Nx, 1..Ny) with the nodes of a scenario's grid.</summary>
        Public Sub GetIntensityGrid(ByRef mat(,) As Double, scenario As Integer, intensity As Integer, moment As Integer) Implements IAMEGeneral.GetIntensityGrid
            Dim g As ModGRN = LeeEscenario(scenario).mvarGrids(intensity, moment)
            ReDim mat(g.Nx, g.Ny)
            For i As Integer = 1 To g.Nx
                For j As Integer = 1 To g.Ny
                    mat(i, j) = g.GetZ(i, j)
                Next
            Next
        End Sub

        ''' <summary>Value of a scenario's grid at a point (Double).</summary>
        Public Function GetIntensidad(scenario As Integer, intensity As Integer, moment As Integer, punto As PointType, extra As Object) As Object Implements IAMEGeneral.GetIntensidad
            Return LeeEscenario(scenario).mvarGrids(intensity, moment).GetZValue(punto, TipoInterpolacion.Bilinear)
        End Function

        Public Sub DisplayMetadata(Optional soloLectura As Boolean = False) Implements IAMEGeneral.DisplayMetadata
            mMeta.Display(soloLectura)
        End Sub

        ''' <summary>
        ''' Uniform-hazard maps at the sites of malla, one for each return period Tr = periodosRetorno(n), n = 1..UBound:
        ''' at each site, the intensity whose annual exceedance rate is 1 / Tr. The rate of a level is the sum of the
        ''' frequencies of the scenarios whose grid (intensity, moment 1) exceeds it there; it is counted at nint + 1
        ''' levels from zlo to zhi and interpolated linearly between them (zlo when even zlo is exceeded less often,
        ''' zhi when zhi is exceeded more often).
        ''' </summary>
        Public Function ComputeHazardMaps(malla As Crisis.GeneralClasses.Clases.MallaCalculo, intensity As Integer, periodosRetorno() As Double, nint As Integer, zlo As Double, zhi As Double, Optional extra As Object = Nothing) As ModGRN()
            nint = Math.Max(nint, 1)
            Dim paso As Double = (zhi - zlo) / nint
            Dim tasas(malla.Sitios.Count - 1, nint) As Double
            For s As Integer = 1 To NumScenarios
                Dim esc As EscenarioNormal = LeeEscenario(s)
                For k As Integer = 0 To malla.Sitios.Count - 1
                    Dim v As Double = esc.mvarGrids(intensity, 1).GetZValue(malla.Sitios(k), TipoInterpolacion.Bilinear)
                    For t As Integer = 0 To nint
                        If v <= zlo + t * paso Then Exit For
                        tasas(k, t) += esc.mvarFrequency
                    Next
                Next
            Next
            Dim mapas(UBound(periodosRetorno)) As ModGRN
            For n As Integer = 1 To UBound(periodosRetorno)
                Dim tasa As Double = 1 / periodosRetorno(n)
                ' The range starts inverted (zhi, zlo) and closes on the values set.
                mapas(n) = New ModGRN(Enumeraciones.TipoVariable.hazardtype, malla.Nx, malla.Ny, malla.Xlo, malla.Xlo + (malla.Nx - 1) * malla.Dx,
                                      malla.Ylo, malla.Ylo + (malla.Ny - 1) * malla.Dy, zhi, zlo)
                For k As Integer = 0 To malla.Sitios.Count - 1
                    Dim t As Integer = 0
                    Do While t <= nint AndAlso tasas(k, t) >= tasa
                        t += 1
                    Loop
                    Dim z As Double = If(t = 0, zlo, If(t > nint, zhi, zlo + (t - 1 + (tasas(k, t - 1) - tasa) / (tasas(k, t - 1) - tasas(k, t))) * paso))
                    mapas(n).SetZValue(k Mod malla.Nx + 1, k \ malla.Nx + 1, z)
                    mapas(n).SetZlo(Math.Min(mapas(n).Zlo, z))
                    mapas(n).SetZhi(Math.Max(mapas(n).Zhi, z))
                Next
            Next
            Return mapas
        End Function
    End Class

    ''' <summary>Gives the reader for a hazard file.</summary>
    Public Class AMEFactory
        Public Shared Function getAME(fileName As String) As IAME
            Return New AMENormal()
        End Function
    End Class

End Namespace
