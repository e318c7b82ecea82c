' Save looks up the operation by series and folio first, then inserts a new record or updates the
' one it found through CLS_SoldeniaOperacionDAO. CreateCfdWithLorvavexLibrary turns an operation
' into a sealed invoice in stages. It checks the series, the folio availability and an active
' certificate. It then copies operation, company and receiver data into CFD library entities, lets
' the library generate and seal the document, and persists the result through CLS_ComprobanteBAL.
' The inherited m_OperacionDAO field is shared state that every method here reassigns before use,
' so it keeps whichever DAO the last call assigned.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Soldenia
Imports LORVAVEX.MINETRA.CoreFoundation.BusinessLayer.Facturak

Namespace BusinessLayer.Soldenia
''' <summary>
''' Soldenia variant of the operation business layer. It saves operations keyed by series and folio,
''' and it builds, stores and numbers the signed invoice for an operation.
''' </summary>
Public Class CLS_SoldeniaOperacionBAL
    Inherits CLS_OperacionBAL

    ''' <summary>
    ''' Returns whatever the DAO's Insert or Update returns. Any exception is rethrown to the
    ''' caller.
    ''' </summary>
    Public Overloads Overrides Function Save(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
        Try
            ' ExisteOperacionBySerieFolio assigns this same field again, so the DAO used below is
            ' the one created there.
            m_OperacionDAO = New CLS_SoldeniaOperacionDAO()

            ' The existence check runs first because it also writes OperacionInfo.Id. It sets the
            ' stored record's Id on a match and 0 otherwise, so Insert and Update each receive a
            ' consistent Id.
            If Not ExisteOperacionBySerieFolio(SerieInfo,OperacionInfo) Then
            
                Return m_OperacionDAO.Insert(SerieInfo, OperacionInfo)
            Else
                ' Reached only when a stored operation matched, so OperacionInfo.Id already holds
                ' that record's Id.
                Return m_OperacionDAO.Update(SerieInfo, OperacionInfo)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the invoice entities, generates the sealed document, stores it and advances the
    ''' series folio. It returns the stored CLS_ComprobanteInfo, or Nothing when the operation has
    ''' no TipoComprobante or its FolioSerie matches no series. Every validation or generation
    ''' failure surfaces as an exception with a Spanish message.
    ''' </summary>
    Public Function CreateCfdWithLorvavexLibrary(ByVal OperacionInfo As CLS_OperacionInfo) As CLS_ComprobanteInfo
        Dim ComprobanteInfo As CLS_ComprobanteInfo = Nothing
        Try
            Dim Result As Integer = 0
            Dim SerieBal As CLS_SerieBAL
            Dim SerieInfo As CLS_SerieInfo

            Dim CompaniaBal As CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim CompaniaInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

            Dim CertificadoBal As CLS_CertificadoBAL
            Dim CertificadoInfo As CLS_CertificadoInfo

            Dim ComprobanteBal As CLS_ComprobanteBAL

            Dim certificado As CFDLib.Entities.CertificadoEntity
            Dim folios As CFDLib.Entities.FoliosEntity
            Dim facturaCFD As CFDLib.Entities.ComprobanteEntity
            Dim concepto As CFDLib.Entities.ConceptoEntity
            Dim traslado As CFDLib.Entities.TrasladoEntity
            Dim comprobante As CFDLib.Entities.CfdEntity
            Dim CFD As CFDLib.CFD
            Dim arrayString As String

            Dim sigueFolios As Boolean
            Dim FoliosControlBal As New CLS_FoliosControlBAL
            Dim FoliosControlInfo As New CLS_FoliosControlInfo
            ' Created only for the folio-control lookup in the version 4 branch.
            Dim CnnCmd As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction = Nothing

            ' The invoice graph and its nested addresses, concept list and tax list are allocated
            ' up front, so the later assignments can write straight into them.
            CFD = New CFDLib.CFD
            facturaCFD = New CFDLib.Entities.ComprobanteEntity
            facturaCFD.Emisor = New CFDLib.Entities.EmisorEntity
            facturaCFD.Emisor.DomicilioFiscal = New CFDLib.Entities.UbicacionEntity
            facturaCFD.Emisor.ExpedidoEn = New CFDLib.Entities.UbicacionEntity
            facturaCFD.Receptor = New CFDLib.Entities.ReceptorEntity
            facturaCFD.Receptor.Domicilio = New CFDLib.Entities.UbicacionEntity

            facturaCFD.Conceptos = New List(Of CFDLib.Entities.ConceptoEntity)
            facturaCFD.Impuestos = New CFDLib.Entities.ImpuestosEntity
            facturaCFD.Impuestos.Traslados = New List(Of CFDLib.Entities.TrasladoEntity)
            traslado = New CFDLib.Entities.TrasladoEntity

            SerieBal = New CLS_SerieBAL
            ' The series comes from the operation's FolioSerie. It supplies the approval data, the
            ' folio range and BookId used further down.
            SerieInfo = SerieBal.GetSeriesBySerie(OperacionInfo.FolioSerie)

            ' When either guard fails, nothing is validated or generated and the function falls
            ' through to return Nothing.
            If OperacionInfo.TipoComprobante IsNot Nothing Then
                If SerieInfo IsNot Nothing Then
                    ' A series must be active and carry a positive approval number and year.
                    ' Otherwise generation stops before any certificate or database work.
                    If SerieInfo.Active = False Or SerieInfo.ApprovalNumber <= 0 Or SerieInfo.ApprovalYear <= 0 Then
                        Throw New Exception("La serie indicada [" & SerieInfo.Serie & "] no es una serie valida")
                    End If

                    CnnCmd = New PROCNASA.DataAccess.CLS_SqlCommandWithTransaction(Me.ConnectionString)

                    ' Folio availability is checked in one of two ways. Version 4 compares global
                    ' consumed and purchased counts. Other versions compare the series' own next
                    ' and last folio.
                    If gGeneralConfig.CFDVersion = 4 Then
                        'Checar que se tengan suficientes folios comprados
                        FoliosControlInfo = FoliosControlBal.GetFoliosControl(CnnCmd)
                        ' Throws when no control row exists or when consumed exceeds purchased.
                        ' For example, 500 consumed against 500 purchased passes, while 501
                        ' against 500 throws.
                        If FoliosControlInfo Is Nothing OrElse FoliosControlInfo.FolioConsumidos > FoliosControlInfo.FoliosComprados Then
                            Throw New Exception(String.Format("No hay folios disponibles. Favor de verificar", OperacionInfo.FolioSerie))
                        End If
                    Else
                        'Revisar si hay folios disponibles
                        sigueFolios = SerieInfo.NextFolio <= SerieInfo.LastFolio
                        ' With NextFolio 101 and LastFolio 100 the comparison is false, and the
                        ' series is reported as exhausted.
                        If Not sigueFolios Then
                            Throw New Exception(String.Format("No hay folios disponibles para la serie [{0}]. Favor de verificar su serie.", SerieInfo.Serie))
                        End If
                    End If

                    CertificadoBal = New CLS_CertificadoBAL
                    ' The certificate is chosen by the operation's invoice date, not by the
                    ' current date.
                    CertificadoInfo = CertificadoBal.GetCertificadoActivo(OperacionInfo.InvoiceDate)

                    If CertificadoInfo Is Nothing Then
                        Throw New Exception("No existen CERTIFICADOS disponibles para generar CFD. Favor de revisar sus certificados.")
                    End If

                    ' The key file is restored from the database into ResultKeyFile. It is later
                    ' passed to the library as the signing key string.
                    CertificadoInfo.ResultKeyFile = CertificadoBal.RestoreCertificadoFileFromDb(CertificadoInfo)

                    certificado = New CFDLib.Entities.CertificadoEntity
                    certificado.Active = CertificadoInfo.Active
                    certificado.Data = CertificadoInfo.Data
                    certificado.SerialNumber = CertificadoInfo.SerialNumber
                    certificado.ValidFrom = CertificadoInfo.ValidFrom
                    certificado.ValidTo = CertificadoInfo.ValidTo

                    ' The folio entity mirrors the series record, so the library numbers and
                    ' labels the invoice from the series' current NextFolio.
                    folios = New CFDLib.Entities.FoliosEntity
                    folios.ApprovalNumber = SerieInfo.ApprovalNumber
                    folios.ApprovalYear = SerieInfo.ApprovalYear
                    folios.FirstFolio = SerieInfo.FirstFolio
                    folios.LastFolio = SerieInfo.LastFolio
                    folios.NextFolio = SerieInfo.NextFolio
                    folios.Rfc = SerieInfo.Rfc
                    folios.SerialKey = SerieInfo.SerialKey
                    folios.Serie = SerieInfo.Serie

                    If PROCNASA.GLOBAL.CONFIG.LicenseSerial.Trim = "XXXX-XXXX-XXXX-0001" Or PROCNASA.GLOBAL.CONFIG.LicenseSerial.Trim = "XXXX-XXXX-XXXX-0002" Then
                        ' For these two license serials, the invoice number comes from the
                        ' operation's NumeroOrden instead of the series counter.
                        folios.NextFolio = CType(OperacionInfo.NumeroOrden, Long)
                    End If


                    Dim ahora As DateTime = Now
                    ' Keeps the calendar day of InvoiceDate but takes the time of day from the
                    ' clock. For example, an invoice date at midnight generated at 14:05:09 is
                    ' stamped with that day at 14:05:09.
                    facturaCFD.Fecha = New DateTime(OperacionInfo.InvoiceDate.Year, OperacionInfo.InvoiceDate.Month, OperacionInfo.InvoiceDate.Day, ahora.Hour, ahora.Minute, ahora.Second)

                    facturaCFD.CondicionesDePago = OperacionInfo.CondicionesPago
                    facturaCFD.Descuento = OperacionInfo.DescuentoImporte
                    facturaCFD.FormaDePago = OperacionInfo.FormaPago
                    facturaCFD.MetodoDePago = OperacionInfo.MetodoPago
                    facturaCFD.MotivoDescuento = OperacionInfo.MotivoDescuento
                    facturaCFD.SubTotal = OperacionInfo.Subtotal
                    facturaCFD.Total = OperacionInfo.TotalImporte

                    ' A TipoCfd outside these three cases leaves TipoDeComprobante at its default
                    ' value.
                    Select Case OperacionInfo.TipoComprobante.TipoCfd
                        Case TypeCFD.Ingreso
                            facturaCFD.TipoDeComprobante = CFDLib.Enumerations.enumTipoDeComprobante.Ingreso
                        Case TypeCFD.Egreso
                            facturaCFD.TipoDeComprobante = CFDLib.Enumerations.enumTipoDeComprobante.Egreso
                        Case TypeCFD.Traslado
                            facturaCFD.TipoDeComprobante = CFDLib.Enumerations.enumTipoDeComprobante.Traslado
                    End Select

                    ' Every detail line becomes one concept with the same quantity, unit, price
                    ' and amount. An empty detail list aborts generation.
                    If OperacionInfo.Detalle.Count > 0 Then
                        For Each OperacionDetalleInfo As CLS_OperacionDetalleInfo In OperacionInfo.Detalle
                            concepto = New CFDLib.Entities.ConceptoEntity
                            concepto.Cantidad = OperacionDetalleInfo.Cantidad
                            concepto.Descripcion = OperacionDetalleInfo.Descripcion
                            concepto.ValorUnitario = OperacionDetalleInfo.ValorUnitario
                            concepto.Importe = OperacionDetalleInfo.Importe
                            concepto.NoIdentificacion = OperacionDetalleInfo.Identificacion
                            concepto.Unidad = OperacionDetalleInfo.Unidades
                            facturaCFD.Conceptos.Add(concepto)
                        Next
                    Else
                        Throw New Exception("No se han indicado conceptos [DETALLE] para la factura.")
                    End If

                    'Datos fiscales del emisor
                    CompaniaBal = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                    ' The issuer's fiscal data comes from the company configuration, not from the
                    ' operation.
                    CompaniaInfo = CompaniaBal.GetCompaniaInfo()
                    
                    If CompaniaInfo is Nothing Then
                        Throw New Exception("No existen datos de la compañia. Favor de revisar su configuración.") 
                    End If
                    
                    facturaCFD.Emisor.RFC = CompaniaInfo.Rfc
                    facturaCFD.Emisor.Nombre = CompaniaInfo.RazonSocial
                    facturaCFD.Emisor.DomicilioFiscal.Calle = CompaniaInfo.DomicilioFical.Calle
                    facturaCFD.Emisor.DomicilioFiscal.NoExterior = CompaniaInfo.DomicilioFical.noExterior
                    facturaCFD.Emisor.DomicilioFiscal.NoInterior = CompaniaInfo.DomicilioFical.noInterior
                    facturaCFD.Emisor.DomicilioFiscal.Colonia = CompaniaInfo.DomicilioFical.Colonia
                    facturaCFD.Emisor.DomicilioFiscal.Localidad = CompaniaInfo.DomicilioFical.Localidad
                    facturaCFD.Emisor.DomicilioFiscal.Referencia = CompaniaInfo.DomicilioFical.Referencia
                    facturaCFD.Emisor.DomicilioFiscal.Municipio = CompaniaInfo.DomicilioFical.Municipio
                    facturaCFD.Emisor.DomicilioFiscal.Estado = CompaniaInfo.DomicilioFical.Estado
                    facturaCFD.Emisor.DomicilioFiscal.Pais = CompaniaInfo.DomicilioFical.Pais
                    facturaCFD.Emisor.DomicilioFiscal.CodigoPostal = CompaniaInfo.DomicilioFical.CodigoPostal

                    ' The issuing location is taken per operation, so it can differ from the
                    ' company's fiscal address.
                    facturaCFD.Emisor.ExpedidoEn.Calle = OperacionInfo.ExpedidoEn.Calle
                    facturaCFD.Emisor.ExpedidoEn.NoExterior = OperacionInfo.ExpedidoEn.NoExterior
                    facturaCFD.Emisor.ExpedidoEn.NoInterior = OperacionInfo.ExpedidoEn.NoInterior
                    facturaCFD.Emisor.ExpedidoEn.Colonia = OperacionInfo.ExpedidoEn.Colonia
                    facturaCFD.Emisor.ExpedidoEn.Localidad = OperacionInfo.ExpedidoEn.Localidad
                    facturaCFD.Emisor.ExpedidoEn.Referencia = OperacionInfo.ExpedidoEn.Referencia
                    facturaCFD.Emisor.ExpedidoEn.Municipio = OperacionInfo.ExpedidoEn.Municipio
                    facturaCFD.Emisor.ExpedidoEn.Estado = OperacionInfo.ExpedidoEn.Estado
                    facturaCFD.Emisor.ExpedidoEn.Pais = OperacionInfo.ExpedidoEn.Pais
                    facturaCFD.Emisor.ExpedidoEn.CodigoPostal = OperacionInfo.ExpedidoEn.CodigoPostal
                    
                    ' The receiver's name and RFC come from the operation's Receptor, and their
                    ' address comes from its DomicilioFical.
                    facturaCFD.Receptor.RFC = OperacionInfo.Receptor.Rfc
                    facturaCFD.Receptor.Nombre = OperacionInfo.Receptor.RazonSocial
                    facturaCFD.Receptor.Domicilio.Calle = OperacionInfo.Receptor.DomicilioFical.Calle
                    facturaCFD.Receptor.Domicilio.NoExterior = OperacionInfo.Receptor.DomicilioFical.noExterior
                    facturaCFD.Receptor.Domicilio.NoInterior = OperacionInfo.Receptor.DomicilioFical.noInterior
                    facturaCFD.Receptor.Domicilio.Colonia = OperacionInfo.Receptor.DomicilioFical.Colonia
                    facturaCFD.Receptor.Domicilio.Localidad = OperacionInfo.Receptor.DomicilioFical.Localidad
                    facturaCFD.Receptor.Domicilio.Referencia = OperacionInfo.Receptor.DomicilioFical.Referencia
                    facturaCFD.Receptor.Domicilio.Municipio = OperacionInfo.Receptor.DomicilioFical.Municipio
                    facturaCFD.Receptor.Domicilio.Estado = OperacionInfo.Receptor.DomicilioFical.Estado
                    facturaCFD.Receptor.Domicilio.Pais = OperacionInfo.Receptor.DomicilioFical.Pais
                    facturaCFD.Receptor.Domicilio.CodigoPostal = OperacionInfo.Receptor.DomicilioFical.CodigoPostal

                    ' Only one transferred tax is added, built from the operation's IVA rate and
                    ' total. The same TotalIva is later stored as the invoice's Iva.
                    traslado.Tasa = OperacionInfo.TasaIva
                    traslado.Importe = OperacionInfo.TotalIva
                    facturaCFD.Impuestos.Traslados.Add(traslado)

                    Try
                        Dim keyString As String
                        keyString = CertificadoInfo.ResultKeyFile
                        ' The library gets a fixed file name, factura.xml, under TempPath.
                        arrayString = IO.Path.Combine(TempPath, "factura.xml")
                        ' The library receives the certificate, the folio range, the filled
                        ' invoice and the key. It returns Nothing when it could not produce the
                        ' document, and that case is reported as a retryable failure below.
                        comprobante = CFD.GeneraFacturaEx(certificado, folios, facturaCFD, keyString, arrayString)
                        If comprobante IsNot Nothing Then
                            ' Overwrites the returned date with the invoice date built above, so
                            ' the stored record and the invoice agree.
                            comprobante.Fecha = facturaCFD.Fecha

                            ComprobanteInfo = New CLS_ComprobanteInfo
                            ComprobanteInfo.CertificateSerialNumber = comprobante.NoCertificado
                            ' Seal, certificate number, series, folio, approval data and original
                            ' string are all taken from the library's result. Totals and the
                            ' receiver come from the invoice that was sent.
                            ComprobanteInfo.CFDXML = comprobante.CFDXML.Trim()
                            ComprobanteInfo.DigitalSeal = comprobante.Sello
                            ComprobanteInfo.FolioApprovalNumber = comprobante.ApprovalNumber
                            ComprobanteInfo.FolioApprovalYear = comprobante.ApprovalYear
                            ComprobanteInfo.FolioSeries = comprobante.Serie
                            ComprobanteInfo.FolioNumber = comprobante.Folio
                            ComprobanteInfo.OriginalString = comprobante.CadenaOriginal
                            ComprobanteInfo.Version = comprobante.Version
                            ComprobanteInfo.InvoiceDate = facturaCFD.Fecha

                            ComprobanteInfo.ReceptorRfc = facturaCFD.Receptor.RFC
                            ComprobanteInfo.ReceptorName = facturaCFD.Receptor.Nombre
                            ComprobanteInfo.Email = OperacionInfo.Receptor.Email
                            ComprobanteInfo.SubTotal = facturaCFD.SubTotal
                            ComprobanteInfo.Iva = OperacionInfo.TotalIva
                            ComprobanteInfo.Total = facturaCFD.Total
                            ComprobanteInfo.IsCancelled = False
                            ComprobanteInfo.IsSent = False

                            ComprobanteInfo.OperationType = OperacionInfo.TipoComprobante.Id
                            ComprobanteInfo.OperationId = OperacionInfo.Id

                            ComprobanteBal = New CLS_ComprobanteBAL
                            ' A result above zero counts as a successful save. Zero or less aborts
                            ' with a database error before the folio is advanced.
                            Result = ComprobanteBal.Save(ComprobanteInfo, Date.MinValue)


                            If Result > 0 Then
                                ' The series folio advances only after the invoice is stored. A
                                ' failed save or generation therefore does not consume a folio
                                ' number.
                                SerieBal.SetNextFolio(SerieInfo)

                                OperacionInfo.IsGenerated = True
                                OperacionInfo.BookId = SerieInfo.BookId

                                ' The status update goes through CLS_OperacionDAO instead of the
                                ' Soldenia DAO used for Save.
                                m_OperacionDAO = New CLS_OperacionDAO
                                ' Marks the operation as generated and records the series' BookId.
                                ' This step runs last, after the stored invoice and the folio
                                ' update.
                                m_OperacionDAO.UpdateStatusGenerado(OperacionInfo, "")

                            Else
                                Throw New Exception("Problema al guardar [CFD] en Base de Datos. Contacte a su administrador de sistemas.")
                            End If

                        Else
                            Throw New Exception("No se pudo generar [CFD] en este momento. Intente nuevamente.")
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try

        ' Holds Nothing unless every step above succeeded.
        Return ComprobanteInfo

    End Function
    ''' <summary>
    ''' Besides answering whether the operation exists, this method writes OperacionInfo.Id as a
    ''' side effect, and Save relies on that.
    ''' </summary>
    Private Overloads Function ExisteOperacionBySerieFolio(ByVal SerieInfo As CLS_SerieInfo,ByVal OperacionInfo As CLS_OperacionInfo) As Boolean

        Dim OperacionInfoTemp As CLS_OperacionInfo
        Try
          
            m_OperacionDAO = New CLS_SoldeniaOperacionDAO()    
            ' The cast works because the field was assigned a CLS_SoldeniaOperacionDAO on the line
            ' just above. The lookup uses both the series and the operation.
            OperacionInfoTemp = DirectCast(m_OperacionDAO, CLS_SoldeniaOperacionDAO).GetOperacionBySerieFolio(SerieInfo, OperacionInfo)
    
            If OperacionInfoTemp IsNot Nothing Then
                ' The stored record's Id is copied onto the caller's object, so a later Update
                ' targets that record.
                OperacionInfo.Id = OperacionInfoTemp.Id
                Return True
            Else
                ' Resets Id to 0 even if the caller had set one, so an unmatched operation is
                ' always inserted as new.
                OperacionInfo.Id = 0
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

End Namespace
