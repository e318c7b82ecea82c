-- My.Resources.SP_VALIDANET_PAGOS_RECIBIDOS (012 CLS_RecepcionPagosDAO.GetStoredProcedurePagosR): received payments with
-- the documents they pay. PagosP, PagosR, PreFacRec and CompP are replaced by the header tables of RecepcionPagosPago,
-- RecepcionPagosDoctoRelacionado, eFact_SRECPAG09 and eFact_ReceivedCFD.
CREATE PROCEDURE SP_VALIDANET_PAGOS_RECIBIDOS
    @FechaIni DATETIME,
    @FechaFin DATETIME
AS
BEGIN
    SELECT P.NUM_DOC AS PagoId, P.FechaPago, R.IdDocumento, CAST(R.ImpPagado AS FLOAT) AS ImpPagado,
           C.FolioSeries, C.FolioNumber, C.EmisorRFC, C.EmisorName, F.FolioSerie AS PrefacturaSerie, F.FolioNumber AS PrefacturaFolio
    FROM PagosP P
        INNER JOIN PagosR R ON R.OperacionID = P.NUM_DOC AND R.NUM_DOC > 0
        LEFT OUTER JOIN CompP C ON C.UUID = R.IdDocumento AND C.NUM_DOC > 0
        LEFT OUTER JOIN PreFacRec F ON F.FolioNumber = C.FolioNumber AND F.FolioSerie = C.FolioSeries
    WHERE P.NUM_DOC > 0 AND P.FechaPago BETWEEN @FechaIni AND @FechaFin
    ORDER BY P.FechaPago, P.NUM_DOC
END
