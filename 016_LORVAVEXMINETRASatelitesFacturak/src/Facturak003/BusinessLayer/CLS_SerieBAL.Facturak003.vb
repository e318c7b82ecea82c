Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    Partial Public Class CLS_SerieBAL

        ''' <summary>Los folios de cada serie (rango, aprobación, llave y archivo de folios), relacionables con GetSeriesTable por Serie.</summary>
        Public Function GetSeriesDetailsTable() As DataTable
            Dim table As String = HeaderTableName(ConnectionString, CLS_SerieDAO.BookName)
            If String.IsNullOrEmpty(table) Then Return New DataTable()
            Return QueryTable(ConnectionString, String.Format("select Series as Serie, NUM_DOC as IdSerie, FirstFolio as FolioInicio, LastFolio as FolioFinal, ApprovalNumber as NumeroAprobacion, " &
                                                              "ApprovalYear as AnoAprobacion, SerialKey as LlaveSerial, XmlFolios as xmlFolios from {0} where NUM_DOC > 0 order by Series", table))
        End Function

    End Class

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>El nombre del archivo del comprobante por su UUID (serie y folio cuando aún no lo tiene).</summary>
        Public Function GetComprobanteOutputFileName2(ByVal Info As CLS_ComprobanteInfo) As String
            Return If(String.IsNullOrWhiteSpace(Info.UUID), GetComprobanteOutputFileName(Info), Info.UUID.Trim().ToUpperInvariant())
        End Function

    End Class

End Namespace
