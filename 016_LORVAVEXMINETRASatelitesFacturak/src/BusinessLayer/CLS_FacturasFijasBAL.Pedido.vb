Namespace BusinessLayer

    Partial Public Class CLS_FacturasFijasBAL

        ''' <summary>
        ''' El folio del pedido interno de la factura fija dada: el siguiente a los pedidos del libro de facturas fijas
        ''' (PedidoFolio); 0 si el libro no lleva pedidos.
        ''' </summary>
        Public Function GeneratePedido(ByVal NumDocto As Object) As Integer
            Dim cnx As String = Procnasa.GLOBAL.CONFIG.SystemConnectionString
            Dim table As String = DataLayer.HeaderTableName(cnx, BookName)
            If String.IsNullOrEmpty(table) OrElse Not DataLayer.QueryTable(cnx, String.Format("select * from {0} where 1 = 0", table)).Columns.Contains("PedidoFolio") Then Return 0
            Dim last As Object = DataLayer.Scalar(cnx, String.Format("select max(PedidoFolio) from {0} where NUM_DOC > 0", table))
            Return If(last Is Nothing OrElse IsDBNull(last), 0, CInt(last)) + 1
        End Function

    End Class

End Namespace
