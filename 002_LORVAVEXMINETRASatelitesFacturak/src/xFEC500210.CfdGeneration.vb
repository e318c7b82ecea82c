' Turns the pre-invoices checked in TempGridCheckMarksSelection into CFD vouchers, and offers the
' grid's other toolbar actions: addenda editing, print preview, find panel, deletion and CSV
' import. Generation goes from the selected row's "serie" and "num_doc" columns to a series, then
' a voucher type, then an operation, and from there to CFD creation and printing or mailing,
' either in the system database or in two configured company databases. GeneralConfig,
' HamptomOnQConfigInfo, Refacturacion and bEnableEvents are form-level state read by these
' handlers. Most handlers end by clearing the grid selection and calling InitData, so the grid
' always reflects what the action wrote.
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.PROCNASA.Facturak

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Procedimientos Generador de Facturas"

    ''' <summary>
    ''' Generates the CFD for exactly one checked pre-invoice. The guard below rejects zero or
    ''' several checked rows, so the For loop further down runs its body only once. Every exit path,
    ''' including Exit Sub and exceptions, passes through Finally, which hides the progress bar,
    ''' clears the selection and reloads the grid.
    ''' </summary>
    Private Sub bbtnCFD_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCFD.ItemClick
        Dim iNumDoc As Integer
        Dim sSerie As String
        Dim oOperacionBAL As New BusinessLayer.CLS_OperacionBAL
        Dim oTipoComprobanteBAL As New BusinessLayer.CLS_TipoComprobanteBAL
        Dim dFechaGenerarCFD As DateTime
        Dim oDialogResult As DialogResult
        Dim oSerieInfo As CLS_SerieInfo
        Dim oTipoComprobanteInfo As CLS_TipoComprobanteInfo
        Dim oOperacionInfo As CLS_OperacionInfo
        Dim iCfdId As Integer
        Dim oClient As New CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
        Dim oClientInfo As CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No ha seleccionado ninguna Pre-factura para Generar")
                Exit Sub
            ElseIf TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Favor de seleccionar solo una Pre-factura para Generar")
                Exit Sub
            Else
                ' The configuration is reloaded on every click into the GeneralConfig field, so
                ' MostrarFhaGenerarCFD and CFDVersion are read fresh for this run.
                GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion
                If GeneralConfig.MostrarFhaGenerarCFD = True Then
                    ' The dialog's result gates generation below. A cancelled dialog still lets
                    ' the print question that follows be asked, but nothing is generated.
                    Using fechaDeFacturacion As New xFEC520010
                        oDialogResult = fechaDeFacturacion.ShowDialog(Me)
                        dFechaGenerarCFD = fechaDeFacturacion.SelectedDate
                    End Using
                Else
                    ' When the date dialog is disabled, generation proceeds as if OK were pressed,
                    ' stamped with the current time.
                    oDialogResult = System.Windows.Forms.DialogResult.OK
                    dFechaGenerarCFD = Date.Now
                End If
                Dim bPrintOnPdfOnGenerated As Boolean = False

                ' The print flag comes from configuration. Si sets it and No clears it, while
                ' Avisar asks the user. Any other value leaves it False.
                Select Case HamptomOnQConfigInfo.ImprimirFactura
                    Case CLS_GalbedexOnQInfo.eImprimirFactura.Si
                        bPrintOnPdfOnGenerated = True
                    Case CLS_GalbedexOnQInfo.eImprimirFactura.Avisar
                        If MsgBox("Favor de confirmar la impresión de la factura.", MsgBoxStyle.YesNo, "Facturak") = MsgBoxResult.Yes Then
                            bPrintOnPdfOnGenerated = True
                        End If
                    Case CLS_GalbedexOnQInfo.eImprimirFactura.No
                        bPrintOnPdfOnGenerated = False
                End Select
                ' Only an OK result reaches CFD creation. Any other dialog result falls straight
                ' through to Finally.
                If oDialogResult = System.Windows.Forms.DialogResult.OK Then
                    XtraProgressControl1.Visible = True
                    XtraProgressControl1.BringToFront()
                    XtraProgressControl1.Reset()
                    ' MaxValue equals the selection count, which the guard has already forced to
                    ' one.
                    XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                    Application.DoEvents()

                    Dim oSerieInfo1 As CLS_SerieInfo = Nothing
                    Dim oSerieInfo2 As CLS_SerieInfo = Nothing
                    Dim ConnectionBAL As New CLS_DatabaseConnection
                    Dim ConnectionInfo As List(Of CLS_DatabaseConnectionInfo) = Nothing
                    ' The connection list is loaded only in multi-company mode, and is used only
                    ' by that branch further down.
                    If HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial Then
                        ConnectionInfo = ConnectionBAL.FindBy(New CLS_DatabaseConnectionInfo With {.ProgramName = "Facturak", .ProgramSectionName = "OnQ"})
                    End If
                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        ' Both values come from the bound DataRowView of the checked row, using
                        ' the columns "num_doc" and "serie".
                        iNumDoc = CType(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("num_doc")
                        sSerie = CType(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("serie")

                        'llena los datos del encabezado
                        oOperacionBAL = New BusinessLayer.CLS_OperacionBAL
                        Dim oSerieBAL3 As New BusinessLayer.CLS_SerieBAL
                        Dim oTipoComprobanteBAL2 As New BusinessLayer.CLS_TipoComprobanteBAL
                        oSerieInfo = oSerieBAL3.GetSeriesBySerie(sSerie)
                        ' A series flagged OmitirFactura shows a message and skips the row, so no
                        ' CFD is created for it.
                        If oSerieInfo.OmitirFactura Then
                            MessageBox.Show("Esta serie no está configurada para generar facturas.")
                            Continue For
                        End If
                        oTipoComprobanteInfo = oTipoComprobanteBAL2.GetTipoComprobante(oSerieInfo.OperationType)
                        ' The operation is loaded from the series and document number, then given
                        ' the chosen invoice date and the voucher type derived from the series'
                        ' OperationType.
                        oOperacionInfo = oOperacionBAL.GetOperacion(oSerieInfo, iNumDoc)
                        oOperacionInfo.InvoiceDate = dFechaGenerarCFD
                        oOperacionInfo.TipoComprobante = oTipoComprobanteInfo

                        ' With no client id on the operation, the client is looked up by RFC
                        ' alone. Otherwise both the RFC and the id are used.
                        If oOperacionInfo.IDCliente = 0 Then
                            oClientInfo = oClient.GetClient(oOperacionInfo.Receptor.Rfc)
                        Else
                            oClientInfo = oClient.GetClient(oOperacionInfo.Receptor.Rfc, oOperacionInfo.IDCliente)
                        End If

                        ' For this fixed RFC the receptor's fiscal regime is forced before the
                        ' check that follows, so that check never rejects it.
                        If oOperacionInfo.Receptor.Rfc = "XAXX010101000" Then
                            oOperacionInfo.Receptor.RegimenFiscalReceptor = "616"
                        End If

                        'Validamos el regimen fiscal del Cliente
                        If String.IsNullOrEmpty(oOperacionInfo.Receptor.RegimenFiscalReceptor) Then
                            ' Reached only when the operation has no receptor regime. Under CFD
                            ' version 4, a client without a regime skips the row with a message.
                            ' In every other case the client's regime is copied, even when it is
                            ' empty.
                            If String.IsNullOrEmpty(oClientInfo.RegimenFiscalReceptor) AndAlso GeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version_4 Then
                                MessageBox.Show("El Cliente " & oClientInfo.RFC & " no tiene configurado el Régimen fiscal. Prefactura: " & sSerie & iNumDoc, "Clientes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Continue For
                            Else
                                If oOperacionInfo.Receptor.Rfc = "XAXX010101000" Then
                                    oOperacionInfo.Receptor.RegimenFiscalReceptor = "616"

                                End If
                                oOperacionInfo.Receptor.RegimenFiscalReceptor = oClientInfo.RegimenFiscalReceptor
                            End If
                        End If
                        ' For payment vouchers, Anticipo comprobantes issued to the same RFC whose
                        ' EstatusRelacion is null or 0 trigger a question. Answering No leaves the
                        ' whole handler through Exit Sub, and Finally still runs.
                        If oTipoComprobanteInfo.TipoOperacion = TipoOperacion.Pago Then
                            Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                            Dim strCriteria As String = "isnull(EstatusRelacion,0) = 0"
                            Dim dtComprobantes = oComprobanteBAL.GetComprobantesEmitidos33Table(oOperacionInfo.Receptor.Rfc, CONFIG.DbSystem, TipoOperacion.Anticipo, strCriteria)
                            If Not (IsNothing(dtComprobantes)) AndAlso dtComprobantes.Rows.Count > 0 Then
                                If MessageBox.Show($"Existen anticipos sin relacionar con el RFC {oOperacionInfo.Receptor.Rfc}.{ vbNewLine }¿Desea continuar con la generación del CFD?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                End If
                            End If
                        End If

                        Dim oComprobanteInfo As New CLS_ComprobanteInfo
                        ' The addenda is chosen by receptor RFC, operation type as an integer, and
                        ' order number. The same key is used by the addenda editor button, so
                        ' edits made there are the ones picked up here.
                        Dim oAddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(oOperacionInfo.Receptor.Rfc, CType(oOperacionInfo.TipoComprobante.TipoOperacion, Integer), oOperacionInfo.NumeroOrden)
                        'verifica que todos los datos esten completos para no crear archivo
                        If Not String.IsNullOrEmpty(oOperacionInfo.Receptor.Rfc) AndAlso Not String.IsNullOrEmpty(oOperacionInfo.Receptor.RazonSocial) AndAlso Not String.IsNullOrEmpty(oOperacionInfo.Receptor.DomicilioFical.Municipio) AndAlso Not String.IsNullOrEmpty(oOperacionInfo.Receptor.DomicilioFical.Estado) Then
                            ' Single-company path. The CFD is built in the system database, and
                            ' PrintAndSendByMail's return value is kept as the CFD id. Any value
                            ' above zero is treated as success below.
                            If Not HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial Then
                                oComprobanteInfo = oOperacionBAL.CreateCfdWithLorvavexLibrary2(oOperacionInfo, oAddendaInfo)
                                Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = CONFIG.SystemConnectionString}
                                iCfdId = oComprobanteBAL.PrintAndSendByMail(oComprobanteInfo, bPrintOnPdfOnGenerated, True)
                                ' A nonzero ExtraNumerico8 is read as an earlier document number
                                ' in the same series. With Refacturacion and the new CFD saved,
                                ' GeneraRefactura runs first, then that earlier operation is reloaded and its
                                ' comprobante is cancelled with "02". Without it, a credit note is
                                ' generated instead.
                                If oOperacionInfo.ExtraNumerico8 <> 0 Then
                                    Dim sNoControl As String = oComprobanteInfo.NumeroControl
                                    If Refacturacion AndAlso iCfdId > 0 Then
                                        GeneraRefactura(oOperacionInfo.ExtraNumerico8, oOperacionInfo.BookId, oOperacionInfo.NumeroControl)
                                        ' From here on, oOperacionInfo refers to the earlier
                                        ' document, so the relation type checked after the branch
                                        ' comes from that earlier operation.
                                        oOperacionInfo = oOperacionBAL.GetOperacion(oSerieInfo, oOperacionInfo.ExtraNumerico8)
                                        oComprobanteInfo.Id = oOperacionInfo.Id
                                        oComprobanteInfo = oComprobanteBAL.GetComprobanteBySerieFolio(oOperacionInfo.FolioSerie, oOperacionInfo.FolioNumber)

                                        oComprobanteBAL.CancelaComprobante(oComprobanteInfo, "02", "", False)
                                    End If

                                    ' Unlike the cancellation step above, the credit note path
                                    ' does not depend on the new CFD having been saved: it runs
                                    ' whenever Refacturacion is False.
                                    If Refacturacion = False Then
                                        oComprobanteInfo = oComprobanteBAL.GetComprobante(oComprobanteInfo)

                                        oComprobanteBAL.GeneraNotaCredito(oOperacionInfo, bPrintOnPdfOnGenerated, HamptomOnQConfigInfo)
                                    End If
                                End If
                                'comprueba que el cfd se pueda generar, si puede hay que poner la integracion de las clases
                                If iCfdId > 0 Then
                                    ' Only the in-memory grid row is marked as generated. The
                                    ' success message appears only on this single-company path.
                                    CType(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("IsGenerated") = 1
                                    MessageBox.Show("CFDs generados correctamente", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                            Else
                                '----Factura con mas de un razon Social 
                                If ConnectionInfo Is Nothing OrElse ConnectionInfo.Count <= 0 Then

                                    ' The exception is caught by this handler's Catch, so the user
                                    ' sees this text as a message box.
                                    Throw New Exception("No se han configurado las conexiones a los proyectos de facturak.")
                                End If
                                ' The series is read from both configured connections by the local
                                ' operation's FolioSerie. The first two entries of the connection
                                ' list are the two companies.
                                Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL
                                oSerieBAL.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(0))
                                oSerieInfo1 = oSerieBAL.GetSeriesBySerie(oOperacionInfo.FolioSerie)
                                oSerieBAL = New BusinessLayer.CLS_SerieBAL
                                oSerieBAL.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(1))
                                oSerieInfo2 = oSerieBAL.GetSeriesBySerie(oOperacionInfo.FolioSerie)

                                Dim oOperacionBAL2 As New BusinessLayer.CLS_OperacionBAL
                                oOperacionBAL2.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(0))
                                ' Each company's operation is found by matching the local
                                ' operation's control number. A company is processed only when a
                                ' match with an Id above zero is found.
                                Dim oOperacionInfo2 = oOperacionBAL2.GetOperacionByNumeroControl(oSerieInfo1, oOperacionInfo)
                                Dim bGenerado As Boolean = False
                                If Not oOperacionInfo2 Is Nothing AndAlso oOperacionInfo2.Id > 0 Then
                                    oOperacionInfo2.InvoiceDate = dFechaGenerarCFD
                                    oOperacionInfo2.TipoComprobante = oTipoComprobanteInfo
                                    ' The first company's CFD receives the addenda, while the
                                    ' second company's is created without one. Both companies
                                    ' print and mail with (True, True), regardless of the print
                                    ' flag chosen earlier.
                                    oComprobanteInfo = oOperacionBAL2.CreateCfdWithLorvavexLibrary2(oOperacionInfo2, oAddendaInfo)
                                    Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(0))}
                                    oComprobanteBAL.PrintAndSendByMail(oComprobanteInfo, True, True)
                                    bGenerado = True
                                End If
                                oOperacionBAL2 = New BusinessLayer.CLS_OperacionBAL
                                oOperacionBAL2.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(1))
                                Dim oOperacionInfo3 = oOperacionBAL2.GetOperacionByNumeroControl(oSerieInfo2, oOperacionInfo)
                                If Not oOperacionInfo3 Is Nothing AndAlso oOperacionInfo3.Id > 0 Then
                                    oOperacionInfo3.InvoiceDate = dFechaGenerarCFD
                                    oOperacionInfo3.TipoComprobante = oTipoComprobanteInfo
                                    Dim oComprobanteInfo2 As CLS_ComprobanteInfo
                                    oComprobanteInfo2 = oOperacionBAL2.CreateCfdWithLorvavexLibrary2(oOperacionInfo3)
                                    Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = ConnectionBAL.GetConnectionString(ConnectionInfo(1))}
                                    oComprobanteBAL.PrintAndSendByMail(oComprobanteInfo2, True, True)
                                    bGenerado = True
                                End If
                                'comprueba que el cfd se pueda generar, si puede hay que poner la integracion de las clases
                                ' The local pre-invoice is marked generated only when either
                                ' company produced a CFD.
                                If bGenerado Then
                                    oOperacionInfo.IsGenerated = True
                                    ' The generated status is written back through the
                                    ' system-connection operation layer, not through either
                                    ' company's connection.
                                    oOperacionBAL.UpdateStatusGenerado(oOperacionInfo)
                                End If
                            End If
                            Dim oTipoComprobanteoBAL As New BusinessLayer.CLS_TipoComprobanteBAL()
                            Dim oTipoComprobanteInfos As CLS_TipoComprobanteInfo
                            ' The voucher type is re-read from the series so that CFD type Ingreso
                            ' can be tested. oComprobanteInfo at this point holds whatever the
                            ' branch left: the new CFD, the reloaded earlier comprobante, the
                            ' first company's CFD, or the empty instance created before the
                            ' branch.
                            oTipoComprobanteInfos = oTipoComprobanteoBAL.GetTipoComprobante(oSerieInfo.OperationType)
                            If oTipoComprobanteInfos.TipoCfd = TypeCFD.Ingreso AndAlso oOperacionInfo.TipoRelacionCFDIRelacionado = "07" Then
                                Dim oDocumentoRelacionBAL = New BusinessLayer.CLS_DocumentoRelacionBAL
                                Dim oOperacionInfoNote As New CLS_OperacionInfo
                                ' The relation status is set on the comprobante before a note
                                ' operation is built from it. That note is then created as a
                                ' separate CFD with the same addenda.
                                oDocumentoRelacionBAL.SetEstatusRelacion(oComprobanteInfo, True)
                                oOperacionInfoNote = oDocumentoRelacionBAL.CreateNotaByComprobante(oComprobanteInfo)
                                Dim oComproanteNotedInfo As CLS_ComprobanteInfo

                                oComproanteNotedInfo = oOperacionBAL.CreateCfdWithLorvavexLibrary2(oOperacionInfoNote, oAddendaInfo)
                                If Not (oComproanteNotedInfo Is Nothing) Then
                                    Dim oComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = CONFIG.SystemConnectionString}
                                    ' Printing and mailing follow MOD_General.gGeneralConfig, not
                                    ' the GeneralConfig field. For example, SeEnviaAlGenerar True
                                    ' with SeImprimeAlGenerar False calls PrintAndSendByMail(note,
                                    ' False, True). Both True uses (True, True), and both False
                                    ' skips the call.
                                    If (MOD_General.gGeneralConfig.SeEnviaAlGenerar Or MOD_General.gGeneralConfig.SeImprimeAlGenerar) Then
                                        If MOD_General.gGeneralConfig.SeEnviaAlGenerar And MOD_General.gGeneralConfig.SeImprimeAlGenerar Then
                                            oComprobanteBAL.PrintAndSendByMail(oComproanteNotedInfo, True, True)
                                        Else
                                            If MOD_General.gGeneralConfig.SeEnviaAlGenerar Then
                                                oComprobanteBAL.PrintAndSendByMail(oComproanteNotedInfo, False, True)
                                            Else
                                                oComprobanteBAL.PrintAndSendByMail(oComproanteNotedInfo, True, False)
                                            End If
                                        End If
                                    End If
                                    iCfdId = 1
                                End If
                            End If

                            ' The progress bar is stepped and then hidden inside the loop, since
                            ' only one row is processed.
                            XtraProgressControl1.PerformStep()
                            Application.DoEvents()
                            XtraProgressControl1.Visible = False
                        Else
                            ' Reached when the receptor's RFC, RazonSocial, Municipio or Estado is
                            ' empty. In that case no CFD or note is created.
                            MessageBox.Show($"No se puede generar CFD con ID {iNumDoc} por falta de datos", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
            InitData()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the centred controls positioned whenever the form size changes.
    ''' </summary>
    Private Sub xFEC500010_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterControls()
    End Sub

#End Region

    ''' <summary>
    ''' bEnableEvents blocks re-entry while the addenda editor is open. It is cleared before the
    ''' work starts and restored in Finally, together with the cursor and the selection.
    ''' </summary>
    Private Sub AddendaBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Only the first checked row is used, however many are selected.
                If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                    Dim iNumDoc As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView).Item("num_doc")
                    Dim sSerie As String = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView).Item("serie")
                    Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL
                    Dim oSerieInfo As CLS_SerieInfo = oSerieBAL.GetSeriesBySerie(sSerie)
                    Dim oTipoComprobanteBAL As New BusinessLayer.CLS_TipoComprobanteBAL
                    Dim oTipoComprobanteInfo As CLS_TipoComprobanteInfo = oTipoComprobanteBAL.GetTipoComprobante(oSerieInfo.OperationType)
                    Dim oOperacionBAL As New BusinessLayer.CLS_OperacionBAL
                    Dim oOperacionInfo As CLS_OperacionInfo = oOperacionBAL.GetOperacion(oSerieInfo, iNumDoc)
                    oOperacionInfo.TipoComprobante = oTipoComprobanteInfo
                    Dim oAddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(oOperacionInfo.Receptor.Rfc, CType(oOperacionInfo.TipoComprobante.TipoOperacion, Integer), oOperacionInfo.NumeroOrden)
                    CLS_Addenda.PerformAddendaEditForm(oOperacionInfo, oAddendaInfo)
                End If
            Catch ex As Exception
                MessageBox.Show($"ExportExcelBarLargeButtonItem_ItemClick: {ex.Message}")
            Finally
                TempGridCheckMarksSelection.ClearSelection()
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Previews the first checked row only. The invoice date is always the current time; the date
    ''' dialog used for generation is not shown here.
    ''' </summary>
    Private Sub PrintPreviewBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarLargeButtonItem.ItemClick
        Try
            Dim oOperacionBAL As New BusinessLayer.CLS_OperacionBAL
            Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL

            Dim oTipoComprobanteBAL As New BusinessLayer.CLS_TipoComprobanteBAL
            XtraProgressControl1.Visible = True
            XtraProgressControl1.BringToFront()
            XtraProgressControl1.Reset()
            XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
            Application.DoEvents()
            Dim sDocumentNumber As String
            Dim sSerie As String
            Dim oSerieInfo As CLS_SerieInfo
            Dim oOperacionInfo As CLS_OperacionInfo
            Dim oTipoComprobanteInfo As CLS_TipoComprobanteInfo
            If TempGridCheckMarksSelection.SelectedCount > 0 Then

                sDocumentNumber = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView).Item("num_doc")
                sSerie = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView).Item("serie")

                oSerieInfo = oSerieBAL.GetSeriesBySerie(sSerie)
                oTipoComprobanteInfo = oTipoComprobanteBAL.GetTipoComprobante(oSerieInfo.OperationType)
                oOperacionInfo = oOperacionBAL.GetOperacion(oSerieInfo, sDocumentNumber)
                oOperacionInfo.InvoiceDate = Now
                oOperacionInfo.TipoComprobante = oTipoComprobanteInfo

                ' The preview selector receives the same series, operation and voucher type
                ' objects that generation would build for this row.
                CLS_FacturaPreview.ShowPreviewSelector(oOperacionInfo, oSerieInfo, oTipoComprobanteInfo)
                XtraProgressControl1.PerformStep()
                Application.DoEvents()
            End If
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}")
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    Private Sub bbtnAutoFilter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAutoFilter.ItemClick
        'autofiltro
        'filtro rapido
        Try
            ' Opens the grid view's find panel for quick searching. Errors are shown with the
            ' handler name as a prefix.
            GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every checked pre-invoice after confirmation, then undoes the marks that tie
    ''' source-book rows to the deleted document number.
    ''' </summary>
    Private Sub BarLargeButtonItemEliminar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarLargeButtonItem.ItemClick
        Try
            Dim oOperacionBAL As New BusinessLayer.CLS_OperacionBAL
            Dim oOperacionInforLocal As New CLS_OperacionInfo
            Dim oSerieBAL As New BusinessLayer.CLS_SerieBAL
            If MessageBox.Show("¿Confirma que desea eliminar la pre-factura seleccionada?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim inumdoc As Integer
                Dim sSerie As String
                Dim sSql As String
                Dim nBookId As Integer
                For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    inumdoc = CType(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("num_doc")
                    sSerie = CType(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("serie")
                    Dim oSerieInfo = oSerieBAL.GetSeriesBySerie(sSerie)
                    oOperacionInforLocal = New CLS_OperacionInfo
                    ' The operation is loaded before Delete because its ExtraNumerico9 value is
                    ' still needed after the row is gone.
                    oOperacionInforLocal = oOperacionBAL.GetOperacion(oSerieInfo, inumdoc)
                    oOperacionBAL.Delete(oSerieInfo.BookId, inumdoc)
                    Dim oBookBal As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                    Dim oBookInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    ' ExtraNumerico9 is read as a source book id. When it is above zero, the
                    ' book's name decides which header column is reset: extranumerico10 for the
                    ' first named book, isfacturado for the other two. Only rows whose column
                    ' equals the document number and whose num_doc is above zero are reset, and
                    ' each name uses its own command timeout.
                    nBookId = Convert.ToInt32(oOperacionInforLocal.ExtraNumerico9)
                    If nBookId > 0 Then
                        oBookInfo = oBookBal.GetBook(nBookId)
                        Select Case oBookInfo.Name
                            Case "Hilton_FGRecepcion"
                                If oBookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set extranumerico10 = 0 where extranumerico10 = {0} and num_doc > 0", inumdoc, oBookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString, 3000)
                                End If
                            Case "Hilton_Boletos"
                                If oBookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set isfacturado = 0 where isfacturado = {0} and num_doc > 0", inumdoc, oBookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString, 30)
                                End If
                            Case "Hilton_Consumos"
                                If oBookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set isfacturado = 0 where isfacturado = {0} and num_doc > 0", inumdoc, oBookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString, 300)
                                End If
                        End Select
                    End If
                    ' The series' own book is used next. Its header row linked through
                    ' extranumerico7 supplies nocontrol, and an empty result takes the detail
                    ' branch.
                    oBookInfo = oBookBal.GetBook(oSerieInfo.BookId)
                    sSql = String.Format("select nocontrol from {0} where extranumerico7 = {1}", oBookInfo.HeaderTableName, inumdoc)
                    Dim snocontrol As String = Convert.ToString(SqlHelper.ExecuteScalar(sSql, CONFIG.SystemConnectionString, 300))
                    ' A control number starting with "X" has its first character dropped from
                    ' nocontrol and nodeorden, for example "X123" becomes "123". Otherwise
                    ' extranumericodet10 on the linked detail rows is rewritten from its third
                    ' character: 12345, after str and trimming, becomes "345".
                    If Not String.IsNullOrEmpty(snocontrol) AndAlso snocontrol.Substring(0, 1) = "X" Then
                        sSql = String.Format("update {0} set nocontrol = substring(rtrim(ltrim(nocontrol)),2,50) , nodeorden = substring(rtrim(ltrim(nodeorden)),2,50) where extranumerico7 = {1}", oBookInfo.HeaderTableName, inumdoc)
                    Else
                        sSql = String.Format("update {0} set extranumericodet10 = substring(rtrim(ltrim(str(extranumericodet10))),3,50) where extranumericodet7 = {1} ", oBookInfo.DetailTableName, inumdoc)
                    End If
                    SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString, 300)
                    ' Both statements run in one batch. They clear the header and detail links, so
                    ' no row with num_doc above zero still points at the deleted document number.
                    sSql = String.Format("Update {0} set extranumerico7 = 0 where extranumerico7 = {2} and num_doc > 0 update {1} set extranumericodet7 = 0 where extranumericodet7 = {2} and num_doc > 0", oBookInfo.HeaderTableName, oBookInfo.DetailTableName, inumdoc)
                    SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString, 300)
                Next
                ' The selection is cleared and the grid reloaded only after every checked row is
                ' processed. An exception partway through stops the loop, leaving earlier rows
                ' already deleted.
                TempGridCheckMarksSelection.ClearSelection()
                InitData()
            End If
        Catch ex As Exception
            MessageBox.Show("BarLargeButtonItem1_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Imports the CSV files found in the configured input directory. The raw setting is stored in
    ''' gSystemConfig.InputDirectory before funciones.mod_path_ normalizes it, and an empty or
    ''' missing directory stops the import with a message.
    ''' </summary>
    Private Sub bbtnExcel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportOnQ.ItemClick
        Try
            Dim iContadorArchivos As Integer = 0
            Dim sInputDirectory As String = HamptomOnQConfigInfo.DirectorioDeEntrada
            gSystemConfig.InputDirectory = sInputDirectory
            sInputDirectory = funciones.mod_path_(sInputDirectory.Trim())
            If String.IsNullOrEmpty(sInputDirectory.Trim()) Then
                MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos CSV")
                Exit Sub
            ElseIf Not Directory.Exists(sInputDirectory) Then
                MessageBox.Show("No existe el Directorio de Entrada para los Archivos CSV: " & sInputDirectory)
                Exit Sub
            End If
            Dim files As String() = Directory.GetFiles(sInputDirectory, "*.csv")

            If Not IsNothing(files) AndAlso files.Length > 0 Then
                For Each sFileName As String In files
                    Dim oFileInfo As New FileInfo(sFileName)

                    ' Each file is renamed to the name returned by comprobarArchivo, by copying
                    ' and then deleting the original. If a file with that name already exists, the
                    ' original is left in place.
                    Dim sCadena As String = comprobarArchivo(oFileInfo)
                    If Not File.Exists(IO.Path.Combine(oFileInfo.Directory.FullName, sCadena)) Then
                        File.Copy(oFileInfo.FullName, IO.Path.Combine(oFileInfo.Directory.FullName, sCadena))
                        File.Delete(oFileInfo.FullName)
                    End If
                Next
                ' The file list is read again because the renaming pass may have changed the
                ' names.
                files = Directory.GetFiles(sInputDirectory, "*.csv")
                For Each sFileName As String In files
                    Dim oFileInfo As New FileInfo(sFileName)
                    Dim oOnQBAL As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                    ' The configured interface type picks the parser used for every file. An
                    ' unknown type shows a message and Exit For stops the remaining files; the
                    ' file that hit it is not counted.
                    Select Case HamptomOnQConfigInfo.TipoInterfaz
                        Case CLS_GalbedexOnQInfo.eTipoInterfaz.PmsActual
                            oOnQBAL.GetDataXLS(oFileInfo)
                        Case CLS_GalbedexOnQInfo.eTipoInterfaz.PmsTampico
                            oOnQBAL.GetDataXLSTampico(oFileInfo)
                        Case CLS_GalbedexOnQInfo.eTipoInterfaz.PmsHilton
                            oOnQBAL.GetDataXLSHilton(oFileInfo)
                        Case Else
                            MessageBox.Show("No existe este tipo de proceso, verifique la Configuración del OnQ.", "LORVAVEX")
                            Exit For
                    End Select
                    iContadorArchivos += 1
                Next

            End If
            ' iContadorArchivos counts files handed to a parser, and the total is shown only when
            ' at least one was processed.
            If iContadorArchivos > 0 Then
                MessageBox.Show("Total de Facturas Importadas: " & iContadorArchivos)
            End If
            TempGridCheckMarksSelection.ClearSelection()
            InitData()
        Catch ex As Exception
            MessageBox.Show($"bbtnExcel_ItemClick: {ex.Message}")
        End Try
    End Sub

End Class
