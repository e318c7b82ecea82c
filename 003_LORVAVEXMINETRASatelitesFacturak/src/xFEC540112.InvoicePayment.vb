' Under the FACTURAK compile condition, adds to the xFEC540112 form a routine that checks the
' invoices chosen for payment against the receivable ledger before handing them to the payment
' routine. It loads the general configuration and the external ledger connection string on demand.
' It then validates each invoice in the way selected by idCxCProcesoDeContabilizacion, handling
' values 0 and 2. The first invalid invoice throws, which stops the whole batch before anything is
' generated, and the error is shown to the user. On success it calls
' CLS_RecepcionPagos.GenerarPagoGSM_copiaFrm, clicks bbiAuxiliar and reports the policy folio, and
' the Finally block always restores the form's UI state.
#If FACTURAK = "1" Then
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports CHK_NET
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.eFacturasPresentations.BusinessObjects.SinfDB
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports XmlHelper
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports Procnasa.v5_2_4_3.BI
Imports DevExpress.XtraReports.UI

Partial Class xFEC540112
	Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
	Private p As DevExpress.XtraGrid.Columns.GridColumn


	Private Sub GenerarPagoFacturas()
		' bEnableEvents doubles as a re-entry guard: while it is False the method does nothing, so
		' a second trigger during processing is ignored.
		If bEnableEvents Then
			bEnableEvents = False
			Try
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("PREPARANDO...")

                ' The configuration is loaded once into the shared global and reused on later
                ' calls; the connection string is likewise fetched only when empty.
                If gGeneralConfig Is Nothing Then
                    Dim lGeneralConfigBAL As New CLS_GeneralConfigBAL
                    gGeneralConfig = lGeneralConfigBAL.LoadGeneralConfiguracion()
                End If

                If gGeneralConfig IsNot Nothing Then
                    If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                Else
                    ' Without configuration the per-invoice rules cannot be chosen, so the run
                    ' aborts here and the Catch shows this message.
                    Throw New Exception("No se encuentra la configuración general.")
                End If

                SplashScreenManager1.SetWaitFormDescription("Cargando Facturas por Pagar...")

                Dim lbProcessDorlaTix As Boolean = False
                ' The payment helper gets this form's splash manager and status bar item, so its
                ' progress appears in the same wait form and message bar.
                Dim lForm As New CLS_RecepcionPagos With {.SplashScreenManager1 = Me.SplashScreenManager1, .ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem}
                Dim lSourceInvoiceList = Me.GetListOfInvoices
                Dim lOperacionSaved As CLS_OperacionInfo = Nothing
                Dim lClientBAL As New DefaultBooks.Client
                Dim lClienteInfo As DefaultBooks.CLS_ClientInfo

                Dim lIdx As Integer
                ' Every invoice is validated before any generation starts, so one bad invoice
                ' blocks the whole selection.
                For lIdx = 0 To lSourceInvoiceList.Count - 1
                    ' Mode 0 looks the client up by RFC alone and requires a receivable account
                    ' key on the client record.
                    If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                        lClienteInfo = lClientBAL.GetClient(lSourceInvoiceList.Item(lIdx).Receptor.Rfc)
                        If lClienteInfo Is Nothing OrElse String.IsNullOrEmpty(lClienteInfo.CveCtaContable) Then
                            Throw New Exception(String.Format("No se encontró el Cliente [{0}] en catálogo o no cuenta con cuenta por cobrar", lSourceInvoiceList.Item(lIdx).Receptor.Rfc))
                        End If
                        ' The outstanding balance comes from the external ledger, keyed by the
                        ' client's receivable account and the invoice folio number.
                        Dim lSaldoFactura As Double = CType(New DefaultBooks.CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(lClienteInfo.CveCtaContable, lSourceInvoiceList.Item(lIdx).FolioNumber), Double)
                        ' An empty cxcFolioPoliza or "0" means the invoice has no posting in the
                        ' external ledger, so it cannot be paid.
                        If String.IsNullOrEmpty(lSourceInvoiceList.Item(lIdx).cxcFolioPoliza) OrElse lSourceInvoiceList.Item(lIdx).cxcFolioPoliza = "0" Then
                            Throw New Exception(String.Format("No se datos de la contabilidad externa para el folio [{0}]", lSourceInvoiceList.Item(lIdx).FolioNumber))
                        End If
                        ' A balance of zero or less means nothing is owed, for example an invoice
                        ' already fully paid.
                        If lSaldoFactura <= 0 Then
                            Throw New Exception("El Folio No tiene saldo en nuestras Cuentas por Cobrar")
                        End If
                    End If
                    ' Mode 2 looks the client up by RFC plus trade name.
                    If gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                        Dim lClienteInfoDorlaTix As DefaultBooks.CLS_ClientInfo = Nothing
                        Dim lBLWelveVex As New CLS_ContabilizaBAL
                        lClienteInfoDorlaTix = lBLWelveVex.GetClient(lSourceInvoiceList.Item(lIdx).Receptor.Rfc, lSourceInvoiceList.Item(lIdx).Receptor.NombreComercial)
                        If lClienteInfoDorlaTix Is Nothing Then
                            Throw New Exception("No se encontro el Cliente [" & lSourceInvoiceList.Item(lIdx).Receptor.Rfc & "] en catalogo o no cuenta con cuenta por cobrar [" & lSourceInvoiceList.Item(lIdx).FolioSerie & lSourceInvoiceList.Item(lIdx).FolioNumber)
                        End If
                        Dim lCveCtaContableDorlaTix As String = String.Empty
                        ' For MXN the client's own account is used, and a missing account is fatal
                        ' only when CFDVersion is V40. For currencies other than MXN and USD the
                        ' account key stays empty when the balance is queried.
                        If lSourceInvoiceList.Item(lIdx).Moneda = "MXN" Then
                            If String.IsNullOrEmpty(lClienteInfoDorlaTix.CveCtaContable) AndAlso gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.V40 Then
                                Throw New Exception("No se encontro el Cliente [" & lClienteInfoDorlaTix.RFC & "] en catalogo o no cuenta con cuenta por cobrar [" & lSourceInvoiceList.Item(lIdx).FolioSerie & lSourceInvoiceList.Item(lIdx).FolioNumber)
                            End If
                            lCveCtaContableDorlaTix = lClienteInfoDorlaTix.CveCtaContable
                        End If
                        Dim lWelveVexMonedasExtrangeras As String
                        If lSourceInvoiceList.Item(lIdx).Moneda = "USD" Then
                            ' A non-empty result lists the dollar accounts that are not
                            ' configured, and that list is put into the error message.
                            lWelveVexMonedasExtrangeras = lBLWelveVex.ValidaCuentasConfiguradasDolares(lClienteInfoDorlaTix.RFC, lClienteInfoDorlaTix.NombreComercial)
                            If Not String.IsNullOrEmpty(lWelveVexMonedasExtrangeras) Then
                                Throw New Exception("No se encontraron las cuentas configuradas para Dólares: " & lWelveVexMonedasExtrangeras & " en Datos Operativos - Contabilidad - Cuenta Contable por Moneda [" & lClienteInfoDorlaTix.RFC & "] en catalogo o no cuenta con cuenta por cobrar [" & lSourceInvoiceList.Item(lIdx).FolioSerie & lSourceInvoiceList.Item(lIdx).FolioNumber)
                            End If
                            lCveCtaContableDorlaTix = lBLWelveVex.ObtenClienteCveCtaContableMonedaExtranjera(lClienteInfoDorlaTix.RFC, lClienteInfoDorlaTix.NombreComercial)
                        End If
                        Dim lSaldoFactura As Double = CType(New DefaultBooks.CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(lCveCtaContableDorlaTix, lSourceInvoiceList.Item(lIdx).FolioNumber), Double)
                        If String.IsNullOrEmpty(lSourceInvoiceList.Item(lIdx).cxcFolioPoliza) OrElse lSourceInvoiceList.Item(lIdx).cxcFolioPoliza = "0" Then
                            Throw New Exception(String.Format("No se datos de la contabilidad externa para el folio [{0}]", lSourceInvoiceList.Item(lIdx).FolioNumber))
                        End If
                        If lSaldoFactura <= 0 Then
                            Throw New Exception("El Folio No tiene saldo en nuestras Cuentas por Cobrar")
                        End If
                    End If

                Next

                ' Payment generation runs only when there are invoices and GenerarPagoGSM_copiaFrm
                ' returns True. If it returns False, nothing is reported.
                If lSourceInvoiceList IsNot Nothing AndAlso lSourceInvoiceList.Count > 0 AndAlso lForm.GenerarPagoGSM_copiaFrm(lSourceInvoiceList, lOperacionSaved, lbProcessDorlaTix, 0) Then

                    ' Events are re-enabled before the click, so bbiAuxiliar's handler is not
                    ' skipped by the guard flag.
                    bEnableEvents = True
                    bbiAuxiliar.PerformClick()

                    ' The wait form is closed before the modal message box so it does not cover
                    ' the message.
                    If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

                    ' When lOperacionSaved is Nothing, both the operation text and the policy
                    ' number are empty, so the message reduces to "Se generó la Poliza No..".
                    Dim lFolioOperacion = If(lOperacionSaved IsNot Nothing, String.Format(" de la Operacion de Pago Serie {0} Folio {1}", lOperacionSaved.FolioSerie, lOperacionSaved.FolioNumber), String.Empty)
                    MessageBox.Show(String.Format("Se generó la Poliza No.{0}{1}.", If(lOperacionSaved IsNot Nothing, lOperacionSaved.cxcFolioPoliza, String.Empty), lFolioOperacion), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If


			Catch ex As Exception
				' Any validation or generation exception ends the run here, showing only its
				' message text.
				MessageBox.Show(ex.Message)
			Finally
				' This cleanup runs on success and on failure alike: it clears the status text,
				' closes any wait form still open, resets the cursor and re-enables events.
				SetProgramMessage(String.Empty)
				If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
				Cursor = Cursors.Default
				bEnableEvents = True
			End Try
		End If
	End Sub

End Class
#End If
