-- My.Resources.rpt_PagosFacturas (012 CLS_RecepcionPagosDAO.GetStoredProcedureScript): payments and the invoices they pay.
-- PagosP and PagosRe are replaced by the header tables of RecepcionPagosPago and RecepcionPagosDoctoRelacionado.
CREATE PROCEDURE SP_PagosFacturak
    @FechaIni DATETIME,
    @FechaFin DATETIME
AS
BEGIN
    SELECT P.NUM_DOC AS PagoId, P.FechaPago, P.CuentaPago, R.IdDocumento, CAST(R.ImpPagado AS FLOAT) AS ImpPagado
    FROM PagosP P INNER JOIN PagosRe R ON R.OperacionID = P.NUM_DOC AND R.NUM_DOC > 0
    WHERE P.NUM_DOC > 0 AND P.FechaPago BETWEEN @FechaIni AND @FechaFin
    ORDER BY P.FechaPago, P.NUM_DOC
END
