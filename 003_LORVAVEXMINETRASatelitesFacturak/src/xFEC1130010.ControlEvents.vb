' Runs a payment-complement capture form. On load it sets up an empty payment operation and the
' complement and related-document tables, and defaults the period to the current month. The search
' lists the issued invoices of the chosen year and month. It drops those in a payment series and
' those with no accounts-receivable posting, then binds the rest to the grid. Adding a complement
' checks the single checked receipt and each invoice's client, posting and balance, then creates
' or updates a payment in listaPagos, keyed by the receipt's Id. The generate command turns all
' collected payments into one voucher, optionally posts a policy, saves and links the payments and
' the operation, and closes the form.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms.Common

Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region " Variables "
    Private p As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Order number passed together with Fuebaja to the CFDI 3.3 queries that filter by operation.
    ''' </summary>
    Private numeroOrden As String

    ''' <summary>
    ''' Set from the checked receipt row's Id when a complement is added, and read again when the
    ''' voucher is generated to pick that receipt's label; holds the Integer default of 0 until
    ''' then.
    ''' </summary>
    Private idPagoSeleccionado As Integer
#End Region

#Region " Eventos De Controles "

    ''' <summary>
    ''' Builds the placeholder operation and both tables before the controls and the check-mark
    ''' selectors. An exception stops the remaining steps and is only reported, so the form can
    ''' still open with part of this setup undone.
    ''' </summary>
    Private Sub xFEC1130010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim rDB = New CLS_RecepcionPagosBAL
            ' Placeholder with every text argument empty; BarButtonItem1_ItemClick replaces it
            ' with an operation built from the first sale operation's data.
            OperacionPago = rDB.CreateOperacionPago(String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)
            CreacionDtComplementos()
            CreacionDtDocumentosRelacionados()
            InitControls()
            ' The period defaults to the current year and the month's name text; the search turns
            ' that text back into a month number through GetMonthNumber.
            Me.SpinEditAnio.Value = Now.Year
            Me.ComboBoxEditMes.Text = MonthName(Now.Month)
            ' The first selector is cleared after every search and after a payment is added; the
            ' second drives AddComplemento_Click, which requires exactly one checked row in it.
            gridCheckMarksSelection1 = New GridCheckMarksSelection(GridView3)
            gridCheckMarksSelection2 = New GridCheckMarksSelection(Grd_Partidas_CFDI_DatosGeneralesComplemento)
            FormNameBarStaticItem.Caption = Name
            UserNameBarStaticItem.Caption = PROCNASA.[GLOBAL].CONFIG.Username
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo inicializar la forma. {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a complement row and rebinds the grid to DtComplementos so the new row is shown.
    ''' </summary>
    Private Sub ShowComplementos_Click(sender As Object, e As EventArgs)
        Try
            AgregarNuevoComplemento()
            GridControl_DatosGeneralesComplemento.DataSource = DtComplementos
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Minetra", MessageBoxButtons.OK)
        End Try
    End Sub

