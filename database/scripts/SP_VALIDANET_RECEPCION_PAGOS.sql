-- My.Resources.SP_VALIDANET_RECEPCION_PAGOS (015 CLS_ChkValidaNet): the process of the subset RecepcionPagoRecibidosSubset
-- that ShowPagosRecibidos lists: the received payments, the documents of the book eFact_SRECPAG09 of the payments series
-- RECPAG; no rows until the user adds that series.
CREATE OR ALTER PROCEDURE SP_VALIDANET_RECEPCION_PAGOS
AS
BEGIN
    DECLARE @Tabla NVARCHAR(128)
    SELECT @Tabla = m.tab_enc FROM dbconf_bloq b INNER JOIN dbmaestra m ON m.cve_bloq = b.cve_bloq WHERE b.des_bloq = 'eFact_SRECPAG09'
    IF @Tabla IS NOT NULL
        EXEC ('SELECT * FROM ' + @Tabla + ' WHERE NUM_DOC > 0 ORDER BY NUM_DOC')
END
