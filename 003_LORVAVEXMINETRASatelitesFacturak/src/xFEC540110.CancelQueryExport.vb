' Lists the invoices issued in a chosen year and month, cancels one checked invoice with its
' follow-up work, and exports the grid. The refresh handler loads configuration, picks a query by
' CFD version, available project data and date filter, removes rows of payment series, and binds
' the invoices with their related payment documents. The cancel handler reads the single checked
' row, may first cancel a linked payment complement, cancels through _Invoices, then may send the
' cancellation to Guardata, post the accounting entry and resend the acknowledgement. Every
' handler is guarded by bEnableEvents so a second click cannot start while one runs, and cancel
' ends by re-running the refresh.
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA
Imports System.Windows.Forms.Control

Partial Public Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Check-mark selection on the grid; the cancel handler reads the chosen rows from it and the
    ''' refresh handler clears it after every load.
    ''' </summary>
    Dim _CheckMarks As WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Performs the cancellation and the email resend for the rows selected in _CheckMarks.
    ''' </summary>
    Dim _Invoices As CLS_Invoices
    ''' <summary>
    ''' When empty, refresh queries by year and month only; otherwise it uses the operation-based
    ''' query, which also receives this value.
    ''' </summary>
    Dim _DateFilterBegin As String
    Dim _DateFilterEnd As String
    ''' <summary>
    ''' Only chooses which caption text appears in the form title during refresh.
    ''' </summary>
    Dim bFilterSinFacturar As Boolean

