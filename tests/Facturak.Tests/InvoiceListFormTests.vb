Imports CFDLib.Bussines
Imports CFDLib.Entities.Cfd33
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The pending cancellations list (Forms.InvoiceListForm) as the start opens it.</summary>
Public Class InvoiceListFormTests

    ''' <summary>
    ''' An invoice of an operation, stamped and then cancelled with the customer's acceptance pending, is listed with its
    ''' request, its comprobante and its operation, from the books the request names.
    ''' </summary>
    <Fact>
    Public Sub CancellationWaitingForTheCustomerIsListed()
        ' Start is run only for what it leaves behind: the signed-in admin user and the project's
        ' loaded configuration, which the book and comprobante calls below use. The screen it
        ' opens is disposed straight away.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        ' The lookup on the next line needs exactly one type described "FACTURAS". Single throws
        ' if there are none or several.
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("CNL", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The returned row id serves as the comprobante's folio and as its OperationId. Together
        ' with OperationBookId, it links the listed comprobante back to this operation.
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "URE180429TM6"), New CLS_FieldValues("RazonSocial", "UNIVERSIDAD ROBOTICA ESPAÑOLA"),
                                                                                                  New CLS_FieldValues("IsGenerated", 1)}, Nothing)
        xFEC500010Tests.WithStamping(
            Sub()
                Dim Csd As CLS_CertificadoInfo = New CLS_CertificadoBAL().GetCertificadoActivo(Now)
                ' There is one concept of 1 × 3000 = 3000. That Importe equals both SubTotal and
                ' Total, so the amounts of the comprobante agree.
                Dim c As New Comprobante With {.Serie = "CNL", .Folio = CStr(Folio), .Fecha = Now.AddMinutes(-5), .FormaPago = "03", .SubTotal = 3000D, .Total = 3000D,
                    .TipoDeComprobante = Enums.c_TipoDeComprobante.I, .MetodoPago = "PUE", .LugarExpedicion = "42501", .Exportacion = "01",
                    .Emisor = New ComprobanteEmisor With {.Rfc = "EKU9003173C9", .Nombre = "ESCUELA KEMPER URGATE", .RegimenFiscal = "601"},
                    .Receptor = New ComprobanteReceptor With {.Rfc = "URE180429TM6", .Nombre = "UNIVERSIDAD ROBOTICA ESPAÑOLA", .DomicilioFiscalReceptor = "86991", .RegimenFiscalReceptor = "601", .UsoCFDI = "G03"}}
                c.Conceptos.Add(New ComprobanteConcepto With {.ClaveProdServ = "01010101", .Cantidad = 1, .ClaveUnidad = "E48", .Descripcion = "Servicio", .ValorUnitario = 3000D, .Importe = 3000D, .ObjetoImp = "01"})
                Dim Handler As New FacturaHandler()
                ' GeneraCFDI signs the comprobante with the active certificate's file, key and
                ' password. InvoiceOneTimbraCFDI returns the stamped XML, and its digital tax
                ' stamp supplies the UUID on the next line.
                Dim Xml As String = Handler.InvoiceOneTimbraCFDI(False, "demo", "demo", New CFDLib.CFD40().GeneraCFDI(c, Csd.CetificateFileBytes, Csd.KeyFileBytes, Csd.Password))
                ' The UUID is the key by which the list row is found below.
                Dim Info As New CLS_ComprobanteInfo With {.FolioSeries = "CNL", .FolioNumber = CStr(Folio), .UUID = Handler.GetTimbreFiscalDigital(Xml).UUID, .InvoiceDate = Now, .Version = "4.0",
                                                          .EmisorRFC = "EKU9003173C9", .ReceptorRfc = "URE180429TM6", .Total = 3000D, .CFDXML = Xml, .OperationBookId = Serie.BookId, .OperationId = Folio}
                Dim Comprobantes As New CLS_ComprobanteBAL()
                Comprobantes.Save(Info)
                ' After the cancellation request, the comprobante must still read as not
                ' cancelled. That state is the pending cancellation the list is expected to show.
                Comprobantes.CancelaComprobante(Info, "02", Nothing, True)
                Assert.False(Comprobantes.GetComprobante(Info.UUID).IsCancelled)

                Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("Forms.InvoiceListForm")
                    Screen.Show()
                    ' The grid's DataSource is cast to a DataTable, so the cast fails if the
                    ' screen binds anything else.
                    Dim Listed = CType(CType(xFoliosTests.Part(Screen, "FacturasGridControl"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    ' Single requires exactly one listed row with this UUID. A missing row or a
                    ' duplicate fails the test.
                    Dim Row As DataRow = Listed.Select(String.Format("UUID = '{0}'", Info.UUID)).Single()
                    ' The status text goes through Val, so an empty or DBNull value reads as 0
                    ' instead of throwing. It is then compared as an integer with EnProceso.
                    Assert.Equal(CInt(CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso), CInt(Val(Row("EstatusCancelacion").ToString())))
                End Using
            End Sub)
    End Sub

End Class
