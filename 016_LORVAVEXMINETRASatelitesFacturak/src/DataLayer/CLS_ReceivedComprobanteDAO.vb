Namespace DataLayer

    ''' <summary>Los comprobantes recibidos (libro eFact_ReceivedCFD).</summary>
    Public Class CLS_ReceivedComprobanteDAO

        Public Const BookName As String = "eFact_ReceivedCFD"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>El comprobante recibido del UUID dado, o Nothing.</summary>
        Public Function GetComprobante(ByVal UUID As String) As CLS_ComprobanteInfo
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) Then Return Nothing
            Dim rows As DataTable = QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and UUID = @p0", table), UUID)
            Return If(rows.Rows.Count = 0, Nothing, New CLS_ComprobanteDAO With {.ConnectionString = ConnectionString}.GetComprobante(rows.Rows(0)))
        End Function

    End Class

End Namespace
