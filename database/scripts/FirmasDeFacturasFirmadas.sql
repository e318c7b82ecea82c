-- My.Resources.FirmasDeFacturasFirmadas (016 CLS_BasicReportsBAL.ReporteBaseFirmasDeFacturasRecibidasFirmadas): the
-- received invoices of a year and month that the user of initials @INICIALES signed in cycle @CICLO. The # names are
-- replaced by the header tables of eFact_ReceivedCFD, iFirmaDelDocumento and iUsuariosFirmantes.
SELECT C.UUID, C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, C.Total, F.FechaFirma
FROM #ComprobantesRecibidos C
    INNER JOIN #FirmasDelDocumento F ON F.ComprobanteId = C.NUM_DOC AND F.IdCiclo = @CICLO AND F.NUM_DOC > 0
    INNER JOIN #UsuariosFirmantes U ON U.Usuario = F.Usuario AND U.NUM_DOC > 0
WHERE C.NUM_DOC > 0 AND YEAR(C.InvoiceDate) = @ANIO AND MONTH(C.InvoiceDate) = @MES AND U.Iniciales = @INICIALES
ORDER BY F.FechaFirma
