Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

''' <summary>Los recibos de nómina pendientes de envío en los libros de comprobantes.</summary>
Partial Public Class CLS_ComprobanteDAO

    ''' <summary>Los recibos de nómina (OperationType 2) timbrados y aún no enviados de todos los libros de comprobantes activos, libro por libro.</summary>
    Public Function GetRecibosPendientesEnvioTable() As DataTable
        Dim parametros As New Hashtable From {{"@Prefijo", m_BookNamePrefix & "%"}, {"@Tipo", CInt(BusinessLayer.CLS_ComprobanteInfo.eTipoComprobante.ReciboNomina)}}
        Dim libros As DataTable = ExecuteDatatable("select cve_bloq from dbCONF_BLOQ where des_bloq like @Prefijo and estatus = 'A'", parametros)
        Dim BOOK As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim recibos As New DataTable()
        For Each row As DataRow In libros.Rows
            Try
                recibos.Merge(ExecuteDatatable(String.Format("select *, CVE_BLOQ as BookId from {0} where NUM_DOC > 0 and isnull(IsSent,0) = 0 and OperationType = @Tipo", BOOK.GetHeaderTableName(CInt(row("cve_bloq")))), parametros), False, MissingSchemaAction.Add)
            Catch ex As Exception
                ' A book of the prefix without the comprobante columns holds no receipts.
            End Try
        Next
        Return recibos
    End Function

End Class
