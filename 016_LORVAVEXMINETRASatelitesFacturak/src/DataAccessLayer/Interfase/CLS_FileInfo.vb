Namespace DataAccessLayer.Interfase

    ''' <summary>Archivo de la interfaz de archivos: su renglón en la cola y los datos leídos de su encabezado, detalle y comercio exterior.</summary>
    Public Class CLS_FileInfo

        Public Property AgenteClave As String
        Public Property AgenteNombre As String
        Public Property CastigoPorciento As Decimal
        ''' <summary>
        ''' CCE, Detalle, EntregarA, Receptor and Sucursal start as new objects, so code can add to
        ''' them without checking for Nothing. Serie and TipoComprobante have no initializer and
        ''' start as Nothing.
        ''' </summary>
        Public Property CCE As New List(Of EntityObjects.Complementos.CLS_ComercioExteriorInfo)
        ''' <summary>
        ''' Written to ID_Comprobante by both CLS_FileInfoBAL.Save and CLS_InterfaseDAO.Update.
        ''' </summary>
        Public Property ComprobanteID As Integer
        Public Property CondicionesPago As String
        Public Property Descuento As Decimal
        Public Property DescuentoEspecialPorciento As Decimal
        Public Property DescuentoPorciento As Decimal
        Public Property Detalle As New List(Of EntityObjects.CLS_OperacionDetalleInfo)
        Public Property EntregarA As New BusinessLayer.CLS_ClienteInfo
        Public Property EntregarColonia As String
        Public Property EntregarNombre As String
        Public Property ErrorMessage As String
        Public Property EsEditable As Boolean
        Public Property Estatus As String
        Public Property ExtraNumerico1 As Decimal
        Public Property ExtraNumerico2 As Decimal
        Public Property ExtraNumerico3 As Decimal
        Public Property ExtraNumerico4 As Decimal
        Public Property ExtraNumerico5 As Decimal
        Public Property ExtraNumerico7 As Decimal
        Public Property ExtraNumerico9 As Decimal
        Public Property FalsoManejoPorciento As Decimal
        ''' <summary>
        ''' When left unset it keeps Date.MinValue, which CLS_FileInfoBAL.Save replaces with the
        ''' current time when it inserts the queue row. Update does not write it.
        ''' </summary>
        Public Property Fecha As DateTime
        ''' <summary>
        ''' Unlike FileEncabezado and FileDetalle, it is not among the columns Save inserts.
        ''' </summary>
        Public Property FileCCE As String
        Public Property FileDetalle As String
        Public Property FileEncabezado As String
        ''' <summary>
        ''' GetFileInfoByName matches this value exactly against FacturakFiles.fileName.
        ''' </summary>
        Public Property FileName As String
        ''' <summary>
        ''' Update passes this Decimal unchanged to the FolioNumber column.
        ''' </summary>
        Public Property FolioNumber As Decimal
        Public Property FolioSerie As String
        Public Property FormaPago As String
        Public Property Hora As String
        ''' <summary>
        ''' Key of the FacturakFiles row. Update filters on it, so it must come from the queue row
        ''' first. Left at 0, the update touches only a row whose ID is 0.
        ''' </summary>
        Public Property ID As Integer
        Public Property Impresiones As Integer
        ''' <summary>
        ''' Update writes it as 1 or 0 to the error column. GetFilesToProcesses then leaves out rows
        ''' with error 1. Save always inserts 0 whatever this flag holds.
        ''' </summary>
        Public Property IsError As Boolean
        Public Property IsEspecial As Boolean
        Public Property IsGenerated As Boolean
        ''' <summary>
        ''' Save and Update store it as 1 or 0. A row stays in GetFilesToProcesses only while this
        ''' column is 0 or NULL.
        ''' </summary>
        Public Property IsProcessed As Boolean
        Public Property IsrRetenido As Boolean
        Public Property IvaPorciento As Decimal
        Public Property IvaRetenido As Decimal
        Public Property MetodoPago As String
        Public Property Moneda As String
        Public Property MotivoDescuento As String
        Public Property NumCtaPago As String
        Public Property NumeroControl As String
        Public Property NumeroOrden As String
        Public Property NumeroRemision As String
        Public Property Observaciones1 As String
        Public Property Observaciones2 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        ''' <summary>
        ''' Written to ID_Operation by both Save and Update.
        ''' </summary>
        Public Property OperationID As Integer
        Public Property Paridad As Decimal
        Public Property Receptor As New BusinessLayer.CLS_ClienteInfo
        Public Property Ruta As String
        Public Property Serie As BusinessLayer.CLS_SerieInfo
        Public Property Subtotal As Decimal
        Public Property Sucursal As New BusinessLayer.CLS_SurcursalInfo
        Public Property SumaHoja As Decimal
        Public Property TipoComprobante As BusinessLayer.CLS_TipoComprobanteInfo
        Public Property Total As Decimal
        Public Property GranTotal As Decimal
        Public Property TotalGravable00 As Decimal
        Public Property TotalGravable10 As Decimal
        Public Property TotalGravable15 As Decimal
        Public Property TotalIva As Decimal
        Public Property TotalIva10 As Decimal
        Public Property TotalIva15 As Decimal
        Public Property TypeOperacion As BusinessLayer.TypeCFD
        Public Property Castigo As Decimal
        Public Property DescuentoEspecial As Decimal
        Public Property FalsoManejo As Decimal
        Public Property SumaOfertas As Decimal
        Public Property ExtraNumerico6 As Decimal
        Public Property ExtraNumerico8 As Decimal
        Public Property ExtraNumerico10 As Decimal
        Public Property EntregarEstado As String
        Public Property EntregarRazonSocial As String
        Public Property IEPS As Decimal
        Public Property NumeroSolicitud As String
        Public Property Observaciones10 As String

    End Class

End Namespace
