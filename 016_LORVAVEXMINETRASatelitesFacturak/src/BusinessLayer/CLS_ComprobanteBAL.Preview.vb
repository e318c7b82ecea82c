Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>Los datos de la vista previa del comprobante con el formato de la aplicación: los de su reporte, con el libro de su operación.</summary>
        Public Function GetComprobanteDataSource(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As DataSet
            Return GetReportDataSource(ComprobanteInfo, Nothing)
        End Function

        ''' <summary>Graba en el libro del comprobante su envío: si se envió, a qué correo y el PDF generado; los renglones grabados.</summary>
        Public Function SetStatusEnvio(ByVal Info As CLS_ComprobanteInfo) As Integer
            Dim table As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(Info.ComprobanteBookId)
            If String.IsNullOrEmpty(table) Then Return 0
            Return Execute(ConnectionString, String.Format("update {0} set IsSent = @p0, Email = @p1, PDFFile = @p2 where NUM_DOC = @p3", table),
                           If(Info.IsSent, 1, 0), If(Info.Email, ""), If(Info.PDFFile, ""), Info.Id)
        End Function

    End Class

End Namespace
