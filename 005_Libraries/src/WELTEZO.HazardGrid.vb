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

    ''' <summary>Gives the reader for a hazard file.</summary>
    Public Class AMEFactory
        Public Shared Function getAME(fileName As String) As IAME
            Return New AMENormal()
        End Function
    End Class

End Namespace
