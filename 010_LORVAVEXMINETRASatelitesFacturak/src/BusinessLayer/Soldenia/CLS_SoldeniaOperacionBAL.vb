' Saves Soldenia operations and builds a signed CFD voucher from one of them. Save calls
' ExisteOperacionBySerieFolio, which writes the matched Id, or 0, back into the operation, so the
' Insert or Update that follows works on the right record. CreateCfdWithLorvavexLibrary checks the
' series and opens connections that it shares through SqlHelper.CHKConnections. It then checks
' folio availability and the active certificate, maps the operation onto CFDLib entities and has
' the library write and sign the XML. It saves the voucher, and only after that advances the
' series folio and marks the operation generated. Both paths reassign the inherited m_OperacionDAO
' field, so its runtime type depends on the last call made.
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Soldenia
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports System.Reflection
Imports CFDLib.Entities
Imports CFDLib
Imports CFDLib.Enumerations
Imports LORVAVEX.PROCNASA.Clases
Imports LORVAVEX.PROCNASA.DataAccess
Imports Importador.BusinessLogic

Namespace BusinessLayer.Soldenia
''' <summary>
''' Business layer for Soldenia operations: saves them by series and folio and generates the signed
''' CFD voucher from them.
''' </summary>
Public Class CLS_SoldeniaOperacionBAL
    Inherits CLS_OperacionBAL

