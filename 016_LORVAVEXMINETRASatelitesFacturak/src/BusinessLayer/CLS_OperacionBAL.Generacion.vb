Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace BusinessLayer

    Partial Public Class CLS_OperacionBAL

        ''' <summary>
        ''' Genera el CFDI 4.0 de la operación: con el siguiente folio de su serie (activa y con folios), sellado con el
        ''' certificado vigente, timbrado por el PAC, registrado en el libro de comprobantes del mes; consume el folio y
        ''' marca la operación como generada. Devuelve el comprobante. Cada uno de esos cuatro pasos (timbrar, registrar, consumir
        ''' el folio, marcar la operación) se hace salvo que su opción diga False; sin timbrar, el comprobante es el CFDI sellado.
        ''' </summary>
        Public Function CreateCfdWithLorvavexLibrary2(ByVal OperacionInfo As CLS_OperacionInfo, Optional ByVal AddendaInfo As Object = Nothing,
                                                       Optional ByVal Timbrar As Boolean = True, Optional ByVal Registrar As Boolean = True,
                                                       Optional ByVal ConsumirFolio As Boolean = True, Optional ByVal MarcarGenerada As Boolean = True) As CLS_ComprobanteInfo
            ' The same series object is reused later to consume the folio once the comprobante is
            ' registered.
            Dim serieBAL As New CLS_SerieBAL With {.ConnectionString = ConnectionString}
            ' A series already attached to the operation wins. Otherwise the series is looked up
            ' by the operation's FolioSerie.
            Dim serie As CLS_SerieInfo = If(OperacionInfo.Serie, serieBAL.GetSeriesBySerie(OperacionInfo.FolioSerie))
            If serie Is Nothing Then Throw New Exception(String.Format("No existe la serie [{0}].", OperacionInfo.FolioSerie))
            ' The series is reread by Id so that Active, NextFolio and LastFolio are current. If
            ' the reread returns Nothing, the series already in hand is kept.
            serie = If(serieBAL.GetSerie(serie.Id), serie)
            If Not serie.Active Then Throw New Exception(String.Format("La serie indicada [{0}] no es una serie valida", serie.Serie))
            ' NextFolio may equal LastFolio. For example, NextFolio 101 with LastFolio 100 is
            ' refused, while 100 with 100 still issues a folio.
            If serie.NextFolio > serie.LastFolio Then Throw New Exception(String.Format("No hay folios disponibles para la serie [{0}]. Favor de verificar su serie.", serie.Serie))

            ' The certificate is chosen for the invoice date, or for the current moment when no
            ' date was set.
            Dim fecha As Date = If(OperacionInfo.InvoiceDate = Date.MinValue, Now, OperacionInfo.InvoiceDate)
            Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL With {.ConnectionString = ConnectionString}.GetCertificadoActivo(fecha)
            If certificado Is Nothing Then Throw New Exception("No existen CERTIFICADOS disponibles para generar CFD. Favor de revisar sus certificados.")
            Dim compania As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()
            If compania Is Nothing Then Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")

            ' The place of issue is the operation's expedition postal code, or the company's when
            ' that is empty.
            Dim lugar As String = If(String.IsNullOrEmpty(OperacionInfo.ExpedidoEn.CodigoPostal), compania.CodigoPostal, OperacionInfo.ExpedidoEn.CodigoPostal)
            Dim cfdi = BuildCfdi40(OperacionInfo, serie, compania.Rfc, compania.RazonSocial, compania.RegimenFiscal, lugar)
            Dim generador As New CFDLib.CFD40()
            ' The comprobante record below reads NoCertificado, Sello and the generator's
            ' CadenaOriginal, so it is built only after this sealing call.
            Dim sellado As String = generador.GeneraCFDI(cfdi, certificado.CetificateFileBytes, certificado.KeyFileBytes, certificado.Password)
            ' The PAC credentials are read even when Timbrar is False.
            Dim credenciales As EntityObjects.CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
            Dim handler As New CFDLib.Bussines.FacturaHandler()
            ' Production stamping is used only when a general configuration exists and says so;
            ' otherwise the test flag False is passed. Without stamping, the stored XML is the
            ' sealed, unstamped CFDI.
            Dim timbrado As String = If(Timbrar, handler.InvoiceOneTimbraCFDI(gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion, credenciales.Username, credenciales.Password, sellado), sellado)
            ' Without stamping, an empty TimbreFiscalDigitalEntity supplies UUID and
            ' FechaTimbrado, both for the record and for the operation.
            Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = If(Timbrar, handler.GetTimbreFiscalDigital(timbrado), New CFDLib.Entities.TimbreFiscalDigitalEntity())

            Dim comprobante As New CLS_ComprobanteInfo With {
                .FolioSeries = serie.Serie, .FolioNumber = CStr(serie.NextFolio), .FolioApprovalNumber = serie.ApprovalNumber, .FolioApprovalYear = serie.ApprovalYear,
                .CertificateSerialNumber = cfdi.NoCertificado, .DigitalSeal = cfdi.Sello, .OriginalString = generador.CadenaOriginal, .CFDXML = timbrado,
                .Version = cfdi.Version, .UUID = timbre.UUID, .FechaTimbrado = timbre.FechaTimbrado, .InvoiceDate = cfdi.Fecha,
                .EmisorRFC = compania.Rfc, .EmisorName = compania.RazonSocial, .ReceptorRfc = cfdi.Receptor.Rfc, .ReceptorName = cfdi.Receptor.Nombre,
                .Email = OperacionInfo.Receptor.Email, .SubTotal = cfdi.SubTotal, .Iva = If(cfdi.Impuestos?.TotalImpuestosTrasladados, 0D), .Total = cfdi.Total,
                .Moneda = cfdi.Moneda, .Paridad = If(cfdi.TipoCambio, 1D), .OperationType = If(OperacionInfo.TipoComprobante?.Id, serie.OperationType),
                .SerieId = serie.Id, .OperationId = OperacionInfo.Id, .OperationBookId = serie.BookId, .IDCliente = OperacionInfo.IDCliente}
            ' Registering happens before the folio is consumed. A failed save (Id ≤ 0) throws and
            ' leaves both the folio and the operation untouched.
            If Registrar AndAlso New CLS_ComprobanteBAL With {.ConnectionString = ConnectionString}.Save(comprobante, Date.MinValue) <= 0 Then
                Throw New Exception("Problema al guardar [CFD] en Base de Datos. Contacte a su administrador de sistemas.")
            End If
            ' The folio is consumed whenever ConsumirFolio is True, even when Registrar was False.
            If ConsumirFolio Then serieBAL.SetNextFolio(serie)
            ' With MarcarGenerada False, the operation is left exactly as it came in.
            If Not MarcarGenerada Then Return comprobante
            ' The in-memory operation is updated first with the generated flag, UUID, folio and
            ' book. Then its status is persisted with the same UUID.
            OperacionInfo.IsGenerated = True
            OperacionInfo.UUID = timbre.UUID
            OperacionInfo.FolioSerie = comprobante.FolioSeries
            OperacionInfo.FolioNumber = comprobante.FolioNumber
            OperacionInfo.BookId = serie.BookId
            m_OperacionDAO.UpdateStatusGenerado(OperacionInfo, timbre.UUID)
            Return comprobante
        End Function

    End Class

End Namespace
