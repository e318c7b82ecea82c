-- My.Resources.FirmasDeFacturasPorFirmar (016 CLS_BasicReportsBAL.ReporteBaseFirmasDeFacturasRecibidasPorRealizar): the
-- received invoices of a year and month that the groups of the user of initials @INICIALES still have to sign in cycle
-- @CICLO. The # names are replaced by the header tables of eFact_ReceivedCFD, iFirmaDelDocumento, iGruposFirmantes,
-- iUsuariosFirmantes and iCicloDeFirmas; the caller upper-cases the whole script.
SELECT C.UUID, C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, C.Total, G.Descripcion AS Grupo
FROM #ComprobantesRecibidos C
    INNER JOIN #Ciclos CI ON CI.NUM_DOC = @CICLO
    INNER JOIN #UsuariosFirmantes U ON U.Iniciales = @INICIALES AND U.NUM_DOC > 0
    INNER JOIN #GruposFirmantes G ON G.NUM_DOC = U.IdGrupo
WHERE C.NUM_DOC > 0 AND YEAR(C.InvoiceDate) = @ANIO AND MONTH(C.InvoiceDate) = @MES
  AND NOT EXISTS (SELECT 1 FROM #FirmasDelDocumento F WHERE F.ComprobanteId = C.NUM_DOC AND F.IdCiclo = @CICLO AND F.IdGrupo = G.NUM_DOC AND F.NUM_DOC > 0)
