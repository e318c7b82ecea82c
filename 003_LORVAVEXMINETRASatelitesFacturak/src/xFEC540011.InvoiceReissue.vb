' Reissues one invoice selected in the grid. The handler confirms the action and checks the
' selection and the period, then loads the stored comprobante and its series, and continues only
' for the two configuration/version pairs it tests. The operation is copied with
' CopyOperationRefacturacion, reloaded through CLS_OperacionBAL, given the current date and
' checked against client and product ledger accounts under accounting process 0 or 2. A new CFDI
' is then generated, optionally printed, mailed and posted, and a credit note follows when the
' relation type is "04". The original comprobante is then saved pointing to the copy, and
' bEnableEvents, the splash form and the cursor are form state set at the start and restored in
' Finally.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_OperacionBAL

Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private Sub btn_Duplicar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Runs only while bEnableEvents is True and clears it at once, so a click that arrives
        ' while processing is ignored. The Finally block sets it back on every exit path,
        ' including each Exit Sub inside the Try.
        If bEnableEvents Then
            bEnableEvents = False
            ' lOperacionIdRef receives the Id of the copied operation and is used to reload it, in
            ' messages and to mark the original. lResult stays 0 until a CFDI or credit note is
            ' generated, and it gates posting and the summary message.
            Dim lOperacionId, lOperacionIdRef, lSerieId, lResult As Integer
            Dim gOperationRet As CLS_ComprobanteInfo
            Dim SerieFactura As String
            Dim mMensajeContabiliza As String
            Dim cntContabilidad As Integer

            ' Starts at the default Date value. It is overwritten with the invoice's original date
            ' before the copy and with Now after it.
            Dim dFechaCreacion As Date = CDate(Nothing)
            ' mesCopy and yearCopy default to the current period and are replaced from project
            ' variables before the cut-off comparison against the new invoice date.
            Dim mesCopy As Integer = Now.Month
            Dim yearCopy As Integer = Now.Year
            Dim xRfc As String = String.Empty
            ' xValidaCtaCliente turns False when a product line lacks a ledger account under
            ' process 0. That sends the operation to the missing-account message instead of CFDI
            ' generation. validaCuentaAddenda only changes the summary text.
            Dim xValidaCtaCliente As Boolean = True

            Dim validaCuentaAddenda As Boolean = False
            Dim xSerie As New CLS_SerieInfo
            Dim gOperationBAL As New CLS_OperacionBAL

            ' Exit Sub inside this Try still passes through Finally, so the cursor, splash form,
            ' status message and event flag are restored on every early exit.
            Me.Cursor = Cursors.WaitCursor
            Try
                ' The es-MX culture supplies the Spanish month name, and ToTitleCase capitalizes
                ' it for the period warning.
                Dim formatInfoCulture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("es-Mx", False)
                Dim dtfCulture As System.Globalization.DateTimeFormatInfo = formatInfoCulture.DateTimeFormat
                Dim cfgManager As CLS_TipoComprobanteBAL
                Dim xClientBAL As New eBOOK.BusinessLayer.DefaultBooks.Client
                Dim cliInfo As eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
                Dim xMonthName = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(dtfCulture.GetMonthName(DateAndTime.Month(Now)))

                ' Cancel leaves before the splash form is shown, and Finally still resets the
                ' event flag.
                If System.Windows.Forms.MessageBox.Show($"Está por duplicar un Comprobante. ¿Desea Continuar?", "Facturación desde un Comprobante", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub

                If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()

                SplashScreenManager1.SetWaitFormDescription("Verificando parámetros...")
                SetProgramMessage("Verificando Selección...")

                ' Exactly one row must be selected. With more than one, the selection is cleared
                ' so the user picks again.
                If grdComprobantes.SelectedCount = 0 Then
                    System.Windows.Forms.MessageBox.Show("No ha seleccionado ningún Comprobante para Duplicar.", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf grdComprobantes.SelectedCount > 1 Then
                    System.Windows.Forms.MessageBox.Show($"Para esta operación sólo puede seleccionar un Comprobante", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    grdComprobantes.ClearSelection()
                    Exit Sub
                End If

                ' Both checks above exit unless exactly one row is selected, so this count is 1
                ' and both For loops run a single time. Reads through GetSelectedRow(0) therefore
                ' return the same row as GetSelectedRow(counter).
                cntContabilidad = grdComprobantes.SelectedCount

                ' Blocks earlier months of the current year and any period in an earlier year.
                ' cTE_MONTH.Text is converted to a number for the comparison,
                ' so a non-numeric month raises and the outer handler shows the error.
                If ((cTE_MONTH.Text < Month(Now)) And (Convert.ToInt32(cTE_YEAR.Value) = Year(Now))) Or (Convert.ToInt32(cTE_YEAR.Value) < Year(Now)) Then
                    ' No copy has been made when this exits, so nothing needs undoing.
                    MessageBox.Show($"No se pueden copiar documentos de meses anteriores al mes de {xMonthName}.", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                SplashScreenManager1.SetWaitFormDescription("Obteniendo datos de facturación...")
                SetProgramMessage("Aplicando parámetros...")

                Dim gComprobanteInfo As New CLS_ComprobanteInfo
                Dim gComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                Dim SerieBAL As New BusinessLayer.CLS_SerieBAL

                For counter As Integer = 0 To cntContabilidad - 1

                    ' ComprobanteId and SerieId identify the stored comprobante. The other columns
                    ' give the totals, order number, series name and version flags, read straight
                    ' from the grid row.
                    lOperacionId = CType(CType(grdComprobantes.GetSelectedRow(counter), DataRowView).Item("ComprobanteId"), Integer)
                    lSerieId = CInt(CType(grdComprobantes.GetSelectedRow(counter), DataRowView).Item("SerieId"))
                    ' Total and TotalConceptos go through ToString, CDec and then Double. A value
                    ' that does not convert raises into the outer handler.
                    Dim Total_Comprobante = Convert.ToDouble(CDec(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("Total").ToString()))
                    Dim Total_Concepto = Convert.ToDouble(CDec(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("TotalConceptos").ToString()))
                    Dim NumeroOrden = CStr(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("NumeroOrden").ToString())
                    SerieFactura = CStr(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("Serie").ToString())
                    Dim xCFDVersion = CStr(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("Version").ToString())
                    Dim gOperationComprobanteCFDI = CBool(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("ComprobanteCFDI"))
                    Dim gOperationComprobanteCBB = CBool(CType(grdComprobantes.GetSelectedRow(0), DataRowView).Item("ComprobanteCBB"))
                    gComprobanteInfo.Id = lOperacionId
                    gComprobanteInfo.ComprobanteBookId = lSerieId
                    ' GetComprobante's result replaces the probe object that carried only Id and
                    ' ComprobanteBookId. gComprobanteOriginal keeps that result for the save at
                    ' the end, because gComprobanteInfo is later set to Nothing and then to the
                    ' new CFDI.
                    gComprobanteInfo = gComprobanteBAL.GetComprobante(gComprobanteInfo)
                    Dim gComprobanteOriginal As CLS_ComprobanteInfo = gComprobanteInfo

                    dFechaCreacion = gComprobanteInfo.InvoiceDate
                    ' The series is resolved by the name in the grid's Serie column. Its
                    ' OperationType selects the comprobante type checked next, and its
                    ' OmitirFactura, BookId and Serie are used later.
                    xSerie = SerieBAL.GetSeriesBySerie(SerieFactura)
                    cfgManager = New CLS_TipoComprobanteBAL

                    ' Only series whose comprobante type is Factura qualify. Anything else ends
                    ' the handler before a copy exists.
                    If cfgManager.GetTipoComprobante(CType(xSerie.OperationType, Integer)).TipoCfd <> TypeCFD.Factura Then
                        MessageBox.Show("Esta operación solo es aplicable a Comprobantes Fiscales Emitidos.", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    'Seccion que valida que un CFDI no haya sido refacturado previamente
                    If gComprobanteInfo.OpearationIdRefacturado > 0 Then
                        MessageBox.Show("Este CFDI ya fue previamente refacturado. Imposible continuar la operación.", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    SplashScreenManager1.SetWaitFormDescription("Verificando Versión y CFDIs a Refacturar...")
                    ' Two pairs pass: configuration version 4 with a "3.3" invoice, and version 5
                    ' with a "4.0" invoice. Any other pair, such as version 4 with a "4.0"
                    ' invoice, skips the whole block with no message, so nothing is copied and the
                    ' original is not marked.
                    If (gGeneralConfig.CFDVersion = 4 And
                        gComprobanteInfo.Version = "3.3") Or
                       (gGeneralConfig.CFDVersion = 5 And
                        gComprobanteInfo.Version = "4.0") Then

                        ' Rounding to cents absorbs tiny differences. Totals of 1160.004 and
                        ' 1160.00 both round to 1160.00 and pass. 1160.01 against 1160.00 stops
                        ' the reissue through Exit For, before any copy exists.
                        If Math.Round(Total_Comprobante, 2) <> Math.Round(Total_Concepto, 2) Then
                            MessageBox.Show("Se cancela el proceso de refacturación, ya que el CFDI por refacturar se encuentra descuadrado con respecto a sus conceptos. Se recomienda corregir el CFDI, para poder llevar a cabo el proceso de refacturación.", "Facturación desde un Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        Else
                            SplashScreenManager1.SetWaitFormDescription("Duplicando el comprobante fiscal...")
                            SetProgramMessage("Aplicando parámetros...")
                            ' The copy receives the original invoice date. The returned Id names
                            ' the new operation that GetOperacion reloads below and that is
                            ' written into the original at the end.
                            lOperacionIdRef = mInvoices.CopyOperationRefacturacion(cntContabilidad, lOperacionId, lSerieId, SerieFactura, "Iva0", NumeroOrden, dFechaCreacion)
                            SplashScreenManager1.SetWaitFormDescription("Duplicando el comprobante fiscal...")
                            SetProgramMessage("Cancelando el comprobante fiscal original (Refacturado)...")
                            ' From here the creation date is the current moment, and it becomes
                            ' InvoiceDate and FechaFactura of the new operation.
                            dFechaCreacion = Now
                            Dim DgResult As DialogResult = DialogResult.OK
                            cfgManager = New CLS_TipoComprobanteBAL
                            Dim varBologic2 As New eBook.BusinessLayer.InternalBooks.CLS_ProjectVariableBAL
                            Dim var2 As eBook.EntityObjects.InternalBooks.CLS_ProjectVariableInfo
                            ' The month cut-off comes from the project variable read with
                            ' ModeDefault, and the year from VAR_YEAR_COPY, both taken from
                            ' NumeroValue. When a variable is missing, the current month or year
                            ' is used, so the first day of that month is never later than Now and
                            ' the cut-off does not skip.
                            var2 = varBologic2.GetProjectVariable(MOD_eBookVariables.ModuleId, MOD_eBookVariables.ModuleId, MOD_eBookVariables.ModeDefault)

                            If var2 IsNot Nothing Then
                                mesCopy = CInt(var2.NumeroValue)
                            Else
                                mesCopy = Now.Month
                            End If

                            var2 = varBologic2.GetProjectVariable(MOD_eBookVariables.ModuleId, MOD_eBookVariables.ModuleId, MOD_eBookVariables.VAR_YEAR_COPY)
                            If var2 IsNot Nothing Then
                                yearCopy = CInt(var2.NumeroValue)
                            Else
                                yearCopy = Now.Year
                            End If

                            SplashScreenManager1.SetWaitFormDescription("Cancelando el comprobante fiscal original (Refacturado)...")

                            Dim SerieBalFolios As New BusinessLayer.CLS_SerieBAL
                            Dim ListaSeries As List(Of CLS_SerieInfo) = SerieBalFolios.GetSeriesComprobantes()
                            'Lista de series verificar Folios
                            If gGeneralConfig.CFDVersion <> 4 AndAlso gGeneralConfig.CFDVersion <> 5 Then
                                For Each item As CLS_SerieInfo In ListaSeries
                                    Dim serieinfo1 As CLS_SerieInfo = SerieBalFolios.GetSerie(item.Id)
                                    Dim Folioactual As Integer
                                    Folioactual = serieinfo1.LastFolio - (serieinfo1.LastFolio * 0.1)
                                    If Folioactual = serieinfo1.NextFolio - 1 Then
                                        MessageBox.Show($"La serie {serieinfo1.Serie.ToString.Trim()}, ha sido facturada desde el Folio: {serieinfo1.LastFolio - Folioactual}. Es necesario verificar y corregir este caso.", "Control de Folios Actuales", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                Next
                            End If

                            ' The payment-account helper gets the form's status bar item and
                            ' splash manager, so it reports through the same UI.
                            Dim recepcionPagos As CLS_RecepcionPagos
                            recepcionPagos = New CLS_RecepcionPagos With {
                                    .ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem,
                                    .SplashScreenManager1 = Me.SplashScreenManager1
                                }

                            If DgResult = DialogResult.OK Then

                                For counter2 As Integer = 0 To cntContabilidad - 1

                                    ' A series flagged OmitirFactura only shows a message and
                                    ' generates nothing. The original is still marked as reissued
                                    ' after the loop.
                                    If xSerie.OmitirFactura = True Then
                                        MessageBox.Show("La serie esta configurada para no poder facturar")
                                    Else

                                        Dim cfgTipoComprobante As CLS_TipoComprobanteInfo = cfgManager.GetTipoComprobante(CType(xSerie.OperationType, Integer))
                                        ' Reloads the copied operation by the new Id under the
                                        ' same series. Dates and comprobante type are then
                                        ' overwritten on this object before validation and
                                        ' generation.
                                        Dim gOperation As CLS_OperacionInfo = gOperationBAL.GetOperacion(xSerie, lOperacionIdRef)

                                        ' Both date fields take the same moment, so the cut-off
                                        ' below compares the new date, not the original invoice
                                        ' date.
                                        gOperation.InvoiceDate = dFechaCreacion
                                        gOperation.FechaFactura = dFechaCreacion

                                        gOperation.TipoComprobante = cfgTipoComprobante
                                        ' New Date throws for a month outside 1 to 12, which ends
                                        ' in the outer handler. If the configured period is the
                                        ' month after the current one, its first day is later than
                                        ' InvoiceDate, so the operation is flagged and skipped
                                        ' without a CFDI.
                                        If gOperation.InvoiceDate < New Date(yearCopy, mesCopy, 1) Then
                                            validaCuentaAddenda = True
                                            Continue For
                                        End If

                                        ' An IDCliente of 0 means the client is looked up by RFC
                                        ' alone. Otherwise RFC and Id are used together.
                                        If gOperation.IDCliente = 0 Then
                                            cliInfo = xClientBAL.GetClient(gOperation.Receptor.Rfc)
                                        Else
                                            cliInfo = xClientBAL.GetClient(gOperation.Receptor.Rfc, gOperation.IDCliente)
                                        End If


                                        SplashScreenManager1.SetWaitFormDescription("Aplicando configuraciones adicionales...")

                                        ' An operation with no detail lines is not validated or
                                        ' generated, and no message is shown.
                                        If gOperation.Detalle.Count > 0 Then
                                            ' Determina si gOperationInfo.OrigenClientes = Contabilidad
                                            Dim gOperationInfoOrigenCon As Boolean = gGeneralConfig.CxCContabilizaAutomatica
                                            ' The module's book document is loaded and set to
                                            ' document number 1. Its header row dtEnc.Rows(0) then
                                            ' supplies ArquitecturaSTR and MetodoSTR, so an empty
                                            ' header table raises into the outer handler.
                                            Dim xBookDOc As eBook.BusinessLayer.CLS_Book_Document = New eBook.BusinessLayer.CLS_Book_Document(New eBOOK.BusinessLayer.CLS_Book().GetBook(MOD_eBookVariables.ModuleId))

                                            ' When ArquitecturaSTR equals AQ_CONTABILIZACION (case
                                            ' ignored), posting also needs MetodoSTR to equal the
                                            ' operation's MetodoPago exactly. For example,
                                            ' MetodoSTR "PPD" with MetodoPago "PUE" turns posting
                                            ' off for this operation.
                                            xBookDOc.setNumDocto(1)
                                            ' Determina si existe Paramétrica para un Método, Clases de Documento y Tipo Origen de Clientes
                                            If String.Compare(CStr(xBookDOc.dtEnc.Rows(0).Item("ArquitecturaSTR")), Constantes.AQ_CONTABILIZACION, True) = 0 Then
                                                ' Determina si existe Paramétrica para un Método, Clases de Documento y Tipo Origen de Clientes
                                                gOperationInfoOrigenCon = String.Compare(CStr(xBookDOc.dtEnc.Rows(0).Item("MetodoSTR")), gOperation.MetodoPago, False) = 0 And gGeneralConfig.CxCContabilizaAutomatica
                                            End If
                                            ' Process 0 validates against the local chart of
                                            ' accounts; process 2 validates through the DorlaTix
                                            ' process below.
                                            If (gGeneralConfig.idCxCProcesoDeContabilizacion = 0) Then
                                                ' Version 4 always requires the client's ledger
                                                ' account, while version 5 requires it only when
                                                ' posting applies. Continue For skips generation for
                                                ' this operation but not the final save of the
                                                ' original.
                                                If String.IsNullOrEmpty(cliInfo.CveCtaContable) And (gGeneralConfig.CFDVersion = 4 Or (gGeneralConfig.CFDVersion = 5 And gOperationInfoOrigenCon)) Then
                                                    MessageBox.Show("Se requiere configurar la Cuenta Contable de la Persona " & cliInfo.RFC & " identificada en la cuenta contable del sistema de contabilización" & SerieFactura & lOperacionIdRef.ToString, "Facturación desde un Comprobante", MessageBoxButtons.OK)
                                                    Continue For
                                                ElseIf (gGeneralConfig.CFDVersion = 4 Or (gGeneralConfig.CFDVersion = 5 And gOperationInfoOrigenCon)) Then
                                                    ' Products lacking accounts are fetched once and
                                                    ' each detail line is matched by Identificacion.
                                                    ' Single quotes are doubled, so an Identificacion
                                                    ' such as O'B stays inside the quoted literal.
                                                    Dim dtSinCta As DataTable = eBook.BusinessLayer.CLS_ProductoBAL.cxc_ObtenProductosSinCuenta()
                                                    Dim drs1() As DataRow
                                                    For xCont = 0 To gOperation.Detalle.Count - 1
                                                        ' Identificacion is placed quoted in the filter,
                                                        ' so it is read as text in a DataTable.Select
                                                        ' expression.
                                                        drs1 = dtSinCta.Select("Identificacion = '" + gOperation.Detalle(xCont).Identificacion.ToString.Replace("'", "''") + "' And (IngresoCtaContable = '' or EgresoCtaContable = '' or IVATrasladoCtaContable = '' or IVATrasladoCtaContable = '' or  ISRRetencionCtaContable = '' or IVARetencionCtaContable = '' or IEPSCtaContable = '')")
                                                        ' Any match flags the operation: xValidaCtaCliente
                                                        ' goes False and xRfc keeps the Identificacion of
                                                        ' the last matching line, which the message at the
                                                        ' end of this block reports.
                                                        If Not IsNothing(drs1) Then
                                                            If drs1.Length > 0 Then
                                                                xRfc = gOperation.Detalle(xCont).Identificacion.ToString
                                                                xValidaCtaCliente = False
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If

                                            ' Runs only when posting applies and process 2 is
                                            ' configured. A missing DorlaTix client, a missing
                                            ' account or any product without accounts skips
                                            ' generation through Continue For.
                                            If gOperationInfoOrigenCon = True AndAlso gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then

                                                Dim cnt_SM As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                                                cnt_SM = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL()
                                                cliInfo = Nothing
                                                ' From here cliInfo comes from the DorlaTix lookup,
                                                ' not from the client read earlier.
                                                cliInfo = cnt_SM.GetClient(gOperation.Receptor.Rfc, gOperation.Receptor.NombreComercial)
                                                If (cliInfo Is Nothing) Then
                                                    MessageBox.Show("No esta configurada la Persona: " & gOperation.Receptor.Rfc & " - " & gOperation.Receptor.NombreComercial & " en la cuenta contable del sistema de contabilización" & SerieFactura & lOperacionIdRef.ToString, "Facturación desde un Comprobante", MessageBoxButtons.OK)
                                                    Continue For
                                                End If
                                                ' MXN requires the client's CveCtaContable under the
                                                ' same version rule as process 0. USD relies on
                                                ' ValidaCuentasConfiguradasDolares, whose non-empty
                                                ' text lists what is missing. Other currency codes
                                                ' skip both checks and go straight to the product
                                                ' check.
                                                If gOperation.Moneda = "MXN" Then


                                                    If String.IsNullOrEmpty(cliInfo.CveCtaContable) And (gGeneralConfig.CFDVersion = 4 Or (gGeneralConfig.CFDVersion = 5 And gOperationInfoOrigenCon)) Then
                                                        MessageBox.Show("Se requiere configurar la Cuenta Contable de la Persona " & cliInfo.RFC & " identificada en la cuenta contable del sistema de contabilización" & SerieFactura & lOperacionIdRef.ToString, "Facturación desde un Comprobante", MessageBoxButtons.OK)
                                                        Continue For
                                                    End If
                                                End If
                                                If gOperation.Moneda = "USD" Then
                                                    Dim mensaje As String = cnt_SM.ValidaCuentasConfiguradasDolares(cliInfo.RFC, cliInfo.NombreComercial)
                                                    If Not String.IsNullOrEmpty(mensaje) Then
                                                        MessageBox.Show("Se requiere configurar la Cuenta Contable de la Persona para moneda a Dólares: " & mensaje & ", de la Persona: " & cliInfo.RFC & " identificada en la cuenta contable del sistema de contabilización" & SerieFactura & lOperacionIdRef.ToString, "Facturación desde un Comprobante", MessageBoxButtons.OK)
                                                        Continue For
                                                    End If
                                                End If
                                                'Producto Expension
                                                Dim mensajePrd As String = String.Empty
                                                ' Every detail line is checked before deciding, so
                                                ' one message lists all products without accounts.
                                                ' Two unconfigured products, for example, give two
                                                ' sentences in a single box, and the operation is
                                                ' skipped.
                                                For xCont = 0 To gOperation.Detalle.Count - 1
                                                    Dim NoProdString As String = gOperation.Detalle(xCont).Identificacion.ToString.Trim()
                                                    Dim MensajeSM As Object = cnt_SM.ValidaProductosSin2cuentas(NoProdString)

                                                    If Not String.IsNullOrEmpty(MensajeSM) Then

                                                        mensajePrd += $"El producto {NoProdString} no cuenta con la(s) cuenta(s) contable(s): {MensajeSM} para el Número de orden:{SerieFactura}{lOperacionIdRef}."

                                                    End If
                                                Next
                                                If Not String.IsNullOrEmpty(mensajePrd) Then
                                                    MessageBox.Show(mensajePrd, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    Continue For
                                                End If
                                            End If

                                            ' This is False only when process 0 found a detail
                                            ' line without accounts. In that case the operation
                                            ' goes to the message in the Else branch instead of
                                            ' generation.
                                            If xValidaCtaCliente Then

                                                SplashScreenManager1.SetWaitFormDescription("Buscando Addenda...")
                                                ' The addenda is chosen by receptor RFC, operation
                                                ' type and order number, and passed to CFDI
                                                ' generation.
                                                Dim gAddenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(gOperation.Receptor.Rfc, CStr(gOperation.TipoComprobante.TipoOperacion), gOperation.NumeroOrden)

                                                ' Version 4 always asks about payment setup. Version
                                                ' 5 asks only for a Factura paid "PPD" that is
                                                ' posted to accounting.
                                                If (gGeneralConfig.CFDVersion = 4 Or
                                                       (gGeneralConfig.CFDVersion = 5 AndAlso gOperation.TipoComprobante.TipoCfd = TypeCFD.Factura AndAlso gOperation.MetodoPago = "PPD" AndAlso
                                                       gOperationInfoOrigenCon)) Then
                                                    Dim gEstatusCta = New eBook.BusinessLayer.DefaultBooks.CLS_CuentaContableBAL().GetCuentaInfo(cliInfo.CveCtaContable)

                                                    ' A missing client account ends the handler under
                                                    ' process 0 in any currency, and under process 2
                                                    ' only for MXN, leaving the original unmarked. A USD
                                                    ' operation under process 2 continues without it.
                                                    If IsNothing(gEstatusCta) AndAlso gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                                                        MessageBox.Show($"No se encontró la cuenta del cliente {cliInfo.CveCtaContable}.")
                                                        Exit Sub
                                                    ElseIf gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                                                        If gOperation.Moneda = "MXN" AndAlso IsNothing(gEstatusCta) Then
                                                            MessageBox.Show($"No se encontró la cuenta del cliente {cliInfo.CveCtaContable}.")
                                                            Exit Sub
                                                        End If
                                                    End If
                                                    ' Yes sets GenPago, and if the operation has no
                                                    ' payment account the user must pick one. Declining
                                                    ' the pick exits without generating anything.
                                                    Dim mValorRetorno = MessageBox.Show("¿Desea generar Pago de un nuevo Documento?", "Facturación desde Operaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                    If mValorRetorno = Windows.Forms.DialogResult.Yes Then
                                                        gOperation.GenPago = True
                                                        If String.IsNullOrEmpty(gOperation.CveCtaContablePago) Then
                                                            ' This ButtonEdit is not placed on the form.
                                                            ' AyudaCuentasPago receives it, and its EditValue is
                                                            ' read back as the chosen bank account.
                                                            Dim ctaBancoBtn As New DevExpress.XtraEditors.ButtonEdit
                                                            recepcionPagos.AyudaCuentasPago(ctaBancoBtn)
                                                            If Not IsNothing(ctaBancoBtn.EditValue) Then
                                                                gOperation.CveCtaContablePago = ctaBancoBtn.EditValue
                                                            Else
                                                                MessageBox.Show("Se requiere seleccionar la Cuenta Bancaria.")
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    Else
                                                        gOperation.GenPago = False
                                                    End If
                                                End If


                                                ' Cleared first, so the IsNothing test below
                                                ' reflects only this generation attempt.
                                                gComprobanteInfo = Nothing

                                                Try
                                                    SplashScreenManager1.SetWaitFormDescription("Generando Comprobante Fiscal Electrónico...")
                                                    gComprobanteInfo = gOperationBAL.CreateCfdWithLorvavexLibrary2(gOperation, gAddenda)
                                                Catch xexception As Exception
                                                    ' Only the receptor-limit error is retried, once,
                                                    ' with m_ErrorLimites set on the BAL, and a failing
                                                    ' retry reaches the outer handler. Any other error
                                                    ' is shown and ends the handler with the original
                                                    ' unmarked.
                                                    If xexception.Message.Contains("Comprobante sobrepasa el monto autorizado al receptor para este periodo") Then
                                                        gOperationBAL.m_ErrorLimites = True
                                                        gComprobanteInfo = gOperationBAL.CreateCfdWithLorvavexLibrary2(gOperation, gAddenda)
                                                    Else
                                                        MessageBox.Show(xexception.Message, "Facturación desde Operaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        Exit Sub
                                                    End If
                                                End Try

                                                If Not IsNothing(gComprobanteInfo) Then
                                                    ' The flags map to PrintAndSendByMail calls. Both
                                                    ' set gives (True, True), sending only gives (False,
                                                    ' True), and printing only gives (True, False). With
                                                    ' neither set, the CFDI is neither printed nor
                                                    ' mailed.
                                                    If gGeneralConfig.SeEnviaAlGenerar = True Or gGeneralConfig.SeImprimeAlGenerar = True Then
                                                        'Operacion en lote por programacion de comprobantes
                                                        If gGeneralConfig.SeEnviaAlGenerar = True And gGeneralConfig.SeImprimeAlGenerar = True Then
                                                            gComprobanteBAL.PrintAndSendByMail(gComprobanteInfo, True, True)
                                                        Else
                                                            If gGeneralConfig.SeEnviaAlGenerar = True Then
                                                                gComprobanteBAL.PrintAndSendByMail(gComprobanteInfo, False, True)
                                                            Else
                                                                gComprobanteBAL.PrintAndSendByMail(gComprobanteInfo, True, False)
                                                            End If
                                                        End If
                                                    End If
                                                    ' A successful generation sets lResult, which
                                                    ' enables posting here and the summary message
                                                    ' later.
                                                    lResult = 1
                                                End If

                                                If lResult > 0 Then
                                                    If gOperationInfoOrigenCon = True Then

                                                        ' Contabilizamos el CFD de Refacturación

                                                        SplashScreenManager1.SetWaitFormDescription("Aplicando parámetros...")

                                                        ' Process 0 posts through
                                                        ' Procesos.CLS_ContabilizaBAL and process 2 through
                                                        ' its DorlaTix counterpart. Both look up the new
                                                        ' invoice by series and folio.
                                                        If (gGeneralConfig.idCxCProcesoDeContabilizacion = 0) Then

                                                            ' Process 0 path: the new invoice is found by series
                                                            ' and by its FolioNumber passed as text. It is
                                                            ' posted as "FC" when the series type is Factura,
                                                            ' and the returned text is shown to the user.
                                                            Dim xContabiliza As String = String.Empty
                                                            Dim ContabilizaBal As Procesos.CLS_ContabilizaBAL
                                                            ContabilizaBal = New Procesos.CLS_ContabilizaBAL()

                                                            ' FOLIO del CFD ya generado anteriormente 
                                                            Dim xDocFO As eBook.BusinessLayer.CLS_Book_Document
                                                            Dim xBookIDFO As Integer = xSerie.BookId
                                                            Dim xFolioFO As String = gOperation.FolioNumber
                                                            xDocFO = ContabilizaBal.ObtenInfoFACTURA(xSerie.Serie, xFolioFO)
                                                            Dim cfgFC As eBook.BusinessLayer.CLS_Book_Document

                                                            Dim cfgManagerFC As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL()
                                                            Dim cfgTipoComprobanteFC As CLS_TipoComprobanteInfo = cfgManagerFC.GetTipoComprobante(CType(xSerie.OperationType, Integer))

                                                            Dim xIdBook As Integer
                                                            If cfgTipoComprobanteFC.TipoCfd = TypeCFD.Factura Then
                                                                xContabiliza = ContabilizaBal.ContabilizaFactura("FC", xDocFO)
                                                                MessageBox.Show("Información de Contabilidad " & xContabiliza, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            End If

                                                        ElseIf (gGeneralConfig.idCxCProcesoDeContabilizacion = 2) Then

                                                            Dim xContabiliza As String = String.Empty
                                                            Dim ContabilizaBal As Procesos.DorlaTix.CLS_ContabilizaBAL
                                                            ' Process 2 path: the same lookup and "FC" posting
                                                            ' through the DorlaTix class, with the folio passed
                                                            ' as an Integer.
                                                            ContabilizaBal = New Procesos.DorlaTix.CLS_ContabilizaBAL()

                                                            ' FOLIO del CFD ya generado anteriormente 
                                                            Dim xDocFO As eBook.BusinessLayer.CLS_Book_Document
                                                            Dim xBookIDFO As Integer = xSerie.BookId
                                                            Dim xFolioFO As Integer = gOperation.FolioNumber
                                                            xDocFO = ContabilizaBal.ObtenInfoFACTURA(xSerie.Serie, xFolioFO)
                                                            Dim cfgFC As eBook.BusinessLayer.CLS_Book_Document

                                                            Dim cfgManagerFC As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL()
                                                            Dim cfgTipoComprobanteFC As CLS_TipoComprobanteInfo = cfgManagerFC.GetTipoComprobante(CType(xSerie.OperationType, Integer))

                                                            Dim xIdBook As Integer
                                                            If cfgTipoComprobanteFC.TipoCfd = TypeCFD.Factura Then
                                                                xContabiliza = ContabilizaBal.ContabilizaFactura("FC", xDocFO)
                                                                MessageBox.Show("Información de Contabilidad " & xContabiliza, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            End If
                                                        End If

                                                    End If

                                                End If

                                                ' A new Factura whose TipoRelacionCFDIRelacionado is
                                                ' "04" also produces a credit note. The relation
                                                ' status is set on the new comprobante,
                                                ' CreateNotaByComprobante builds the note operation,
                                                ' and the note is generated, printed and mailed
                                                ' under the same flags.
                                                Dim cfgTipoComprobante2 As CLS_TipoComprobanteInfo = cfgManager.GetTipoComprobante(CType(xSerie.OperationType, Integer))

                                                If cfgTipoComprobante2.TipoCfd = TypeCFD.Factura And gOperation.TipoRelacionCFDIRelacionado = "04" Then
                                                    Dim cDocumentoRelacionBAL As New CLS_DocumentoRelacionBAL
                                                    Dim gNota As New CLS_OperacionInfo
                                                    cDocumentoRelacionBAL.SetEstatusRelacion(gComprobanteInfo, True)
                                                    gNota = cDocumentoRelacionBAL.CreateNotaByComprobante(gComprobanteInfo)
                                                    If Not IsNothing(gNota) Then
                                                        Dim gAddendaNota As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(gNota.Receptor.Rfc, CStr(gNota.TipoComprobante.TipoOperacion), gNota.NumeroOrden)

                                                        ' The note gets its own addenda, looked up from the
                                                        ' note's receptor, type and order number.
                                                        Dim gComprobanteNotaInfo As CLS_ComprobanteInfo = gOperationBAL.CreateCfdWithLorvavexLibrary2(gNota, gAddendaNota)
                                                        If Not IsNothing(gComprobanteNotaInfo) Then
                                                            If gGeneralConfig.SeEnviaAlGenerar = True Or gGeneralConfig.SeImprimeAlGenerar = True Then
                                                                'Operacion en lote por programacion de comprobantes
                                                                If gGeneralConfig.SeEnviaAlGenerar = True And gGeneralConfig.SeImprimeAlGenerar = True Then
                                                                    gComprobanteBAL.PrintAndSendByMail(gComprobanteNotaInfo, True, True)
                                                                Else
                                                                    If gGeneralConfig.SeEnviaAlGenerar = True Then
                                                                        gComprobanteBAL.PrintAndSendByMail(gComprobanteNotaInfo, False, True)
                                                                    Else
                                                                        gComprobanteBAL.PrintAndSendByMail(gComprobanteNotaInfo, True, False)
                                                                    End If
                                                                End If
                                                            End If
                                                            lResult = 1

                                                        End If

                                                        'NCA 8 AEX2
                                                        If gOperationInfoOrigenCon = True Then

                                                            ' When posting applies, the note is found by its
                                                            ' series and folio and posted with
                                                            ' ContabilizaNotaDeCredito and Constantes.CF, using
                                                            ' Procesos.CLS_ContabilizaBAL.
                                                            Dim xContabiliza As String = String.Empty

                                                            Dim ContabilizaBal As New Procesos.CLS_ContabilizaBAL()

                                                            Dim xBookIDNCA As Integer = gNota.Serie.BookId
                                                            Dim xFolioNCA As Integer = gNota.FolioNumber
                                                            Dim xOpAnticipo As CLS_OperacionInfo

                                                            ' Contabilizamos NCA
                                                            Dim xDocNCA As eBook.BusinessLayer.CLS_Book_Document
                                                            xDocNCA = ContabilizaBal.ObtenInfoFACTURA(gNota.Serie.Serie, xFolioNCA)
                                                            xContabiliza = ContabilizaBal.ContabilizaNotaDeCredito(Constantes.CF, xDocNCA, Nothing, String.Empty)
                                                            MessageBox.Show("Información de Contabilidad " & xContabiliza, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        End If

                                                    End If
                                                End If

                                            Else
                                                ' Reached when a product line lacked accounts under
                                                ' process 0. xRfc holds that line's Identificacion.
                                                MessageBox.Show("Se requiere configurar la Cuenta Contable de la Persona " & xRfc & " identificada en el Número de Orden:" & SerieFactura & lOperacionIdRef.ToString, "Facturación desde un Comprobante", MessageBoxButtons.OK)
                                            End If


                                        End If
                                    End If

                                Next

                            End If

                            SplashScreenManager1.SetWaitFormDescription("Finalizado...")
                            ' The summary appears only when no product account was missing and at
                            ' least one CFDI or note was generated.
                            If xValidaCtaCliente = True And lResult > 0 Then
                                Dim mensajeSalida As String = "Se han generado: "
                                Dim tipoOperacion As String = String.Empty
                                Dim mensajeNotas As String = String.Empty

                                ' validaCuentaAddenda replaces the opening text with a notice that
                                ' only the issue date was duplicated.
                                If validaCuentaAddenda Then
                                    mensajeSalida = "No se ha generado ningun CFDI, Solo se duplico la fecha de emisión  para su uso futuro"
                                End If
                                If gGeneralConfig.CFDVersion = 0 OrElse gGeneralConfig.CFDVersion = 2 Then
                                    tipoOperacion = " Michoacan "
                                ElseIf gGeneralConfig.CFDVersion = 1 OrElse gGeneralConfig.CFDVersion = 3 Then
                                    If gGeneralConfig.CFDIEnProduccion = False Then
                                        tipoOperacion = " Pruebas "
                                        mensajeNotas = " Todavia no tiene acceso a documentos reales."
                                        GoTo salirCicloCFDi
                                    End If
                                End If
                                If gGeneralConfig.CFDVersion = 1 OrElse gGeneralConfig.CFDVersion = 3 Then
                                    If gGeneralConfig.CFDIEnProduccion = True Then
                                        tipoOperacion = " Pruebas "
                                    End If
                                End If
salirCicloCFDi:
                                ' The flag is turned back on before the programmatic click on
                                ' btn_Buscar, and Finally sets it again afterwards.
                                bEnableEvents = True
                                btn_Buscar.PerformClick()
                                MessageBox.Show($"{mensajeSalida}{tipoOperacion}.{mensajeNotas}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            ' gComprobanteOriginal holds the invoice being reissued, as loaded
                            ' before the copy. It is saved carrying the copied operation's Id, which is the
                            ' value the earlier reissue check tests for being above zero.
                            gComprobanteOriginal.OpearationIdRefacturado = lOperacionIdRef
                            ' Reached after the inner loop whenever the copy was made, even when a
                            ' Continue For skipped generation. An Exit Sub or an exception before
                            ' this point leaves the original unmarked, so it can be reissued
                            ' again.
                            gComprobanteBAL.Save(gComprobanteOriginal)
                        End If
                    End If
                Next

            Catch ex As Exception
                ' Errors not handled inside, such as a failed conversion from the grid or a failed
                ' limit retry, are only shown. Finally then restores the UI.
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage(String.Empty)
                ' The splash form is closed only if it is visible, because some exits happen
                ' before it is shown.
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If
    End Sub
End Class
