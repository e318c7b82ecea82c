Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>
        ''' The stamped, not cancelled payment receipts of the payments made between the given dates, under the names the
        ''' duplicated-receipts screen reads: Identificador, Serie, Folio, NumeroCertificado, FechaFacturacion, Receptor and
        ''' Duplicar (True until the receipt is found still valid), with UUID, FechaTimbrado and BookId.
        ''' </summary>
        Public Function GetComprobantesPagoByFechas(ByVal FechaInicio As Date, ByVal FechaFin As Date) As DataTable
            Dim table As DataTable = m_RecepcionPagosDAO.GetComprobantesPagoByFechas(FechaInicio, FechaFin)
            For Each name As String() In {({"NUM_DOC", "Identificador"}), ({"FolioSeries", "Serie"}), ({"FolioNumber", "Folio"}), ({"CertificateSerialNumber", "NumeroCertificado"}),
                                          ({"InvoiceDate", "FechaFacturacion"}), ({"ReceptorName", "Receptor"}), ({"Valido", "Duplicar"})}
                If table.Columns.Contains(name(0)) Then table.Columns(name(0)).ColumnName = name(1)
            Next
            Return table
        End Function

    End Class

End Namespace
