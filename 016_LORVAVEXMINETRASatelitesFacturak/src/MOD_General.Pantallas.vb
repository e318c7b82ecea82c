''' <summary>Las configuraciones en uso que leen las pantallas de Facturak.</summary>
Partial Public Module MOD_General

    ''' <summary>La configuración del proceso de importación de CFD recibidos.</summary>
    Public gInterfaseBetaConfig As EntityObjects.Interfaces.CLS_InterfaseBetaConfigInfo

    ''' <summary>La cadena de conexión a la base contable (SINF) del proyecto; vacía hasta que se busca.</summary>
    Public gSinfConnectionString As String = String.Empty

End Module
