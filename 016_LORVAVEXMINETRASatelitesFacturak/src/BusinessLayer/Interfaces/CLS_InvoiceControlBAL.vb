Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer.Interfaces

    ''' <summary>El control de las facturas que una interfaz ya generó (libro eFact_InvoiceControl: serie, folio y RFC emisor).</summary>
    Public Class CLS_InvoiceControlBAL

        Public Const BookName As String = "eFact_InvoiceControl"

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>Quita del control la factura dada (cancelada); True cuando estaba registrada.</summary>
        Public Function Delete(ByVal Serie As String, ByVal Folio As String, ByVal RfcEmisor As String) As Boolean
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) Then Return False
            Return Execute(ConnectionString, String.Format("delete from {0} where FolioSeries = @p0 and FolioNumber = @p1 and RFC = @p2", table), Serie, Folio, RfcEmisor) > 0
        End Function

    End Class

End Namespace
