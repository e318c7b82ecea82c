-- My.Resources.scr_DIOT (007 CLS_DIOT_BAL): the statement of operations with third parties of a year and month: per
-- supplier, the amounts paid and their VAT. <GMAESTRA>, <GCOMPROBANTEENC>, <GCOMPROBANTEDET> and <GIMPUESTOPRODUCTO> are
-- replaced by the header tables of gMaestra, gComprobanteENC (twice) and gImpuestoProducto; @ANIO and @MES are the questions.
SELECT M.TipoTercero, M.TipoOperacion, E.EmisorRFC AS RFC, M.Nombre,
       SUM(E.SubTotal) AS ValorActosPagados, SUM(ISNULL(I.Importe, 0)) AS IvaPagado
FROM <GCOMPROBANTEENC> E
    INNER JOIN <GMAESTRA> M ON M.RFC = E.EmisorRFC AND M.NUM_DOC > 0
    LEFT OUTER JOIN (SELECT D.NUM_DOC, SUM(P.Importe) AS Importe
                     FROM <GCOMPROBANTEDET> D INNER JOIN <GIMPUESTOPRODUCTO> P ON P.ComprobanteId = D.NUM_DOC AND P.Impuesto = 'IVA'
                     GROUP BY D.NUM_DOC) I ON I.NUM_DOC = E.NUM_DOC
WHERE E.NUM_DOC > 0 AND YEAR(E.InvoiceDate) = @ANIO AND MONTH(E.InvoiceDate) = @MES
GROUP BY M.TipoTercero, M.TipoOperacion, E.EmisorRFC, M.Nombre
ORDER BY E.EmisorRFC
