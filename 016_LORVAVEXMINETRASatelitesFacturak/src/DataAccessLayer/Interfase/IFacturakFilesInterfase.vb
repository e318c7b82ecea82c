Namespace DataAccessLayer.Interfase

    ''' <summary>Lectura y proceso de los archivos de una interfaz de archivos.</summary>
    Public Interface IFacturakFilesInterfase
        Sub ProcessFacturas()
        Function GetInfoFromFile(ByVal FileInfo As CLS_FileInfo) As Integer
        Sub GetInfoHeaderFromFile(ByVal FileInfo As CLS_FileInfo)
        Sub GetInfoDetailsFromFile(ByVal FileInfo As CLS_FileInfo)
        Sub GetInfoCCEFromFile(ByVal FileInfo As CLS_FileInfo)
        Sub RelocateErrorFilesTo(ByVal FileInfo As CLS_FileInfo)
        Sub RelocateSourceFilesTo(ByVal FileInfo As CLS_FileInfo)
    End Interface

    ''' <summary>Cola de archivos de la interfaz (tabla FacturakFiles de la base del sistema).</summary>
    Public Class CLS_InterfaseDAO

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>Archivos que faltan por procesar y no tienen error.</summary>
        Public ReadOnly Property GetFilesToProcesses As DataTable
            Get
                Return DataLayer.QueryTable(ConnectionString, "select * from FacturakFiles where isnull(isProcessed,0) = 0 and isnull(error,0) = 0 order by ID")
            End Get
        End Property

        Public Function GetFileInfoByName(ByVal FileInfo As CLS_FileInfo) As DataTable
            Return DataLayer.QueryTable(ConnectionString, "select * from FacturakFiles where fileName = @p0", FileInfo.FileName)
        End Function

        ''' <summary>Graba el estado del archivo: procesado, error, operación, comprobante y folio.</summary>
        Public Function Update(ByVal FileInfo As CLS_FileInfo) As Integer
            Return DataLayer.Execute(ConnectionString, "update FacturakFiles set isProcessed = @p0, error = @p1, ID_Operation = @p2, ID_Comprobante = @p3, FolioSerie = @p4, FolioNumber = @p5 where ID = @p6",
                                     If(FileInfo.IsProcessed, 1, 0), If(FileInfo.IsError, 1, 0), FileInfo.OperationID, FileInfo.ComprobanteID, FileInfo.FolioSerie, FileInfo.FolioNumber, FileInfo.ID)
        End Function

    End Class

End Namespace
