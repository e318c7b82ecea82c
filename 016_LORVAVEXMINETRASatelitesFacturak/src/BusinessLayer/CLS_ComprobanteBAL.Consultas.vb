Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>Lo marca la pantalla cuando el comprobante se imprime o envía por una solicitud de cancelación.</summary>
        Public Property EsSolicitudCancelacion As Boolean

        ''' <summary>Los renglones de todos los libros de comprobantes emitidos que cumplen la condición dada.</summary>
        Private Function EmitidosWhere(ByVal Condition As String, ByVal ParamArray Values As Object()) As DataTable
            Dim result As New DataTable(CLS_COMPROBANTE.TableName)
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                DataLayer.MergeBook(result, DataLayer.QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and {1}", table, Condition), Values))
            Next
            Return WithKeys(result)
        End Function

        ''' <summary>El comprobante emitido del UUID y el número de folio dados, de cualquier libro; Nothing si no está.</summary>
        Public Function GetComprobante2(ByVal UUID As String, ByVal FolioNumber As Integer) As CLS_ComprobanteInfo
            Dim rows As DataTable = EmitidosWhere("UUID = @p0 and FolioNumber = @p1", UUID, FolioNumber.ToString())
            If rows.Rows.Count = 0 Then Return Nothing
            Return DAO().GetComprobante(rows.Rows(0))
        End Function

        ''' <summary>Los comprobantes emitidos al RFC dado, de todos los libros.</summary>
        Public Function GetComprobantesEmitidosCliente(ByVal ReceptorRfc As String, ByVal BaseDatos As String) As DataTable
            Return EmitidosWhere("ReceptorRFC = @p0", ReceptorRfc)
        End Function

        ''' <summary>
        ''' Los comprobantes emitidos al RFC dado cuyo tipo de comprobante es de la operación dada (anticipos, contrarrecibos…),
        ''' que además cumplen la condición dada (con o sin WHERE).
        ''' </summary>
        Public Function GetComprobantesEmitidos33Table(ByVal ReceptorRfc As String, ByVal BaseDatos As String, ByVal Operacion As TipoOperacion, ByVal Criteria As String) As DataTable
            Dim tipos As List(Of Integer) = New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTiposComprobante().
                Where(Function(t) t.TipoOperacion = Operacion).Select(Function(t) t.Id).ToList()
            If tipos.Count = 0 Then Return New DataTable(CLS_COMPROBANTE.TableName)
            Dim condition As String = String.Format("ReceptorRFC = @p0 and OperationType in ({0})", String.Join(",", tipos))
            Dim extra As String = If(Criteria, String.Empty).Trim()
            If extra.StartsWith("WHERE ", StringComparison.OrdinalIgnoreCase) Then extra = extra.Substring(6).Trim()
            If extra <> String.Empty Then condition &= String.Format(" and ({0})", extra)
            ' El selector de anticipos (xFEC590110) lee el folio, el UUID y el importe de cada uno bajo los nombres de su grid.
            Dim table As DataTable = EmitidosWhere(condition, ReceptorRfc)
            For Each Name In {({"Folio", "FolioNumber"}), ({"Proveedor", "UUID"})}
                If Not table.Columns.Contains(Name(0)) AndAlso table.Columns.Contains(Name(1)) Then table.Columns.Add(Name(0), table.Columns(Name(1)).DataType, "[" & Name(1) & "]")
            Next
            If table.Columns.Contains("Moneda") AndAlso table.Columns.Contains("Total") Then table.Rows.Cast(Of DataRow)().ToList().ForEach(Sub(r) r("Moneda") = r("Total"))
            Return table
        End Function

        ''' <summary>
        ''' Los comprobantes cancelados en Facturak que el SAT aún no da por cancelados, para volver a pedir su cancelación.
        ''' </summary>
        Public Function GetCFDIsCanceladosPdtesSATTable() As DataTable
            Dim result As New DataTable("CFDIsCanceladosPendientesSAT")
            For Each table As String In DataLayer.CfdiTables(ConnectionString)
                DataLayer.MergeBook(result, DataLayer.QueryTable(ConnectionString, String.Format(
                    "select NUM_DOC as FolioComId, CVE_BLOQ as ComprobanteBookId, 1 as ComprobanteBook, 0 as Comprobante_Cancelado, FolioSeries as FolioSerie, " &
                    "FolioNumber, ReceptorRFC as BusinessName, ReceptorName as FiscalName, SubTotal, IVA as Tax, Total, InvoiceDate as FechaGenerado, UUID " &
                    "from {0} where NUM_DOC > 0 and isnull(IsCancelled, 0) = 1 and isnull(IsCancelledSAT, 0) = 0", table)))
            Next
            Return result
        End Function

    End Class

End Namespace
