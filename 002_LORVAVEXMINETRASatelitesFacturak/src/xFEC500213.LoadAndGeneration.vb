' Lists pre-invoices in GridView1 with check-mark selection and turns a checked one into a fiscal
' receipt (CFD). On load, the general configuration and, in import mode 2, the OnQ configuration
' decide which import and subset buttons appear and whether the caption shows the user's initials.
' GeneralConfig, HamptomOnQConfigInfo and TempGridCheckMarksSelection are shared form state that
' the button handlers read. New and Edit open an operation form picked by CFD version, then clear
' the selection and call InitData. The CFD button loads the operation behind the checked row,
' resolves the client's fiscal regime and stamps it, either locally with optional re-invoicing or
' credit notes, or in two other configured databases when invoicing for more than one legal
' entity. The grid layout is restored on load and saved on closing.
Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property FieldOperation As String
    ''' <summary>
    ''' When True and the new receipt gets a fiscal number above zero, the operation named by
    ''' ExtraNumerico8 is re-invoiced and its receipt cancelled. When False, a credit note is
    ''' generated instead.
    ''' </summary>
    Public Property Refacturacion As Boolean

    ''' <summary>
    ''' The whole body sits in one Try, so a failure at any step shows a message and skips every
    ''' later step, including creating the selection helper and restoring the layout.
    ''' </summary>
    Private Sub xFEC500010_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()

            If Not GeneralConfig Is Nothing Then

                ' Mode 2 enables OnQ import and loads the OnQ configuration. In this code
                ' HamptomOnQConfigInfo is assigned only here, yet the CFD button reads its
                ' ImprimirFactura and FacturaMasDeUnaRazonSocial.
                If GeneralConfig.ImportProcessPrefacturas = 2 Then
                    bbtnImportOnQ.Enabled = True
                    bbtnImportOnQ.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    Dim hotelkBal As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                    HamptomOnQConfigInfo = hotelkBal.LoadGeneralConfiguracion()
                    PreFacturasPorUsuario = HamptomOnQConfigInfo.PreFactPorUser

                    ' In this mode every column's auto-filter row matches by substring, so typing
                    ' "12" finds "A120" as well.
                    For i As Integer = 0 To GridView1.Columns.Count - 1
                        GridView1.Columns(i).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
                    Next

                    ' In per-user mode the caption gets the logged-in user's initials appended.
                    If PreFacturasPorUsuario Then
                        Me.Text = Me.Text & " ( por Usuario )      USUARIO: " & PROCNASA.Global.gUsuario.Iniciales
                    End If

                    ' Interface type 4 hides the OnQ import button just enabled and shows Navision
                    ' import in its place.
                    If HamptomOnQConfigInfo.TipoInterfaz = 4 Then
                        bbtnImportOnQ.Enabled = False
                        bbtnImportOnQ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        bbtnImportNavision.Enabled = True
                        bbtnImportNavision.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If

                End If

                ' These are separate Ifs, not an ElseIf chain. Mode 3 shows Micros POS import, and
                ' mode 4 shows Navision import without loading the OnQ configuration.
                If GeneralConfig.ImportProcessPrefacturas = 3 Then
                    bbtnImportMicrosPOS.Enabled = True
                    bbtnImportMicrosPOS.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If
                If GeneralConfig.ImportProcessPrefacturas = 4 Then
                    bbtnImportNavision.Enabled = True
                    bbtnImportNavision.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If
            End If


            ' InitData runs before the selection helper is created on GridView1.
            LoadUserPermissions()
            VerifyExtraColumnsOfOperation()
            InitData()

            ' Wraps GridView1 with check-mark selection. Every button handler reads the checked
            ' rows through this object, so it must exist before any of them run.
            TempGridCheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(GridView1)

            ' Stays hidden until CFD generation shows it. The Finally block of the CFD handler
            ' hides it again.
            XtraProgressControl1.Visible = False
            CenterControls()

            sbpVersion.Caption = "v" & My.Application.Info.Version.ToString

            ' Restores the saved grid layout. The FormClosing handler saves it back.
            ModGlobal.RestoreDevexpressLayout(Me, GridView1)

            Dim SubSetBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            Dim boteria As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo

            ' Each subset button becomes visible only when a configuration exists for that subset
            ' name. A Nothing result leaves the button as designed.
            boteria = SubSetBAL.GetSubSetConfiguration("SubSet-Hilton_FGRecepcion")
            If Not IsNothing(boteria) Then
                bbtnPublicoGeneral.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If

            boteria = SubSetBAL.GetSubSetConfiguration("SubSet-Hilton_Boletos")
            If Not IsNothing(boteria) Then
                bbtnBoletos.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("xFEC500213_Load: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current grid layout so the next Load can restore it.
    ''' </summary>
    Private Sub xFEC500010_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ModGlobal.SaveDevexpressLayout(Me, GridView1)
    End Sub

    ''' <summary>
    ''' The form is held as Object and used late-bound. CFDI 3.3 picks xFEC500214_33, any other
    ''' version picks xFEC500214, so both must expose HamptomOnQConfigInfo. The version comes from
    ''' gGeneralConfig, not from this form's GeneralConfig.
    ''' </summary>
    Private Sub bbtnNuevo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnNuevo.ItemClick

        Dim formOperacion As Object
        If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Cfdi33 Then
            formOperacion = New xFEC500214_33
        Else
            formOperacion = New xFEC500214
        End If

        formOperacion.HamptomOnQConfigInfo = HamptomOnQConfigInfo
        formOperacion.ShowDialog()

        ' The selection is cleared only when the grid has rows, and InitData then runs after the
        ' dialog closes.
        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()

    End Sub

    ''' <summary>
    ''' Edit needs exactly one checked row. Zero or several checked rows end with a message and no
    ''' form.
    ''' </summary>
    Private Sub bbtnEditar_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnEditar.ItemClick

        Try

            If TempGridCheckMarksSelection.SelectedCount > 0 Then

                If TempGridCheckMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show("Debe seleccionar solo una Pre-Factura para Editar.")

                    Exit Sub
                End If

                ' The row's num_doc and serie columns identify the operation. The serie is
                ' resolved to its CLS_SerieInfo first, because GetOperacion needs that object plus
                ' the document number.
                Dim numDoc As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView)("num_doc")
                Dim serie As String = CType(TempGridCheckMarksSelection.GetSelectedRow(0), System.Data.DataRowView)("serie")

                Dim serieBal As New BusinessLayer.CLS_SerieBAL
                Dim operacionBal As CLS_OperacionBAL

                Dim serieInfo As CLS_SerieInfo
                Dim operacionInfo As CLS_OperacionInfo

                serieInfo = serieBal.GetSeriesBySerie(serie)
                operacionBal = New CLS_OperacionBAL
                operacionInfo = operacionBal.GetOperacion(serieInfo, numDoc)


                ' `And` evaluates both sides, so the BookId and operation checks are always both
                ' made. A missing book or operation only shows a message.
                If serieInfo.BookId > 0 And Not operacionInfo Is Nothing Then

                    Dim formOperacion As Object
                    If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Cfdi33 Then
                        formOperacion = New xFEC500211_33
                    Else
                        formOperacion = New xFEC500211
                    End If

                    ' Late-bound assignments: the chosen edit form must expose OperationInfo and
                    ' Origen, and it opens with origin "ESTACIONAMIENTO".
                    formOperacion.OperationInfo = operacionInfo

                    formOperacion.Origen = "ESTACIONAMIENTO"
                    formOperacion.ShowDialog()

                    TempGridCheckMarksSelection.ClearSelection()

                    InitData()
                Else
                    MessageBox.Show("No existe Información de la Serie o de la Pre-Factura.")
                End If

            Else
                MessageBox.Show("No a seleccionado ninguna Pre-Factura para Editar")
            End If

        Catch ex As Exception
            MessageBox.Show("bbtnEditar_ItemClick: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Although the loop below walks every checked row, the checks at the top allow exactly one, so
    ''' it runs once per click.
    ''' </summary>
    Private Sub bbtnCFD_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCFD.ItemClick

        Dim clienteBall As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client()

        Dim dialogResult As DialogResult
        Dim fhaGreneraCFD As Date

        Dim numDoc As Integer
        Dim numFiscalComprobante As Integer
        Dim serie As String

        Dim operacionBAL As CLS_OperacionBAL
        Dim tipoComprobanteBAL As CLS_TipoComprobanteBAL

        Dim Operacion As CLS_OperacionInfo
        Dim serieInfo As CLS_SerieInfo
        Dim TipoComprobante As CLS_TipoComprobanteInfo
        Dim cliente As CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo

        Try

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No ha seleccionado ninguna factura para Generar")
                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Favor de seleccionar solo una factura para Generar")
                Exit Sub
            End If

            ' The general configuration is reloaded on every click, so changes to
            ' MostrarFhaGenerarCFD or the CFD version apply without reopening the form.
            GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion()

            ' When enabled, the user picks the invoice date, and anything other than OK skips
            ' generation entirely. Otherwise the current time is used with an implied OK.
            If GeneralConfig.MostrarFhaGenerarCFD Then
                Dim form As New xFEC520010
                dialogResult = form.ShowDialog(Me)
                fhaGreneraCFD = form.SelectedDate
                form.Dispose()
            Else
                dialogResult = Windows.Forms.DialogResult.OK
                fhaGreneraCFD = Date.Now
            End If

            Dim ImprimirFactura As Boolean = False

            ' 0 always prints, 1 asks, 2 never prints, and any other value leaves False. In this
            ' code the flag only reaches GeneraNotaCredito.
            Select Case HamptomOnQConfigInfo.ImprimirFactura
                Case 0 'siempre imprime
                    ImprimirFactura = True
                Case 1 'pregunta antes de imprimir
                    If MsgBox("Favor de confirmar la impresión de la factura.", MsgBoxStyle.YesNo, "Facturak") = MsgBoxResult.Yes Then
                        ImprimirFactura = True
                    End If
                Case 2 'no imprime la factura
                    ImprimirFactura = False
            End Select


            If dialogResult = Windows.Forms.DialogResult.OK Then

                ' Progress range equals the checked count (one), and DoEvents lets the bar paint
                ' before the slow stamping work.
                XtraProgressControl1.Visible = True
                XtraProgressControl1.BringToFront()
                XtraProgressControl1.Reset()
                XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount

                Application.DoEvents()

                Dim serieFACControlEntrada As CLS_SerieInfo = Nothing
                Dim serieFACControlSalida As CLS_SerieInfo = Nothing

                Dim databaseConnectionBAL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DatabaseConnection
                Dim databaseConnectionInfoList As List(Of CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo) = Nothing
                ' Multi-entity mode loads the Facturak/OnQ connections. Index 0 is used as the
                ' "Entrada" database and index 1 as the "Salida" database below.
                If HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial Then
                    Dim databaseConnectionInfoFilter As New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo() With {.ProgramName = "Facturak", .ProgramSectionName = "OnQ"}

                    databaseConnectionInfoList = databaseConnectionBAL.FindBy(databaseConnectionInfoFilter)
                End If

                For iSelectedRow As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                    numDoc = CType(TempGridCheckMarksSelection.GetSelectedRow(iSelectedRow), System.Data.DataRowView)("num_doc")
                    serie = CType(TempGridCheckMarksSelection.GetSelectedRow(iSelectedRow), System.Data.DataRowView)("serie")

                    operacionBAL = New CLS_OperacionBAL
                    Dim serieBal As New BusinessLayer.CLS_SerieBAL
                    tipoComprobanteBAL = New CLS_TipoComprobanteBAL

                    serieInfo = serieBal.GetSeriesBySerie(serie)

                    ' A serie marked OmitirFactura only shows a message. No receipt is made and
                    ' the progress bar does not step.
                    If serieInfo.OmitirFactura Then
                        MessageBox.Show("Esta serie no está configurada para generar facturas.")
                    Else
                        TipoComprobante = tipoComprobanteBAL.GetTipoComprobante(CInt(serieInfo.OperationType))
                        Operacion = operacionBAL.GetOperacion(serieInfo, numDoc)
                        ' The chosen date overrides the operation's stored invoice date before any
                        ' receipt is built.
                        Operacion.InvoiceDate = fhaGreneraCFD
                        Operacion.TipoComprobante = TipoComprobante

                        ' IDCliente 0 means the client is looked up by RFC alone, otherwise by RFC
                        ' plus id.
                        If Operacion.IDCliente = 0 Then
                            cliente = clienteBall.GetClient(Operacion.Receptor.Rfc)
                        Else
                            cliente = clienteBall.GetClient(Operacion.Receptor.Rfc, Operacion.IDCliente)
                        End If

                        ' This specific RFC always receives regime "616" before the empty check
                        ' below, so such operations never stop for a missing client regime.
                        If Operacion.Receptor.Rfc = "XAXX010101000" Then
                            Operacion.Receptor.RegimenFiscalReceptor = "616"
                        End If

                        ' With no regime on the operation, CFDI 4.0 requires one from the client:
                        ' if it is empty too, the row is skipped with a message naming serie and
                        ' number, e.g. "A" and 150 give "A150". Under other versions the client's
                        ' value is copied even when empty.
                        If String.IsNullOrEmpty(Operacion.Receptor.RegimenFiscalReceptor) Then
                            If String.IsNullOrEmpty(cliente.RegimenFiscalReceptor) AndAlso GeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Cfdi40 Then
                                MessageBox.Show("El Cliente " & cliente.RFC & " no tiene configurado el Régimen fiscal. Prefactura: " & serie & CStr(numDoc), "Clientes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Continue For
                            Else
                                If Operacion.Receptor.Rfc = "XAXX010101000" Then
                                    Operacion.Receptor.RegimenFiscalReceptor = "616"
                                End If
                                Operacion.Receptor.RegimenFiscalReceptor = cliente.RegimenFiscalReceptor
                            End If
                        End If

                        ' RFC, business name, municipality and state must all be non-empty.
                        ' Otherwise no receipt is attempted and a message shows the document
                        ' number.
                        If Not String.IsNullOrEmpty(Operacion.Receptor.Rfc) AndAlso Not String.IsNullOrEmpty(Operacion.Receptor.RazonSocial) AndAlso Not String.IsNullOrEmpty(Operacion.Receptor.DomicilioFical.Municipio) AndAlso Not String.IsNullOrEmpty(Operacion.Receptor.DomicilioFical.Estado) Then
                            If Not HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial Then
                                Dim comprobanteInfo As New CLS_ComprobanteInfo
                                ' The addenda is chosen by receptor RFC, operation type and order
                                ' number. PrintAndSendByMail returns the fiscal number, and a
                                ' value above zero is treated as successfully stamped below.
                                Dim AddendaColection As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(Operacion.Receptor.Rfc, CInt(Operacion.TipoComprobante.TipoOperacion), CStr(Operacion.NumeroOrden))

                                comprobanteInfo = operacionBAL.CreateCfdWithLorvavexLibrary2(Operacion, AddendaColection)

                                Dim comprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL()
                                numFiscalComprobante = comprobanteBAL.PrintAndSendByMail(comprobanteInfo, True, True)

                                '============================= Notas de Credito y Refacturacion ==================================
                                If Operacion.ExtraNumerico8 <> 0 Then

                                    'decirmos que el cfd esta refacturado
                                    If Operacion.ExtraNumerico8 <> 0 Then
                                        Dim folioAnterior As String = comprobanteInfo.NumeroControl

                                        ' Re-invoicing path: GeneraRefactura runs with the
                                        ' previous document number, then Operacion is reloaded as
                                        ' that earlier document in the same serie. Its receipt is
                                        ' found by serie and folio and cancelled with reason code
                                        ' "02". For example, ExtraNumerico8 = 150 cancels the
                                        ' receipt of document 150.
                                        If Refacturacion AndAlso numFiscalComprobante > 0 Then
                                            GeneraRefactura(Operacion.ExtraNumerico8, Operacion.BookId, Operacion.NumeroControl)

                                            ' From here Operacion refers to the earlier document,
                                            ' not the one just stamped.
                                            Operacion = operacionBAL.GetOperacion(serieInfo, Operacion.ExtraNumerico8)

                                            comprobanteInfo.Id = Operacion.Id

                                            comprobanteInfo = comprobanteBAL.GetComprobanteBySerieFolio(Operacion.FolioSerie, Operacion.FolioNumber)

                                            comprobanteBAL.CancelaComprobante(comprobanteInfo, "02", "", False)

                                        End If

                                    End If

                                    ' Without re-invoicing, a credit note is generated from
                                    ' Operacion, using the print choice and OnQ configuration
                                    ' gathered above.
                                    If Not Refacturacion Then
                                        comprobanteBAL.GeneraNotaCredito(Operacion, ImprimirFactura, HamptomOnQConfigInfo)
                                    End If

                                End If
                                '=================================================================================================

                                If numFiscalComprobante > 0 Then
                                    ' Only a stamped receipt, with a fiscal number above zero,
                                    ' flags the grid row and shows the success message.
                                    CType(TempGridCheckMarksSelection.GetSelectedRow(iSelectedRow), System.Data.DataRowView)("IsGenerated") = 1
                                    MessageBox.Show("CFDs generados correctamente", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                ' Two-entity branch. Matching operations are looked up by control
                                ' number in the other Facturak database, and each is stamped only
                                ' when found with Id > 0. When neither is found, nothing is
                                ' stamped and the local operation stays pending.
                                If Not databaseConnectionInfoList Is Nothing AndAlso databaseConnectionInfoList.Count > 1 Then
                                    Dim generado As Boolean = False
                                    ' The same serie name is resolved separately in each of the
                                    ' two databases, since serie records there are independent of
                                    ' the local one.
                                    Dim serieFACControlEntradaBal As New BusinessLayer.CLS_SerieBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(0))}
                                    serieFACControlEntrada = serieFACControlEntradaBal.GetSeriesBySerie(Operacion.FolioSerie)

                                    Dim serieFACControlSalidaBal As New BusinessLayer.CLS_SerieBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(1))}
                                    serieFACControlSalida = serieFACControlSalidaBal.GetSeriesBySerie(Operacion.FolioSerie)

                                    Dim operacionBAL2 As New CLS_OperacionBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(0))}
                                    ' The matching operation in the first database is found by
                                    ' control number, using that database's serie and the local
                                    ' operation.
                                    Dim operacionComprobanteEntrada As CLS_OperacionInfo = operacionBAL2.GetOperacionByNumeroControl(serieFACControlEntrada, Operacion)
                                    If Not operacionComprobanteEntrada Is Nothing AndAlso operacionComprobanteEntrada.Id > 0 Then
                                        operacionComprobanteEntrada.InvoiceDate = fhaGreneraCFD

                                        operacionComprobanteEntrada.TipoComprobante = TipoComprobante
                                        ' The addenda is keyed on the local operation's RFC, type
                                        ' and order number. The second database's receipt below is
                                        ' built without an addenda.
                                        Dim AddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(Operacion.Receptor.Rfc, CInt(Operacion.TipoComprobante.TipoOperacion), CStr(Operacion.NumeroOrden))
                                        Dim comprobanteEntrada As CLS_ComprobanteInfo = operacionBAL2.CreateCfdWithLorvavexLibrary2(operacionComprobanteEntrada, AddendaInfo)
                                        Dim comprobanteEntradaBal As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(0))}
                                        comprobanteEntradaBal.PrintAndSendByMail(comprobanteEntrada, True, True)
                                        generado = True
                                    End If

                                    Dim operacionBAL3 As New CLS_OperacionBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(1))}
                                    Dim operacionComprobanteSalida As CLS_OperacionInfo = operacionBAL3.GetOperacionByNumeroControl(serieFACControlSalida, Operacion)
                                    If Not operacionComprobanteSalida Is Nothing AndAlso operacionComprobanteSalida.Id > 0 Then
                                        operacionComprobanteSalida.InvoiceDate = fhaGreneraCFD

                                        operacionComprobanteSalida.TipoComprobante = TipoComprobante
                                        Dim comprobanteSalida As CLS_ComprobanteInfo = operacionBAL3.CreateCfdWithLorvavexLibrary2(operacionComprobanteSalida)
                                        Dim comprobanteSalidaBal As New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = databaseConnectionBAL.GetConnectionString(databaseConnectionInfoList(1))}
                                        comprobanteSalidaBal.PrintAndSendByMail(comprobanteSalida, True, True)
                                        generado = True
                                        ' The grid row is flagged only when the second database's
                                        ' operation is stamped.
                                        CType(TempGridCheckMarksSelection.GetSelectedRow(iSelectedRow), System.Data.DataRowView)("IsGenerated") = 1
                                    End If

                                    ' This runs only when at least one matching operation was
                                    ' found, so the pre-invoice leaves the pending list after this
                                    ' pass.
                                    If generado Then
                                        ' The local operation is marked generated once either
                                        ' remote receipt was produced.
                                        Operacion.IsGenerated = True
                                        operacionBAL.UpdateStatusGenerado(Operacion)
                                    End If

                                Else
                                    ' Fewer than two connections throws. The Catch shows the
                                    ' message, and the Finally block still runs.
                                    Throw New Exception("No se han configurado las conexiones a los proyectos de facturak.")
                                End If
                            End If

                            ' Progress steps only for rows that passed the data check, whichever
                            ' path stamped them.
                            XtraProgressControl1.PerformStep()
                            Application.DoEvents()
                        Else
                            MessageBox.Show(String.Format("No se puede generar CFD con ID {0} por falta de datos", numDoc), "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        Finally
            ' Runs on success, error or cancelled date dialog: InitData runs, the progress bar is
            ' hidden and the check marks are cleared.
            InitData()
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the centred controls, such as the progress bar, positioned after every size change.
    ''' </summary>
    Private Sub xFEC500010_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        CenterControls()
    End Sub


End Class
