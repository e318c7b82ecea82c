' Generates fiscal documents (CFD) in a batch for the invoices checked in the Marcador grid of
' this ribbon form, then optionally posts them to accounting, prints or mails them and shows a
' summary. The click handler loads the general configuration once and takes one emission date for
' the whole batch. It then walks the selected rows in order, turning each Serie and Folio into an
' operation, checking the client's fiscal regime and ledger accounts for the configured posting
' process, and creating the CFD and, for substitution invoices, a credit note. A row that fails a
' check is skipped with a message and the batch goes on, but a declined payment prompt, a missing
' account at that prompt or any exception ends the whole batch. The pdf flag is shared by all rows
' and by the final summary.
Imports LORVAVEX.MINETRA.eFACT.eFACTURAS.NET
Imports LORVAVEX.MINETRA.CoreFoundation.CoreFoundation.NET
Imports LORVAVEX.MINETRA.CoreFoundation.Printing
Imports LORVAVEX.MINETRA.CoreFoundation.PrintingPresentation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Core
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Dim ControlDeSelecciones As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' The handler passes a fresh ButtonEdit to AyudaCuentasPago and then reads that editor's
    ''' EditValue as the payment account, treating Nothing as no choice; the object must be set
    ''' before a payment or PPD credit note needs an account.
    ''' </summary>
    Dim _OBJ_RECEPCION_PAGOS As CLS_RecepcionPagos
    ''' <summary>
    ''' Unused: the first day of the open accounting period, used to skip earlier invoice dates, is
    ''' that of _CurrentYear and _CurrentMonth (LoadEjercicio).
    ''' </summary>
    Dim año As Integer
    Dim mes As Integer

    ''' <summary>
    ''' Reads selections by index from Marcador and writes xmlAsignado back into those rows while
    ''' looping. Exit Sub and Return inside the loop end the whole batch, not one row; the Finally
    ''' still hides the progress control and clears the selection on every exit path.
    ''' </summary>
    Private Sub XtraBarButton1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGenerarSAT.ItemClick

        Try

            Dim EntidadFiscal As CLS_EntidadFiscalInfo
            Dim OperacionItem As CLS_OperacionInfo
            Dim clienteInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
            Dim comprobanteInfo As CLS_ComprobanteInfo
            Dim s_code As String = String.Empty
            Dim Factura As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
            Dim objItemProd As New CLS_ProductoInfo
            Dim objProducto As New CLS_ProductoBAL
            Dim codProducto As String = String.Empty
            Dim periodoCerrado As Boolean = False

            ' Starts True and is only ever set to False: by a product without a ledger account
            ' under process 0, or after the limits-error retry. It is never reset, so once False
            ' every later row skips CFD creation, posting and printing, and the closing summary is
            ' not shown.
            Dim pdf As Boolean = True
            If Marcador IsNot Nothing AndAlso Marcador.SelectedCount > 0 Then
                Dim ObjOperacion As CLS_OperacionBAL = New CLS_OperacionBAL
                Dim ObjOperacionSerieBAL As CLS_SerieBAL = New CLS_SerieBAL
                Dim ObjTipoComprobante As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL
                Dim ObjInfoGeneral As CLS_GeneralConfigInfo = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion

                Dim dtFechaLimite As DialogResult
                Dim fechaGlobal As DateTime
                ' With MostrarFhaGenerarCFD the user picks the date in xFEC520010. Its
                ' DialogResult decides whether the batch runs at all, and SelectedDate replaces
                ' the DateTime.Now default. Without that option the batch always runs with the
                ' current time.
                If ObjInfoGeneral.MostrarFhaGenerarCFD Then
                    fechaGlobal = DateTime.Now
                    Dim frm As xFEC520010 = New xFEC520010
                    dtFechaLimite = frm.ShowDialog(Me)
                    fechaGlobal = frm.SelectedDate
                    frm.Dispose()
                Else
                    dtFechaLimite = Windows.Forms.DialogResult.OK
                    fechaGlobal = DateTime.Now
                End If

                If ObjInfoGeneral IsNot Nothing Then
                    ' Called only for its effect before any row is processed; nothing it returns
                    ' is kept.
                    MOD_Funciones.GetSinfConnectionString()
                Else
                    Throw New Exception("No se pudo obtener la informacion general")
                End If
                Dim periodoCerradoAux As Boolean = False
                If dtFechaLimite = Windows.Forms.DialogResult.OK Then

                    Me.XtraProgressControl1.Visible = True
                    Me.XtraProgressControl1.BringToFront()
                    Me.XtraProgressControl1.Reset()
                    ' One step is planned per selected row, but rows skipped by OmitirFactura, by
                    ' the closed-period test or by any Continue For never call PerformStep, so the
                    ' bar can stop short of MaxValue.
                    Me.XtraProgressControl1.MaxValue = Me.Marcador.SelectedCount
                    Application.DoEvents()

                    Me._cleanGridGeneralDetail()

                    For i As Integer = 0 To Me.Marcador.SelectedCount - 1

                        ' TryCast yields Nothing for a row that is not a DataRowView, and indexing
                        ' Nothing then throws, which the outer Catch turns into the end of the
                        ' batch.
                        Dim folio As Integer = TryCast(Me.Marcador.GetSelectedRow(i), DataRowView)("Folio")
                        Dim serie As String = TryCast(Me.Marcador.GetSelectedRow(i), DataRowView)("Serie")
                        Dim objSerieInfo As CLS_SerieInfo = ObjOperacionSerieBAL.GetSeriesBySerie(serie)
                        ' The message names no serie or folio, so several such rows show identical
                        ' boxes, and none of them advances the progress bar.
                        If objSerieInfo.OmitirFactura Then
                            MessageBox.Show("La Serie esta configurada para omitir la generacion del CFD")
                        Else
                            Dim objTipoComprobanteInfo = ObjTipoComprobante.GetTipoComprobante(objSerieInfo.OperationType)
                            OperacionItem = ObjOperacion.GetOperacion(objSerieInfo, folio)

                            ' The batch date overwrites both date fields of every operation, so
                            ' the closed-period test compares that date, not the stored one.
                            ' Example: a batch date of 15 March against an open period starting 1
                            ' April skips the row.
                            OperacionItem.InvoiceDate = fechaGlobal
                            OperacionItem.FechaFactura = fechaGlobal
                            OperacionItem.TipoComprobante = objTipoComprobanteInfo

                            ' Dates before the first day of the open period skip this row entirely: no
                            ' CFD, no posting and no progress step. The flag only changes the
                            ' wording of the final summary.
                            If OperacionItem.InvoiceDate < New DateTime(_CurrentYear, _CurrentMonth, 1) Then
                                periodoCerradoAux = True
                            Else
                                ' An IDCliente of 0 looks the client up by RFC alone; any other id
                                ' is passed along with the RFC.
                                If OperacionItem.IDCliente = 0 Then
                                    clienteInfo = Factura.GetClient(OperacionItem.Receptor.Rfc)
                                Else
                                    clienteInfo = Factura.GetClient(OperacionItem.Receptor.Rfc, OperacionItem.IDCliente)
                                End If

                                ' The operation's own regime wins; when it is empty the client's
                                ' is copied in. Only with CFDVersion 5 does a missing client
                                ' regime abort the row; under other versions the empty value is
                                ' copied and emission goes on.
                                If String.IsNullOrEmpty(OperacionItem.Receptor.RegimenFiscalReceptor) Then
                                    If String.IsNullOrEmpty(clienteInfo.RegimenFiscalReceptor) Then
                                        If ObjInfoGeneral.CFDVersion = 5 Then
                                            MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                        "No se pudo obtener el Régimen Fiscal Default, del cliente" & clienteInfo.RFC & vbCrLf &
                                                        "Serie: " & serie & folio,
                                                        "Comprobante Omitido",
                                                        MessageBoxButtons.OK,
                                                        MessageBoxIcon.Information)
                                            Continue For
                                        End If
                                    End If
                                    OperacionItem.Receptor.RegimenFiscalReceptor = clienteInfo.RegimenFiscalReceptor
                                End If


                                If OperacionItem.Detalle.Count > 0 Then
                                    ' This flag gates every posting check below and the posting
                                    ' itself for this row.
                                    Dim bContabiliza As Boolean = ObjInfoGeneral.CxCContabilizaAutomatica
                                    Dim entBook As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook("Seguros"))
                                    entBook.SetNumDocto(1)
                                    ' Document 1 of the Seguros book is loaded only to read its
                                    ' header. When Cve_Movto is Provisional (case-insensitive),
                                    ' the Integer from String.Compare is combined with the Boolean
                                    ' flag by a bitwise And: with the flag on (-1), any nonzero
                                    ' result stays nonzero and gives True, so Forma_Pago PUE
                                    ' against MetodoPago PPD gives True, while equal values give
                                    ' 0, so False. With the flag off the result is always False.
                                    If String.Compare(CType(entBook.dtEnc.Rows(0)("Cve_Movto"), String), "Provisional", True) = 0 Then
                                        bContabiliza = (String.Compare(CType(entBook.dtEnc.Rows(0)("Forma_Pago"), String), OperacionItem.MetodoPago, False) And ObjInfoGeneral.CxCContabilizaAutomatica)
                                    End If

                                    ' Process 0 checks the client's account and each product's
                                    ' account here; process 2 runs its own checks further down,
                                    ' and process 1 runs neither.
                                    If ObjInfoGeneral.idCxCProcesoDeContabilizacion = 0 Then
                                        ' An empty client account aborts the row only when posting
                                        ' is on and the version is 4 in the loaded config or 5 in
                                        ' gGeneralConfig.
                                        If String.IsNullOrEmpty(clienteInfo.CveCtaContable) AndAlso
                                             (ObjInfoGeneral.CFDVersion = 4 Or gGeneralConfig.CFDVersion = 5) Then
                                            If bContabiliza Then
                                                MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                                "No está configurada la cuenta contable del cliente:" & clienteInfo.RFC & vbCrLf & "Serie: " & serie & folio,
                                                                 "Comprobante Omitido", MessageBoxButtons.OK)
                                                Continue For
                                            End If
                                        End If


                                        If ObjInfoGeneral.CFDVersion = 4 Or
                                            (gGeneralConfig.CFDVersion = 5) Then
                                            If bContabiliza Then
                                                ' The table lists the products lacking an account;
                                                ' each detail line is looked up by codprod with
                                                ' single quotes doubled so the Select filter stays
                                                ' valid. A hit sets pdf to False and shows a message
                                                ' but does not leave the loop, so each missing
                                                ' product is reported. This row still reaches the
                                                ' progress step, yet no CFD is created for it or for
                                                ' any later row.
                                                Dim prodXCta As System.Data.DataTable = CLS_ProductoBAL.cxc_ObtenProductosSinCuenta
                                                For j As Integer = 0 To OperacionItem.Detalle.Count - 1
                                                    Dim drr As System.Data.DataRow() = prodXCta.Select("codprod = '" & OperacionItem.Detalle(j).Identificacion.ToString.Replace("'", "''") & "'")
                                                    If Not IsNothing(drr) Then
                                                        If drr.Length > 0 Then
                                                            codProducto = OperacionItem.Detalle(j).Identificacion.ToString
                                                            pdf = False
                                                            MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                                            "No está configurado el producto -" & codProducto & "- de la factura en el libro de producto cincos." & vbCrLf & "Serie: " & serie & folio,
                                                                            "Facturación",
                                                                            MessageBoxButtons.OK)
                                                        End If
                                                    End If


                                                Next
                                            End If
                                        End If
                                    End If

                                    If bContabiliza Then
                                        If ObjInfoGeneral.idCxCProcesoDeContabilizacion = 2 Then
                                            ' Process 2 replaces the client found earlier with the
                                            ' one DorlaTix matches by RFC and NombreComercial, so
                                            ' the later account checks, the payment check and
                                            ' posting use this record; Nothing aborts the row.
                                            Dim ContabilizaSSM As New BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                                            clienteInfo = Nothing
                                            clienteInfo = ContabilizaSSM.GetClient(OperacionItem.Receptor.Rfc, OperacionItem.Receptor.NombreComercial)
                                            If IsNothing(clienteInfo) Then
                                                MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                                "No se encontro el RFC: " & OperacionItem.Receptor.Rfc & " con el Nombre: " & OperacionItem.Receptor.NombreComercial & vbCrLf & "Serie: " & serie & folio,
                                                                "Comprobante Omitido", MessageBoxButtons.OK)
                                                Continue For
                                            Else
                                                ' Currency is matched by the exact strings Pesos and
                                                ' Dolares; any other value skips both currency
                                                ' checks. For Pesos an empty client account aborts
                                                ' the row under version 4, or under version 5 with
                                                ' posting on.
                                                If OperacionItem.Moneda = "Pesos" Then
                                                    If String.IsNullOrEmpty(clienteInfo.CveCtaContable) AndAlso
                                                         (ObjInfoGeneral.CFDVersion = 4 Or (gGeneralConfig.CFDVersion = 5 AndAlso bContabiliza)) Then
                                                        MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                                        "No está configurada la cuenta contable del cliente:" & clienteInfo.RFC & vbCrLf & "Serie: " & serie & folio,
                                                                         "Comprobante Omitido", MessageBoxButtons.OK)
                                                        Continue For
                                                    End If
                                                End If
                                            End If
                                            If OperacionItem.Moneda = "Dolares" Then
                                                ' A non-empty result from
                                                ' ValidaCuentasConfiguradasDolares aborts the row
                                                ' and is inserted into the message.
                                                Dim ErrVal As String = ContabilizaSSM.ValidaCuentasConfiguradasDolares(clienteInfo.RFC, clienteInfo.NombreComercial)
                                                If Not String.IsNullOrEmpty(ErrVal) Then
                                                    MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                                    "No está configurada una c. " & ErrVal & " del cliente: " & clienteInfo.RFC & vbCrLf & "Serie: " & serie & folio,
                                                                     "Comprobante Omitido", MessageBoxButtons.OK)
                                                    Continue For
                                                End If
                                            End If

                                            ' Unlike the process 0 check, every product is checked
                                            ' before deciding, and each one with a non-empty
                                            ' ValidaProductosSin2cuentas result adds one line to a
                                            ' single text, so the user sees all of them in one
                                            ' message before the row is skipped.
                                            Dim productosSinCuenta As String = String.Empty
                                            For j As Integer = 0 To OperacionItem.Detalle.Count - 1

                                                Dim prodSinRFC As String = OperacionItem.Detalle(j).Identificacion.ToString.Trim

                                                Dim ValProds2cuentas
                                                ValProds2cuentas = ContabilizaSSM.ValidaProductosSin2cuentas(prodSinRFC)

                                                If Not String.IsNullOrEmpty(ValProds2cuentas) Then
                                                    productosSinCuenta = productosSinCuenta & "<> " & prodSinRFC & " (Falta->" & ValProds2cuentas & ")" & " - " & "No está configurada la cuenta contable del producto: " & serie & folio & vbCrLf
                                                End If

                                            Next

                                            If Not String.IsNullOrEmpty(productosSinCuenta) Then
                                                MessageBox.Show(productosSinCuenta, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Continue For
                                            End If
                                        End If
                                    End If

                                    ' With pdf False the row is neither emitted nor posted, but
                                    ' the progress step below still runs.
                                    If pdf = True Then


                                        Dim objAddenda As CLS_AddendaInfo = Nothing
                                        'patch envio addendas
                                        objAddenda = CLS_Addenda.SelectAddenda(OperacionItem.Receptor.Rfc, CStr(OperacionItem.TipoComprobante.TipoOperacion), OperacionItem.NumeroOrden)


                                        ' PPD invoices under version 4 (loaded config) or 5
                                        ' (gGeneralConfig) ask whether to generate a payment
                                        ' document, and GenPago stores the answer. Answering No
                                        ' runs Exit Sub, which ends the whole batch: later rows
                                        ' are not processed and UpdateOperations is not called.
                                        If (ObjInfoGeneral.CFDVersion = 4 Or gGeneralConfig.CFDVersion = 5) AndAlso
                                            OperacionItem.TipoComprobante.TipoCfd = TypeCFD.Factura AndAlso OperacionItem.MetodoPago = "PPD" Then
                                            Dim T As Object = MessageBox.Show("Desea Generar un comprobante tipo Pago?", "Generacion de Pagos", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                            OperacionItem.GenPago = IIf(T = DialogResult.Yes, True, False)

                                            If T = DialogResult.Yes Then

                                                ' Before a payment is generated the client's ledger
                                                ' account must exist: always under process 0, and
                                                ' under process 2 only for Pesos. A missing account
                                                ' ends the batch via Exit Sub rather than skipping
                                                ' the row.
                                                If (ObjInfoGeneral.idCxCProcesoDeContabilizacion = 0) Then
                                                    If IsNothing(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CuentaContableBAL().GetCuentaInfo(clienteInfo.CveCtaContable)) Then
                                                        MessageBox.Show(String.Format("No se encontro la Cuenta Contable: {0}", clienteInfo.CveCtaContable))
                                                        Exit Sub
                                                    End If
                                                End If

                                                If (ObjInfoGeneral.idCxCProcesoDeContabilizacion = 2) Then
                                                    If (OperacionItem.Moneda = "Pesos") Then
                                                        If IsNothing(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CuentaContableBAL().GetCuentaInfo(clienteInfo.CveCtaContable)) Then
                                                            MessageBox.Show(String.Format("No se encontro la Cuenta Contable: {0}", clienteInfo.CveCtaContable))
                                                            Exit Sub
                                                        End If
                                                    End If
                                                    If (OperacionItem.Moneda = "Dolares") Then
                                                    End If
                                                End If

                                                ' Without a payment account on the operation the
                                                ' user picks one; no choice ends the batch with
                                                ' Return, like the Exit Sub cases above.
                                                If String.IsNullOrEmpty(OperacionItem.CveCtaContablePago) Then

                                                    Dim buttonEdit As New DevExpress.XtraEditors.ButtonEdit()
                                                    Me._OBJ_RECEPCION_PAGOS.AyudaCuentasPago(buttonEdit)
                                                    If buttonEdit.EditValue IsNot Nothing Then
                                                        OperacionItem.CveCtaContablePago = buttonEdit.EditValue
                                                    Else
                                                        MessageBox.Show("No se ha definido la cuenta contable del generador de los pagos")
                                                        Return
                                                    End If

                                                End If

                                            Else
                                                Exit Sub
                                            End If
                                        End If

                                        If (OperacionItem.PeriodicidadSAT IsNot Nothing) Then
                                            If OperacionItem.Receptor.NombreComercial Is Nothing Then
                                                OperacionItem.Receptor.NombreComercial = String.Empty
                                            End If
                                            If OperacionItem.Receptor.RazonSocial Is Nothing Then
                                                OperacionItem.Receptor.RazonSocial = String.Empty
                                            End If
                                        End If

                                        ' Reset on every row so a failed creation cannot reuse the
                                        ' previous row's comprobante.
                                        comprobanteInfo = Nothing
                                        Try
                                            'Patch addenda
                                            comprobanteInfo = ObjOperacion.CreateCfdWithLorvavexLibrary2(OperacionItem, objAddenda)
                                        Catch ex As Exception
                                            ' The retry runs only when the exception text contains
                                            ' this exact phrase, so the phrase must match what
                                            ' CreateCfdWithLorvavexLibrary2 throws. The retry is
                                            ' not guarded here: if it fails too, the outer Catch
                                            ' ends the whole batch.
                                            If ex.Message.Contains("Es mejor construir una clase ClassCFDI,xsd Facturar ") Then
                                                ' m_ErrorLimites is set on the shared ObjOperacion
                                                ' and not cleared here, so it stays True for later
                                                ' rows. Setting pdf to False after the retry still
                                                ' lets this row be posted and printed below, but no
                                                ' later row gets a CFD and the summary is not shown.
                                                ObjOperacion.m_ErrorLimites = True
                                                comprobanteInfo = ObjOperacion.CreateCfdWithLorvavexLibrary2(OperacionItem, objAddenda)
                                                pdf = False
                                            Else
                                                ' Any other error is shown and leaves
                                                ' comprobanteInfo Nothing, so the row is not posted
                                                ' or printed, yet it still takes a progress step and
                                                ' the batch continues.
                                                MessageBox.Show(ex.Message, "Contacte al proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If
                                        End Try

                                        ' Print and mail calls for the CFD and for any
                                        ' substitution credit note go through this BAL, bound to
                                        ' the system connection string.
                                        Dim ObjComprobanteBALaux As New CLS_ComprobanteBAL With {
                                            .ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                                        }
                                        If Not comprobanteInfo Is Nothing Then

                                            ' Written into the selected row's DataRowView; the
                                            ' grid is reloaded afterwards by UpdateOperations.
                                            TryCast(Me.Marcador.GetSelectedRow(i), DataRowView)("xmlAsignado") = 1
                                            If bContabiliza Then
                                                ' Process 0 reads the book document back by Serie
                                                ' and the folio as text, then posts it by CFD type;
                                                ' each posting result text is shown to the user.
                                                If ObjInfoGeneral.idCxCProcesoDeContabilizacion = 0 Then
                                                    Dim Err As String = String.Empty
                                                    Dim ObjSSM As New BusinessLayer.Procesos.CLS_ContabilizaBAL
                                                    Dim BookId As Integer = objSerieInfo.BookId
                                                    Dim _f As String = OperacionItem.FolioNumber
                                                    Dim bookDoc = ObjSSM.ObtenInfoFACTURA(objSerieInfo.Serie, _f)
                                                    If New CLS_TipoComprobanteBAL().GetTipoComprobante(objSerieInfo.OperationType).TipoCfd = TypeCFD.Factura Then
                                                        Err = ObjSSM.ContabilizaFactura("Seguros", bookDoc)
                                                        MessageBox.Show("Contabilizacion: " & Err, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    End If

                                                    ' A credit note is posted against the invoice named
                                                    ' by the Referencia and Factura header fields of its
                                                    ' book document. If that invoice was PPD the user
                                                    ' may pick a payment account, and declining or
                                                    ' choosing nothing falls back to CuentaPagoDefault;
                                                    ' for a non-PPD invoice the account stays empty.
                                                    If New CLS_TipoComprobanteBAL().GetTipoComprobante(objSerieInfo.OperationType).TipoCfd = TypeCFD.NotaDeCredito Then
                                                        Dim cBalAux As New CLS_ComprobanteBAL
                                                        Dim ComprobanteInfoAux = cBalAux.GetComprobanteBySerieFolio(CStr(bookDoc.dtEnc.Rows(0)("Referencia")), CStr(bookDoc.dtEnc.Rows(0)("Factura")))
                                                        Dim ObjOperacionINFO As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacionByComprobante(objSerieInfo, ComprobanteInfoAux.OperationBookId, ComprobanteInfoAux.OperationId)
                                                        Dim CveCtaCXCPago As String = String.Empty

                                                        If ObjOperacionINFO.MetodoPago = "PPD" Then
                                                            If MessageBox.Show("Se liquida un comprobante PPD.", "Generacion de cuenta contable para el pago", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                                                Dim buttonEdit As New DevExpress.XtraEditors.ButtonEdit()
                                                                Me._OBJ_RECEPCION_PAGOS.AyudaCuentasPago(buttonEdit)
                                                                If buttonEdit.EditValue IsNot Nothing Then
                                                                    CveCtaCXCPago = buttonEdit.EditValue
                                                                Else
                                                                    CveCtaCXCPago = ObjInfoGeneral.CuentaPagoDefault
                                                                End If
                                                            Else
                                                                CveCtaCXCPago = ObjInfoGeneral.CuentaPagoDefault
                                                            End If
                                                        End If

                                                        Err = ObjSSM.ContabilizaNotaDeCredito("Seguros", bookDoc, ObjOperacionINFO, CveCtaCXCPago)
                                                        MessageBox.Show("Contabilizacion: " & Err, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    End If


                                                End If


                                                ' Process 2 posts only invoices, through DorlaTix,
                                                ' with the folio converted by CInt; credit notes get
                                                ' no posting under this process, and processes 0 and
                                                ' 1 do nothing here.
                                                Select Case ObjInfoGeneral.idCxCProcesoDeContabilizacion
                                                    Case 0
                                                        'NA
                                                    Case 1
                                                        'NA
                                                    Case 2
                                                        'nueva forma de contabilizar
                                                        Dim Err As String = String.Empty
                                                        Dim ObjSSM As New BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                                                        Dim BookId As Integer = objSerieInfo.BookId
                                                        Dim _f As Integer = CInt(OperacionItem.FolioNumber)
                                                        ' DirectCast only compiles and succeeds if the
                                                        ' DorlaTix class is a Procesos.CLS_ContabilizaBAL.
                                                        ' ObtenInfoFACTURA is reached through that type.
                                                        Dim bookDoc = DirectCast(ObjSSM, BusinessLayer.Procesos.CLS_ContabilizaBAL).ObtenInfoFACTURA(objSerieInfo.Serie, _f)
                                                        If New CLS_TipoComprobanteBAL().GetTipoComprobante(objSerieInfo.OperationType).TipoCfd = TypeCFD.Factura Then
                                                            Err = ObjSSM.ContabilizaFactura("Seguros", bookDoc)
                                                            MessageBox.Show("Contabilizacion: " & Err, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        End If
                                                End Select
                                            End If


                                            If New CLS_TipoComprobanteBAL().GetTipoComprobante(objSerieInfo.OperationType).TipoCfd = TypeCFD.Factura Then
                                                'Verificamos que la Factura sea de tipo Sustitucion y que tenga una factura que reemplazar
                                                If OperacionItem.TipoRelacionCFDIRelacionado = "04" Then
                                                    ' The relation status is set on the new comprobante
                                                    ' and a credit-note operation is built from it. When
                                                    ' one comes back it gets its own CFD, print or mail
                                                    ' and, with posting on, a Provisional credit-note
                                                    ' posting. This CFD call has no local Catch, so a
                                                    ' failure ends the whole batch through the outer
                                                    ' Catch.
                                                    Dim c04NotaCreditoBal As New CLS_DocumentoRelacionBAL
                                                    Dim OperacionCD As New CLS_OperacionInfo
                                                    c04NotaCreditoBal.SetEstatusRelacion(comprobanteInfo, True)
                                                    OperacionCD = c04NotaCreditoBal.CreateNotaByComprobante(comprobanteInfo)

                                                    If Not IsNothing(OperacionCD) Then
                                                        'Creamos el xml de la Nota
                                                        Dim c04NotaCredidoInfoAux = CLS_Addenda.SelectAddenda(OperacionCD.Receptor.Rfc, CStr(OperacionCD.TipoComprobante.TipoOperacion), OperacionCD.NumeroOrden)
                                                        Dim comprobanteInfo04 = ObjOperacion.CreateCfdWithLorvavexLibrary2(OperacionCD, c04NotaCredidoInfoAux)
                                                        'Mandamos a imprimir el XML de la Nota
                                                        If comprobanteInfo04 IsNot Nothing AndAlso (gGeneralConfig.SeEnviaAlGenerar Or gGeneralConfig.SeImprimeAlGenerar) Then
                                                            If ObjInfoGeneral.SeEnviaAlGenerar And gGeneralConfig.SeImprimeAlGenerar Then
                                                                ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo04, True, True)
                                                            Else
                                                                If gGeneralConfig.SeEnviaAlGenerar Then
                                                                    ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo04, False, True)
                                                                Else
                                                                    ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo04, True, False)
                                                                End If
                                                            End If
                                                        End If

                                                        'Una vez mandado a imprimir el XML de la Nota
                                                        'Pasamos a contabilizar la misma nota
                                                        If bContabiliza Then
                                                            Dim Err As String = String.Empty
                                                            Dim ObjSSM As New BusinessLayer.Procesos.CLS_ContabilizaBAL
                                                            Dim BookId As Integer = OperacionCD.Serie.BookId
                                                            Dim _f As Integer = CInt(OperacionCD.FolioNumber)
                                                            ' The book document is fetched with the invoice's
                                                            ' series and the credit note's folio.
                                                            Dim bookDoc = DirectCast(ObjSSM, BusinessLayer.Procesos.CLS_ContabilizaBAL).ObtenInfoFACTURA(objSerieInfo.Serie, _f)
                                                            Err = ObjSSM.ContabilizaNotaDeCredito("Provisional", bookDoc, Nothing, String.Empty)
                                                            MessageBox.Show("Contabilizacion: " & Err, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        End If

                                                    End If

                                                End If
                                            End If

                                            ' SendInvoice runs before printing, and only when
                                            ' IDFacturaFija() returns zero or less.
                                            If OperacionItem.IDFacturaFija() <= 0 Then
                                                SendInvoice(comprobanteInfo, OperacionItem)
                                            End If

                                            ' Same choice of flags as for the credit note above;
                                            ' with neither send nor print set in gGeneralConfig
                                            ' nothing is printed or mailed.
                                            If gGeneralConfig.SeEnviaAlGenerar Or gGeneralConfig.SeImprimeAlGenerar Then
                                                If ObjInfoGeneral.SeEnviaAlGenerar And gGeneralConfig.SeImprimeAlGenerar Then
                                                    ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo, True, True)
                                                Else
                                                    If gGeneralConfig.SeEnviaAlGenerar Then
                                                        ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo, False, True)
                                                    Else
                                                        ObjComprobanteBALaux.PrintAndSendByMail(comprobanteInfo, True, False)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' Only rows that reached the detail-line branch advance the
                                    ' bar, whether or not a CFD was created.
                                    Me.XtraProgressControl1.PerformStep()
                                    Application.DoEvents()
                                Else
                                    ' codProducto still holds whatever an earlier row's product
                                    ' check stored, or an empty string if none did.
                                    MessageBox.Show("Emisión Abortada" & vbCrLf &
                                                    "No está configurado el producto -" & codProducto & "- de la factura en el libro de producto cincos." & vbCrLf & "Serie: " & serie & folio,
                                                     "Facturación", MessageBoxButtons.OK)
                                End If

                            End If

                        End If

                    Next

                    Me.XtraProgressControl1.Visible = False
                    ' Cleared before UpdateOperations reloads the grid; the Finally clears it once
                    ' more.
                    Me.Marcador.ClearSelection()
                    Me.Marcador.ClearSelection()

                    'Cargamos nuevamente los comprobantes
                    Call UpdateOperations()

                    ' The summary appears only if pdf stayed True through the whole batch.
                    If pdf = True Then
                        Dim MSN As String = "Proceso terminado"
                        Dim TipoDocEmitido As String = String.Empty
                        Dim PreFisicoDocEmitido As String = String.Empty

                        If periodoCerradoAux Then
                            MSN = "Proceso terminado" & vbCrLf & "Se generaron uno o mas CFD's en un periodo contable cerrado"
                        End If

                        ' Versions 0 and 2 report a payment receipt, 1 and 3 report a test or
                        ' production CFD depending on CFDIEnProduccion, and any other version
                        ' leaves TipoDocEmitido empty. For version 1 in test mode the text reads
                        ' CFD generado: 'Pruebas' Proceso terminadoFormato físico para uso de
                        ' prueba, since the format puts no space before the third part.
                        If ObjInfoGeneral.CFDVersion = 0 OrElse ObjInfoGeneral.CFDVersion = 2 Then
                            TipoDocEmitido = "Recibo Electrónico de Pago generado: '" & "0" & "'"

                        ElseIf ObjInfoGeneral.CFDVersion = 1 OrElse ObjInfoGeneral.CFDVersion = 3 Then

                            If Not ObjInfoGeneral.CFDIEnProduccion Then
                                TipoDocEmitido = "CFD generado: '" & "Pruebas" & "'"
                                PreFisicoDocEmitido = "Formato físico para uso de prueba"

                            ElseIf ObjInfoGeneral.CFDVersion = 1 OrElse ObjInfoGeneral.CFDVersion = 3 Then
                                If ObjInfoGeneral.CFDIEnProduccion Then
                                    TipoDocEmitido = "CFD generado: '" & "0" & "'"
                                End If
                            End If
                        End If
                        MessageBox.Show(String.Format("{0} {1}{2}", TipoDocEmitido, MSN, PreFisicoDocEmitido), "Generacion de Comprobantes Fiscales", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If


                End If


            Else
                MessageBox.Show("Se debe seleccionar al menos 1 Factura")
            End If

        Catch ex As Exception
            ' Any exception ends the batch here, and the If guards against a Nothing message. Rows
            ' already processed keep their CFDs and postings, and UpdateOperations is not called.
            MessageBox.Show(If(ex.Message, String.Empty))
        Finally
            ' Runs after every exit path, including Exit Sub and Return inside the loop, so the
            ' progress control never stays visible.
            Me.XtraProgressControl1.Visible = False
            Me.Marcador.ClearSelection()
        End Try

    End Sub

End Class
