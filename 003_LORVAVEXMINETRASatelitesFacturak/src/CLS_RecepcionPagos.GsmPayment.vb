' Builds a payment-reception record for a list of income invoices of one customer, then creates,
' saves and posts the payment operation. For each invoice it derives the installment number, prior
' balance, amount paid and remaining balance from earlier payment documents and, depending on
' gGeneralConfig.idCxCProcesoDeContabilizacion, from the ledger. It hands these rows to the
' xFEC1120010gsm dialog, and only when the user confirms does it create the operation and CFDI,
' save the payment and generate the accounting folio. The globals gGeneralConfig and
' gSinfConnectionString and the form's SplashScreenManager1 are shared across these steps. The
' helper methods update the status bar and look up bank accounts through the help tables.
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraSplashScreen
Imports FacturaKLib
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Formas
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Formas
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Modules
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CTPromo
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.ContratosComisiones

Partial Public Class CLS_RecepcionPagos

    Private d As SplashScreenManager

    ''' <summary>
    ''' Returns True only when the dialog is confirmed and every creation, save and posting step
    ''' finishes; a cancelled dialog or any exception leaves Complete False. OperacionPago receives
    ''' the newly created payment operation.
    ''' </summary>
    Public Function GenerarPagoGSM_copiaFrm(OperacionList As List(Of CLS_OperacionInfo), ByRef OperacionPago As CLS_OperacionInfo, Optional OmitirSplash As Boolean = False, Optional IDP As Integer = Nothing) As Boolean
        Dim Operacion As CLS_OperacionInfo
        Dim frmxPagoGSM As xFEC1120010gsm
        Dim DocumentoRelBal As Complementos.CLS_RecepcionPagosBAL
        Dim Rfc As String
        Dim ListaDoctos As List(Of CLS_DoctoRelacionado)
        Dim SumatoIVA As Double = 0
        Dim Complete As Boolean

        Try

            SetProgramMessage("Cargando configuracion General")

            ' The configuration is loaded once into the global and reused; it must exist before
            ' the loop because idCxCProcesoDeContabilizacion decides how each balance is computed
            ' and how the payment is posted.
            If gGeneralConfig Is Nothing Then
                Dim generalConfigBAL As New CLS_GeneralConfigBAL
                gGeneralConfig = generalConfigBAL.LoadGeneralConfiguracion
            End If

            SetProgramMessage("Generando Recepcion de pago")

            ' Every splash call is guarded by OmitirSplash so a caller can run this without the
            ' wait form.
            If Not OmitirSplash Then
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("Generando Recepcion de pago")
            End If

            Dim Objfrm As New xFEC1120010gsm
            frmxPagoGSM = Objfrm
            ' The Using block disposes the dialog on every exit path, including the exceptions
            ' thrown inside the loop.
            Using frmxPagoGSM

                DocumentoRelBal = New Complementos.CLS_RecepcionPagosBAL()

                If OperacionList.Count > 0 Then

                    ' Rejecting null entries here lets the code below index Item(0) and read its
                    ' Receptor without a null check.
                    If OperacionList.Contains(Nothing) Then
                        Throw New Exception("La lista de facturs tiene un dato nulo")
                    End If

                    ListaDoctos = New List(Of CLS_DoctoRelacionado)
                    ' The first invoice's RFC becomes the customer that every other invoice in the
                    ' list must match.
                    Rfc = OperacionList.Item(0).Receptor.Rfc

                    frmxPagoGSM.Monedas = New Business.CLS_CFDIMonedaBAL().GetMonedas()
                    For Each Operacion In OperacionList
                        Dim DoctoList As New List(Of CLS_DoctoRelacionado)
                        Dim DoctoInfoJusticantePagado As New CLS_DoctoRelacionado
                        Dim NumParcialidad As Integer = 0
                        Dim ImpSaldoAnt As Double = 0
                        Dim ImpPag_PctDifImporte As Double = 0
                        Dim ComprobanteBal As New CLS_ComprobanteBAL

                        ' Only income invoices are accepted; any other type throws at the Else
                        ' branch and aborts the whole list.
                        If Operacion.TipoComprobante.TipoCfd = TypeCFD.Ingreso Then

                            If Operacion.Receptor Is Nothing OrElse Operacion.Receptor.Rfc = String.Empty OrElse Operacion.Receptor.Rfc <> Rfc Then
                                Throw New Exception("El cliente de la factura es diferente al cliente de la lista de documentos.")
                            End If

                            ' An invoice without an accounting folio is rejected before any
                            ' balance is looked up.
                            If String.IsNullOrEmpty(Operacion.cxcFolioPoliza) Then
                                Throw New Exception($"La operacion no esta contabilizada {Operacion.Id}")
                            End If

                            ' Earlier payment documents that reference this invoice's UUID drive
                            ' the installment count and the fallback prior balance.
                            DoctoList = DocumentoRelBal.GetDocumentsByUUID(Operacion.UUID)

                            If DoctoList.Count > 0 Then
                                Dim NumParAux As Integer = 0

                                ' Only earlier payments whose comprobante ids are positive and
                                ' whose comprobante is not cancelled are counted. For example,
                                ' three earlier documents with one cancelled give NumParAux 2 and
                                ' NumParcialidad 3.
                                For Each c In DoctoList
                                    Dim ComplementoInfo As New CLS_ComprobanteInfo()
                                    Dim Pago As New CLS_Pago()
                                    Pago = DocumentoRelBal.GetComplementoByNumDoc(c.OperacionId)
                                    If Pago IsNot Nothing AndAlso Pago.ComprobanteId > 0 AndAlso Pago.ComprobanteBookId > 0 AndAlso Not ComprobanteBal.GetComprobanteByBookIdNum_Doc(Pago.ComprobanteId, Pago.ComprobanteBookId).IsCancelled Then
                                        NumParAux += 1
                                    End If
                                Next

                                NumParcialidad = NumParAux + 1
                                'SALDO ANTERIOR
                                ImpSaldoAnt = DoctoList.Last.ImpSaldoInsoluto
                                ' Takes the smaller of the last amount paid and the last remaining
                                ' balance. For example, paid 500 and remaining 300 gives 300.
                                ImpPag_PctDifImporte = IIf(CDbl(DoctoList.Last.ImpPagado) > CDbl(DoctoList.Last.ImpSaldoInsoluto), DoctoList.Last.ImpSaldoInsoluto, DoctoList.Last.ImpPagado)

                            End If

                            Dim Cliente As DefaultBooks.CLS_ClientInfo

                            Dim ClientBal As DefaultBooks.Client
                            ClientBal = New DefaultBooks.Client()

                            Cliente = ClientBal.GetClient(Rfc)

                            Dim PolizaBal As New DefaultBooks.CLS_PolizaBAL(Operacion.BookId)
                            PolizaBal.ConnectionString = gSinfConnectionString

                            ' Mode 0 always replaces the prior balance with the ledger balance of
                            ' this folio on the customer's account, so a customer without an
                            ' account throws.
                            If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                                If Cliente Is Nothing OrElse String.IsNullOrEmpty(Cliente.CveCtaContable) Then Throw New Exception($"El cliente {Rfc} no tiene asignado una cuenta contable")
                                ImpSaldoAnt = PolizaBal.GetSaldoFactura(Cliente.CveCtaContable, Operacion.FolioNumber)
                            End If

                            ' Mode 2 reads the balance from the ledger only for MXN or USD
                            ' invoices; any other currency keeps the value taken from the earlier
                            ' documents.
                            If gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                                Cliente = Nothing

                                Dim ContabilizarBal As New CLS_ContabilizaBAL()
                                Cliente = ContabilizarBal.GetClient(Rfc, OperacionList.Item(0).Receptor.NombreComercial)
                                If Operacion.Moneda = "MXN" Then
                                    ImpSaldoAnt = PolizaBal.GetSaldoFactura(Cliente.CveCtaContable, Operacion.FolioNumber)

                                End If

                                'USD
                                If Operacion.Moneda = "USD" Then
                                    ' USD invoices are read from the customer's separate
                                    ' foreign-currency account rather than CveCtaContable.
                                    Dim CveCtaClienteUSD = ContabilizarBal.ObtenClienteCveCtaContableMonedaExtranjera(Cliente.RFC, Cliente.NombreComercial)
                                    ImpSaldoAnt = PolizaBal.GetSaldoFactura(CveCtaClienteUSD, Operacion.FolioNumber)
                                End If

                            End If

                            SumatoIVA += IIf(ImpPag_PctDifImporte > 0, ImpPag_PctDifImporte, Operacion.TotalImporte)

                            ' A missing currency or "XXX" is treated as MXN before the decimal
                            ' lookup and before the currency is copied into the document row.
                            If String.Compare(Operacion.Moneda, "XXX", True) = 0 OrElse String.IsNullOrEmpty(Operacion.Moneda) Then
                                Operacion.Moneda = "MXN"
                            End If

                            Dim Decimales As Integer = 2
                            ' The default of 2 is always overwritten by the decimals the dialog
                            ' reports for the currency.
                            Decimales = frmxPagoGSM.Decimales(Operacion.Moneda)

                            'PREPARA EL DOCUMENTO EN CUESTION
                            DoctoInfoJusticantePagado.Id = 0 'Asignar Id del documento si es editable
                            DoctoInfoJusticantePagado.IdDocumento = Operacion.UUID
                            DoctoInfoJusticantePagado.Serie = Operacion.FolioSerie
                            DoctoInfoJusticantePagado.Folio = Operacion.FolioNumber
                            DoctoInfoJusticantePagado.MonedaDR = Operacion.Moneda
                            ' An exchange rate is set only when this invoice's currency differs
                            ' from the first invoice's currency, which becomes the payment
                            ' currency at MonedaP; otherwise it is an empty string.
                            DoctoInfoJusticantePagado.TipoCambioDR = IIf(OperacionList.Item(0).Moneda <> Operacion.Moneda, Operacion.Paridad, String.Empty)
                            DoctoInfoJusticantePagado.TipoCambioFactura = Operacion.Paridad
                            DoctoInfoJusticantePagado.MetodoDePagoDR = Operacion.MetodoPago
                            ' With no earlier valid payments, a non-PPD invoice gets the text "SIN
                            ' COMPLEMENTOS RELACIONADOS" and a PPD invoice an empty string;
                            ' otherwise the counted installment number is used.
                            DoctoInfoJusticantePagado.NumParcialidad = IIf(NumParcialidad = 0, IIf(Operacion.MetodoPago <> "PPD", "SIN COMPLEMENTOS RELACIONADOS", String.Empty), NumParcialidad.ToString)
                            ' A zero prior balance falls back to the invoice total.
                            DoctoInfoJusticantePagado.ImpSaldoAnt = IIf(ImpSaldoAnt = 0, Operacion.TotalImporte, ImpSaldoAnt)

                            If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then

                                ' In mode 0 a non-MXN balance with a positive rate is divided by
                                ' Paridad. For example, 1850 at 18.5 gives 100.00 with 2 decimals.
                                If String.Compare(Operacion.Moneda, "MXN", True) <> 0 AndAlso Operacion.Paridad > 0 Then
                                    DoctoInfoJusticantePagado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoInfoJusticantePagado.ImpSaldoAnt) / Operacion.Paridad, Decimales)
                                Else
                                    DoctoInfoJusticantePagado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoInfoJusticantePagado.ImpSaldoAnt), Decimales)
                                End If

                            End If

                            If gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then

                                ' In mode 2 the balance is rounded to the currency decimals
                                ' without any rate conversion.
                                If String.Compare(Operacion.Moneda, "MXN", True) <> 0 AndAlso Operacion.Paridad > 0 Then
                                    DoctoInfoJusticantePagado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoInfoJusticantePagado.ImpSaldoAnt), Decimales)
                                Else
                                    DoctoInfoJusticantePagado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoInfoJusticantePagado.ImpSaldoAnt), Decimales)
                                End If

                            End If

                            ' A non-PPD invoice pays "0", so its remaining balance equals the
                            ' prior balance; a PPD invoice pays the full prior balance, so 1200.50
                            ' prior gives 1200.50 paid and 0 remaining.
                            DoctoInfoJusticantePagado.ImpPagado = IIf(Operacion.MetodoPago <> "PPD", "0", DoctoInfoJusticantePagado.ImpSaldoAnt)
                            DoctoInfoJusticantePagado.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(DoctoInfoJusticantePagado.ImpSaldoAnt) - Convert.ToDecimal(DoctoInfoJusticantePagado.ImpPagado), Decimales)
                            ListaDoctos.Add(DoctoInfoJusticantePagado)

                        Else
                            Throw New Exception("El tipo de comprobante no es valido para la recepcion de pago.")
                        End If

                    Next

                    ' Rows are handed to the dialog only after every invoice has passed
                    ' validation, so one bad invoice prevents the dialog from opening.
                    frmxPagoGSM.OperacionListPropina = OperacionList
                    frmxPagoGSM.SetDocuments(ListaDoctos)

                    'Preparar Pago
                    frmxPagoGSM.Pago.Id = 0 'Asignar Id del Pago si es para Editar
                    ' The payment date is the local current time, formatted without a time zone.
                    frmxPagoGSM.Pago.FechaPago = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
                    frmxPagoGSM.Pago.FormaDePagoP = OperacionList.Item(0).FormaPago
                    frmxPagoGSM.Pago.MonedaP = OperacionList.Item(0).Moneda
                    ' The payment exchange rate is empty for MXN and otherwise the first invoice's
                    ' Paridad.
                    frmxPagoGSM.Pago.TipoCambioP = IIf(OperacionList.Item(0).Moneda = "MXN", String.Empty, OperacionList.Item(0).Paridad)
                    frmxPagoGSM.Pago.NumOperacion = String.Empty
                    frmxPagoGSM.Pago.RfcEmisorCtaOrd = String.Empty
                    frmxPagoGSM.Pago.CtaOrdenante = String.Empty
                    frmxPagoGSM.Pago.RfcEmisorCtaBen = String.Empty
                    frmxPagoGSM.Pago.TipoCadPago = String.Empty
                    frmxPagoGSM.Pago.CertPago = String.Empty
                    frmxPagoGSM.Pago.CadPago = String.Empty
                    frmxPagoGSM.Pago.SelloPago = String.Empty
                    frmxPagoGSM.Pago.RFC = Rfc
                    frmxPagoGSM.txtRazonSocial().Text = OperacionList.Item(0).Receptor.RazonSocial
                    frmxPagoGSM.TxtCtaBeneficiario().Text = If(Not IsDBNull(gGeneralConfig), gGeneralConfig.CuentaPagoDefault, String.Empty)

                    ' The wait form is closed before the modal dialog so it does not stay over it
                    ' while the user edits.
                    If Not OmitirSplash Then
                        If SplashScreenManager1.IsSplashFormVisible Then
                            SplashScreenManager1.CloseWaitForm()
                        End If
                    End If
                    'Cerrar splasScreenManager

                    If frmxPagoGSM.ShowDialog() = DialogResult.OK Then
                        'Operacion de recepcion
                        'Generar Recepcion con Pago
                        If Not OmitirSplash Then
                            If Not SplashScreenManager1.IsSplashFormVisible Then
                                SplashScreenManager1.ShowWaitForm()
                            End If
                        End If
                        Dim ComplementoList = New List(Of CLS_Pago)
                        ComplementoList.Add(frmxPagoGSM.Pago)

                        If Not OmitirSplash Then
                            SplashScreenManager1.SetWaitFormDescription("Creando Operacion de Pago")
                        End If
                        ' Missing fiscal residence and tax registration values are filled from the
                        ' dialog and written back onto the caller's first invoice.
                        If String.IsNullOrEmpty(OperacionList.Item(0).ResidenciaFiscal) Then OperacionList.Item(0).ResidenciaFiscal = frmxPagoGSM.LueResidenciaFiscal().EditValue
                        If String.IsNullOrEmpty(OperacionList.Item(0).NumRegIdTrib) Then OperacionList.Item(0).NumRegIdTrib = frmxPagoGSM.TxtNumRegIdTrib().EditValue

                        ' The payment operation takes its postal code and receiver data from the
                        ' first invoice.
                        OperacionPago = DocumentoRelBal.CreateOperacionPago(OperacionList.Item(0).ExpedidoEn.CodigoPostal, OperacionList.Item(0).Receptor.Rfc, OperacionList.Item(0).Receptor.RazonSocial, OperacionList.Item(0).ResidenciaFiscal, OperacionList.Item(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)

                        If Not OmitirSplash Then
                            SplashScreenManager1.SetWaitFormDescription("Configurando CDFI CON NASALIB.exe 2")
                        End If
                        ' The CFDI is built from the single confirmed payment; a Nothing result
                        ' throws before anything is saved.
                        Dim PagoCfd As CLS_ComprobanteInfo = DocumentoRelBal.CreateCfdWithLorvavexLibrary2(OperacionPago, DocumentoRelBal.ConvertPagotoCFDPago(ComplementoList), Nothing, Nothing)
                        If PagoCfd Is Nothing Then
                            Throw New Exception("No se pudo crear el CFDI del pago.")
                        End If

                        If Not OmitirSplash Then
                            SplashScreenManager1.SetWaitFormDescription("Guardando Recepcion de pago")
                        End If
                        ' The payment is saved with the operation id returned by
                        ' CreateOperacionPago; its own new id is stored on ComplementoList(0), the
                        ' same object as frmxPagoGSM.Pago.
                        frmxPagoGSM.Pago.OperacionId = OperacionPago.Id
                        ComplementoList(0).Id = DocumentoRelBal.Save(ComplementoList) 'Guardar Recepcion

                        Dim OperacionBAL As New CLS_OperacionBAL()
                        ' After the payment is saved, the operation's ids are replaced with those
                        ' of the generated CFDI and the operation is saved; UpdatePagoGen then
                        ' links the payment to the CFDI and to this operation id.
                        OperacionPago.Id = PagoCfd.OperationId
                        OperacionPago.BookId = PagoCfd.OperationBookId
                        OperacionBAL.Save(OperacionPago)

                        If PagoCfd IsNot Nothing Then
                            DocumentoRelBal.UpdatePagoGen(ComplementoList(0).Id, PagoCfd.Id, PagoCfd.ComprobanteBookId, OperacionPago.Id)
                        End If

                        ' Mode 0 posts with the general routine and mode 2 with the DorlaTix
                        ' routine. Mode 1 posts nothing here.
                        If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                            If Not OmitirSplash Then
                                SplashScreenManager1.SetWaitFormDescription("Generando poliza...")
                            End If
                            ' The returned folio is kept on OperacionPago and persisted below only
                            ' when it is not empty.
                            OperacionPago.cxcFolioPoliza = DocumentoRelBal.GenerarPolizaPago(frmxPagoGSM.Pago, False, 0, Nothing, Date.MinValue)
                        Else

                            Select Case gGeneralConfig.idCxCProcesoDeContabilizacion

                                Case 1


                                Case 2
                                    'ASIENTOS
                                    If Not OmitirSplash Then
                                        SplashScreenManager1.SetWaitFormDescription("Generando poliza...")
                                    End If
                                    OperacionPago.cxcFolioPoliza = DocumentoRelBal.GenerarPolizaPago_DorlaTix(frmxPagoGSM.Pago, False, 0)

                            End Select
                        End If

                        ' Mode 1 never produces a folio, so this update runs only for modes 0 and
                        ' 2 when posting returns one.
                        If Not String.IsNullOrEmpty(OperacionPago.cxcFolioPoliza) Then
                            OperacionBAL.UpdateFolioPolizaCXC(OperacionPago, False)
                        End If
                        ' Completion is flagged only after saving and posting have run.
                        Complete = True
                        If Not OmitirSplash Then
                            If SplashScreenManager1.IsSplashFormVisible Then
                                SplashScreenManager1.CloseWaitForm()
                            End If
                        End If
                        'Finalizar Recepcion de pago
                    End If

                Else
                    Throw New Exception("La lista de documentos se encuentra vacia")
                End If
            End Using

        Catch ex As Exception
            ' Every failure in the method lands here, including those after the payment or
            ' operation has been saved; the wait form is closed, the message shown, and False is
            ' returned.
            If Not OmitirSplash AndAlso SplashScreenManager1 IsNot Nothing AndAlso SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            MessageBox.Show(String.Format("No se pudo contabilizar el pago." & vbCrLf & "{0}", ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return Complete

    End Function

    ''' <summary>
    ''' DoEvents lets the status caption repaint during the long synchronous work that follows;
    ''' nothing happens when the bar item is missing.
    ''' </summary>
    Public Sub SetProgramMessage(Message As String)
        If ProgramMessageBarStaticItem IsNot Nothing Then
            ProgramMessageBarStaticItem.Caption = Message
            Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The books connection string is resolved lazily into the global and the method throws if it
    ''' is still empty. It then builds the help definition for level-8 accounts of the current book
    ''' and opens the help on the sender control.
    ''' </summary>
    Public Sub AyudaCuentasPago(sender As Object)

        If String.IsNullOrEmpty(gSinfConnectionString) Then
            gSinfConnectionString = GetSinfConnectionString()
        End If

        If String.IsNullOrEmpty(gSinfConnectionString) Then

            Throw New Exception("No se pudo determinar el origen de datos de los libros")
        End If

        Dim objHelpBal As New CLS_HELP

        objHelpBal.ConnectionString = gSinfConnectionString

        Dim bankaccountBAL As New CLS_CuentaContableBAL
        bankaccountBAL.ConnectionString = gSinfConnectionString

        '8105 forma de pago
        '8106 cuenta ordenante
        '8107 banco
        '8108 cuenta beneficiario

        Dim ObjHelp As CoreFoundation.eBook.EntityObjects.CLS_TabEstInfo

        ObjHelp = objHelpBal.GetHelp(bankaccountBAL.GetHelp_CuentaNivel8(bankaccountBAL.Book_Name))

        Dim objHelpPerform As New LORVAVEX.MINETRA.WinForms.eBook.CLS_PERFORMHELP(sender, ObjHelp, False, "", 0)
        objHelpPerform.PerformHelp()

    End Sub

    ''' <summary>
    ''' Uses the same level-8 account help definition as AyudaCuentasPago, but returns its rows as a
    ''' table, with an empty filter, instead of opening the help.
    ''' </summary>
    Public Function GetCuentasBanco() As DataTable

        If String.IsNullOrEmpty(gSinfConnectionString) Then
            gSinfConnectionString = GetSinfConnectionString()
        End If

        If String.IsNullOrEmpty(gSinfConnectionString) Then

            Throw New Exception("No se pudo determinar el origen de datos de los libros")
        End If

        Dim objHelpBal As New CLS_HELP()
        objHelpBal.ConnectionString = gSinfConnectionString
        Dim bankaccountBAL As New CLS_CuentaContableBAL()
        bankaccountBAL.ConnectionString = gSinfConnectionString

        '8105 forma de pago
        '8106 cuenta ordenante
        '8107 banco
        '8108 cuenta beneficiario
        Dim ObjHelp As CoreFoundation.eBook.EntityObjects.CLS_TabEstInfo
        ObjHelp = objHelpBal.GetHelp(bankaccountBAL.GetHelp_CuentaNivel8(bankaccountBAL.Book_Name))
        Return objHelpBal.GetHelpTable(ObjHelp, "")

    End Function

End Class
