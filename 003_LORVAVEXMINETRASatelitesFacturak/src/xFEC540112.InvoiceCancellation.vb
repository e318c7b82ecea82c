' Cancels one selected invoice from a grid and then runs the follow-up work that depends on the
' result, plus helpers that set up the ribbon form's buttons, permissions and configured columns.
' The cancel handler reads the row picked in grdCheckMarks, reloads the voucher through
' CLS_ComprobanteBAL, and may first cancel linked payment complements. It then calls
' Invoices.Cancel and, depending on the outcome and on gGeneralConfig flags, records the
' cancellation in Guardata, saves the operation, posts accounting and sends the acknowledgement.
' ActualizaEnGuardata separately creates or updates a voucher's record in the Guardata project
' database and reports progress through two shared flags.
#Region "Imports"

Imports LORVAVEX.PROCNASA.Classes

Imports System.ServiceModel
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms

#End Region

Partial Public Class xFEC540112
    Inherits eBookGeneralRibbonForm

#Region "Fields"

    Private grdColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private pnlContainer As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' Check-mark selection over the invoice grid; the cancel handler requires exactly one selected
    ''' row and reads its values directly from the row's DataRowView.
    ''' </summary>
    Private grdCheckMarks As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private oPermisos As CLS_PERMISOS
    ''' <summary>
    ''' Performs the cancellation and reports whether it happened through GetSeCancelo; the same
    ''' instance is also handed to the acknowledgement sender.
    ''' </summary>
    Private Invoices As CLS_Invoices
    ''' <summary>
    ''' Field list and group-by list, built up by SetColumnsByDefault as comma-separated text from
    ''' the configured fields.
    ''' </summary>
    Private ListFields As String
    Private GroupByFields As String
    ''' <summary>
    ''' Set by ActualizaEnGuardata: True when the voucher was handled as cancelled, False when it
    ''' was handled as current.
    ''' </summary>
    Private ImportStartedButNotfinishedKeppy As Boolean
    ''' <summary>
    ''' Set to True by ActualizaEnGuardata only after the Guardata update or import finishes without
    ''' an exception.
    ''' </summary>
    Private ImportStartedButNotfinishedGuardata As Boolean

#End Region

#Region "Properties"


#End Region

