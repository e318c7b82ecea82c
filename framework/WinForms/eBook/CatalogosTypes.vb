Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' The permissions over the catalogues that a help looks at: each the position of its flag in the
    ''' permissions of the user signed in (gUsuario.Permisos).
    ''' </summary>
    Public Enum CatalogosTypes
        User = 20
        ModelFEC = 21
    End Enum

End Namespace
