Namespace Crisis.Graph2

    ''' <summary>A chart of a grid; the VHAST panels only hold one.</summary>
    Public Class GraficaWELTEZO
    End Class

    ''' <summary>A colour of a chart palette and the value it stands for.</summary>
    Public Structure ColorStructure
        Public Color As Color
        Public Value As Double
    End Structure

End Namespace
