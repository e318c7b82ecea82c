-- My.Resources.SP_RPT_PAGOS_SUB2 (012 CLS_RecepcionPagosDAO.GetStoredProcedureSubAlmacenDrogas): the documents paid by one payment,
-- for the payment report. PagosP, PagosR, ConFac/GralConfig and ControlF are replaced by the header tables of
-- RecepcionPagosPago, RecepcionPagosDoctoRelacionado, eFact_GralConfig and efact_Folios.
CREATE PROCEDURE SP_RPT_PAGOS_SUB2
    @PagoId INT
AS
BEGIN
    SELECT R.OperacionID AS PagoId, R.IdDocumento, CAST(R.ImpPagado AS FLOAT) AS ImpPagado, P.FechaPago
    FROM PagosR R INNER JOIN PagosP P ON P.NUM_DOC = R.OperacionID
    WHERE R.OperacionID = @PagoId AND R.NUM_DOC > 0
END
