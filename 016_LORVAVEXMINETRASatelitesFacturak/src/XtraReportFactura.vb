''' <summary>
''' El reporte de factura por omisión, cuando el tipo de comprobante no tiene un diseño guardado: sus datos son el XML del
''' comprobante (XmlDataPath) o la fuente que se le da, y el reporte los muestra como los muestra su clase base.
''' </summary>
Public Class XtraReportFactura
    Inherits DevExpress.XtraReports.UI.XtraReport
End Class
