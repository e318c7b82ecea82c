Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccessLayer.Interfase

Namespace Global.LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>Alta de un archivo en la cola de la interfaz de archivos (tabla FacturakFiles de la base del sistema).</summary>
    Public Class CLS_FileInfoBAL

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>Registra el archivo con sus archivos de encabezado y detalle, por procesar; devuelve los renglones grabados.</summary>
        Public Function Save(ByVal FileInfo As CLS_FileInfo) As Integer
            Return LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Execute(ConnectionString,
                "insert into FacturakFiles (fileName, fileNameEnc, fileNameDet, isProcessed, error, ID_Operation, ID_Comprobante, Fecha) values (@p0, @p1, @p2, @p3, 0, @p4, @p5, @p6)",
                FileInfo.FileName, FileInfo.FileEncabezado, FileInfo.FileDetalle, If(FileInfo.IsProcessed, 1, 0), FileInfo.OperationID, FileInfo.ComprobanteID,
                If(FileInfo.Fecha = Date.MinValue, Now, FileInfo.Fecha))
        End Function

    End Class

End Namespace
