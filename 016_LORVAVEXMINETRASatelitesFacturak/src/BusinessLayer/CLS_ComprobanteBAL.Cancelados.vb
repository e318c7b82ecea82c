Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Los comprobantes de todos los libros de comprobantes emitidos, bajo los nombres de columna de la lista de
        ''' comprobantes impresos (xFEC550010): CFDICancelado marca los cancelados; los del libro son todos CFDI.
        ''' </summary>
        Public Function GetComprobantesCanceladosTableSS() As DataTable
            Dim result As New DataTable("ComprobantesCancelados")
            ' Each book table from CfdiTables is queried with the same column aliases and its rows
            ' handed to MergeBook with the single result table; NUM_DOC > 0 leaves out rows
            ' without a positive document number.
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                DataLayer.MergeBook(result, DataLayer.QueryTable(ConnectionString, String.Format(
                    "select NUM_DOC as Id, NUM_DOC as ComprobanteId, CVE_BLOQ as ComprobanteBookId, NoControl as NumeroRelacion, InvoiceDate as CreationDate, " &
                    "FechaTimbrado as fhCreationDate, FolioNumber as Folio, FolioNumber as CFDIFolio, FolioSeries, FolioSeries as Serie, FolioSeries as CFDISerie, " &
                    "FolioSeries as ComprobanteBILLSERIE, ReceptorName as TaxPayerName, ReceptorRFC as Cuenta, SubTotal, Total, isnull(IsCancelled, 0) as Cancelado, " &
                    "OperationType as CFDITipoComprobante, Moneda as MonedaClave, Paridad as TipoCambio, Moneda as MonedaDescripcion, " &
                    "EstatusCancelacion as CFDIMotivoCancelacion, Total * isnull(Paridad, 1) as TotalMN, 1 as CFDI, '' as CFDIRelacionadoUUID, " &
                    "UUID as CFDICancelacionUUID, EstatusCancelacion as CFDICancelacionMotivoClave, isnull(IsCancelled, 0) as CFDICancelado, 0 as CBBActivo " &
                    "from {0} where NUM_DOC > 0", table)))
            Next
            ' The query returns these flags as numbers (isnull(IsCancelled, 0), and the constants
            ' 1 and 0), so each one is rebuilt as a Boolean column under the same name.
            For Each column As String In {"CFDICancelado", "CFDI", "CBBActivo"}
                If Not result.Columns.Contains(column) Then Continue For
                ' The trailing underscore keeps the new column's name apart from the numeric
                ' column, which still holds the values being read.
                Dim flags As New DataColumn(column & "_", GetType(Boolean))
                result.Columns.Add(flags)
                For Each row As DataRow In result.Rows
                    ' NULL or 0 gives False and any other number gives True; for example,
                    ' CFDICancelado 1 becomes True.
                    row(flags) = Not IsDBNull(row(column)) AndAlso CInt(row(column)) <> 0
                Next
                ' The numeric column must be removed before the rename, because a DataTable does
                ' not allow two columns with the same name.
                result.Columns.Remove(column)
                flags.ColumnName = column
            Next
            Return result
        End Function

    End Class

End Namespace