#Region "Methods"
    ''' <summary>
    ''' Guarda la información de un objeto de tipo <see cref="CLS_OperacionInfo"/>
    ''' </summary>
    ''' <param name="SerieInfo">Objeto que contiene la serie a la que se le va a dar salida</param>
    ''' <param name="OperacionInfo">Objeto que contiene la información a ser guardada</param>
    ''' <returns>Identificador único del objeto guardado</returns>
    ''' <remarks>Toda la información contenida por <paramref name="OperacionInfo"/> será guardada de manera transaccional</remarks>
    Public Overrides Function Save(SerieInfo As CLS_SerieInfo, OperacionInfo As CLS_OperacionInfo) As Integer
        Try
            ' A new Soldenia DAO is set before either branch because CreateCfdWithLorvavexLibrary
            ' can leave the inherited field holding the base CLS_OperacionDAO.
            m_OperacionDAO = New CLS_SoldeniaOperacionDAO

            ' The existence check also sets OperacionInfo.Id. It becomes the matched record's Id
            ' when the series and folio exist, and 0 otherwise, so Update targets the existing row
            ' and Insert starts from a zero Id.
            If Not ExisteOperacionBySerieFolio(SerieInfo, OperacionInfo) Then
                Return m_OperacionDAO.Insert(SerieInfo, OperacionInfo)
            Else
                Return m_OperacionDAO.Update(SerieInfo, OperacionInfo)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Genera el archivo CFD de acuerdo a la información indicada y usando CFD LIB por LORVAVEX.
    ''' Debe de realizar lo siguiente: primero que ciertamente lo que deba de generarse tenga
    ''' un certificado activo configurado en el sistema y también debe de buscar si tiene un
    ''' archivo de certificado que este vigente. Si ninguna de estas reglas rompe, debe de
    ''' generar el CFD y listo.
    ''' </summary>
    ''' <param name="OperacionInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateCfdWithLorvavexLibrary(OperacionInfo As CLS_OperacionInfo) As CLS_ComprobanteInfo
        ' Stays Nothing unless the whole pipeline succeeds. It is also the return value when the
        ' operation has no TipoComprobante or no series matches FolioSerie, because then no
        ' generation step runs at all.
        Dim cfdi As CLS_ComprobanteInfo = Nothing
        Dim Connection As CLS_CHKConnections = Nothing
        ' These folio-control objects are used only in the CFDI 3.3 branch below.
        Dim folioControlBalCfdi33 As New CLS_FoliosControlBAL
        Dim folioControlCfdi33 As New CLS_FoliosControlInfo

        Try
            Dim cfdLorvavexLib As New CFDLib.CFD
            ' Every nested entity is created up front, so the mapping further down can assign
            ' issuer, receiver, address and tax properties without null checks.
            Dim cfdEntity As New ComprobanteEntity
            cfdEntity.Emisor = New EmisorEntity
            cfdEntity.Emisor.DomicilioFiscal = New UbicacionEntity
            cfdEntity.Emisor.ExpedidoEn = New UbicacionEntity
            cfdEntity.Receptor = New ReceptorEntity
            cfdEntity.Receptor.Domicilio = New UbicacionEntity
            cfdEntity.Conceptos = New List(Of ConceptoEntity)
            cfdEntity.Impuestos = New ImpuestosEntity
            cfdEntity.Impuestos.Traslados = New List(Of TrasladoEntity)
            Dim trasladoEntity As New TrasladoEntity

            ''Datos de Serie y folio a ocupar para generar la Factura
            Dim serieBal As New CLS_SerieBAL
            ' A series that isn't found skips generation entirely and the method returns Nothing
            ' instead of throwing.
            Dim serie As CLS_SerieInfo = serieBal.GetSeriesBySerie(OperacionInfo.FolioSerie)
            Dim companiaInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

            If OperacionInfo.TipoComprobante IsNot Nothing AndAlso serie IsNot Nothing Then
                ' A series is usable only when it is active and has a positive approval number and
                ' year. For example, an active series with ApprovalYear 0 is rejected. Both
                ' approval values are later copied into FoliosEntity.
                If Not serie.Active Or serie.ApprovalNumber <= 0 Or serie.ApprovalYear <= 0 Then
                    Throw New Exception("La serie indicada [" & serie.Serie & "] no es una serie valida")
                End If

                Dim foliosConsumidosBal As New CLS_FoliosConsumidos_BAL
                Connection = New CLS_CHKConnections
                Connection.StartConnectionsAndTransactions()

                ' Reflection reads every public property of the connection holder. The start
                ' counts as failed only when all of them are Nothing, so a single non-null
                ' property is enough to continue.
                If Connection.GetType().GetProperties().All(Function(p) p.GetValue(Connection) Is Nothing) Then
                    Throw New Exception("Fallo al intentar conectar a la base de datos.")
                End If

                ' The connections are stored in the shared SqlHelper.CHKConnections before any of
                ' the lookups that follow in this method.
                SqlHelper.CHKConnections = Connection

                ' Under CFDI 3.3, availability is judged by the purchased-versus-consumed control
                ' record instead of the series range. Otherwise NextFolio must not pass LastFolio:
                ' NextFolio 101 with LastFolio 100 fails, while 100 with 100 passes.
                If MOD_General.gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33 Then
                    folioControlCfdi33 = folioControlBalCfdi33.GetFoliosControl()
                    ' Generation stops when there is no control record or consumed folios exceed
                    ' purchased ones. Equal counts, such as 50 consumed of 50 purchased, still
                    ' pass this check.
                    If folioControlCfdi33 Is Nothing OrElse folioControlCfdi33.FolioConsumidos > folioControlCfdi33.FoliosComprados Then
                        Throw New Exception(String.Format("No hay folios disponibles. Favor de verificar", OperacionInfo.FolioSerie))
                    End If
                    companiaInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
                    If companiaInfo Is Nothing Then
                        Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")
                    End If
                    ' Records a consumption entry tagged TIMBRADO, with the company RFC and name.
                    ' This happens before the voucher is generated.
                    foliosConsumidosBal.CreateNewObject(companiaInfo.Rfc, companiaInfo.RazonSocial, "TIMBRADO", String.Empty)
                ElseIf serie.NextFolio > serie.LastFolio Then
                    Throw New Exception(String.Format("No hay folios disponibles para la serie [{0}]. Favor de verificar su serie.", serie.Serie))
                End If

                Dim certificadoBal As New CLS_CertificadoBAL
                ' The certificate is chosen by the operation's invoice date, not by the current
                ' date.
                Dim certificadoInfo As CLS_CertificadoInfo = certificadoBal.GetCertificadoActivo(OperacionInfo.InvoiceDate)
                If certificadoInfo Is Nothing Then
                    Throw New Exception("No existen CERTIFICADOS disponibles para generar CFD. Favor de revisar sus certificados.")
                End If

                ' The restored key file is stored on the certificate info and later passed to
                ' GeneraFacturaEx as its key-file argument.
                certificadoInfo.ResultKeyFile = certificadoBal.RestoreCertificadoFileFromDb(certificadoInfo)

                ' Copies the certificate fields into the CFDLib entity shape that GeneraFacturaEx
                ' takes.
                Dim certificadoEntity As New CertificadoEntity
                certificadoEntity.Active = certificadoInfo.Active
                certificadoEntity.Data = certificadoInfo.Data
                certificadoEntity.SerialNumber = certificadoInfo.SerialNumber
                certificadoEntity.ValidFrom = certificadoInfo.ValidFrom
                certificadoEntity.ValidTo = certificadoInfo.ValidTo

                ' Folio data is a snapshot of the series as read above. Its NextFolio is the folio
                ' this voucher carries unless the license check below overrides it.
                Dim foliosEntity As New FoliosEntity
                foliosEntity.ApprovalNumber = serie.ApprovalNumber
                foliosEntity.ApprovalYear = serie.ApprovalYear
                foliosEntity.FirstFolio = serie.FirstFolio
                foliosEntity.LastFolio = serie.LastFolio
                foliosEntity.NextFolio = serie.NextFolio
                foliosEntity.Rfc = serie.Rfc
                foliosEntity.SerialKey = serie.SerialKey
                foliosEntity.Serie = serie.Serie

                ' For the two license serials compared here, the folio comes from the operation's
                ' NumeroOrden instead of the series counter. CLng throws if NumeroOrden cannot be
                ' converted to a number.
                If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial.Trim() = "LICE-NSEA-0000-0001" Or LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial.Trim() = "LICE-NSEB-0000-0002" Then
                    foliosEntity.NextFolio = CLng(OperacionInfo.NumeroOrden)
                End If

                Dim ahora As DateTime = Now
                ' The day comes from InvoiceDate and the time of day from the current clock. For
                ' example, the invoice's day combined with a clock reading of 14:05:30 gives that
                ' day at 14:05:30.
                cfdEntity.Fecha = New DateTime(OperacionInfo.InvoiceDate.Year, OperacionInfo.InvoiceDate.Month, OperacionInfo.InvoiceDate.Day, ahora.Hour, ahora.Minute, ahora.Second)
                cfdEntity.CondicionesDePago = OperacionInfo.CondicionesPago
                ' Decimal amounts are converted to Double because the library entities use Double.
                cfdEntity.Descuento = Convert.ToDouble(OperacionInfo.DescuentoImporte)
                cfdEntity.FormaDePago = OperacionInfo.FormaPago
                cfdEntity.MetodoDePago = OperacionInfo.MetodoPago
                cfdEntity.MotivoDescuento = OperacionInfo.MotivoDescuento
                cfdEntity.SubTotal = Convert.ToDouble(OperacionInfo.Subtotal)
                cfdEntity.Total = Convert.ToDouble(OperacionInfo.TotalImporte)

                ' Only the three CFD types are mapped. Any other TipoCfd leaves TipoDeComprobante
                ' at its default value.
                Select Case OperacionInfo.TipoComprobante.TipoCfd
                    Case TypeCFD.Ingreso
                        cfdEntity.TipoDeComprobante = enumTipoDeComprobante.ingreso
                    Case TypeCFD.Egreso
                        cfdEntity.TipoDeComprobante = enumTipoDeComprobante.egreso
                    Case TypeCFD.Traslado
                        cfdEntity.TipoDeComprobante = enumTipoDeComprobante.traslado
                End Select

                ' At least one detail line is required. Each detail becomes exactly one concept,
                ' added in the same order as the operation's Detail list.
                If OperacionInfo.Detalle.Count > 0 Then
                    For Each detalle As CLS_OperacionDetalleInfo In OperacionInfo.Detalle
                        Dim conceptoEntity As New ConceptoEntity
                        conceptoEntity.Cantidad = Convert.ToDouble(detalle.Cantidad)
                        conceptoEntity.Descripcion = detalle.Descripcion
                        conceptoEntity.ValorUnitario = Convert.ToDouble(detalle.ValorUnitario)
                        conceptoEntity.Importe = Convert.ToDouble(detalle.Importe)
                        conceptoEntity.NoIdentificacion = detalle.Identificacion
                        conceptoEntity.Unidad = detalle.Unidades
                        cfdEntity.Conceptos.Add(conceptoEntity)
                    Next
                Else
                    Throw New Exception("No se han indicado conceptos [DETALLE] para la factura.")
                End If

                ' The company is read again here because only the CFDI 3.3 branch loaded it
                ' earlier. The fiscal address comes from the company record, while ExpedidoEn
                ' comes from the operation.
                companiaInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
                If companiaInfo Is Nothing Then
                    Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.")
                End If

                cfdEntity.Emisor.RFC = companiaInfo.Rfc
                cfdEntity.Emisor.Nombre = companiaInfo.RazonSocial
                cfdEntity.Emisor.DomicilioFiscal.Calle = companiaInfo.DomicilioFical.Calle
                cfdEntity.Emisor.DomicilioFiscal.NoExterior = companiaInfo.DomicilioFical.noExterior
                cfdEntity.Emisor.DomicilioFiscal.NoInterior = companiaInfo.DomicilioFical.noInterior
                cfdEntity.Emisor.DomicilioFiscal.Colonia = companiaInfo.DomicilioFical.Colonia
                cfdEntity.Emisor.DomicilioFiscal.Localidad = companiaInfo.DomicilioFical.Localidad
                cfdEntity.Emisor.DomicilioFiscal.Referencia = companiaInfo.DomicilioFical.Referencia
                cfdEntity.Emisor.DomicilioFiscal.Municipio = companiaInfo.DomicilioFical.Municipio
                cfdEntity.Emisor.DomicilioFiscal.Estado = companiaInfo.DomicilioFical.Estado
                cfdEntity.Emisor.DomicilioFiscal.Pais = companiaInfo.DomicilioFical.Pais
                cfdEntity.Emisor.DomicilioFiscal.CodigoPostal = companiaInfo.DomicilioFical.CodigoPostal

                cfdEntity.Emisor.ExpedidoEn.Calle = OperacionInfo.ExpedidoEn.Calle
                cfdEntity.Emisor.ExpedidoEn.NoExterior = OperacionInfo.ExpedidoEn.NoExterior
                cfdEntity.Emisor.ExpedidoEn.NoInterior = OperacionInfo.ExpedidoEn.NoInterior
                cfdEntity.Emisor.ExpedidoEn.Colonia = OperacionInfo.ExpedidoEn.Colonia
                cfdEntity.Emisor.ExpedidoEn.Localidad = OperacionInfo.ExpedidoEn.Localidad
                cfdEntity.Emisor.ExpedidoEn.Referencia = OperacionInfo.ExpedidoEn.Referencia
                cfdEntity.Emisor.ExpedidoEn.Municipio = OperacionInfo.ExpedidoEn.Municipio
                cfdEntity.Emisor.ExpedidoEn.Estado = OperacionInfo.ExpedidoEn.Estado
                cfdEntity.Emisor.ExpedidoEn.Pais = OperacionInfo.ExpedidoEn.Pais
                cfdEntity.Emisor.ExpedidoEn.CodigoPostal = OperacionInfo.ExpedidoEn.CodigoPostal

                ' Receiver identity and address come from the operation's Receptor.
                cfdEntity.Receptor.RFC = OperacionInfo.Receptor.Rfc
                cfdEntity.Receptor.Nombre = OperacionInfo.Receptor.RazonSocial
                cfdEntity.Receptor.Domicilio.Calle = OperacionInfo.Receptor.DomicilioFical.Calle
                cfdEntity.Receptor.Domicilio.NoExterior = OperacionInfo.Receptor.DomicilioFical.noExterior
                cfdEntity.Receptor.Domicilio.NoInterior = OperacionInfo.Receptor.DomicilioFical.noInterior
                cfdEntity.Receptor.Domicilio.Colonia = OperacionInfo.Receptor.DomicilioFical.Colonia
                cfdEntity.Receptor.Domicilio.Localidad = OperacionInfo.Receptor.DomicilioFical.Localidad
                cfdEntity.Receptor.Domicilio.Referencia = OperacionInfo.Receptor.DomicilioFical.Referencia
                cfdEntity.Receptor.Domicilio.Municipio = OperacionInfo.Receptor.DomicilioFical.Municipio
                cfdEntity.Receptor.Domicilio.Estado = OperacionInfo.Receptor.DomicilioFical.Estado
                cfdEntity.Receptor.Domicilio.Pais = OperacionInfo.Receptor.DomicilioFical.Pais
                cfdEntity.Receptor.Domicilio.CodigoPostal = OperacionInfo.Receptor.DomicilioFical.CodigoPostal

                ' A single transferred-tax entry carries the whole IVA, using the operation's
                ' TasaIva as the rate and TotalIva as the amount.
                trasladoEntity.Tasa = Convert.ToDouble(OperacionInfo.TasaIva)
                trasladoEntity.Importe = Convert.ToDouble(OperacionInfo.TotalIva)
                cfdEntity.Impuestos.Traslados.Add(trasladoEntity)

                Try
                    Dim keyFile As String = certificadoInfo.ResultKeyFile
                    ' The library writes to a fixed file name, factura.xml, under TempPath, so
                    ' every generation uses the same path.
                    Dim xmlFile As String = String.Format("{0}\factura.xml", TempPath)
                    Dim cfdResult As CfdEntity = cfdLorvavexLib.GeneraFacturaEx(certificadoEntity, foliosEntity, cfdEntity, keyFile, xmlFile)

                    If cfdResult IsNot Nothing Then
                        ' The result's date is set to the date built above.
                        cfdResult.Fecha = cfdEntity.Fecha
                        Dim comprobanteInfo As New CLS_ComprobanteInfo
                        comprobanteInfo.CertificateSerialNumber = cfdResult.NoCertificado
                        comprobanteInfo.CFDXML = cfdResult.CFDXML.Trim()
                        comprobanteInfo.DigitalSeal = cfdResult.Sello
                        comprobanteInfo.FolioApprovalNumber = cfdResult.ApprovalNumber
                        comprobanteInfo.FolioApprovalYear = cfdResult.ApprovalYear
                        comprobanteInfo.FolioSeries = cfdResult.Serie
                        comprobanteInfo.FolioNumber = CStr(cfdResult.Folio)
                        comprobanteInfo.OriginalString = cfdResult.CadenaOriginal
                        comprobanteInfo.Version = cfdResult.Version
                        comprobanteInfo.InvoiceDate = cfdEntity.Fecha
                        comprobanteInfo.ReceptorRfc = cfdEntity.Receptor.RFC
                        comprobanteInfo.ReceptorName = cfdEntity.Receptor.Nombre
                        comprobanteInfo.Email = OperacionInfo.Receptor.Email
                        ' Subtotal and total are converted back to Decimal from the Doubles sent
                        ' to the library. Iva is taken directly from the operation's TotalIva.
                        comprobanteInfo.SubTotal = CDec(cfdEntity.SubTotal)
                        comprobanteInfo.Iva = OperacionInfo.TotalIva
                        comprobanteInfo.Total = CDec(cfdEntity.Total)
                        ' A new voucher starts as neither cancelled nor sent.
                        comprobanteInfo.IsCancelled = False
                        comprobanteInfo.IsSent = False
                        ' Links the voucher to its source operation and to the type of that
                        ' operation.
                        comprobanteInfo.OperationType = OperacionInfo.TipoComprobante.Id
                        comprobanteInfo.OperationId = OperacionInfo.Id

                        Dim comprobanteBal As New CLS_ComprobanteBAL
                        ' The series folio is advanced and the operation marked generated only
                        ' after the voucher record saves with a positive result. A result of 0 or
                        ' less throws instead and leaves the series counter as it was.
                        If comprobanteBal.Save(comprobanteInfo, DateTime.MinValue) > 0 Then
                            serieBal.SetNextFolio(serie)
                            OperacionInfo.IsGenerated = True
                            ' The operation takes its BookId from the series that issued the
                            ' folio.
                            OperacionInfo.BookId = serie.BookId
                            ' m_OperacionDAO is replaced with the base DAO here; Save and
                            ' ExisteOperacionBySerieFolio create a new Soldenia DAO on each call.
                            m_OperacionDAO = New CLS_OperacionDAO
                            m_OperacionDAO.UpdateStatusGenerado(OperacionInfo, "")
                        Else
                            Throw New Exception("Problema al guardar [CFD] en Base de Datos. Contacte a su administrador de sistemas.")
                        End If

                        ' The voucher is returned only after it was saved and the operation status
                        ' updated.
                        cfdi = comprobanteInfo
                    Else
                        ' A Nothing result from the library is turned into an exception, so the
                        ' caller never receives a voucher without XML.
                        Throw New Exception("No se pudo generar [CFD] en este momento. Intente nuevamente.")
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return cfdi
    End Function
    ''' <summary>
    ''' Verifica si existe un registro en el catalogo con id de serie folio operacion
    ''' </summary>
    ''' <param name="SerieInfo"></param>
    ''' <param name="OperacionInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExisteOperacionBySerieFolio(SerieInfo As CLS_SerieInfo, OperacionInfo As CLS_OperacionInfo) As Boolean
        Try
            ' The lookup always uses a Soldenia DAO, whatever the field held before the call.
            m_OperacionDAO = New CLS_SoldeniaOperacionDAO
            Dim TempOperacionInfo As CLS_OperacionInfo
            ' The cast holds because the DAO was just created as CLS_SoldeniaOperacionDAO.
            TempOperacionInfo = CType(m_OperacionDAO, CLS_SoldeniaOperacionDAO).GetOperacionBySerieFolio(SerieInfo, OperacionInfo)

            If TempOperacionInfo IsNot Nothing Then
                ' The matched Id is written into the caller's object, which is how Save's
                ' following Update finds the existing record.
                OperacionInfo.Id = TempOperacionInfo.Id
                Return True
            Else
                ' Resetting the Id to 0 clears any Id the object carried in, so the following
                ' Insert starts from a zero Id.
                OperacionInfo.Id = 0
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
End Namespace
