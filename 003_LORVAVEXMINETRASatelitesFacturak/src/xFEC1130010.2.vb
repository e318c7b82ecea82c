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

    Private Da As GridCheckMarksSelection
    Private Ea As GridCheckMarksSelection
    Private Fa As String
    Private Ga As String

    Private Ha As List(Of CLS_OperacionInfo)

    Private Ia As CLS_RecepcionPagosBAL
    Private Ja As List(Of CLS_Pago)
    Private Ka As List(Of String)

    Private La As String
    Private Oa As Integer
#End Region

#Region " Eventos De Controles "

    Private Sub xFEC1130010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim rDB = New CLS_RecepcionPagosBAL
            ' A blank operation is created on load so OperacionPago is never Nothing before
            ' stamping replaces it.
            OperacionPago = rDB.CreateOperacionPago(String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)
            InitDataTables()
            InitControls()
            ' The search defaults to the current month and year. The month is shown by name
            ' and converted back by GetMonthNumber.
            Me.YearSpin.Value = Now.Year
            Me.MonthTextEdit.Text = MonthName(Now.Month)
            ' The check-mark selections are attached after InitControls so they wrap the
            ' configured grid views.
            Da = New GridCheckMarksSelection(GridView3)
            Ea = New GridCheckMarksSelection(GridView4)
            FormNameBarStaticItem.Caption = Name
            UserNameBarStaticItem.Caption = PROCNASA.[GLOBAL].CONFIG.Username
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo inicializar la forma. {0}", ex.Message))
        End Try
    End Sub

    Private Sub ShowComplementos_Click(sender As Object, e As EventArgs)
        Try
            LoadComplementos()
            GridControl2.DataSource = DtComplementos
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Minetra", MessageBoxButtons.OK)
        End Try
    End Sub

