Namespace My.Resources

    ''' <summary>Nombres, descripciones y categorías de las propiedades que muestra la cuadrícula de propiedades (ProGrid.resx).</summary>
    Friend Module ProGrid
        Private rm As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If rm Is Nothing Then rm = New Global.System.Resources.ResourceManager("SELDATIX.ProGrid", GetType(ProGrid).Assembly)
                Return rm
            End Get
        End Property
    End Module

End Namespace
