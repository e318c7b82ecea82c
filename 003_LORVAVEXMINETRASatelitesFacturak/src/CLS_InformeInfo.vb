Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace Global.LORVAVEX.MINETRA.Satelites.Facturak.BusinessEntities

    ''' <summary>What the comprobante reports of the screens show of one comprobante: the company, the comprobante, its operation and its type.</summary>
    Public Class CLS_InformeInfo
        Public Property Compania As CLS_CompaniaInfo
        Public Property Comprobante As BusinessLayer.CLS_ComprobanteInfo
        Public Property Operacion As BusinessLayer.CLS_OperacionInfo
        Public Property TipoComprobante As BusinessLayer.CLS_TipoComprobanteInfo
    End Class

End Namespace
