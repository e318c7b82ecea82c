Partial Public Class FC210010

    ' Captions of the messages of the screen.
    Private Const TITLE As String = "Emisión de comprobantes"
    Private Const INFORMACION As String = "Información"
    Private Const ADVERTENCIA As String = "Advertencia"

    ' Book of the series that the user's assigned series (tblUserSeries) refer to.
    Private Const CODIGO_EBOOK_FCTRK_EMISION_COMPROBANTE As String = "efact_Folios"

    ' Columns (and properties) of the document types and series shown in the two lists.
    Private Const CAMPO_COMBO_INT_ID As String = "Id"
    Private Const CAMPO_COMBO_STR_DESCRIPCION As String = "Descripcion"
    Private Const CAMPO_COMBO_INT_IDSERIE As String = "IdSerie"
    Private Const CAMPO_COMBO_INT_IDTIPOCOMPROBANTE As String = "IdTipoComprobante"
    Private Const CAMPO_COMBO_INT_ID_COMPROBANTEVIGENTE As String = "IdComprobanteVigente"

End Class
