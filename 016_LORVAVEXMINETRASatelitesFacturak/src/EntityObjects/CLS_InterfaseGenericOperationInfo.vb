Namespace EntityObjects

    ''' <summary>Operación leída de un archivo o base de una interfaz, antes de grabarse como operación de una serie.</summary>
    Public Class CLS_InterfaseGenericOperationInfo

        ''' <summary>
        ''' Each public read/write property of a simple type (String, Decimal, Date, Boolean,
        ''' Integer or enum) becomes a column of InterfaseOperacion under its own name. String maps
        ''' to NVARCHAR(1000), Decimal to DECIMAL(18,6), Boolean to BIT, Date to DATETIME and
        ''' Integer to INT. Renaming a property renames its column. The table is created only when
        ''' missing, so a property added later has no column in a table that already exists.
        ''' </summary>
        Public Property AnioSAT As String
        ''' <summary>
        ''' This is not a simple type, so it is never written to the interchange tables. It has no
        ''' initializer, so an operation read back by GetGenericSQLOperation has it as Nothing.
        ''' </summary>
        Public Property CCE As List(Of Complementos.CLS_ComercioExteriorInfo)
        Public Property CondicionesPago As String
        Public Property DescuentoImporte As Decimal
        Public Property DescuentoPorciento As Decimal
        ''' <summary>
        ''' These are stored as rows of InterfaseOperacionDetalle linked by OperacionId and read
        ''' back in Id order. The initializer matters because GetGenericSQLOperation adds to this
        ''' list without checking it, while Insert treats Nothing as an empty list.
        ''' </summary>
        Public Property Detalle As New List(Of CLS_OperacionDetalleInfo)
        Public Property EntregarA As New BusinessLayer.CLS_ClienteInfo
        Public Property esEditable As Boolean
        Public Property Estatus As String
        Public Property ExpedidoEn As BusinessLayer.CLS_SurcursalInfo
        Public Property Exportacion As String
        Public Property ExtraNumerico1 As Decimal
        Public Property ExtraNumerico10 As Decimal
        Public Property ExtraNumerico2 As Decimal
        Public Property ExtraNumerico3 As Decimal
        Public Property ExtraNumerico4 As Decimal
        Public Property ExtraNumerico5 As Decimal
        Public Property ExtraNumerico6 As Decimal
        Public Property ExtraNumerico7 As Decimal
        Public Property ExtraNumerico8 As Decimal
        Public Property ExtraNumerico9 As Decimal
        Public Property FacAtrAdquirente As String
        Public Property FacturakFileNameTXT As String
        ''' <summary>
        ''' A value left at Date.MinValue, which a DATETIME column cannot hold, is written as NULL.
        ''' The same applies to FechaFolioFiscalOriginal and InvoiceDate.
        ''' </summary>
        Public Property FechaFactura As DateTime
        Public Property FechaFolioFiscalOriginal As DateTime
        Public Property FolioFiscalOriginal As String
        Public Property FolioNumber As String
        Public Property FolioSerie As String
        Public Property FolioSustitucion As String
        Public Property FormaPago As String
        Public Property IDCliente As Integer
        Public Property IepsImporte As Decimal
        Public Property IepsPorciento As Decimal
        Public Property Impuestos As New List(Of BusinessLayer.CLS_ImpuestoInfo)
        Public Property ImpuestosLocales As String
        Public Property InvoiceDate As DateTime
        Public Property ISHImporte As Boolean
        Public Property ISHPorciento As Boolean
        Public Property IsrRetenido As Boolean
        Public Property IvaRetenido As Decimal
        Public Property Meses As String
        Public Property MetodoPago As String
        Public Property Moneda As String
        Public Property MontoCFDisRelacionados As String
        Public Property MontoFolioFiscalOriginal As Decimal
        Public Property MotivoCancelacion As String
        Public Property MotivoDescuento As String
        Public Property NumCtaPago As String
        ''' <summary>
        ''' Together with FolioSerie, this forms the key of the interchange row. Insert deletes an
        ''' earlier, not yet imported row with the same pair, together with its detail.
        ''' GetGenericSQLOperation returns the newest not-yet-imported row for the pair, and
        ''' UpdateEdiciones marks imported rows with the pair as pending again.
        ''' </summary>
        Public Property NumeroControl As String
        Public Property NumeroOrden As String
        Public Property NumeroRemision As String
        Public Property NumRegIdTrib As String
        Public Property Observaciones1 As String
        Public Property Observaciones10 As String
        Public Property Observaciones2 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        ''' <summary>
        ''' Like every Decimal here, this is stored as DECIMAL(18,6), so digits beyond the sixth
        ''' decimal are not kept.
        ''' </summary>
        Public Property Paridad As Decimal
        Public Property PDFFile As String
        Public Property Periodicidad As String
        Public Property RazonSocial As String
        ''' <summary>
        ''' This has no column of its own. Its Rfc, RazonSocial, Email and CodigoPostal go to the
        ''' Receptor* columns and are copied back into this instance on read, so it must not be
        ''' Nothing at that point.
        ''' </summary>
        Public Property Receptor As New BusinessLayer.CLS_ClienteInfo
        Public Property RegimenFiscal As String
        Public Property RegimenFiscalReceptor As String
        Public Property ResidenciaFiscal As String
        Public Property RFC As String
        Public Property RfcEmisor As String
        Public Property Serie As BusinessLayer.CLS_SerieInfo
        Public Property SerieFolioFiscalOriginal As String
        Public Property Subtotal As Decimal
        ''' <summary>
        ''' Only its Id is written, to the SucursalId column; a Nothing value writes NULL through
        ''' the null-conditional.
        ''' </summary>
        Public Property Sucursal As New BusinessLayer.CLS_SurcursalInfo
        Public Property TasaIva As Decimal
        ''' <summary>
        ''' Only its Id is written, to the TipoComprobanteId column; a Nothing value writes NULL.
        ''' </summary>
        Public Property TipoComprobante As New BusinessLayer.CLS_TipoComprobanteInfo
        Public Property TipoRelacionCFDIRelacionado As String
        Public Property TotalImporte As Decimal
        Public Property TotalIva As Decimal
        Public Property UsoCFDI As String
        Public Property UUIDCFDIRelacionado As String
        Public Property Version As String

    End Class

End Namespace