#Region "Methods & Events"

    Private Sub mnOperation_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents is a re-entry guard: it is switched off for the whole run and switched
        ' back on in Finally, so a second click during a cancellation is ignored.
        If Not bEnableEvents Then Exit Sub
        Dim oComprobante As CLS_ComprobanteInfo
        Dim oComprobanteBAL As CLS_ComprobanteBAL
        Dim iId As Integer
        Dim iBookId As Integer
        Dim frmWait As DevExpress.XtraSplashScreen.SplashScreenManager
        Dim bCancel1 As Boolean = False
        Dim bHasCancelFinishKeppy As Boolean = False
        Dim bIsCancelled As Boolean = False

        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor

        Dim bComplemento = False

        ' One wait-form manager is reused by every slow step below; each step shows it and closes
        ' it again before any message box appears.
        frmWait = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(LORVAVEX.MINETRA.WinForms.WaitForm1), False, False)

        Try
            ' Exactly one row must be checked: none shows a notice, more than one shows a notice
            ' and clears the selection, and only a single row continues.
            If Me.grdCheckMarks.SelectedCount = 0 Then
                MessageBox.Show(
                        MSGSTR112, MSGSTR113, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf Me.grdCheckMarks.SelectedCount > 1 Then
                MessageBox.Show(
                    String.Format(MSGSTR114, STRNAME_NEWINVOICE), MSGSTR113,
                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.grdCheckMarks.ClearSelection()
            Else
                ' Only the id and book id are read from the row; they are the keys GetComprobante
                ' uses to load the full voucher.
                iId = CType(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(NAME_COLUMNID)
                iBookId = CType(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(FieldComproBookId)

                oComprobante = New CLS_ComprobanteInfo
                oComprobanteBAL = New CLS_ComprobanteBAL

                oComprobante.Id = iId
                oComprobante.ComprobanteBookId = iBookId
                oComprobante = oComprobanteBAL.GetComprobante(oComprobante)

                ' A voucher already waiting on a cancellation request is not cancelled again; the
                ' user only gets a notice, and Finally still resets the form.
                If oComprobante.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProcesoCancelacion Then
                    MessageBox.Show(String.Format(MSGSTR975, oComprobante.FolioSeries, oComprobante.FolioNumber), MSGSTR976,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' Payment complements matter only for CFDI vouchers of version OPERSTR015 that
                    ' are partly paid. Example: Total 1000 and Saldo 400 differ, so the check
                    ' runs; Total 1000 with Saldo 1000 skips it. A DBNull Saldo counts as 0, so
                    ' any non-zero total enters.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI And
                        oComprobante.Version = OPERSTR015 AndAlso CDec(DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(FieldComproTotal).ToString) <>
                        CDec(IIf(Not IsDBNull(DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(FieldComproSaldo)),
                                    DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(FieldComproSaldo).ToString, 0)) Then

                        ' Looks up related vouchers by the selected row's UUID; only the first
                        ' returned row is examined below.
                        Dim dtComprobantes As DataTable = New BusinessLayer.Complementos.CLS_RecepcionPagosBAL().GetComprobantesByUUID(DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)(FieldUUID).ToString())
                        If dtComprobantes IsNot Nothing AndAlso dtComprobantes.Rows.Count > 0 Then
                            ' A related voucher already marked "cancelado" needs no action, and
                            ' cancellation goes ahead as usual.
                            If Not dtComprobantes.Rows(0)(FieldComproTipo_).ToString.Trim = "cancelado" Then

                                ' An empty book id on the related row lets the user cancel the
                                ' linked payments too; any other value shows MSGSTR1885 and stops
                                ' the cancellation.
                                If String.IsNullOrEmpty(dtComprobantes.Rows(0)(FieldComproBookId).ToString()) Then

                                    If MessageBox.Show("La factura que desea cancelar será afectada por un complemento de pagos. Al cancelarla también se cancelarán cada uno de los pagos que estén relacionados a ésta. ¿Está seguro de cancelarla?",
                                                       MSGSTR162, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                                        Dim pagoInvoicesPagos As CLS_InvoicesPagos = New CLS_InvoicesPagos()
                                        ' bComplemento is passed to Invoices.Cancel so it knows
                                        ' the related payments were cancelled first.
                                        bComplemento = True
                                        pagoInvoicesPagos.CancelarPago(dtComprobantes.Rows(0)(FieldComproId).ToString(), False)
                                    Else
                                        ' Exit Sub inside Try still runs Finally, so events and
                                        ' the cursor are restored when the user declines.
                                        Exit Sub
                                    End If
                                Else
                                    MessageBox.Show(String.Format(MSGSTR1885, STRNAME_NEWINVOICE),
                                                    MSGSTR113, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    SetProgramMessage(MSGSTR1886)

                    ' Cancel works on the grid selection and reports progress in
                    ' XtraProgressControl1. Its Boolean result drives the operation, accounting
                    ' and acknowledgement steps further down.
                    bCancel1 = Me.Invoices.Cancel(grdCheckMarks, Me.XtraProgressControl1, bComplemento, False)

                    ' Reloading picks up the state that Cancel saved; the EstatusCancelacion check
                    ' at the end of the method reads this fresh copy.
                    oComprobante = oComprobanteBAL.GetComprobante(oComprobante)

                    ' GetSeCancelo is read separately from Cancel's return value and decides
                    ' whether the Guardata step runs.
                    bIsCancelled = Me.Invoices.GetSeCancelo()


#Region " Cancelar en Guardata "
                    ' One CLS_CancelacionCFDI instance serves the Guardata, accounting and
                    ' acknowledgement steps below.
                    Dim oCancelacion As New CLS_CancelacionCFDI

                    If bIsCancelled Then

                        'Si tienen Guardata
                        If gGeneralConfig IsNot Nothing Then

                            If gGeneralConfig.IsAutomaticSending2Guardata Then

                                ' Wait form for the Guardata send; it is closed after the inner
                                ' Try so the error message, if any, is shown without it.
                                frmWait.ShowWaitForm()
                                frmWait.SetWaitFormCaption(MSGSTR290)
                                frmWait.SetWaitFormDescription("Se está efectuando el envio a GUARDATA")

                                Dim strMensajeError As String = String.Empty

                                Try

                                    ' Both flags start False and are filled by CancelarEnGuardata;
                                    ' if it throws, the row columns keep their previous values.
                                    Dim IsCancelledSAT, IsCancelledGuardata As Boolean

                                    oCancelacion.Interface2Guardata = New CLS_Interface2Guardata

                                    If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                                        oCancelacion.CancelarEnGuardata(oComprobante.UUID, gGeneralConfig.IdGuardataProject, IsCancelledSAT, IsCancelledGuardata)
                                    End If

                                    ' The results are written straight into the selected grid row
                                    ' so the grid shows the new state before it is refreshed.
                                    DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)("strEstatusGuardata") = IsCancelledSAT
                                    DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)("strEstatusGuardataSAT") = IsCancelledGuardata
                                Catch ex As Exception
                                    ' Errors are collected instead of rethrown so the rest of the
                                    ' follow-up still runs; the message is shown after the wait
                                    ' form closes.
                                    strMensajeError = ex.Message
                                End Try

                                If frmWait.IsSplashFormVisible Then
                                    frmWait.CloseWaitForm()
                                End If

                                If Not String.IsNullOrWhiteSpace(strMensajeError) Then
                                    MessageBox.Show(strMensajeError, MSGSTR976,
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If

                            ' Set whenever a cancellation happened and configuration exists, even
                            ' with automatic sending off; Finally uses it to dispose the wait form
                            ' and refresh the invoice list.
                            bHasCancelFinishKeppy = True

                        End If


                    End If

                    ' Operation, accounting and acknowledgement steps depend on Cancel's own
                    ' result, not on GetSeCancelo.
                    If bCancel1 Then 'He canceló uno

                        If gGeneralConfig IsNot Nothing Then

                            Dim oOperacionBAL As New CLS_OperacionBAL
                            Dim oSerie As CLS_SerieInfo
                            Dim oSerieBAL As CLS_SerieBAL
                            Dim oOperacion As CLS_OperacionInfo

                            oSerieBAL = New CLS_SerieBAL
                            ' The series is looked up from the voucher's folio series, and
                            ' GetOperacion then uses it with the voucher's OperationId; the series
                            ' is attached again before saving.
                            oSerie = oSerieBAL.GetSeriesBySerie(oComprobante.FolioSeries)

                            oOperacion = oOperacionBAL.GetOperacion(oSerie, oComprobante.OperationId)
                            oOperacion.Serie = oSerie
                            ' The operation is marked with OPERSTR002 in Observaciones25 and
                            ' saved, recording the cancellation on the operation.
                            oOperacion.Observaciones25 = OPERSTR002

                            oOperacionBAL.Save(oOperacion)


                            If gGeneralConfig.CxCContabilizaAutomatica Then
                                frmWait.ShowWaitForm()
                                frmWait.SetWaitFormCaption(MSGSTR290)
                                frmWait.SetWaitFormDescription(MSGSTR1880)

                                Dim strMensajeError As String = String.Empty

                                Try
                                    ' ContabilizarCancelacion returns an error text; an empty or
                                    ' blank result counts as success and shows nothing.
                                    strMensajeError = oCancelacion.ContabilizarCancelacion(oComprobante.FolioSeries, oComprobante.FolioNumber)
                                Catch ex As Exception
                                    strMensajeError = ex.Message
                                End Try

                                If frmWait.IsSplashFormVisible Then
                                    frmWait.CloseWaitForm()
                                End If

                                If Not String.IsNullOrWhiteSpace(strMensajeError) Then
                                    MessageBox.Show(strMensajeError, MSGSTR976,
                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If

                            If gGeneralConfig.IsAutoSendAcuse Then
                                Dim strError As String = String.Empty

                                frmWait.ShowWaitForm()
                                frmWait.SetWaitFormCaption(MSGSTR290)
                                frmWait.SetWaitFormDescription(MSGSTR1887)

                                Try
                                    ' The acknowledgement uses this form's Invoices object and the
                                    ' address in the selected row's "Mailsc" column; a non-blank
                                    ' returned text is shown as an error.
                                    oCancelacion.InvoiceFunctions = Me.Invoices
                                    oComprobante.Email = DirectCast(Me.grdCheckMarks.GetSelectedRow(0), DataRowView)("Mailsc").ToString
                                    strError = oCancelacion.EnviarAcuse(oComprobante)
                                Catch ex As Exception
                                    strError = ex.Message
                                End Try

                                If frmWait.IsSplashFormVisible Then
                                    frmWait.CloseWaitForm()
                                End If

                                If Not String.IsNullOrWhiteSpace(strError) Then
                                    MessageBox.Show(strError, MSGSTR976,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            End If

                        End If

                    End If

                    'Si están en Proceso de Cancelación.
                    If oComprobante.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.EnProcesoCancelacion Then

                        ' When the reloaded voucher is waiting on a cancellation request, a fresh
                        ' CLS_Invoices sends the request by mail selector and the user is told
                        ' about that folio.
                        frmWait.ShowWaitForm()
                        frmWait.SetWaitFormCaption(MSGSTR290)
                        frmWait.SetWaitFormDescription(MSGSTR2033)
                        Dim oInvoice As CLS_Invoices = New CLS_Invoices()
                        oInvoice.SendByMailSelectorRequestForCancellation(oComprobante)

                        If frmWait.IsSplashFormVisible Then
                            frmWait.CloseWaitForm()
                        End If

                        MessageBox.Show(String.Format(MSGSTR2034, oComprobante.FolioSeries, oComprobante.FolioNumber), MSGSTR2035,
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
#End Region
                End If

            End If
        Catch ex As Exception

            ' Any unhandled failure closes the wait form first, then shows MSGSTR977 with the
            ' exception text.
            If frmWait.IsSplashFormVisible Then
                frmWait.CloseWaitForm()
            End If

            MessageBox.Show(String.Format(MSGSTR977, ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

            ' Wait-form disposal, clearing the status message and the list refresh happen only
            ' when bHasCancelFinishKeppy was set; otherwise only events and the cursor are
            ' restored.
            If bHasCancelFinishKeppy Then
                If frmWait.IsSplashFormVisible Then
                    frmWait.CloseWaitForm()
                End If

                If frmWait IsNot Nothing Then
                    frmWait.Dispose()
                End If

                Me.SetProgramMessage(String.Empty)

                ' Clicking the refresh button reloads the grid so it shows the new cancellation
                ' state.
                btnRefreshInvoice.PerformClick()
            End If

            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#Region "CRM GLPI 3568"

    ''' <summary>
    ''' Maps a permission name, ignoring case, to a fixed code from 1 to 12, and any other name to
    ''' 0. Example: "BCxC" lowers to "bcxc" and returns 6.
    ''' </summary>
    Private Function GetUserPremissionResult(strName As String) As Integer
        Dim value As String = strName.ToLower()
        Select Case value
            Case "bdescargar"
                Return 1
            Case "xml2adobe"
                Return 2
            Case "enviaxml"
                Return 3
            Case "acuseenvio"
                Return 4
            Case "imprimirrep"
                Return 5
            Case "bcxc"
                Return 6
            Case "bcxp"
                Return 7
            Case "bbusqueda"
                Return 8
            Case "mostraractivos"
                Return 9
            Case "badmthis"
                Return 10
            Case "sendbyselector"
                Return 11
            Case "printrepresentation"
                Return 12
        End Select
        Return 0
    End Function

    Private Sub LoadUserPermissions()

        Try
            Dim oPermissionBAL As CLS_PermissionBAL = New CLS_PermissionBAL()
            ' The returned permissions are read by position: entries 13, 17 and 21 enable the
            ' download, mail-selector and fiscal-admin buttons. When Nothing is returned, the
            ' buttons keep their current state.
            oPermisos = oPermissionBAL.GetUserPermissionsOverFacturak()
            If oPermisos IsNot Nothing Then
                Me.btnDownload.Enabled = oPermisos(13)
                Me.btnSendByMailSelector.Enabled = oPermisos(17)
                Me.btnAdminFiscal.Enabled = oPermisos(21)
            End If

        Catch ex As Exception
            ' A failure while loading permissions is reported in a message box rather than thrown,
            ' so the form stays open.
            MessageBox.Show(String.Format("No tiene permisos de ejecución este módulo con código de error: {0}", ex.Message))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Hides ribbon options that the saved configuration does not support. Nothing changes when the
    ''' configuration is missing or its Id is not positive.
    ''' </summary>
    Private Sub TemplateSetIsEmiter()
        Try
            ' VALIDAR SI ES EMISOR PARA LIMITAR O PERMITIR ENCABEZADO DIOT Y ESTADOS DE CUENTA
            If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.Id > 0 Then
                If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.NoAplica Then
                    ' The text-upload and account-statement buttons are hidden only when
                    ' CFDVersion is NoAplica.
                    Me.btnUploadTextRatify.Visible = False
                    Me.btnAccountsStatements.Visible = False
                End If

                ' BUZON ELECTRONICO
                If gGeneralConfig.IdGuardataProject <= 0 Then
                    ' The electronic mailbox button is hidden unless a positive Guardata project
                    ' id is configured.
                    Me.btnElectronicMailbox.Visible = False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al configurar la opciones del sistema [{0}]", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Adds grid columns from FieldsOperation, written as "field&amp;caption" entries separated by
    ''' "|". Example: "A&amp;Uno|B&amp;Dos" adds columns Uno and Dos. Entries with a blank field
    ''' name are skipped. Any exception is shown in a message box, leaving the columns added so far.
    ''' </summary>
    Private Sub SetColumnsByDefault()

        Dim oGridColumn As DevExpress.XtraGrid.Columns.GridColumn
        Dim lstCols() As String
        Dim lstSingleCol() As String

        Try
            ' The configured text is also kept in FieldOperation; an empty string leaves the grid
            ' columns as they are.
            FieldOperation = gGeneralConfig.FieldsOperation

            If FieldOperation <> String.Empty Then

                lstCols = FieldOperation.Split(CType("|", Char))

                For i = 0 To lstCols.Count - 1
                    oGridColumn = New DevExpress.XtraGrid.Columns.GridColumn

                    ' Example: "A&Uno" gives field A with caption Uno, while "B" gives field B
                    ' with no caption.
                    lstSingleCol = lstCols(i).Split(CType("&", Char))

                    If Not lstSingleCol Is Nothing Then
                        If lstSingleCol.Length > 0 Then

                            Dim strFieldName As String = String.Empty
                            Dim strCaption As String = String.Empty

                            'guardo el nombre del campo y caption
                            strFieldName = lstSingleCol(0).Trim
                            If lstSingleCol.Length > 1 Then
                                strCaption = lstSingleCol(1).Trim

                            End If

                            If Not String.IsNullOrEmpty(strFieldName) Then

                                If lstSingleCol.Length > 1 Then
                                    ' Both lists append to whatever they already hold, adding ", "
                                    ' before every entry except the first. With a caption,
                                    ' QRYSTR146 pairs the field with the caption and grouping uses
                                    ' the caption; without one, QRYSTR149 and the field name are
                                    ' used.
                                    Me.ListFields += String.Format(QRYSTR146, IIf(Me.ListFields = String.Empty, String.Empty, ", "), strFieldName, strCaption)

                                    Me.GroupByFields += String.Format(OPERSTR001, IIf(Me.GroupByFields = String.Empty, String.Empty, ", "), strCaption)
                                Else
                                    Me.ListFields += String.Format(QRYSTR149, IIf(Me.ListFields = String.Empty, String.Empty, ", "), strFieldName)

                                    Me.GroupByFields += String.Format(OPERSTR001, IIf(Me.GroupByFields = String.Empty, String.Empty, ", "), strFieldName)
                                End If

                                ' With a caption, the column binds to the caption rather than the
                                ' raw field name, matching the name the caption gives the field in
                                ' the field list.
                                oGridColumn.FieldName = If(String.IsNullOrEmpty(strCaption), strFieldName, strCaption)
                                oGridColumn.Caption = If(String.IsNullOrEmpty(strCaption), strFieldName, strCaption)

                                ' Every configured column uses the same custom display format,
                                ' INVOICESTR019, for cells and summary.
                                oGridColumn.SummaryItem.DisplayFormat = INVOICESTR019
                                oGridColumn.DisplayFormat.FormatString = INVOICESTR019
                                oGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

                                Me.grdViewFactura.Columns.Add(oGridColumn)
                            End If

                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al crear las columnas configuradas [{0}]", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Hides the account import and root-account parse buttons when no book is found for
    ''' LibroShape; lookup errors are shown in a message box.
    ''' </summary>
    Private Sub CheckShapeEbook()
        Dim oBook As CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim oBookBel As CoreFoundation.eBOOK.EntityObjects.CLS_BookInfo

        Try
            oBook = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            oBookBel = oBook.GetBook(LibroShape)

            If oBookBel Is Nothing Then
                Me.btnImportAccounts.Visible = False
                Me.btnParseAccountRootSHIP.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al activar opciones del menu [{0}], ", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Actualizao o creo los registros en Guardata
    ''' </summary>
    Public Function ActualizaEnGuardata(ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Dim oMaestraBAL As CLS_gMaestraBAL
        Dim oMaestraBE As CLS_gMaestraInfo
        Dim oProjectBel As CLS_ProjectInfo
        Dim oLicenseProxy As CLS_LicenseServiceProxy

        ' Both flags are cleared first so they reflect only this call, including a call that ends
        ' early or fails.
        ImportStartedButNotfinishedKeppy = False
        ImportStartedButNotfinishedGuardata = False

        Dim oGeneralConfigBAL = New CLS_GeneralConfigBAL()
        ' A fresh configuration is loaded here to decide whether to sync, while the project id
        ' used for the lookup below comes from gGeneralConfig.
        Dim oGeneralConfig = oGeneralConfigBAL.LoadGeneralConfiguracion()

#Region " Guardata "

        If oGeneralConfig IsNot Nothing Then

            ' Runs only when a Guardata project is configured and automatic sending is on;
            ' otherwise the method returns 0 without touching either flag again.
            If oGeneralConfig.IdGuardataProject > 0 AndAlso oGeneralConfig.IsAutomaticSending2Guardata Then

                oProjectBel = New CLS_ProjectInfo()
                Dim StrProjectConn As String = Nothing

                'Busco el Project Conn en Guardata
                StrProjectConn = FindProjectSinfGuardata("GUARDATA")

                ' When FindProjectSinfGuardata returns a blank connection, the project is read
                ' from the local system first and then from the license service, and its ebook
                ' server, user, password and database form the connection string.
                If String.IsNullOrWhiteSpace(StrProjectConn) Then

                    oLicenseProxy = New CLS_LicenseServiceProxy()
                    oLicenseProxy.LicenseServiceActive()

                    oProjectBel = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdGuardataProject)

                    If oProjectBel Is Nothing Then oProjectBel = oLicenseProxy.GetProject(gGeneralConfig.IdGuardataProject)

                    StrProjectConn = SqlHelper.BuildSQLConnectionString(oProjectBel.EbookServer,
                                                                        oProjectBel.EbookUser,
                                                                        oProjectBel.EbookPassword,
                                                                        oProjectBel.EbookDatabase)
                End If

                'Genera el xml y PDF pero no guarda en la BD
                Dim oIntfazGuardata As New CLS_Interface2Guardata
                Dim lngIdImportacion As Integer = 0

                Try
                    oMaestraBAL = New CLS_gMaestraBAL
                    oMaestraBE = New CLS_gMaestraInfo

                    ' The Guardata record is matched by the voucher's UUID in the project database
                    ' found above.
                    oMaestraBE = oMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID, StrProjectConn)

                    ' An existing record (ID > 0) is updated in place and logged; a missing one is
                    ' created through the cancel-import or normal-import path instead.
                    If oMaestraBE IsNot Nothing AndAlso oMaestraBE.ID > 0 Then
                        If ComprobanteInfo.isCancelledSAT Then
                            ' isCancelledSAT decides both the Cancelado flag and the Informacion
                            ' text ("Cancelado" or "Vigente") before saving, and which log message
                            ' is written.
                            oMaestraBE.Cancelado = True
                            oMaestraBE.Informacion = "Cancelado"
                            oMaestraBAL.Save(oMaestraBE, Nothing, Nothing, StrProjectConn)
                            'Agrego el registro en la bitácora
                            Business.CLS_BitacoraBAL.PushBitacora(MSGSTR1883,
                                    String.Format(MSGSTR1884, oMaestraBE.Serie, oMaestraBE.Folio),
                                    String.Empty, 0, MSGSTR2028, oMaestraBE.Origen, String.Empty)

                            ImportStartedButNotfinishedKeppy = True

                        Else

                            oMaestraBE.Cancelado = False
                            oMaestraBE.Informacion = "Vigente"
                            oMaestraBAL.Save(oMaestraBE, Nothing, Nothing, StrProjectConn)
                            'Agrego el registro en la bitácora
                            Business.CLS_BitacoraBAL.PushBitacora(MSGSTR1983,
                                    String.Format(MSGSTR1884, oMaestraBE.Serie, oMaestraBE.Folio),
                                    String.Empty, 0, MSGSTR2029, oMaestraBE.Origen, String.Empty)

                            ImportStartedButNotfinishedKeppy = False
                        End If
                    Else

                        'valido si está cancelado
                        If ComprobanteInfo.isCancelledSAT Then

                            ' With no existing record, a cancelled voucher goes through
                            ' StartCancelacion and a current one through StartImportation, both
                            ' reporting progress on SplashScreenManager1.
                            oIntfazGuardata.StartCancelacion(ComprobanteInfo.UUID, StrProjectConn, SplashScreenManager1, Me.Name, lngIdImportacion)
                            ImportStartedButNotfinishedKeppy = True
                        Else
                            oIntfazGuardata.StartImportation(ComprobanteInfo.UUID, StrProjectConn, SplashScreenManager1, Me.Name, lngIdImportacion)
                            ImportStartedButNotfinishedKeppy = False
                        End If
                    End If

                    ' Reached only when no exception was thrown, so this flag marks that the
                    ' Guardata update or import finished.
                    ImportStartedButNotfinishedGuardata = True
                Catch ex As Exception

                    ' Errors are shown to the user instead of being rethrown, so
                    ' ImportStartedButNotfinishedGuardata stays False.
                    MessageBox.Show(ex.Message, MSGSTR976,
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Try

            End If

        End If

        ' Return Nothing in a function returning Integer gives 0, so every caller receives 0
        ' whatever the outcome.
        Return Nothing
#End Region

    End Function


#End Region


End Class
