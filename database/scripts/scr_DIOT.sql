-- My.Resources.scr_DIOT (007 CLS_DIOT_BAL): the statement of operations with third parties of a year and month: per
-- issuer RFC of the income comprobantes kept in Guardata and not cancelled, the amounts paid and their transferred VAT
-- (IVA, tax 002, of their concepts). <GMAESTRA>, <GCOMPROBANTEENC>, <GCOMPROBANTEDET> and <GIMPUESTOPRODUCTO> are replaced
-- by the header tables of gMaestra, gComprobanteENC (twice: the product taxes hang from the comprobante) and
-- gImpuestoProducto; @ANIO and @MES are the questions.
SELECT E.RFCEmisor AS RFC, MAX(E.NombreEmisor) AS Nombre,
       SUM(E.SubTotal) AS ValorActosPagados, SUM(ISNULL(I.Importe, 0)) AS IvaPagado
FROM <GCOMPROBANTEENC> E
    INNER JOIN <GMAESTRA> M ON M.NUM_DOC = E.IdgMaestra AND ISNULL(M.Cancelado, 0) = 0
    LEFT OUTER JOIN (SELECT D.NUM_DOC, SUM(P.Importe) AS Importe
                     FROM <GCOMPROBANTEDET> D INNER JOIN <GIMPUESTOPRODUCTO> P ON P.IdComprobante = D.NUM_DOC AND P.NUM_DOC > 0
                         AND P.Tipo = 'Traslado' AND P.Impuesto = '002'
                     GROUP BY D.NUM_DOC) I ON I.NUM_DOC = E.NUM_DOC
WHERE E.NUM_DOC > 0 AND E.TipoDeComprobante = 'I' AND YEAR(E.Fecha) = @ANIO AND MONTH(E.Fecha) = @MES
GROUP BY E.RFCEmisor
ORDER BY E.RFCEmisor