#Region " Event Handlers for Controls "

    'Cancel the Selected Invoice
    Private Sub Button6_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ButtonCancelar.ItemClick
        ' Re-entrancy guard: the flag is cleared at once and restored in Finally, so clicks while
        ' the handler runs are ignored.
        If Me.bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            ' Indica si se cancelo correctamente
            Dim lseCancelo As Boolean = False
            Dim StrOperId As String = Nothing
            Dim SerieInfo As New CLS_SerieInfo()
            Dim serieBAL As New CLS_SerieBAL()
            Dim bCancelaComplementoDePagoActivado As Boolean = False
            Try
                ' Cancellation works on exactly one checked row. Zero rows stops here, and more
                ' than one also clears every check mark. Exit Sub inside the Try still runs the
                ' Finally block, so the event flag, the cursor and Minetra_ButtonConsultar.PerformClick are
                ' always restored or run.
                If _CheckMarks.SelectedCount = 0 Then
                    MessageBox.Show(My.Resources.ResMessagesFEC540110.MsgSelectecAtLeastOneRecord, My.Resources.ResMessagesFEC540110.MsgAttention, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                ElseIf _CheckMarks.SelectedCount > 1 Then
                    MessageBox.Show(String.Format(My.Resources.ResMessagesFEC540110.MsgOnlyOneRowIsAllowed, My.Resources.ResCommon.Record), My.Resources.ResMessagesFEC540110.MsgAttention, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _CheckMarks.ClearSelection()
                    Exit Sub
                End If
                ' Both keys come from the one checked row; together they identify the voucher
                ' reloaded from the database below.
                Dim idComprobante As Integer = TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("idComprobante")
                Dim idLibro As Integer = TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("idLibro")

                Dim MyInvoice As New CLS_ComprobanteInfo
                Dim oBal As New CLS_ComprobanteBAL
                With MyInvoice
                    .Id = idComprobante
                    .ComprobanteBookId = idLibro
                End With

                MyInvoice = oBal.GetComprobante(MyInvoice)

                ' Se verifica si el No cfdi que se va a cancelar es un complemento para reactivar el comprobante si es que tiene pagos registrados previamente
                If (gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version33 And MyInvoice.Version = "3.3") AndAlso CType(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("version").ToString, Decimal) <> CType(IIf(Not TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("ingresos_YearFolio") = Nothing, TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("ingresos_YearFolio").ToString, 0), Decimal) Then
                    ' Looks up documents linked to this UUID; the complement path goes on only
                    ' when the first one found is not of the payment-complement product key.
                    Dim dtComplemento As DataTable = (New CLS_RecepcionPagosBAL()).GetComprobantesByUUID(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("lectfiscal_UUID").ToString)
                    If Not dtComplemento Is Nothing AndAlso dtComplemento.Rows.Count > 0 AndAlso Not dtComplemento.Rows(0)("productos_ClaveSAT").ToString.Trim = Constantes.ClaveProdServ_ComplPago Then
                        ' A linked document that already has an operation number blocks
                        ' cancellation; the user must cancel it first, so the handler stops.
                        If Not String.IsNullOrEmpty(dtComplemento.Rows(0)("No_OperationNumber").ToString) Then
                            MessageBox.Show(String.Format(My.Resources.ResMessagesFEC540110.MsgRelatedRecordsMustBeCanceledFirstProcsand, My.Resources.ResCommon.Record), My.Resources.ResMessagesFEC540110.MsgAttention, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else

                            ' On Yes the linked payment is cancelled by its No_CFD and the flag is
                            ' set so _Invoices.Cancel knows a complement was cancelled; on No
                            ' nothing is changed.
                            If MessageBox.Show(My.Resources.ResEFC540110.MsgForCancelTheCFDIMustBeCancelComplPago, My.Resources.ResEFC540110.MsgResStart, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Dim oInvoiceComplementoPagoBAL As New CLS_InvoicesPagos()
                                bCancelaComplementoDePagoActivado = True
                                oInvoiceComplementoPagoBAL.CancelarPago(dtComplemento.Rows(0).Item("No_CFD").ToString, False)
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                Me.SetProgramMessage(My.Resources.ResMessagesFEC540110.MsgCancellingInvoice) ' Muestra mensaje en barra de estado
                ' The returned value controls accounting below, while GetSeCancelo controls the
                ' Guardata step, so the two steps are gated separately.
                lseCancelo = _Invoices.Cancel(_CheckMarks, ProgressControl1, bCancelaComplementoDePagoActivado, False)

                ' Guardata sending needs a successful cancel, a loaded configuration, a positive
                ' project id and automatic sending turned on.
                If _Invoices.GetSeCancelo() AndAlso Not gGeneralConfig Is Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 AndAlso _
                    gGeneralConfig.IsAutomaticSending2Guardata Then
                    Dim _guardataProject As New CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
                    Dim dbConnectionString As String = Nothing

                    ' Buscando en conexiones abiertas una con el mismo nombre de proyecto
                    dbConnectionString = FindProjectSinfGuardata(Constans.GUARDATA)
                    ' Need open connection get the project with data
                    If String.IsNullOrWhiteSpace(dbConnectionString) Then
                        Dim sysBal As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                        sysBal.LicenseServiceActive()
                        _guardataProject = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project).GetProjectFromSys(gGeneralConfig.IdGuardataProject)
                        ' Si no encontró el proyecto de Guardata, entonces lo busca en el web services (serverapp)
                        If _guardataProject Is Nothing Then
                            _guardataProject = sysBal.GetProject(gGeneralConfig.IdGuardataProject)
                        End If
                        dbConnectionString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(_guardataProject.EbookServer, _guardataProject.EbookUser, _guardataProject.EbookPassword, _guardataProject.EbookDatabase)

                    End If
                    Dim guardataBal As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
                    Dim interface2Guardata As New CLS_Interface2Guardata
                    Dim hashError As Hashtable
                    Dim iRecordsCancel As Integer = 0
                    Dim registrosOmitidos = 0
                    ' Each selected row is sent on its own; a row without a UUID is counted as
                    ' skipped instead of sent.
                    For i As Integer = 0 To _CheckMarks.SelectedCount - 1
                        If Not String.IsNullOrEmpty(TryCast(_CheckMarks.GetSelectedRow(i), DataRowView)("lectfiscal_UUID").ToString.Trim) Then
                            Try
                                ' The returned table maps UUIDs to error messages; an empty or
                                ' Nothing result means the cancellation reached Guardata.
                                hashError = interface2Guardata.StartCancelacion(TryCast(_CheckMarks.GetSelectedRow(i), DataRowView)("lectfiscal_UUID"), dbConnectionString, WaitForm1DevEx1, "Facturak", iRecordsCancel)
                                If Not hashError Is Nothing AndAlso hashError.Keys.Count > 0 Then
                                    For Each uuid As String In hashError.Keys

                                        ' Throwing on the first error message sends control to the
                                        ' inner Catch, which shows it and lets the loop move to
                                        ' the next row.
                                        Throw New Exception(CType(hashError(uuid), String))

                                    Next
                                Else
                                    ' Marks the grid row as sent; DoEvents lets the UI repaint
                                    ' between rows.
                                    TryCast(_CheckMarks.GetSelectedRow(i), DataRowView)("enviadoaguardata") = 1
                                    Application.DoEvents()
                                End If
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, My.Resources.ResMessagesFEC540110.CantSend2Guardata, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End Try
                        Else
                            registrosOmitidos += 1
                        End If
                    Next
                End If

                ' Accounting runs only when the cancel call returned True.
                If lseCancelo Then
                    Dim strSerie As String = TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("ingresos_Serie").ToString
                    Dim opeBAL As New CLS_OperacionBAL
                    SerieInfo = serieBAL.GetSeriesBySerie(strSerie)
                    Dim OperationNumber As String = TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("No_OperationNumber").ToString()
                    ' The operation id is found from the series record and the row's operation
                    ' number; an empty id or the EntRelAnula value skips posting.
                    StrOperId = opeBAL.GetOperacionByFolioNumber(SerieInfo, TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("No_OperationNumber").ToString)
                    If gGeneralConfig.CxCContabilizaAutomatica AndAlso (Not String.IsNullOrWhiteSpace(StrOperId) And StrOperId <> Constantes.EntRelAnula) Then
                        ' Process 0 posts both invoices and credit notes. Process 2 uses the
                        ' DorlaTix posting and posts invoices only. Any other value posts nothing.
                        If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                            Dim MsgFinal As String = String.Empty
                            Dim ContaBAL As New BusinessLayer.Procesos.CLS_ContabilizaBAL
                            Dim factu As Integer = SerieInfo.BookId
                            ' CInt throws on a non-numeric operation number, and the outer Catch
                            ' then reports it with the cancel error message.
                            Dim Folio As Integer = CInt(OperationNumber)
                            Dim FacturaInfo As CLS_Book_Document = ContaBAL.ObtenInfoFACTURA(SerieInfo.Serie, Folio)

                            ' The series' operation type decides the entry: an invoice type posts
                            ' an invoice entry and a credit-note type posts a credit-note entry,
                            ' each reported with its result message.
                            If (New CLS_TipoComprobanteBAL).GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.Invoice Then
                                MsgFinal = ContaBAL.ContabilizaFactura(CResCommon.MsgFormsOutput, FacturaInfo)
                                MessageBox.Show(My.Resources.ResMessagesFEC540110.MsgCxCPoliza & MsgFinal, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If (New CLS_TipoComprobanteBAL).GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.CreditNote Then
                                MsgFinal = ContaBAL.ContabilizaNotaDeCredito(CResCommon.MsgFormsOutput, FacturaInfo, Nothing, String.Empty)
                                MessageBox.Show(My.Resources.ResMessagesFEC540110.MsgCxCPolizaCN & MsgFinal, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        ElseIf gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                            Dim MsgFinal As String = String.Empty
                            Dim ContaBAL As New BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                            Dim factu As Integer = SerieInfo.BookId
                            Dim Folio As Integer = CInt(OperationNumber)
                            Dim FacturaInfo As CLS_Book_Document = ContaBAL.ObtenInfoFACTURA(SerieInfo.Serie, Folio)

                            If (New CLS_TipoComprobanteBAL).GetTipoComprobante(SerieInfo.OperationType).TipoCfd = TypeCFD.Invoice Then
                                MsgFinal = ContaBAL.ContabilizaFactura(CResCommon.MsgFormsOutput, FacturaInfo)
                                MessageBox.Show(My.Resources.ResMessagesFEC540110.MsgCxCPoliza & MsgFinal, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
                ' The acknowledgement is resent only when the row's acuse_cancelado is non-null
                ' and True and automatic sending is on.
                If Not IsDBNull(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("acuse_cancelado")) AndAlso CType(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("acuse_cancelado"), Boolean) AndAlso gGeneralConfig.IsAutoSendAcuse Then
                    Dim IdComprobanteAcuse As Integer = CType(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("idComprobante"), Integer)
                    Dim IdLibroAcuse As Integer = CType(TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("idLibro"), Integer)
                    Dim uuid As String = TryCast(_CheckMarks.GetSelectedRow(0), DataRowView)("ingresos_Serie").ToString

                    Dim MyInvoiceToSendEmail As New CLS_ComprobanteInfo
                    Dim oBal2 As New CLS_ComprobanteBAL
                    With MyInvoiceToSendEmail
                        .Id = IdComprobanteAcuse
                        .ComprobanteBookId = IdLibroAcuse
                    End With

                    ' The voucher is reloaded so the check below uses the stored acknowledgement,
                    ' not the grid copy; a missing record or an Id of 0 skips the resend.
                    MyInvoiceToSendEmail = oBal2.GetComprobante(MyInvoiceToSendEmail)
                    If Not MyInvoiceToSendEmail Is Nothing AndAlso MyInvoiceToSendEmail.Id > 0 Then
                        ' A DBNull acknowledgement is treated as empty, and empty means there is
                        ' nothing to send, so only a status message is shown.
                        If (If(IsDBNull(MyInvoiceToSendEmail.AcuseCancelado), String.Empty, MyInvoiceToSendEmail.AcuseCancelado) <> String.Empty) Then
                            Me.SetProgramMessage(My.Resources.ResMessagesFEC540110.MsgEnviandoCFD) ' Muestra mensaje en barra de estado
                            ' Moves keyboard focus to the next control before the resend starts.
                            ProcessTabKey(True)
                            _Invoices.ReSendByEmail(_CheckMarks, ProgressControl1, False)
                            Me.SetProgramMessage(String.Empty)
                        Else
                            Me.SetProgramMessage(My.Resources.ResMessagesFEC540110.MsgNoHayAcuseParaEnviar)
                        End If
                    End If
                End If
            Catch exc As Exception
                ' Any failure in the steps above is shown once, and the remaining steps of this
                ' handler are skipped.
                MessageBox.Show(String.Format(My.Resources.ResMessagesFEC540110.CancelInvoiceErrMsg, exc.Message))
            Finally
                Me.SetProgramMessage(String.Empty) ' Muestra mensaje en barra de estado
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                ' The flag is restored just before this call, so the refresh handler passes its
                ' own bEnableEvents guard and reloads the grid with the new status.
                Minetra_ButtonConsultar.PerformClick()
            End Try
        End If
    End Sub

    ' Cargar Informacion
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Minetra_ButtonConsultar.Click
        ' Same guard as the cancel handler; an Exit Sub inside the Try still runs Finally, which
        ' closes the wait form and restores the flag.
        If Me.bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not Me.IsSplashFormVisible Then
                    Me.ShowWaitForm()
                End If
                Me.SetWaitFormDescription(My.Resources.ResEFC540110.MsgResGettingInformation)
                Dim oBal As New CLS_ComprobanteBAL
                Dim theYear As Integer = Convert.ToInt32(Minetra_SpinEditAnno.Value)
                ' The month comes back as text and is compared with 0 below, so a month name that
                ' cannot be resolved stops the load.
                Dim theMonth As String = Me.GetMonthNumber(Lista_Meses.Text)
                Me.Text = String.Format(My.Resources.ResEFC540110.MsgResFrmEstatusOfComprobantes, IIf(bFilterSinFacturar, My.Resources.ResEFC540110.MsgResNoBilled, My.Resources.ResEFC540110.MsgResListAd), Lista_Meses.Text)
                ' Years up to 2008 are rejected; for example 2008 shows the warning and 2009
                ' continues.
                If theYear <= 2008 Then
                    MessageBox.Show(My.Resources.ResEFC540110.MsgResInvalidYear, My.Resources.ResMessagesFEC540110.MsgAttention, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf theMonth <= 0 Then
                    MessageBox.Show(My.Resources.ResEFC540110.MsgResInvalidMonth, My.Resources.ResMessagesFEC540110.MsgAttention, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Configuration is reloaded on every refresh and replaces the shared
                ' gGeneralConfig, so later cancels use the current settings.
                Dim gConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion()
                gGeneralConfig = gConfig

                Dim ProjectCHK_NET As New CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
                Dim dbConnectionString As String = Nothing

                ' Buscando en conexiones abiertas una con el mismo nombre de proyecto
                dbConnectionString = FindProjectSinfGuardata(Constans.GUARDATA)

                ' Project data is fetched only when no open connection was found; an IdSINFProject
                ' of 0 falls back to the global project code.
                If String.IsNullOrWhiteSpace(dbConnectionString) Then
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = [GLOBAL].CONFIG.ProjectCode
                    End If
                    Dim sysBal As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    sysBal.LicenseServiceActive()
                    ProjectCHK_NET = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project).GetProjectFromSys(gGeneralConfig.IdSINFProject)
                    If ProjectCHK_NET Is Nothing Then
                        ProjectCHK_NET = sysBal.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If


                Dim dt As DataTable = Nothing


                ' An empty begin filter selects the year-and-month queries; otherwise the
                ' operation queries run, and the non-3.3 one receives only the begin value.
                If String.IsNullOrEmpty(_DateFilterBegin.Trim) Then
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version33 Then
                        ' For version 3.3 the project's database with Id above 0 wins, then the
                        ' open connection string, and otherwise the non-3.3 query runs.
                        If Not ProjectCHK_NET Is Nothing AndAlso ProjectCHK_NET.Id > 0 Then
                            dt = oBal.GetComprobantesEmitidosTable33(theYear, theMonth, ProjectCHK_NET.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(dbConnectionString) Then
                            dt = oBal.GetComprobantesEmitidosTable33(theYear, theMonth, dbConnectionString)
                        Else
                            dt = oBal.GetComprobantesEmitidosTable(theYear, theMonth)
                        End If
                    Else
                        dt = oBal.GetComprobantesEmitidosTable(theYear, theMonth)
                    End If
                Else
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version33 Then
                        If Not ProjectCHK_NET Is Nothing AndAlso ProjectCHK_NET.Id > 0 Then
                            dt = oBal.GetComprobantesEmitidosWithOperationTable33(theYear, theMonth, _DateFilterBegin, _DateFilterEnd, ProjectCHK_NET.EbookDatabase)
                        ElseIf Not String.IsNullOrWhiteSpace(dbConnectionString) Then
                            dt = oBal.GetComprobantesEmitidosWithOperationTable33(theYear, theMonth, _DateFilterBegin, _DateFilterEnd, dbConnectionString)
                        Else
                            dt = oBal.GetComprobantesEmitidosWithOperationTable(theYear, theMonth, _DateFilterBegin)
                        End If
                    Else
                        dt = oBal.GetComprobantesEmitidosWithOperationTable(theYear, theMonth, _DateFilterBegin)
                    End If
                End If

                Me.SetWaitFormDescription(My.Resources.ResMessagesFEC540110.MsgBindingData)
                Dim strError As String
                Dim dtRecepcionDePagos As DataTable
                Dim BlockedComprobantes As Boolean = False
                ' When no query ran or it returned Nothing, the grid keeps its previous data
                ' source.
                If Not dt Is Nothing Then
                    ConNombresDeLaPantalla(dt)
                    Dim _sbalAux As New CLS_SerieBAL
                    Dim _dtSeries As DataTable = _sbalAux.GetSeriesPAG
                    Dim _filaActual As DataRow
                    Dim _dvListaCo As New List(Of DataRow)
                    strError = String.Empty
                    ' Each row whose series matches a payment series is set aside for removal;
                    ' every other row adds its UUID to a quoted list, e.g. UUIDs A and B give
                    ' 'A','B'.
                    For Each _filaActual In dt.Rows
                        For Each rowAv As DataRow In _dtSeries.Rows()
                            If _filaActual.Item("ingresos_Serie").ToString() = rowAv.Item("Serie_Serie").ToString() Then                                ' Se añaden los documentos omitidos para borrarlos del datatable principal
                                _dvListaCo.Add(_filaActual)
                                BlockedComprobantes = True
                                Exit For
                            Else
                                BlockedComprobantes = False
                            End If
                        Next
                        If Not BlockedComprobantes Then
                            If String.IsNullOrEmpty(strError) Then
                                strError = String.Format("'{0}'", _filaActual("lectfiscal_UUID").ToString)
                            Else
                                strError &= String.Format(",'{0}'", _filaActual("lectfiscal_UUID").ToString)
                            End If
                        End If
                    Next

                    ' Related payment documents are fetched for the remaining issued UUIDs in one
                    ' call using the list built above.
                    dtRecepcionDePagos = (New CLS_RecepcionPagosBAL()).GetComprobantesByUUIDs(strError, CLS_ComprobanteInfo.eCFDDirection.Emitido)
                    ConNombresDeLaPantalla(dtRecepcionDePagos)
                    ' Rows are removed only after the loop, since removing rows while enumerating
                    ' dt.Rows would break the enumeration.
                    For Each rowAv As DataRow In _dvListaCo
                        dt.Rows.Remove(rowAv)
                    Next
                    ' An empty result without columns gets a UUID column, because the relation
                    ' below needs that column in both tables.
                    If dtRecepcionDePagos.Columns.Count = 0 Then
                        dtRecepcionDePagos.Columns.Add("lectfiscal_UUID", Type.GetType("System.String"))
                    End If
                    dt.TableName = "Ingresos"
                    dtRecepcionDePagos.TableName = "DocumentosRelacionados"

                    ' Both tables must belong to the same DataSet for the DataRelation to be
                    ' added.
                    Dim ds As New DataSet("IngresosDR")
                    ds.Tables.Add(dt)
                    ds.Tables.Add(dtRecepcionDePagos)
                    ' With constraints off, related documents whose UUID has no parent row and
                    ' repeated parent UUIDs do not raise constraint errors.
                    Dim dRel = New DataRelation("RecepcionDePagos", dt.Columns("lectfiscal_UUID"), dtRecepcionDePagos.Columns("lectfiscal_UUID"), False)
                    ds.Relations.Add(dRel)

                    ' Se muestra la columna cuando la configuración es no siempre.
                    If Not gGeneralConfig.TipoPagoClientes = CLS_GeneralConfigInfo.eTipoClientePago.Siempre Then

                        Vista1.Columns("lectfiscal_PaymentTerms").Visible = True
                        Vista1.Columns("ProyectoSAP").Visible = True
                    End If

                    ' Binding the parent table of a DataSet that holds a relation makes the
                    ' related payment rows reachable through RecepcionDePagos.
                    Me.BardeSinTEspacios1.DataSource = ds.Tables("Ingresos")

                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Error al obtener la información.{0}", ex.Message))
            Finally
                ' Clearing after every load means no check marks carry over to the newly bound
                ' rows, including after a cancel.
                _CheckMarks.ClearSelection()
                Me.SetProgramMessage(String.Empty) ' Muestra mensaje en barra de estado
                If Me.IsSplashFormVisible Then
                    Me.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ' Exportar a Archivo
    Private Sub DxButtonExport_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ButtonExportar.ItemClick
        ' Same re-entrancy guard as the other handlers; the flag and cursor are restored in
        ' Finally even when export fails.
        If Me.bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage(My.Resources.ResMessagesFEC540110.MsgExportingData)
                ' Exports the invoice grid to an Excel file and opens it.
                Classes.CLS_Excel.ExportAndOpenExcelFile(BardeSinTEspacios1)
            Catch Ex As Exception
                ' Export errors are shown with the export error message instead of being thrown.
                MessageBox.Show(String.Format(My.Resources.ResMessagesFEC540110.ExportInvoiceErrMsg, Ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region
End Class