#Region " Timbrado De CFDI "
    ''' <summary>
    ''' bEnableEvents is switched off for the whole run, so clicks that arrive while it is false do
    ''' nothing; the Finally block switches it back on and restores the cursor on every path.
    ''' </summary>
    Private Sub SearchComprobantes_Click(sender As Object, e As EventArgs)
        Dim year As Integer
        Dim mes As String
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription("Procesando Query para consultar documentos...")
                '-------------------------------------------------------
                Dim _ComprobanteBAL = New CLS_ComprobanteBAL
                year = Convert.ToInt32(SpinEditAnio.Value)
                mes = GetMonthNumber(ComboBoxEditMes.Text)
                ' Years up to 2008 are rejected, so 2008 stops here and 2009 goes on; Exit Sub
                ' inside the Try still runs the Finally block, which closes the wait form and
                ' re-enables events.
                If year <= 2008 Then
                    MessageBox.Show("El CFDI no es válido para años anteriores a 2009.", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf mes <= 0 Then
                    MessageBox.Show("El CFDI no es válido para meses sin definir.", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The general configuration is loaded once and cached in gGeneralConfig, which
                ' AddComplemento_Click also reuses.
                If gGeneralConfig Is Nothing Then
                    Dim _General As New CLS_GeneralConfigBAL
                    gGeneralConfig = _General.LoadGeneralConfiguracion()
                End If

                Dim ObjProject As New CLS_ProjectInfo
                ' When a guardata project name is found, the license lookup below is skipped and
                ' ObjProject stays the freshly built instance. The 3.3 branches then use
                ' ProjectSinfGuardata unless that instance's Id is positive.
                Dim ProjectSinfGuardata As String = FindProjectSinfGuardata("_sinf_Guardata")

                If String.IsNullOrWhiteSpace(ProjectSinfGuardata) Then
                    ' With no project id configured, the global project code is used and written
                    ' back into the cached configuration, so later searches reuse it.
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = CInt(PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                    End If

                    Dim LicenseService As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    LicenseService.LicenseServiceActive()
                    ' The project is looked up in the local system first; the license service is
                    ' asked only when that returns Nothing.
                    ObjProject = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)

                    If ObjProject Is Nothing Then
                        ObjProject = LicenseService.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If

                Dim DT_Comprobantes As DataTable
                ' An empty Fuebaja lists every issued document of the month; otherwise Fuebaja and numeroOrden
                ' filter by operation. Only CFDI 3.3 uses the database-specific queries.
                If String.IsNullOrEmpty(Fuebaja.Trim()) Then
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version33 Then
                        If Not ObjProject Is Nothing AndAlso ObjProject.Id > 0 Then
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosTable33(year, mes, ObjProject.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(ProjectSinfGuardata) Then
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosTable33(year, mes, ProjectSinfGuardata)
                        Else
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosTable(year, mes)
                        End If
                    Else
                        DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosTable(year, mes)
                    End If
                Else
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version33 Then
                        If Not ObjProject Is Nothing AndAlso ObjProject.Id > 0 Then
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(year, mes, Fuebaja, numeroOrden, ObjProject.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(ProjectSinfGuardata) Then
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(year, mes, Fuebaja, numeroOrden, ProjectSinfGuardata)
                        Else
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(year, mes, Fuebaja)
                        End If
                    Else
                        DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(year, mes, Fuebaja)
                    End If
                End If


                ' Rows to drop are gathered first and removed afterwards, because removing rows
                ' from a DataTable while a For Each walks its Rows breaks the enumeration.
                If DT_Comprobantes IsNot Nothing Then
                    Dim dtSeriesPAG = (New CLS_SerieBAL).GetSeriesPAG()
                    Dim rows As New List(Of DataRow)
                    Dim rows2 As New List(Of DataRow)
                    For Each row As DataRow In DT_Comprobantes.Rows
                        For Each rowSerie As DataRow In dtSeriesPAG.Rows
                            ' Serie is compared as text with each payment series' SerieCBB;
                            ' invoices issued in a payment series are left out of the list.
                            If (row("Serie").ToString = rowSerie("SerieCBB").ToString) Then
                                rows.Add(row)
                            End If
                        Next
                    Next
                    For Each row As DataRow In rows
                        DT_Comprobantes.Rows.Remove(row)
                    Next
                    For Each row As DataRow In DT_Comprobantes.Rows
                        ' A cxcFolioPoliza of 0 marks an invoice with no posting;
                        ' AddComplemento_Click rejects those anyway, so they are not offered.
                        If row("cxcFolioPoliza") = 0 Then
                            rows2.Add(row)
                        End If
                    Next
                    For Each row As DataRow In rows2
                        DT_Comprobantes.Rows.Remove(row)
                    Next

                    ' The grid is rebound only when a table came back; otherwise it keeps showing
                    ' the previous result.
                    GridControl1.DataSource = DT_Comprobantes
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo obtener la lista de comprobantes. <{0}>", ex.Message))
            Finally
                ' Clearing here means no checks carry over onto the newly bound rows, even when
                ' the search failed.
                gridCheckMarksSelection1.ClearSelection()
                SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order, each with its own message: exactly one receipt checked, the payment
    ''' balances valid, and at least one complement row.
    ''' </summary>
    Private Sub AddComplemento_Click(sender As Object, e As EventArgs)
        Try
            If gridCheckMarksSelection2.SelectedCount = 1 Then
                If ValidarSaldosPagos(listaPagos) Then
                    If DtComplementos.Rows.Count > 0 Then
                        If gridCheckMarksSelection2.SelectedCount > 0 Then

                            ' listaOperaciones is replaced on every add; generation later takes
                            ' its receiver and address data from the first entry.
                            listaOperaciones = CrearOperacionesDeVenta()

                            If Not SplashScreenManager1.IsSplashFormVisible Then
                                SplashScreenManager1.ShowWaitForm()
                            End If
                            SplashScreenManager1.SetWaitFormDescription("Obteniendo información General del Comprobante...")

                            If gGeneralConfig Is Nothing Then
                                Dim _General As New CLS_GeneralConfigBAL
                                gGeneralConfig = _General.LoadGeneralConfiguracion()
                            End If

                            ' Repeated so that a load that returned Nothing stops the add with a
                            ' clear message.
                            If gGeneralConfig Is Nothing Then
                                Throw New Exception("No existe configuración inicial para realizar la operación.")
                            Else
                                ' The SINF connection string is fetched once and then used by
                                ' CLS_PolizaBAL below to read invoice balances.
                                If String.IsNullOrEmpty(gSinfConnectionString) Then
                                    GetSinfConnectionString()
                                End If
                            End If

                            SplashScreenManager1.SetWaitFormDescription("Inicializando Comprobante de Pagos...")

                            ' rDb gets the form's wait form and status-bar item.
                            Dim rDb As New CLS_RecepcionPagos
                            rDb.SplashScreenManager1 = SplashScreenManager1
                            rDb.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem

                            Dim _clientBAL = New Client()
                            ' Every operation is checked before any payment is built, and the
                            ' first failure throws, so the Catch shows its message and nothing is
                            ' added. The client is found by the receiver's RFC and must have an
                            ' accounting account.
                            For index As Integer = 0 To listaOperaciones.Count - 1

                                Dim cliente = _clientBAL.GetClient(listaOperaciones(index).Receptor.Rfc)
                                If (cliente Is Nothing) OrElse String.IsNullOrEmpty(cliente.CveCtaContable) Then
                                    Throw New Exception(String.Format("No se encuentra cliente con RFC:{0}", listaOperaciones(index).Receptor.Rfc))
                                End If

                                Dim _PolizaBal = New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}
                                Dim _saldo As Double = Convert.ToDouble(_PolizaBal.GetSaldoFactura(cliente.CveCtaContable, listaOperaciones(index).FolioNumber))
                                ' The posting check comes before the balance check. An unposted
                                ' invoice reports the missing posting even when it has a balance;
                                ' a posted invoice with a balance of 0 reports that nothing is
                                ' pending.
                                If (String.IsNullOrEmpty(listaOperaciones(index).cxcFolioPoliza) OrElse listaOperaciones(index).cxcFolioPoliza = "0") Then
                                    Throw New Exception(String.Format("No se ha contabilizado la factura con folio: {0}", listaOperaciones(index).FolioNumber))
                                ElseIf _saldo <= 0 Then
                                    Throw New Exception("La factura no tiene saldo pendiente por pagar.")
                                End If

                            Next

                            Dim _pagoAux As New CLS_Pago

                            If gridCheckMarksSelection2.SelectedCount > 0 Then
                                ' The "Id" of the checked receipt row serves as its 1-based
                                ' position in listaPagos and listaEtiquetasPago. An Id of 1 maps to listaPagos(0) and listaEtiquetasPago(0).
                                idPagoSeleccionado = CInt(TryCast(gridCheckMarksSelection2.GetSelectedRow(0), DataRowView)("Id"))
                            Else
                                MessageBox.Show("No se ha seleccionado el Ingreso pendiente por asociar.", "Atención", MessageBoxButtons.OK)
                            End If
                            Dim _pago As CLS_Pago
                            If listaPagos.Count > 0 Then
                                ' idPagoSeleccionado is a 1-based position in listaPagos. When a payment already sits
                                ' there it is reused and updated through SetPago; otherwise a
                                ' new payment is appended. For example, with idPagoSeleccionado = 2 and three
                                ' payments, listaPagos(1) is reused; with only one payment, a new one
                                ' is added.
                                If listaPagos.Count >= idPagoSeleccionado Then
                                    _pagoAux = listaPagos(idPagoSeleccionado - 1)
                                Else
                                    _pagoAux = Nothing
                                End If
                            Else
                                _pagoAux = Nothing
                            End If

                            _pago = New CLS_Pago
                            If Not listaOperaciones Is Nothing AndAlso listaOperaciones.Count >= 0 Then
                                ' etiquetaCliente is cleared before the call; the value it holds
                                ' afterwards is what gets stored in listaEtiquetasPago for a new
                                ' payment.
                                etiquetaCliente = String.Empty
                                _pago = rDb.GenerarPagoMulti(listaOperaciones, _pagoAux, listaPagos, etiquetaCliente, String.Empty, False, Nothing)
                                If Not _pagoAux Is Nothing Then
                                    If Not _pago Is Nothing Then
                                        ' An existing payment is updated in place at its
                                        ' zero-based index, and no label is added.
                                        ActualizarPago(_pagoAux, _pago, idPagoSeleccionado - 1)
                                    End If
                                Else
                                    If Not _pago Is Nothing Then
                                        listaPagos.Add(_pago)
                                        ' listaEtiquetasPago is appended in the same branch as listaPagos, which keeps
                                        ' both lists aligned by position. The reuse branch
                                        ' adds to neither list.
                                        listaEtiquetasPago.Add(etiquetaCliente)
                                        ' The new payment is shown under the receipt's Id and
                                        ' applied through ActualizarPagos. Both selections are
                                        ' then cleared so the next receipt can be chosen.
                                        MostrarPago(_pago, CStr(idPagoSeleccionado))
                                        ActualizarPagos(_pago)
                                        gridCheckMarksSelection1.ClearSelection()
                                        gridCheckMarksSelection2.ClearSelection()
                                    End If
                                End If
                                bEnableEvents = True
                                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                            End If

                        Else
                            MessageBox.Show("Debe seleccionar el Ingreso sobre el cual se aplicará(n) el(los) pago(s).", "Atención", MessageBoxButtons.OK)
                        End If
                    Else
                        MessageBox.Show("No ha sido generado el Complemento de Pago.", "Atención", MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Existen documento(s) relacionado(s) con importe(s) incorrecto(s). Verifique por favor.", "Minetra", MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show("Solamente es posible agregar el complemento a un solo Ingreso a la vez.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Minetra", MessageBoxButtons.OK)
        Finally
            ' Closes the wait form on every path, including validation errors thrown above.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Needs at least one complement row and at least one related-document row. Receiver, address
    ''' and tax data come only from listaOperaciones(0), so every payment in the voucher shares that
    ''' receiver.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs)
        Try
            If DtComplementos.Rows.Count > 0 Then
                If DtDocRelacionados.Rows.Count > 0 Then
                    If Not SplashScreenManager1.IsSplashFormVisible Then
                        SplashScreenManager1.ShowWaitForm()
                    End If
                    Dim UUID As String()
                    ' listaEtiquetasPago gains one entry per payment appended to listaPagos. The checked receipt's payment
                    ' sits where the add put it: at idPagoSeleccionado - 1 when the list reached it, else last. The text is
                    ' split on commas. The first part fills ResidenciaFiscal and the second fills NumRegIdTrib, each only
                    ' when the invoice left it empty.
                    UUID = listaEtiquetasPago(Math.Min(idPagoSeleccionado, listaEtiquetasPago.Count) - 1).Split(","c)
                    If String.IsNullOrEmpty(listaOperaciones(0).ResidenciaFiscal) Then
                        listaOperaciones(0).ResidenciaFiscal = If(UUID(0) Is Nothing, String.Empty, UUID(0))
                    End If
                    If String.IsNullOrEmpty(listaOperaciones(0).NumRegIdTrib) Then
                        listaOperaciones(0).NumRegIdTrib = If(UUID.Length > 1, UUID(1), String.Empty)
                    End If
                    ' Replaces the placeholder operation created at load with one that carries the
                    ' receiver and tax-residence data.
                    OperacionPago = RecepcionPagosBAL.CreateOperacionPago(listaOperaciones(0).ExpedidoEn.CodigoPostal, listaOperaciones(0).Receptor.Rfc, listaOperaciones(0).Receptor.RazonSocial, listaOperaciones(0).ResidenciaFiscal, listaOperaciones(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)
                    SplashScreenManager1.SetWaitFormDescription("Generando comprobante de Pagos...")
                    ' The voucher is built from the operation and all payments in listaPagos before
                    ' anything is saved, so the saved records can take its Ids.
                    Dim pagoComprobanteInfo As CLS_ComprobanteInfo = RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, RecepcionPagosBAL.ConvertPagotoCFDPago(listaPagos), Nothing, Nothing)
                    ' A receivables policy is generated only when idCxCProcesoDeContabilizacion is
                    ' 0. Otherwise cxcFolioPoliza keeps the value CreateOperacionPago gave it, and
                    ' that value is the one shown in the final message.
                    If (gGeneralConfig.idCxCProcesoDeContabilizacion = 0) Then
                        SplashScreenManager1.SetWaitFormDescription("Generando póliza de cuentas por cobrar...")
                        OperacionPago.cxcFolioPoliza = RecepcionPagosBAL.GenerarPolizaPagoMulti(listaPagos, False, 0, Nothing, DateTime.MinValue)
                    End If
                    SplashScreenManager1.SetWaitFormDescription("Actualizando Pagos y Operación...")

                    listaPagos(0).OperacionId = OperacionPago.Id
                    ' Order of saving: the payments first, then the operation with the voucher's
                    ' operation Id and book, then each payment linked by its Id to the voucher Id,
                    ' the voucher book and the operation Id.
                    RecepcionPagosBAL.Save(listaPagos)
                    Dim _operacionBAL = New CLS_OperacionBAL()
                    OperacionPago.Id = pagoComprobanteInfo.OperationId
                    OperacionPago.BookId = pagoComprobanteInfo.OperationBookId
                    _operacionBAL.Save(OperacionPago)
                    If (Not pagoComprobanteInfo Is Nothing) Then
                        For Each pagoModel As CLS_Pago In listaPagos
                            RecepcionPagosBAL.UpdatePagoGen(pagoModel.Id, pagoComprobanteInfo.Id, pagoComprobanteInfo.ComprobanteBookId, OperacionPago.Id)
                        Next
                    End If
                    ' The document text is the folio series followed by the folio number, so
                    ' series "A" with number 15 gives "A15".
                    Dim documento As String = IIf(Not OperacionPago Is Nothing, String.Format("{0}{1}", OperacionPago.FolioSerie, OperacionPago.FolioNumber), String.Empty)
                    MessageBox.Show(String.Format("El registro de pago a sido contabilizado con la póliza = {0}, del ingreso = {1}", OperacionPago.cxcFolioPoliza, documento), "Complemento de Pago", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                    ' The form closes only after every step has succeeded.
                    Close()
                Else
                    MessageBox.Show("No se ha generado relacíon de documentos pagados.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("No se ha generado el complemento de pagos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' A failure to stamp, post or save is shown, and the capture stays open.
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            MessageBox.Show(ex.Message, "Minetra", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub GridView4_Click(sender As Object, e As EventArgs)

    End Sub
#End Region

#End Region
End Class
