Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        Private Shared ReadOnly NsCfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"
        Private Shared ReadOnly NsPago10 As XNamespace = "http://www.sat.gob.mx/Pagos"
        Private Shared ReadOnly NsPago20 As XNamespace = "http://www.sat.gob.mx/Pagos20"
        Private Const EsquemaPago10 As String = "http://www.sat.gob.mx/Pagos http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos10.xsd"
        Private Const EsquemaPago20 As String = "http://www.sat.gob.mx/Pagos20 http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd"

#Region "Operación del pago"

        ''' <summary>
        ''' La operación de un comprobante de pago para el receptor de la operación dada (su sucursal, su receptor, su residencia
        ''' fiscal y su registro tributario), con el código postal de su domicilio fiscal (el que captura el complemento) o, sin él, el del
        ''' receptor. Sin UUID relacionado, toma el UUIDCFDIRelacionado de la operación.
        ''' </summary>
        Public Function CreateOperacionPago(ByVal OperacionInfo As CLS_OperacionInfo, ByVal UUIDRelacionado As String, ByVal TipoRelacion As String) As CLS_OperacionInfo
            If OperacionInfo Is Nothing Then Throw New ArgumentNullException(NameOf(OperacionInfo))
            Dim receptor As CLS_ClienteInfo = If(OperacionInfo.Receptor, New CLS_ClienteInfo)
            Dim uuid As String = If(String.IsNullOrEmpty(UUIDRelacionado), OperacionInfo.UUIDCFDIRelacionado, UUIDRelacionado)
            Dim operacion As CLS_OperacionInfo = CreateOperacionPago(OperacionInfo.ExpedidoEn?.CodigoPostal, receptor.Rfc, receptor.RazonSocial,
                                                                     OperacionInfo.ResidenciaFiscal, OperacionInfo.NumRegIdTrib, uuid, TipoRelacion, Nothing,
                                                                     receptor.Email, receptor.RegimenFiscalReceptor,
                                                                     If(String.IsNullOrEmpty(receptor.DomicilioFical?.CodigoPostal), receptor.CodigoPostal, receptor.DomicilioFical.CodigoPostal))
            operacion.IDCliente = OperacionInfo.IDCliente
            Return operacion
        End Function

        ''' <summary>
        ''' Crea la operación de un comprobante de pago (tipo P) en la serie de pagos dada o, sin ella, en la primera
        ''' serie de pagos: un solo concepto "Pago" (84111506, ACT, valor 0, no objeto de impuesto), moneda XXX, uso CP01,
        ''' expedido en ese código postal, para ese receptor; con el CFDI relacionado si se da su UUID (relación 04 si no
        ''' se dice otra). Se guarda al generarse su CFDI, o donde la guarda quien la pide.
        ''' </summary>
        Public Function CreateOperacionPago(ByVal CodigoPostal As String, ByVal Rfc As String, ByVal RazonSocial As String, ByVal ResidenciaFiscal As String,
                                            ByVal NumRegIdTrib As String, ByVal UUIDRelacionado As String, ByVal TipoRelacion As String,
                                            ByVal SerieInfo As CLS_SerieInfo, ByVal Email As String, ByVal RegimenFiscalReceptor As String,
                                            ByVal DomicilioFiscalReceptor As String) As CLS_OperacionInfo
            Dim serieBAL As New CLS_SerieBAL
            Dim serie As CLS_SerieInfo = SerieInfo
            If serie Is Nothing Then
                Dim series As DataTable = serieBAL.GetSeriesPAG()
                If series Is Nothing OrElse series.Rows.Count = 0 Then Throw New Exception("No existe una serie de PAGOS. Favor de revisar sus series.")
                serie = serieBAL.GetSerie(CInt(series.Rows(0)("Id")))
            ElseIf serie.Id > 0 Then
                serie = If(serieBAL.GetSerie(serie.Id), serie)
            End If
            If serie Is Nothing Then Throw New Exception("No existe una serie de PAGOS. Favor de revisar sus series.")

            Dim operacion As New CLS_OperacionInfo With {
                .Serie = serie, .FolioSerie = serie.Serie, .BookId = serie.BookId,
                .TipoComprobante = New CLS_TipoComprobanteInfo With {.Id = serie.OperationType, .TipoCfd = TypeCFD.Pago},
                .InvoiceDate = Now, .Moneda = "XXX", .ExportacionSAT = "01", .UsoCFDI = "CP01",
                .ResidenciaFiscal = ResidenciaFiscal, .NumRegIdTrib = NumRegIdTrib}
            operacion.ExpedidoEn.CodigoPostal = CodigoPostal
            With operacion.Receptor
                .Rfc = Rfc
                .RazonSocial = RazonSocial
                .Email = Email
                .RegimenFiscalReceptor = RegimenFiscalReceptor
                .CodigoPostal = DomicilioFiscalReceptor
                .UsoCFDI = "CP01"
            End With
            If Not String.IsNullOrEmpty(UUIDRelacionado) Then
                operacion.UUIDCFDIRelacionado = UUIDRelacionado
                operacion.TipoRelacionCFDIRelacionado = If(String.IsNullOrEmpty(TipoRelacion), "04", TipoRelacion)
            End If
            operacion.Detalle.Add(New EntityObjects.CLS_OperacionDetalleInfo With {
                .ClaveProdServ = "84111506", .Cantidad = 1, .ClaveUnidad = "ACT", .Descripcion = "Pago",
                .ValorUnitario = 0, .Importe = 0, .ObjetoImp = "01"})
            Return operacion
        End Function

#End Region

#Region "Complemento de pagos"

        ''' <summary>El complemento de recepción de pagos 1.0 (pago10:Pagos) de los pagos, con sus documentos relacionados.</summary>
        Public Function ConvertPagotoCFDPago(ByVal Pagos As List(Of CLS_Pago)) As XElement
            Dim complemento As New XElement(NsPago10 + "Pagos", New XAttribute(XNamespace.Xmlns + "pago10", NsPago10.NamespaceName), New XAttribute("Version", "1.0"))
            For Each p As CLS_Pago In Pagos
                Dim pago As XElement = ElementoPago(NsPago10, p, False)
                For Each d As CLS_DoctoRelacionado In p.Documentos
                    pago.Add(Atributos(New XElement(NsPago10 + "DoctoRelacionado"),
                        "IdDocumento", d.IdDocumento, "Serie", d.Serie, "Folio", d.Folio, "MonedaDR", d.MonedaDR,
                        "TipoCambioDR", If(d.MonedaDR = p.MonedaP, Nothing, d.TipoCambioDR), "MetodoDePagoDR", d.MetodoDePagoDR,
                        "NumParcialidad", d.NumParcialidad, "ImpSaldoAnt", Importe(d.ImpSaldoAnt), "ImpPagado", Importe(d.ImpPagado),
                        "ImpSaldoInsoluto", Importe(d.ImpSaldoInsoluto)))
                Next
                complemento.Add(pago)
            Next
            Return complemento
        End Function

        ''' <summary>
        ''' El complemento de recepción de pagos 2.0 (pago20:Pagos) de los pagos: sus totales (el monto total de los pagos en
        ''' MXN) y, por pago, sus documentos relacionados con su equivalencia (1 en la misma moneda, si no su tipo de cambio) y
        ''' ObjetoImpDR 01, pues el documento relacionado no trae el desglose de sus impuestos.
        ''' </summary>
        Public Function ConvertPagotoCFDPago40(ByVal Pagos As List(Of CLS_Pago)) As XElement
            Dim complemento As New XElement(NsPago20 + "Pagos", New XAttribute(XNamespace.Xmlns + "pago20", NsPago20.NamespaceName), New XAttribute("Version", "2.0"))
            Dim total As Decimal = Pagos.Sum(Function(p) Numero(p.Monto) * If(String.IsNullOrEmpty(p.TipoCambioP) OrElse p.MonedaP = "MXN", 1D, Numero(p.TipoCambioP)))
            complemento.Add(New XElement(NsPago20 + "Totales", New XAttribute("MontoTotalPagos", total.ToString("0.00", Globalization.CultureInfo.InvariantCulture))))
            For Each p As CLS_Pago In Pagos
                Dim pago As XElement = ElementoPago(NsPago20, p, True)
                For Each d As CLS_DoctoRelacionado In p.Documentos
                    pago.Add(Atributos(New XElement(NsPago20 + "DoctoRelacionado"),
                        "IdDocumento", d.IdDocumento, "Serie", d.Serie, "Folio", d.Folio, "MonedaDR", d.MonedaDR,
                        "EquivalenciaDR", If(d.MonedaDR = p.MonedaP OrElse String.IsNullOrEmpty(d.TipoCambioDR), "1", d.TipoCambioDR),
                        "NumParcialidad", d.NumParcialidad, "ImpSaldoAnt", Importe(d.ImpSaldoAnt), "ImpPagado", Importe(d.ImpPagado),
                        "ImpSaldoInsoluto", Importe(d.ImpSaldoInsoluto), "ObjetoImpDR", "01"))
                Next
                complemento.Add(pago)
            Next
            Return complemento
        End Function

        ''' <summary>El elemento Pago; TipoCambioRequerido (pagos 2.0) pone 1 en MXN o cuando el pago no trae tipo de cambio.</summary>
        Private Shared Function ElementoPago(ByVal Ns As XNamespace, ByVal p As CLS_Pago, ByVal TipoCambioRequerido As Boolean) As XElement
            Dim fecha As Date
            Dim fechaPago As String = If(Date.TryParse(p.FechaPago, fecha), fecha.ToString("yyyy-MM-ddTHH:mm:ss"), p.FechaPago)
            Return Atributos(New XElement(Ns + "Pago"),
                "FechaPago", fechaPago, "FormaDePagoP", p.FormaDePagoP, "MonedaP", p.MonedaP,
                "TipoCambioP", If(p.MonedaP = "MXN" OrElse String.IsNullOrWhiteSpace(p.TipoCambioP), If(TipoCambioRequerido, "1", Nothing), p.TipoCambioP), "Monto", Importe(p.Monto), "NumOperacion", p.NumOperacion,
                "RfcEmisorCtaOrd", p.RfcEmisorCtaOrd, "NomBancoOrdExt", p.NomBancoOrdExt, "CtaOrdenante", p.CtaOrdenante,
                "RfcEmisorCtaBen", p.RfcEmisorCtaBen, "CtaBeneficiario", p.CtaBeneficiario, "TipoCadPago", p.TipoCadPago,
                "CertPago", p.CertPago, "CadPago", p.CadPago, "SelloPago", p.SelloPago)
        End Function

        ''' <summary>Añade al elemento los atributos (nombre, valor) con valor, en ese orden.</summary>
        Private Shared Function Atributos(ByVal Elemento As XElement, ParamArray NombresValores() As String) As XElement
            For i As Integer = 0 To NombresValores.Length - 2 Step 2
                If Not String.IsNullOrWhiteSpace(NombresValores(i + 1)) Then Elemento.Add(New XAttribute(NombresValores(i), NombresValores(i + 1).Trim()))
            Next
            Return Elemento
        End Function

        Private Shared Function Numero(ByVal Valor As String) As Decimal
            Dim d As Decimal
            If Decimal.TryParse(Valor, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            If Decimal.TryParse(Valor, d) Then Return d
            Return 0D
        End Function

        Private Shared Function Importe(ByVal Valor As String) As String
            If String.IsNullOrWhiteSpace(Valor) Then Return Nothing
            Return Math.Round(Numero(Valor), 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Los valores de los atributos del complemento, elemento por elemento, en el orden en que están escritos.</summary>
        Private Shared Function CadenaComplemento(ByVal Complemento As XElement) As List(Of String)
            Return Complemento.DescendantsAndSelf().SelectMany(Function(e) e.Attributes().Where(Function(a) Not a.IsNamespaceDeclaration).Select(Function(a) a.Value)).ToList()
        End Function

#End Region

#Region "CFDI del pago"

        ''' <summary>
        ''' Genera el CFDI 4.0 de pago (tipo P) de la operación de pago con el complemento de pagos dado: con el siguiente folio
        ''' de su serie, sellado (el complemento entra en la cadena original) con el certificado vigente, timbrado
        ''' por el PAC y registrado en el libro de comprobantes (la operación que aún no se ha guardado se guarda entonces en su
        ''' serie); consume el folio y marca la operación como generada.
        ''' La addenda no entra al CFDI de pago. Con el comprobante que sustituye (un pago timbrado de nuevo), y sin otro CFDI
        ''' relacionado en la operación, lo relaciona con la relación 04 (sustitución). Devuelve el comprobante.
        ''' </summary>
        Public Function CreateCfdWithLorvavexLibrary2(ByVal OperacionInfo As CLS_OperacionInfo, ByVal Pagos As XElement, ByVal AddendaInfo As Object,
                                                       Optional ByVal ComprobanteSustituido As CLS_ComprobanteInfo = Nothing) As CLS_ComprobanteInfo
            If OperacionInfo Is Nothing Then Throw New ArgumentNullException(NameOf(OperacionInfo))
            If Pagos Is Nothing Then Throw New Exception("No se ha indicado el complemento de pagos.")
            Dim serieBAL As New CLS_SerieBAL
            Dim serie As CLS_SerieInfo = If(OperacionInfo.Serie, serieBAL.GetSeriesBySerie(OperacionInfo.FolioSerie))
            If serie Is Nothing Then Throw New Exception(String.Format("No existe la serie [{0}].", OperacionInfo.FolioSerie))
            serie = If(serieBAL.GetSerie(serie.Id), serie)
            If Not serie.Active Then Throw New Exception(String.Format("La serie indicada [{0}] no es una serie valida", serie.Serie))
            If serie.NextFolio > serie.LastFolio Then Throw New Exception(String.Format("No hay folios disponibles para la serie [{0}]. Favor de verificar su serie.", serie.Serie))

            Dim fecha As Date = If(OperacionInfo.InvoiceDate = Date.MinValue, Now, OperacionInfo.InvoiceDate)
            Dim certificado As CLS_CertificadoInfo = New CLS_CertificadoBAL().GetCertificadoActivo(fecha)
            If certificado Is Nothing Then Throw New Exception("No existen CERTIFICADOS disponibles para generar CFD. Favor de revisar sus certificados.")
            Dim compania As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()
            If compania Is Nothing Then Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")

            If OperacionInfo.TipoComprobante Is Nothing Then OperacionInfo.TipoComprobante = New CLS_TipoComprobanteInfo With {.Id = serie.OperationType, .TipoCfd = TypeCFD.Pago}
            If ComprobanteSustituido IsNot Nothing AndAlso String.IsNullOrEmpty(OperacionInfo.UUIDCFDIRelacionado) Then
                OperacionInfo.UUIDCFDIRelacionado = ComprobanteSustituido.UUID
                OperacionInfo.TipoRelacionCFDIRelacionado = "04"
            End If
            Dim lugar As String = If(String.IsNullOrEmpty(OperacionInfo.ExpedidoEn?.CodigoPostal), compania.CodigoPostal, OperacionInfo.ExpedidoEn.CodigoPostal)
            Dim cfdi = CLS_OperacionBAL.BuildCfdi40(OperacionInfo, serie, compania.Rfc, compania.RazonSocial, compania.RegimenFiscal, lugar)
            ' El comprobante de pago no lleva forma ni método de pago, ni impuestos, y sus importes son cero en moneda XXX.
            cfdi.TipoDeComprobante = CFDLib.Entities.Cfd33.Enums.c_TipoDeComprobante.P
            cfdi.Moneda = "XXX"
            cfdi.TipoCambio = Nothing
            cfdi.FormaPago = Nothing
            cfdi.MetodoPago = Nothing
            cfdi.CondicionesDePago = Nothing
            cfdi.Descuento = Nothing
            cfdi.Impuestos = Nothing
            cfdi.SubTotal = 0D
            cfdi.Total = 0D
            cfdi.Exportacion = "01"
            cfdi.Receptor.UsoCFDI = "CP01"

            ' CFDLib no escribe el complemento de pagos: su cadena se añade a la del comprobante (ya con el número del certificado
            ' que pone GeneraCFDI) y se sella aquí.
            Dim generador As New CFDLib.CFD40()
            Dim xml As String = generador.GeneraCFDI(cfdi, certificado.CetificateFileBytes, certificado.KeyFileBytes, certificado.Password)
            Dim cadenaComprobante As String = generador.GeneraCadenaOriginal(cfdi)
            Dim piezas As List(Of String) = CadenaComplemento(Pagos)
            Dim cadena As String = cadenaComprobante.Substring(0, cadenaComprobante.Length - 2) & "|" &
                                   String.Join("|", piezas.Select(Function(v) CFDLib.Functions_and_Items.Formato.Normaliza(v))) & "||"
            Dim sello As String = CFDLib.Utilities.Sello.Firmar(cadena, CFDLib.Utilities.Sello.LeerLlave(certificado.KeyFileBytes, certificado.Password))
            Dim documento As XDocument = XDocument.Parse(xml)
            Dim raiz As XElement = documento.Root
            raiz.SetAttributeValue("Sello", sello)
            Dim esNs20 As Boolean = Pagos.Name.Namespace = NsPago20
            Dim prefijo As String = If(esNs20, "pago20", "pago10")
            If raiz.Attribute(XNamespace.Xmlns + prefijo) Is Nothing Then raiz.Add(New XAttribute(XNamespace.Xmlns + prefijo, Pagos.Name.NamespaceName))
            Dim xsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"
            Dim esquema As XAttribute = raiz.Attribute(xsi + "schemaLocation")
            If esquema IsNot Nothing Then esquema.Value = esquema.Value & " " & If(esNs20, EsquemaPago20, EsquemaPago10)
            Dim pagosXml As New XElement(Pagos)
            pagosXml.Attributes().Where(Function(a) a.IsNamespaceDeclaration).Remove()
            Dim cfdiNs As XNamespace = raiz.Name.Namespace
            Dim complemento As XElement = raiz.Element(cfdiNs + "Complemento")
            If complemento Is Nothing Then
                complemento = New XElement(cfdiNs + "Complemento")
                Dim addenda As XElement = raiz.Element(cfdiNs + "Addenda")
                If addenda IsNot Nothing Then addenda.AddBeforeSelf(complemento) Else raiz.Add(complemento)
            End If
            complemento.Add(pagosXml)
            documento.Declaration = New XDeclaration("1.0", "UTF-8", Nothing)
            Dim sellado As String = documento.Declaration.ToString() & documento.Root.ToString(SaveOptions.DisableFormatting)

            Dim credenciales As EntityObjects.CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
            Dim handler As New CFDLib.Bussines.FacturaHandler()
            Dim timbrado As String = handler.InvoiceOneTimbraCFDI(gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion, credenciales.Username, credenciales.Password, sellado)
            Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = handler.GetTimbreFiscalDigital(timbrado)
            If OperacionInfo.Id <= 0 Then OperacionInfo.Id = New CLS_OperacionBAL().Save(serie, OperacionInfo)

            Dim comprobante As New CLS_ComprobanteInfo With {
                .FolioSeries = serie.Serie, .FolioNumber = CStr(serie.NextFolio), .FolioApprovalNumber = serie.ApprovalNumber, .FolioApprovalYear = serie.ApprovalYear,
                .CertificateSerialNumber = cfdi.NoCertificado, .DigitalSeal = sello, .OriginalString = cadena, .CFDXML = timbrado,
                .Version = cfdi.Version, .UUID = timbre.UUID, .FechaTimbrado = timbre.FechaTimbrado, .InvoiceDate = cfdi.Fecha,
                .EmisorRFC = compania.Rfc, .EmisorName = compania.RazonSocial, .ReceptorRfc = cfdi.Receptor.Rfc, .ReceptorName = cfdi.Receptor.Nombre,
                .Email = OperacionInfo.Receptor.Email, .SubTotal = 0D, .Iva = 0D, .Total = 0D, .Moneda = cfdi.Moneda, .Paridad = 1D,
                .OperationType = If(OperacionInfo.TipoComprobante?.Id, serie.OperationType),
                .SerieId = serie.Id, .OperationId = OperacionInfo.Id, .OperationBookId = serie.BookId, .IDCliente = OperacionInfo.IDCliente}
            If New CLS_ComprobanteBAL().Save(comprobante, Date.MinValue) <= 0 Then
                Throw New Exception("Problema al guardar [CFD] en Base de Datos. Contacte a su administrador de sistemas.")
            End If
            serieBAL.SetNextFolio(serie)
            OperacionInfo.IsGenerated = True
            OperacionInfo.UUID = timbre.UUID
            OperacionInfo.BookId = serie.BookId
            OperacionInfo.FolioNumber = comprobante.FolioNumber
            Call New CLS_OperacionBAL().UpdateStatusGenerado(OperacionInfo)
            Return comprobante
        End Function

#End Region

#Region "Guardar"

        ''' <summary>
        ''' Guarda los pagos en el libro de pagos (nuevos o actualizados), sus documentos relacionados ligados al pago y los
        ''' impuestos del pago con sus retenciones y traslados. Devuelve el Id del primer pago.
        ''' </summary>
        Public Function Save(ByVal Pagos As List(Of CLS_Pago)) As Integer
            If Pagos Is Nothing OrElse Pagos.Count = 0 Then Return 0
            VerificaLibrosDePago()
            For Each p As CLS_Pago In Pagos
                ' The documents of a new payment are all new (their Id holds the operation of the invoice they pay).
                Dim Nuevo As Boolean = p.Id <= 0
                If Nuevo Then p.Id = m_RecepcionPagosDAO.Insert2(p) Else m_RecepcionPagosDAO.Update2(p)
                For Each d As CLS_DoctoRelacionado In p.Documentos
                    d.OperacionId = p.Id
                    If d.Id > 0 AndAlso Not Nuevo Then m_RecepcionPagosDAO.Update3(d) Else d.Id = m_RecepcionPagosDAO.Insert3(d)
                Next
                If p.Impuestos IsNot Nothing Then
                    For Each i As CFDLib.CLS_Impuestos In p.Impuestos
                        i.OperacionId = p.Id
                        If i.Id > 0 Then m_RecepcionPagosDAO.Update4(i) Else i.Id = m_RecepcionPagosDAO.Insert4(i)
                        If i.Retenciones IsNot Nothing Then
                            For Each r As CFDLib.CLS_Retencion In i.Retenciones
                                r.OperacionId = p.Id
                                If r.Id > 0 Then m_RecepcionPagosDAO.Update5(r) Else r.Id = m_RecepcionPagosDAO.Insert5(r)
                            Next
                        End If
                        If i.Traslados IsNot Nothing Then
                            For Each t As CFDLib.CLS_Traslado In i.Traslados
                                t.OperacionId = p.Id
                                If t.Id > 0 Then m_RecepcionPagosDAO.Update6(t) Else t.Id = m_RecepcionPagosDAO.Insert6(t)
                            Next
                        End If
                    Next
                End If
            Next
            Return Pagos(0).Id
        End Function

#End Region

#Region "Actualizar, enviar, exportar y leer pagos"

        ''' <summary>
        ''' Actualiza el pago guardado IDP con los datos bancarios y de cadena del primer pago de la lista, y sus documentos
        ''' relacionados (los que ya tienen Id se actualizan, los nuevos se ligan a IDP). Devuelve IDP, o 0 si no se actualizó.
        ''' </summary>
        Public Function ActualizarPagos(ByVal IDP As Integer, ByVal Pagos As List(Of CLS_Pago)) As Integer
            If IDP <= 0 OrElse Pagos Is Nothing OrElse Pagos.Count = 0 Then Return 0
            Dim resultado As Integer = m_RecepcionPagosDAO.UpdatePago(IDP, Pagos(0))
            For Each d As CLS_DoctoRelacionado In Pagos(0).Documentos
                d.OperacionId = IDP
                If d.Id > 0 Then m_RecepcionPagosDAO.Update3(d) Else d.Id = m_RecepcionPagosDAO.Insert3(d)
            Next
            Return resultado
        End Function

        ''' <summary>
        ''' Envía por correo el CFDI del pago IdPago (el comprobante que lo timbró) a los correos dados (separados por |, ; o ,)
        ''' o, sin ellos, al correo del cliente del receptor; con copia y copia oculta si se dan. Imprimir lo imprime además en
        ''' la impresora de facturas y, con ImprimirAux, también en la auxiliar. Devuelve 1 si se envió y 0 si el pago no
        ''' tiene comprobante timbrado o no hay a quién enviarlo; con UnSoloPago, un error se lanza en vez de devolver 0.
        ''' </summary>
        Public Function EnvioCorreoPago(ByVal IdPago As Integer, Optional ByVal Correos As String = "", Optional ByVal Imprimir As Boolean = False,
                                        Optional ByVal ImprimirAux As Boolean = False, Optional ByVal UnSoloPago As Boolean = False,
                                        Optional ByVal CC As String = "", Optional ByVal CCO As String = "") As Integer
            Try
                Dim renglon As DataRow = m_RecepcionPagosDAO.EmailPago(IdPago)
                If renglon Is Nothing Then Return 0
                Dim comprobanteBAL As New CLS_ComprobanteBAL
                Dim comprobante As CLS_ComprobanteInfo = comprobanteBAL.GetComprobante(New CLS_ComprobanteInfo With {
                    .Id = CInt(renglon("NUM_DOC")), .ComprobanteBookId = CInt(renglon("ComprobanteBookID"))})
                If comprobante Is Nothing OrElse String.IsNullOrEmpty(comprobante.UUID) Then Return 0
                Dim destino As String = If(String.IsNullOrWhiteSpace(Correos), If(IsDBNull(renglon("Email")), String.Empty, CStr(renglon("Email"))), Correos)
                destino = destino.Replace("|"c, ";"c)
                If String.IsNullOrWhiteSpace(destino) Then Return 0
                comprobante.Email = destino
                Dim operacion As CLS_OperacionInfo = Nothing
                If comprobante.OperationBookId > 0 Then operacion = New CLS_OperacionBAL().GetOperacionByComprobante(Nothing, comprobante.OperationBookId, comprobante.OperationId)
                If operacion IsNot Nothing Then operacion.Receptor.Email = destino
                comprobanteBAL.SendByMail3(comprobante, operacion, True, Imprimir, gSystemConfig.PrinterNameFacturas,
                                           If(ImprimirAux, gSystemConfig.PrinterNameFacturasAux, String.Empty), CC, CCO)
                Return 1
            Catch ex As Exception
                If UnSoloPago Then Throw
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Escribe el XML del comprobante de pago Id (de esa fecha de alta) en la carpeta dada, con el nombre de salida del
        ''' comprobante. Devuelve la ruta del archivo, o vacío si el comprobante no existe o no tiene XML.
        ''' </summary>
        Public Function ExportToXML2(ByVal Id As Integer, ByVal Path As String, ByVal FechaAlta As Date) As String
            Dim comprobanteBAL As New CLS_ComprobanteBAL
            Dim comprobante As CLS_ComprobanteInfo = comprobanteBAL.GetComprobanteByNum_DocFecha(CStr(Id), FechaAlta)
            If comprobante Is Nothing OrElse String.IsNullOrEmpty(comprobante.CFDXML) Then Return String.Empty
            Dim nombre As String = comprobanteBAL.GetComprobanteOutputFileName(comprobante)
            If String.IsNullOrEmpty(nombre) Then nombre = String.Format("{0}{1}", comprobante.FolioSeries, comprobante.FolioNumber)
            If Not nombre.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then nombre &= ".xml"
            IO.Directory.CreateDirectory(Path)
            Dim archivo As String = IO.Path.Combine(Path, IO.Path.GetFileName(nombre))
            IO.File.WriteAllText(archivo, comprobante.CFDXML, New Text.UTF8Encoding(False))
            Return archivo
        End Function

        ''' <summary>
        ''' Los pagos del complemento de recepción de pagos (1.0 o 2.0) de un CFDI, cada uno con sus documentos relacionados;
        ''' vacía si el XML no trae el complemento.
        ''' </summary>
        Public Function GetListPagosFromXML(ByVal CFDXML As String) As List(Of CLS_Pago)
            Dim lista As New List(Of CLS_Pago)
            If String.IsNullOrWhiteSpace(CFDXML) Then Return lista
            Dim documento As XDocument = XDocument.Parse(CFDXML)
            Dim pagos As XElement = documento.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "Pagos" AndAlso (e.Name.Namespace = NsPago10 OrElse e.Name.Namespace = NsPago20))
            If pagos Is Nothing Then Return lista
            For Each e As XElement In pagos.Elements(pagos.Name.Namespace + "Pago")
                Dim p As New CLS_Pago With {
                    .Version = Valor(pagos, "Version"), .FechaPago = Valor(e, "FechaPago"), .FormaDePagoP = Valor(e, "FormaDePagoP"),
                    .MonedaP = Valor(e, "MonedaP"), .TipoCambioP = Valor(e, "TipoCambioP"), .Monto = Valor(e, "Monto"),
                    .NumOperacion = Valor(e, "NumOperacion"), .RfcEmisorCtaOrd = Valor(e, "RfcEmisorCtaOrd"), .NomBancoOrdExt = Valor(e, "NomBancoOrdExt"),
                    .CtaOrdenante = Valor(e, "CtaOrdenante"), .RfcEmisorCtaBen = Valor(e, "RfcEmisorCtaBen"), .CtaBeneficiario = Valor(e, "CtaBeneficiario"),
                    .TipoCadPago = Valor(e, "TipoCadPago"), .CertPago = Valor(e, "CertPago"), .CadPago = Valor(e, "CadPago"), .SelloPago = Valor(e, "SelloPago")}
                For Each d As XElement In e.Elements(pagos.Name.Namespace + "DoctoRelacionado")
                    p.Documentos.Add(New CLS_DoctoRelacionado With {
                        .IdDocumento = Valor(d, "IdDocumento"), .Serie = Valor(d, "Serie"), .Folio = Valor(d, "Folio"), .MonedaDR = Valor(d, "MonedaDR"),
                        .TipoCambioDR = If(Valor(d, "TipoCambioDR"), Valor(d, "EquivalenciaDR")), .MetodoDePagoDR = Valor(d, "MetodoDePagoDR"),
                        .NumParcialidad = Valor(d, "NumParcialidad"), .ImpSaldoAnt = Valor(d, "ImpSaldoAnt"), .ImpPagado = Valor(d, "ImpPagado"),
                        .ImpSaldoInsoluto = Valor(d, "ImpSaldoInsoluto")})
                Next
                lista.Add(p)
            Next
            Return lista
        End Function

        Private Shared Function Valor(ByVal Elemento As XElement, ByVal Nombre As String) As String
            Dim a As XAttribute = Elemento.Attribute(Nombre)
            Return If(a Is Nothing, Nothing, a.Value)
        End Function

#End Region

#Region "Pólizas del pago"

        ''' <summary>
        ''' Póliza CxC del pago: cargo a la cuenta de banco del pago (CuentaPago) por el monto y abono al cliente por lo pagado
        ''' de cada documento relacionado (o por el monto, sin documentos), en pesos al tipo de cambio del pago; la cancelación
        ''' la invierte. La cuenta del cliente es la del cliente IDCliente del RFC del pago o, sin él, la del RFC. Se fecha el
        ''' día del timbrado (hoy sin fecha). FacturasPagadas, la tabla de las facturas del pago de la pantalla, no cambia los
        ''' movimientos. Devuelve el folio de la póliza.
        ''' </summary>
        Public Function GenerarPolizaPago(ByVal Pago As CLS_Pago, ByVal Cancelacion As Boolean, Optional ByVal IDCliente As Integer = 0,
                                          Optional ByVal FacturasPagadas As DataTable = Nothing, Optional ByVal FechaTimbrado As Date = Nothing) As String
            Return ContabilizaPagos(New List(Of CLS_Pago) From {Pago}, Cancelacion, Function(p) CuentaCliente(p.RFC, IDCliente), FechaTimbrado)
        End Function

        ''' <summary>Una sola póliza CxC para varios pagos, con los movimientos de GenerarPolizaPago de cada uno. Devuelve su folio.</summary>
        Public Function GenerarPolizaPagoMulti(ByVal Pagos As List(Of CLS_Pago), ByVal Cancelacion As Boolean, Optional ByVal IDCliente As Integer = 0,
                                               Optional ByVal FacturasPagadas As DataTable = Nothing, Optional ByVal FechaTimbrado As Date = Nothing) As String
            Return ContabilizaPagos(Pagos, Cancelacion, Function(p) CuentaCliente(p.RFC, IDCliente), FechaTimbrado)
        End Function

        ''' <summary>
        ''' La póliza del pago en el proceso alterno de contabilización (2): la cuenta del cliente es la del cliente del proceso
        ''' alterno (libro eClient) del RFC del pago, o la del cliente IDCliente si aquél no la tiene; fechada hoy.
        ''' </summary>
        Public Function GenerarPolizaPago_DorlaTix(ByVal Pago As CLS_Pago, ByVal Cancelacion As Boolean, Optional ByVal IDCliente As Integer = 0) As String
            Dim alterno As New Procesos.DorlaTix.CLS_ContabilizaBAL
            Return ContabilizaPagos(New List(Of CLS_Pago) From {Pago}, Cancelacion,
                                    Function(p)
                                        Dim cliente = alterno.GetClient(p.RFC, String.Empty)
                                        If cliente IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(cliente.CveCtaContable) Then Return cliente.CveCtaContable
                                        Return CuentaCliente(p.RFC, IDCliente)
                                    End Function, Date.MinValue)
        End Function

        ''' <summary>La póliza del pago con la cuenta del cliente del RFC del pago, fechada hoy.</summary>
        Public Function GenerarPolizaPago_Aldevia(ByVal Pago As CLS_Pago, ByVal Cancelacion As Boolean) As String
            Return ContabilizaPagos(New List(Of CLS_Pago) From {Pago}, Cancelacion, Function(p) CuentaCliente(p.RFC, 0), Date.MinValue)
        End Function

        Private Shared Function CuentaCliente(ByVal Rfc As String, ByVal IDCliente As Integer) As String
            Dim clientes As New CLS_ClienteBAL
            Dim cliente As CLS_ClienteInfo = If(IDCliente > 0, clientes.GetClienteByRfcNum_Doc(Rfc, IDCliente), Nothing)
            If cliente Is Nothing OrElse String.IsNullOrWhiteSpace(cliente.CveCtaContable) Then cliente = clientes.GetClienteByRfc(Rfc)
            Return If(cliente Is Nothing, String.Empty, cliente.CveCtaContable)
        End Function

        Private Function ContabilizaPagos(ByVal Pagos As List(Of CLS_Pago), ByVal Cancelacion As Boolean, ByVal Cuenta As Func(Of CLS_Pago, String), ByVal FechaPoliza As Date) As String
            If Pagos Is Nothing OrElse Pagos.Count = 0 OrElse Pagos.Any(Function(p) p Is Nothing) Then Throw New Exception("No se indicó el pago a contabilizar.")
            Dim polizas As New CLS_PolizaBAL("ePoliza")
            Dim captura As Integer = polizas.GetCapturaPolizaCxC_CxP("PolizaCxC").Id
            Dim fecha As Date = If(FechaPoliza = Date.MinValue, Today, FechaPoliza.Date)
            Dim folio As String = New CLS_PolicyBAL().GetNextFolio_Serie_AnioMesProceso(fecha.Year, fecha.Month, captura)

            Dim movimientos As New List(Of CLS_PolizaInfo)
            For Each p As CLS_Pago In Pagos
                Dim cuentaBanco As String = If(p.CuentaPago, String.Empty).Trim()
                If String.IsNullOrEmpty(cuentaBanco) Then Throw New Exception(String.Format("El pago {0} no tiene cuenta de banco.", p.NumOperacion))
                Dim cuentaCliente As String = Cuenta(p)
                If String.IsNullOrWhiteSpace(cuentaCliente) Then Throw New Exception(String.Format("El cliente {0} no tiene cuenta contable.", p.RFC))
                Dim paridad As Decimal = If(String.IsNullOrEmpty(p.MonedaP) OrElse p.MonedaP = "MXN", 1D, Numero(p.TipoCambioP))
                If paridad <= 0 Then paridad = 1D
                Dim referencia As String = If(String.IsNullOrEmpty(p.NumOperacion), CStr(p.Id), p.NumOperacion)
                Dim agrega = Sub(cuentaContable As String, importe As Decimal, cargo As Boolean, concepto As String, numReferencia As String, serieReferencia As String)
                                 If importe = 0 Then Return
                                 Dim esCargo As Boolean = cargo Xor Cancelacion
                                 movimientos.Add(New CLS_PolizaInfo With {
                                     .IdCapturaContable = captura, .FolioPoliza = folio, .NumPoliza = referencia, .ReferPoliza = If(Cancelacion, "C", "P"), .FechaPoliza = fecha,
                                     .AnioProceso = fecha.Year, .MesProceso = fecha.Month, .Estatus = "P", .EstatusDet = "0", .NumMovimiento = movimientos.Count + 1,
                                     .FechaMovto = Now, .CveCtaContable = cuentaContable, .CveDepartamento = "50", .Cargo = If(esCargo, Math.Round(importe * paridad, 2), 0D),
                                     .Credito = If(esCargo, 0D, Math.Round(importe * paridad, 2)), .CveBusqueda1 = If(Cancelacion, "CAN", "PAG"),
                                     .CveBusqueda2 = referencia, .NumReferencia = numReferencia, .SerieReferencia = serieReferencia, .ReferenciaMovto = concepto})
                             End Sub
                agrega(cuentaBanco, Numero(p.Monto), True, "PAGO " & p.RFC, referencia, String.Empty)
                If p.Documentos Is Nothing OrElse p.Documentos.Count = 0 Then
                    agrega(cuentaCliente, Numero(p.Monto), False, "CLIENTE " & p.RFC, referencia, String.Empty)
                Else
                    For Each d As CLS_DoctoRelacionado In p.Documentos
                        agrega(cuentaCliente, Numero(d.ImpPagado), False, String.Format("CLIENTE {0} {1}{2}", p.RFC, d.Serie, d.Folio), d.Folio, d.Serie)
                    Next
                End If
            Next
            If movimientos.Count = 0 Then Return String.Empty
            polizas.Save(movimientos, Nothing)
            Return folio
        End Function

#End Region

    End Class

End Namespace
