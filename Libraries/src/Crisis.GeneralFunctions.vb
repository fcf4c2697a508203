Namespace Crisis.GeneralFunctions.Enumerations

    ''' <summary>How the sites of a calculation mesh are laid out.</summary>
    Public Enum TipoSitios
        Rejilla = 1
        SantaElena = 2
    End Enum

End Namespace
