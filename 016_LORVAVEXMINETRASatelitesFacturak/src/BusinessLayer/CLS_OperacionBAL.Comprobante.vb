Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace BusinessLayer

    Partial Public Class CLS_OperacionBAL

        ''' <summary>La operación de la serie dada que generó el CFDI del UUID dado (para sus pólizas de cuentas por cobrar).</summary>
        Public Function GetOperacionPolizaCXCByUUID(ByVal SerieInfo As CLS_SerieInfo, ByVal UUID As String) As CLS_OperacionInfo
            Return m_OperacionDAO.GetOperacionByField(SerieInfo, "UUID", UUID)
        End Function

        ''' <summary>
        ''' El comprobante que daría la operación, para verlo en un reporte de muestra: su CFDI 4.0 con el siguiente folio
        ''' de su serie y sellado con el certificado vigente, sin timbrar, sin registrar y sin consumir el folio.
        ''' </summary>
        Public Function GetFakeComprobante(ByVal OperacionInfo As CLS_OperacionInfo, ByVal AddendaInfo As Object) As CLS_ComprobanteInfo
            Dim serie As CLS_SerieInfo = If(OperacionInfo.Serie, New CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeriesBySerie(OperacionInfo.FolioSerie))
            If serie Is Nothing Then Throw New Exception(String.Format("No existe la serie [{0}].", OperacionInfo.FolioSerie))
            Dim fecha As Date = If(OperacionInfo.InvoiceDate = Date.MinValue, Now, OperacionInfo.InvoiceDate)
            Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL With {.ConnectionString = ConnectionString}.GetCertificadoActivo(fecha)
            If certificado Is Nothing Then Throw New Exception("No existen CERTIFICADOS disponibles para generar CFD. Favor de revisar sus certificados.")
            Dim compania As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()
            If compania Is Nothing Then Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")
            Dim lugar As String = If(String.IsNullOrEmpty(OperacionInfo.ExpedidoEn?.CodigoPostal), compania.CodigoPostal, OperacionInfo.ExpedidoEn.CodigoPostal)
            Dim cfdi = BuildCfdi40(OperacionInfo, serie, compania.Rfc, compania.RazonSocial, compania.RegimenFiscal, lugar)
            Dim generador As New CFDLib.CFD40()
            Dim sellado As String = generador.GeneraCFDI(cfdi, certificado.CetificateFileBytes, certificado.KeyFileBytes, certificado.Password)
            Return New CLS_ComprobanteInfo With {
                .FolioSeries = serie.Serie, .FolioNumber = CStr(serie.NextFolio), .CertificateSerialNumber = cfdi.NoCertificado, .DigitalSeal = cfdi.Sello,
                .OriginalString = generador.CadenaOriginal, .CFDXML = sellado, .Version = cfdi.Version, .InvoiceDate = cfdi.Fecha,
                .EmisorRFC = compania.Rfc, .EmisorName = compania.RazonSocial, .ReceptorRfc = cfdi.Receptor.Rfc, .ReceptorName = cfdi.Receptor.Nombre,
                .Email = OperacionInfo.Receptor?.Email, .SubTotal = cfdi.SubTotal, .Iva = If(cfdi.Impuestos?.TotalImpuestosTrasladados, 0D), .Total = cfdi.Total,
                .Moneda = cfdi.Moneda, .Paridad = If(cfdi.TipoCambio, 1D), .OperationType = If(OperacionInfo.TipoComprobante?.Id, serie.OperationType),
                .SerieId = serie.Id, .OperationId = OperacionInfo.Id, .OperationBookId = serie.BookId, .IDCliente = OperacionInfo.IDCliente}
        End Function

        ''' <summary>
        ''' Agrega al XML del comprobante el nodo cfdi:Addenda con el documento de addenda de la operación (libro de la addenda):
        ''' un elemento del tipo de addenda con un atributo por campo capturado. La addenda queda fuera del sello.
        ''' </summary>
        Public Sub GetAddendaToCfd(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal OperacionInfo As CLS_OperacionInfo, ByVal AddendaInfo As CLS_AddendaInfo)
            Dim rows As DataTable = New CLS_AddendaBAL().GetAddendaDocumentIdTable(AddendaInfo.AddendaBookId, OperacionInfo.Id, ComprobanteInfo.OperationBookId)
            If rows.Rows.Count = 0 OrElse String.IsNullOrEmpty(ComprobanteInfo.CFDXML) Then Return
            Dim document As New Xml.XmlDocument With {.PreserveWhitespace = True}
            document.LoadXml(ComprobanteInfo.CFDXML)
            Dim root As Xml.XmlElement = document.DocumentElement
            Dim addenda As Xml.XmlElement = document.CreateElement("cfdi", "Addenda", root.NamespaceURI)
            Dim item As Xml.XmlElement = document.CreateElement(Xml.XmlConvert.EncodeLocalName(If(String.IsNullOrWhiteSpace(AddendaInfo.AddendaType), "Addenda", AddendaInfo.AddendaType.Trim())))
            For Each column As DataColumn In rows.Columns
                If {"NUM_DOC", "USUARIO", "ULTIMOUSR", "FHA_ALTA", "OPERATIONID", "OPERATIONBOOKID"}.Contains(column.ColumnName.ToUpperInvariant()) Then Continue For
                Dim value As Object = rows.Rows(0)(column)
                If Not IsDBNull(value) AndAlso Not String.IsNullOrWhiteSpace(value.ToString()) Then item.SetAttribute(Xml.XmlConvert.EncodeLocalName(column.ColumnName), value.ToString().Trim())
            Next
            root.AppendChild(addenda).AppendChild(item)
            ComprobanteInfo.CFDXML = document.OuterXml
        End Sub

        ''' <summary>Genera el CFDI de la operación (como CreateCfdWithLorvavexLibrary2); devuelve el Id del comprobante registrado.</summary>
        Public Function CreateCfdWithLorvavexLibrary(ByVal OperacionInfo As CLS_OperacionInfo, Optional ByVal AddendaInfo As Object = Nothing) As Integer
            Dim comprobante As CLS_ComprobanteInfo = CreateCfdWithLorvavexLibrary2(OperacionInfo, AddendaInfo)
            Return If(comprobante Is Nothing, 0, comprobante.Id)
        End Function

    End Class

End Namespace
