-- My.Resources.FirmasDeFacturasGenerales (016 CLS_BasicReportsBAL.ReporteBaseFirmasDeFacturasRecibidasGenerales): per
-- received invoice of a year and month, the signatures of cycle @CICLO by group. The # names are replaced by the header
-- tables of eFact_ReceivedCFD, iFirmaDelDocumento and iGruposFirmantes; @ANIO and @MES are the report's questions.
SELECT C.UUID, C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, C.Total, G.Descripcion AS Grupo, COUNT(F.NUM_DOC) AS Firmas
FROM #ComprobantesRecibidos C
    LEFT OUTER JOIN #FirmasDelDocumento F ON F.ComprobanteId = C.NUM_DOC AND F.IdCiclo = @CICLO AND F.NUM_DOC > 0
    LEFT OUTER JOIN #GruposFirmantes G ON G.NUM_DOC = F.IdGrupo
WHERE C.NUM_DOC > 0 AND YEAR(C.InvoiceDate) = @ANIO AND MONTH(C.InvoiceDate) = @MES
GROUP BY C.UUID, C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, C.Total, G.Descripcion