#Region " Timbrado De CFDI "
    Private Sub SearchComprobantes_Click(sender As Object, e As EventArgs)
        Dim year As Integer
        Dim mes As String
        ' bEnableEvents blocks a second search while one runs. The Finally block restores it
        ' and the cursor even after an early Exit Sub.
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
                year = Convert.ToInt32(YearSpin.Value)
                mes = GetMonthNumber(MonthTextEdit.Text)
                ' CFDI years before 2009 are rejected. A month name that GetMonthNumber does
                ' not resolve to a positive number is rejected as well.
                If year <= 2008 Then
                    MessageBox.Show("El CFDI no es válido para años anteriores a 2009.", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf mes <= 0 Then
                    MessageBox.Show("El CFDI no es válido para meses sin definir.", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If gGeneralConfig Is Nothing Then
                    Dim _General As New CoreFoundation.eBook.BusinessLayer.Facturak.CLS_GeneralConfigBAL
                    gGeneralConfig = _General.LoadGeneralConfiguracion()
                End If

                Dim ObjProject As New CLS_ProjectInfo
                ' Without a "_sinf_Guardata" setting, the project comes from IdSINFProject,
                ' which falls back to the configured project code when it is 0. The local
                ' system is tried before the license service.
                Dim ProjectSinfGuardata As String = FindProjectSinfGuardata("_sinf_Guardata")

                If String.IsNullOrWhiteSpace(ProjectSinfGuardata) Then
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = CInt(PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                    End If

                    Dim LicenseService As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    LicenseService.LicenseServiceActive()
                    ObjProject = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)

                    If ObjProject Is Nothing Then
                        ObjProject = LicenseService.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If

                Dim DT_Comprobantes As DataTable
                ' An empty Fa lists every issued document of the month; otherwise Fa and Ga
                ' filter by operation. Only CFDI 3.3 uses the database-specific queries.
                If String.IsNullOrEmpty(Fa.Trim()) Then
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
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(year, mes, Fa, Ga, ObjProject.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(ProjectSinfGuardata) Then
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable33(year, mes, Fa, Ga, ProjectSinfGuardata)
                        Else
                            DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(year, mes, Fa)
                        End If
                    Else
                        DT_Comprobantes = _ComprobanteBAL.GetComprobantesEmitidosWithOperationTable(year, mes, Fa)
                    End If
                End If


                If DT_Comprobantes IsNot Nothing Then
                    Dim dtSeriesPAG = (New CLS_SerieBAL).GetSeriesPAG()
                    Dim rows As New List(Of DataRow)
                    Dim rows2 As New List(Of DataRow)
                    ' Matching rows are gathered first and removed in a second loop, because
                    ' removing rows while enumerating DT_Comprobantes.Rows would break the
                    ' enumeration. This drops every document whose Serie matches a SerieCBB
                    ' from GetSeriesPAG.
                    For Each row As DataRow In DT_Comprobantes.Rows
                        For Each rowSerie As DataRow In dtSeriesPAG.Rows
                            If (row("Serie").ToString = rowSerie("SerieCBB").ToString) Then
                                rows.Add(row)
                            End If
                        Next
                    Next
                    For Each row As DataRow In rows
                        DT_Comprobantes.Rows.Remove(row)
                    Next
                    ' Only invoices already posted to accounting stay listed.
                    ' AddComplemento_Click rejects unposted invoices again anyway.
                    For Each row As DataRow In DT_Comprobantes.Rows
                        If row("cxcFolioPoliza") = 0 Then
                            rows2.Add(row)
                        End If
                    Next
                    For Each row As DataRow In rows2
                        DT_Comprobantes.Rows.Remove(row)
                    Next

                    GridControl1.DataSource = DT_Comprobantes
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo obtener la lista de comprobantes. <{0}>", ex.Message))
            Finally
                ' Clearing the invoice check marks keeps old selections from pointing at rows
                ' of the replaced data source.
                Da.ClearSelection()
                SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub AddComplemento_Click(sender As Object, e As EventArgs)
        Try
            ' Exactly one receipt must be checked, because the payment is placed at that
            ' receipt's position.
            If Ea.SelectedCount = 1 Then
                If CheckImportes(Ja) Then
                    If DtComplementos.Rows.Count > 0 Then
                        If Ea.SelectedCount > 0 Then

                            Ha = getComprobantesSeleccionados()

                            If Not SplashScreenManager1.IsSplashFormVisible Then
                                SplashScreenManager1.ShowWaitForm()
                            End If
                            SplashScreenManager1.SetWaitFormDescription("Obteniendo información General del Comprobante...")

                            If gGeneralConfig Is Nothing Then
                                Dim _General As New CLS_GeneralConfigBAL
                                gGeneralConfig = _General.LoadGeneralConfiguracion()
                            End If

                            If gGeneralConfig Is Nothing Then
                                Throw New Exception("No existe configuración inicial para realizar la operación.")
                            Else
                                ' The connection string is fetched only once, when empty.
                                ' CLS_PolizaBAL needs it for the balance lookup below.
                                If String.IsNullOrEmpty(gSinfConnectionString) Then
                                    GetSinfConnectionString()
                                End If
                            End If

                            SplashScreenManager1.SetWaitFormDescription("Inicializando Comprobante de Pagos...")

                            Dim rDb As New CLS_RecepcionPagos
                            rDb.SplashScreenManager1 = SplashScreenManager1
                            rDb.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem

                            Dim _clientBAL = New Client()
                            ' Every selected invoice must have a client with an accounting
                            ' account, a posted policy and a positive balance. The first
                            ' failure throws, so no payment is built for any of them.
                            For index As Integer = 0 To Ha.Count - 1

                                Dim cliente = _clientBAL.GetClient(Ha(index).Receptor.Rfc)
                                If (cliente Is Nothing) OrElse String.IsNullOrEmpty(cliente.CveCtaContable) Then
                                    Throw New Exception(String.Format("No se encuentra cliente con RFC:{0}", Ha(index).Receptor.Rfc))
                                End If

                                Dim _PolizaBal = New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}
                                ' The pending balance is read from the client's accounting
                                ' account by invoice folio, using gSinfConnectionString loaded
                                ' above.
                                Dim _saldo As Double = Convert.ToDouble(_PolizaBal.GetSaldoFactura(cliente.CveCtaContable, Ha(index).FolioNumber))
                                If (String.IsNullOrEmpty(Ha(index).cxcFolioPoliza) OrElse Ha(index).cxcFolioPoliza = "0") Then
                                    Throw New Exception(String.Format("No se ha contabilizado la factura con folio: {0}", Ha(index).FolioNumber))
                                ElseIf _saldo <= 0 Then
                                    Throw New Exception("La factura no tiene saldo pendiente por pagar.")
                                End If

                            Next

                            Dim _pagoAux As New CLS_Pago

                            If Ea.SelectedCount > 0 Then
                                ' The "Id" of the checked receipt row serves as its 1-based
                                ' position in Ja and Ka. An Id of 1 maps to Ja(0) and Ka(0).
                                Oa = CInt(TryCast(Ea.GetSelectedRow(0), DataRowView)("Id"))
                            Else
                                MessageBox.Show("No se ha seleccionado el Ingreso pendiente por asociar.", "Atención", MessageBoxButtons.OK)
                            End If
                            Dim _pago As CLS_Pago
                            If Ja.Count > 0 Then
                                ' Oa is a 1-based position in Ja. When a payment already sits
                                ' there it is reused and updated through SetPago; otherwise a
                                ' new payment is appended. For example, with Oa = 2 and three
                                ' payments, Ja(1) is reused; with only one payment, a new one
                                ' is added.
                                If Ja.Count >= Oa Then
                                    _pagoAux = Ja(Oa - 1)
                                Else
                                    _pagoAux = Nothing
                                End If
                            Else
                                _pagoAux = Nothing
                            End If

                            _pago = New CLS_Pago
                            If Not Ha Is Nothing AndAlso Ha.Count >= 0 Then
                                La = String.Empty
                                _pago = rDb.GenerarPagoMulti(Ha, _pagoAux, Ja, La, String.Empty, False, Nothing)
                                If Not _pagoAux Is Nothing Then
                                    If Not _pago Is Nothing Then
                                        SetPago(_pagoAux, _pago, Oa - 1)
                                    End If
                                Else
                                    If Not _pago Is Nothing Then
                                        Ja.Add(_pago)
                                        ' Ka is appended in the same branch as Ja, which keeps
                                        ' both lists aligned by position. The reuse branch
                                        ' adds to neither list.
                                        Ka.Add(La)
                                        SetPago(_pago, Oa)
                                        SetImportesPago(_pago)
                                        ' Both check-mark selections are cleared after a new
                                        ' payment, so the next link starts from nothing
                                        ' checked.
                                        Da.ClearSelection()
                                        Ea.ClearSelection()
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
            ' The wait form is closed here as well, because every validation failure above
            ' leaves through the exception handler.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs)
        ' Stamping requires at least one complement row and one related document.
        If DtComplementos.Rows.Count > 0 Then
            If DtDocRelacionados.Rows.Count > 0 Then
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                Dim UUID As String()
                ' Ka gains one entry per payment appended to Ja, so Ka(Oa - 1) belongs to the
                ' same payment as Ja(Oa - 1). The text is split on commas. The first part
                ' fills ResidenciaFiscal and the second fills NumRegIdTrib, each only when the
                ' invoice left it empty.
                UUID = Ka(Oa - 1).Split(","c)
                If String.IsNullOrEmpty(Ha(0).ResidenciaFiscal) Then
                    Ha(0).ResidenciaFiscal = If(UUID(0) Is Nothing, String.Empty, UUID(0))
                End If
                If String.IsNullOrEmpty(Ha(0).NumRegIdTrib) Then
                    Ha(0).NumRegIdTrib = If(UUID(1) Is Nothing, String.Empty, UUID(1))
                End If
                OperacionPago = Ia.CreateOperacionPago(Ha(0).ExpedidoEn.CodigoPostal, Ha(0).Receptor.Rfc, Ha(0).Receptor.RazonSocial, Ha(0).ResidenciaFiscal, Ha(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)
                SplashScreenManager1.SetWaitFormDescription("Generando comprobante de Pagos...")
                ' The voucher is built from the operation and all payments in Ja before
                ' anything is saved, so the saved records can take its Ids.
                Dim pagoComprobanteInfo As CLS_ComprobanteInfo = Ia.CreateCfdWithLorvavexLibrary2(OperacionPago, Ia.ConvertPagotoCFDPago(Ja), Nothing, Nothing)
                ' The receivables policy is generated here only when no separate posting
                ' process is configured. Otherwise cxcFolioPoliza keeps the value set at
                ' creation, and the message below shows it.
                If (gGeneralConfig.idCxCProcesoDeContabilizacion = 0) Then
                    SplashScreenManager1.SetWaitFormDescription("Generando póliza de cuentas por cobrar...")
                    OperacionPago.cxcFolioPoliza = Ia.GenerarPolizaPagoMulti(Ja, False, 0, Nothing, DateTime.MinValue)
                End If
                SplashScreenManager1.SetWaitFormDescription("Actualizando Pagos y Operación...")

                Ja(0).OperacionId = OperacionPago.Id
                Ia.SaveMulti(Ja)
                Dim _operacionBAL = New CLS_OperacionBAL()
                ' The operation adopts the Id and book of the stamped voucher before it is
                ' saved, so both records point to the same operation.
                OperacionPago.Id = pagoComprobanteInfo.OperationId
                OperacionPago.BookId = pagoComprobanteInfo.OperationBookId
                _operacionBAL.Save(OperacionPago)
                If (Not pagoComprobanteInfo Is Nothing) Then
                    ' Each payment is tied to the stamped voucher, its book and the final
                    ' operation Id.
                    For Each pagoModel As CLS_Pago In Ja
                        Ia.UpdatePagoGen(pagoModel.Id, pagoComprobanteInfo.Id, pagoComprobanteInfo.ComprobanteBookId, OperacionPago.Id)
                    Next
                End If
                Dim documento As String = IIf(Not OperacionPago Is Nothing, String.Format("{0}{1}", OperacionPago.FolioSerie, OperacionPago.FolioNumber), String.Empty)
                MessageBox.Show(String.Format("El registro de pago a sido contabilizado con la póliza = {0}, del ingreso = {1}", OperacionPago.cxcFolioPoliza, documento), "Complemento de Pago", MessageBoxButtons.OK, MessageBoxIcon.Information)

                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                ' The form closes after a successful save, so the same payments cannot be
                ' stamped twice from it.
                Close()
            Else
                MessageBox.Show("No se ha generado relacíon de documentos pagados.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show("No se ha generado el complemento de pagos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub GridView4_Click(sender As Object, e As EventArgs)

    End Sub
#End Region

#End Region
End Class
