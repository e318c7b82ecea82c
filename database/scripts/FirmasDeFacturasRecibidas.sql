-- My.Resources.FirmasDeFacturasRecibidas (016 CLS_BasicReportsBAL.ReporteBaseFirmasDeFacturasRecibidas): the received
-- invoices of a year and month with the signatures of cycle @IdCiclo. The # names are replaced by the header tables of
-- eFact_ReceivedCFD, iFirmaDelDocumento, eFact_OperType and iGruposFirmantes; @ANIO and @MES are the report's questions.
SELECT C.UUID, C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, C.InvoiceDate, C.Total, T.TypeDescription AS TipoOperacion,
       G.Descripcion AS Grupo, F.Usuario, F.FechaFirma
FROM #ComprobantesRecibidos C
    LEFT OUTER JOIN #TiposDeOperacion T ON T.NUM_DOC = C.OperationType
    LEFT OUTER JOIN #FirmasDelDocumento F ON F.ComprobanteId = C.NUM_DOC AND F.IdCiclo = @IdCiclo AND F.NUM_DOC > 0
    LEFT OUTER JOIN #GruposFirmantes G ON G.NUM_DOC = F.IdGrupo
WHERE C.NUM_DOC > 0 AND YEAR(C.InvoiceDate) = @ANIO AND MONTH(C.InvoiceDate) = @MES
ORDER BY C.InvoiceDate, C.NUM_DOC
