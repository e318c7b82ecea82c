Namespace FacturakService

    ''' <summary>
    ''' Estatus de importación de los CFD que se validan con el servicio de Facturak. Las pantallas listan sus nombres en
    ''' este orden y toman el índice de la lista como el valor.
    ''' </summary>
    Public Enum eImportStatusCFD
        [Nothing] = 0
        Valid = 1
        Invalid = 2
        Invalido = 3
        Rechazado = 4
        ImportedPrevalidateStatusCode = 5
    End Enum

End Namespace
