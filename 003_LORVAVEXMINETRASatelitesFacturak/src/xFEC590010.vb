' Builds a pre-invoice operation that relates earlier CFDI documents, picked one at a time by
' series and folio. Each added document becomes a CLS_DocumentoRelacionInfo in ListRecibos, and
' its payment method is appended at the same index in MetodoPagoList. Load fills the relation-type
' lookup, reloads an existing operation's relations when OperationId is set, and creates polBal
' and clienteBAL; AddFol (through Paso1) depends on both. Saving validates the amounts and either
' clones the first source operation or builds one summary detail line. It saves that operation,
' then saves every relation and writes their UUIDs back. The shared recorrido cursor pairs each
' ListRecibos item with its MetodoPagoList entry, so it is reset before each walk of the list.
Partial Class xFEC590010

    ''' <summary>
    ''' Series of the operation being built; Load reads its OperationType, Serie and BookId without
    ''' a null check, so it must be set before the form is shown.
    ''' </summary>
    Private _SerieInfo As CLS_SerieInfo
    ''' <summary>
    ''' Zero means a new operation is created on save; a positive value makes Load and the save path
    ''' work on that existing operation instead.
    ''' </summary>
    Private _OperationId As Double
    ''' <summary>
    ''' Holds the id returned by the first ObjBAL.Save, or OperationId when editing; it is stamped
    ''' on new relations and shown in the closing message.
    ''' </summary>
    Private _IdPrefactura As Double
    ''' <summary>
    ''' Check-box selection helper attached to gridViewOperations in Load; btnCancel_Click reads the
    ''' checked rows from it.
    ''' </summary>
    Dim gridCheckMarksSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Filled in Load from the existing operation; btnNewOperation declares a local of the same
    ''' name, which hides this field inside that method.
    ''' </summary>
    Dim objOperacion As CLS_OperacionInfo
    ''' <summary>
    ''' ListRecibos is the grid's data source and the single list that is saved. MetodoPagoList
    ''' is kept in the same order by AddFol and LoadDocumentosRelacionados.
    ''' </summary>
    Dim ListRecibos As List(Of CLS_DocumentoRelacionInfo) = New List(Of CLS_DocumentoRelacionInfo)
    ''' <summary>
    ''' Running sum of Monto shown in lblTotal: built in Load for an existing operation and reduced
    ''' in btnCancel_Click as rows are removed.
    ''' </summary>
    Dim Total_ As Double = 0
    ''' <summary>
    ''' Field list passed to GetOperacionesPendientesTable and
    ''' GetComprobantesEmitidosWithOperationTable33; the literal 'False' as Pagado yields a constant
    ''' column in every returned row.
    ''' </summary>
    Public Campos As String = "LibroId,Serie,Folio,uuid,FechaCFD,tipo_cambio,r5.rfc,r5.comen,r5.Cuenta,c.id_cliente,co.Saldo,co.cxcFolioPoliza,'False' as Pagado,co.MetodoPago"
    ''' <summary>
    ''' Second field list, passed only to GetComprobantesEmitidosWithOperationTable33 together with
    ''' Campos.
    ''' </summary>
    Public CamposSimples As String = "LibroId,operacion,Serie,Folio,uuid,FechaCFD,tipo_cambio,cajaId,rfc,r5.Cuenta,co.Saldo,co.comen,co.cxcFolioPoliza"
    Dim _FieldOperation As String

    ''' <summary>
    ''' Declared Integer, so the Double saldo from GetSaldoFactura is rounded on assignment, e.g.
    ''' 150.75 becomes 151; ValidarNotaCredito also stores a string here that VB converts.
    ''' </summary>
    Public saldo As Integer = 0
    Public Conexion As String
    ''' <summary>
    ''' Set from txtFolio by Paso1 and ValidarNotaCredito; AddFol reads it after Paso1 to fetch the
    ''' same comprobante again.
    ''' </summary>
    Public FolioNumber As String
    ''' <summary>
    ''' Payment method of the document last checked by Paso1; AddFol appends it to MetodoPagoList
    ''' right after adding the relation.
    ''' </summary>
    Public MetodoPago As String
    ''' <summary>
    ''' Receives the pending-operations table from loadOperations when the form loads.
    ''' </summary>
    Public dtOperationTable As DataTable

    ''' <summary>
    ''' Created at the end of Load with the project's eBook connection; Paso1 and AddFol call
    ''' GetSaldoFactura on it, so they need Load to have run first.
    ''' </summary>
    Dim polBal As CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL
    Private clienteBAL As CLS_ClienteBAL
    ''' <summary>
    ''' Customer of the document last validated by Paso1; AddFol uses its CveCtaContable to read the
    ''' document's Saldo.
    ''' </summary>
    Private clienteInfo As CLS_ClienteInfo
    ''' <summary>
    ''' Parallel to ListRecibos by index: read through recorrido while saving and validating, and
    ''' through the data-source row index in gvAplicar_CellValueChanged; btnCancel_Click removes the
    ''' same index from both lists.
    ''' </summary>
    Public MetodoPagoList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Index cursor into MetodoPagoList; btnNewOperation resets it before each pass and
    ''' ValidateTotalNotasCredito advances it by one per call.
    ''' </summary>
    Dim recorrido As Integer = 0

    Public Property SerieInfo As CLS_SerieInfo
        Get
            Return _SerieInfo
        End Get
        Set(value As CLS_SerieInfo)
            _SerieInfo = value
        End Set
    End Property
    Public Property OperationId As Double
        Get
            Return _OperationId
        End Get
        Set(value As Double)
            _OperationId = value
        End Set
    End Property
    Public Property IdPrefactura As Double
        Get
            Return _IdPrefactura
        End Get
        Set(value As Double)
            _IdPrefactura = value
        End Set
    End Property
    Public Property FieldOperation As String
        Get
            Return _FieldOperation
        End Get
        Set(value As String)
            _FieldOperation = value
        End Set
    End Property

    ''' <summary>
    ''' Runs in a fixed order: load pending operations and attach selection, fill the relation
    ''' lookup for the series' comprobante type, reload an existing operation if any, bind the grid,
    ''' then build polBal from the project connection data.
    ''' </summary>
    Private Sub Facturar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FormNameBarStaticItem.Caption = Me.Name
        Total_ = 0
        loadOperations()
        gridCheckMarksSelection = New GridCheckMarksSelection(gridViewOperations)
        Dim dTable As DataTable
        Dim ObjOperacionBAL As New CLS_OperacionBAL
        objOperacion = New CLS_OperacionInfo
        Dim objTipoComp As CLS_TipoComprobanteInfo
        objTipoComp = New CLS_TipoComprobanteBAL().GetTipoComprobante(SerieInfo.OperationType)
        Dim Repository As New CLS_TipoRelacionBAL
        Dim objrecibo As CLS_DocumentoRelacionInfo
        dTable = New DataTable

        Dim condition As String
        ' The first argument is the column list "CFDI_ID,ReportName"; the second is a CFDI_ID
        ' filter chosen below, e.g. an Egreso series yields "CFDI_ID=4".
        condition = String.Format("{0},{1}", "CFDI_ID", "ReportName")
        Dim Monedas As List(Of EntityObjects.CLS_CFDIMonedaInfo) = New Business.CLS_CFDIMonedaBAL().GetMonedas()
        ' Ingreso and Traslado_Ingreso share the same filter; any other TipoOperacion keeps the
        ' empty DataTable created above, so the lookup gets no rows.
        Select Case objTipoComp.TipoOperacion
            Case TipoOperacion.Ingreso
                dTable = Repository.GetTiposRelacionesTable(condition, String.Format("{0}=3", "CFDI_ID"))
            Case TipoOperacion.Traslado
                dTable = Repository.GetTiposRelacionesTable(condition, String.Format("{0}=7", "CFDI_ID"))
            Case TipoOperacion.Egreso
                dTable = Repository.GetTiposRelacionesTable(condition, String.Format("{0}=4", "CFDI_ID"))
            Case TipoOperacion.Pago
                dTable = Repository.GetTiposRelacionesTable(condition, String.Format("{0}=1", "CFDI_ID"))
            Case TipoOperacion.Traslado_Ingreso
                dTable = Repository.GetTiposRelacionesTable(condition, String.Format("{0}=3", "CFDI_ID"))
        End Select
        lpeTipoRelacion.Properties.DataSource = dTable
        lpeTipoRelacion.Properties.ValueMember = "CFDI_ID"
        lpeTipoRelacion.Properties.DisplayMember = "ReportName"
        ' Selects the first row of whatever the filter returned; the new-operation branch below
        ' may override it with a fixed value.
        lpeTipoRelacion.ItemIndex = 0

        ' ClaveMoneda serves as both value and display text, so EditValue and Text hold the same
        ' currency key.
        cbMoneda.Properties.DataSource = Monedas
        cbMoneda.Properties.ValueMember = "ClaveMoneda"
        cbMoneda.Properties.DisplayMember = "ClaveMoneda"

        ' Existing operation: header values come from the stored operation and the total is summed
        ' from the reloaded relations.
        If OperationId > 0 Then
            objOperacion = ObjOperacionBAL.GetOperacion(SerieInfo, OperationId)
            lblReceptor.Text = objOperacion.Receptor.Rfc
            cbMoneda.EditValue = objOperacion.Moneda
            ' Paridad must be in txtParidad before the next call, because
            ' LoadDocumentosRelacionados divides each Monto by this text value.
            txtParidad.EditValue = objOperacion.Paridad.ToString

            LoadDocumentosRelacionados()

            ' Sums Monto after LoadDocumentosRelacionados has divided it by the paridad, so the
            ' total is in the selected currency.
            For Each objrecibo In ListRecibos
                Total_ += objrecibo.Monto
            Next

            lblTotal.Text = Total_

        Else

            lblReceptor.Text = String.Empty
            lblTotal.Text = String.Empty
            ' "Seleccione" is the placeholder that btnNewOperation, validaMonto and AddFol treat
            ' as no currency chosen; paridad "01" parses to 1 later.
            cbMoneda.Text = "Seleccione"
            txtParidad.Text = "01"
            ' For Traslado, Egreso and Pago the relation value is fixed and the lookup locked;
            ' Ingreso and Traslado_Ingreso keep the first row and stay editable.
            Select Case objTipoComp.TipoOperacion
                Case TipoOperacion.Traslado
                    lpeTipoRelacion.EditValue = "07"
                    lpeTipoRelacion.Enabled = False
                Case TipoOperacion.Egreso
                    lpeTipoRelacion.EditValue = "02"
                    lpeTipoRelacion.Enabled = False
                Case TipoOperacion.Pago
                    lpeTipoRelacion.EditValue = "03"
                    lpeTipoRelacion.Enabled = False
            End Select

        End If
        lblTipoComprobante.Text = objTipoComp.TipoCfd.ToString
        lblSerie.Text = SerieInfo.Serie
        InitData()

        ' A zero project id falls back to the configured project code; ValidarNotaCredito applies
        ' the same fallback.
        If gGeneralConfig.IdSINFProject = 0 Then
            gGeneralConfig.IdSINFProject = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode
        End If
        Dim objSer As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
        ' Declared Object, so the Ebook properties read below are resolved late at run time from
        ' whichever project object is returned.
        Dim objProyect As Object
        objSer.LicenseServiceActive()
        ' The project is looked up locally first and requested from the license service only when
        ' the local lookup returns Nothing.
        objProyect = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
        If objProyect Is Nothing Then
            objProyect = objSer.GetProject(gGeneralConfig.IdSINFProject)
        End If

        ' Builds a SQL-style connection string from the project's eBook server, user, password and
        ' database for polBal.
        Dim CadenaConexion As String = String.Format("Server={0};User id={1};Password={2};Database={3}", objProyect.EbookServer, objProyect.EbookUser, objProyect.EbookPassword, objProyect.EbookDatabase)

        polBal = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL() With {
           .ConnectionString = CadenaConexion
        }

        clienteBAL = New CLS_ClienteBAL()
        ' Cleared here and filled by Paso1 each time a document is validated.
        clienteInfo = Nothing

    End Sub

    ''' <summary>
    ''' Reads the ReportName of the selected CFDI_ID into txtNotes and shows the AplicarPago column
    ''' only for relation "07"; it expects the filter to return at least one row.
    ''' </summary>
    Private Sub lpeTipoRelacion_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lpeTipoRelacion.EditValueChanged
        Dim webfinkcon As String
        Dim repository1 As New CLS_TipoRelacionBAL
        ' Only ReportName is requested, filtered by the current CFDI_ID, e.g. "CFDI_ID=07".
        webfinkcon = String.Format("{0}", "ReportName")

        Dim dt As DataTable = repository1.GetTiposRelacionesTable(webfinkcon, String.Format("{0}={1}", "CFDI_ID", lpeTipoRelacion.EditValue))
        txtNotes.Text = dt.Rows(0).Item("ReportName")

        If lpeTipoRelacion.EditValue <> "07" Then
            gridViewOperations.Columns("AplicarPago").Visible = False
        Else
            gridViewOperations.Columns("AplicarPago").Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the pre-invoice. It validates the list and amounts, creates or reloads the operation
    ''' and saves it to get IdPrefactura, then converts and saves each relation and joins their
    ''' UUIDs. It saves the operation again with those relations, optionally rewrites the poliza
    ''' document, and closes the form. Any exception restores the Monto values and keeps the form
    ''' open.
    ''' </summary>
    Private Sub btnNewOperation_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewOperation.ItemClick
        Dim ObjBAL As New CLS_OperacionBAL
        Dim objOperacionInfo As New CLS_OperacionInfo
        Dim objComprobante As CLS_ComprobanteInfo
        Dim objDocumentoRelacionInfo As CLS_DocumentoRelacionInfo
        Dim objOperacion As New CLS_OperacionInfo
        Dim ObjRecibosBAL As New CLS_DocumentoRelacionBAL
        Dim CurrentSerie = String.Empty, flags = True, SerieInfoAux As CLS_SerieInfo = Nothing
        Dim comprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
        Dim totalComprobante As Double = 0
        Dim objDetalleOperacionInfo As New CLS_OperacionDetalleInfo
        Dim folioPolizaCanc As Integer = 0
        ' Snapshot of each Monto taken before any loop converts it, so the Catch block can undo
        ' Monto changes; the other converted fields are not part of the snapshot.
        Dim montosGuardados As List(Of Decimal) = ListRecibos.Select(Function(r) r.Monto).ToList()

        Try
            gridOperations.Focus()
            txtSerieDoc.Focus()
            ' With an empty list only a message is shown and nothing is saved.
            If ListRecibos.Count = 0 Then
                MessageBox.Show("La lista de documentos relacionados no contiene ningun comprobante para generar la Nota de Credito, agregue la/s Facura/s a la lista por los cuales usted desee crear una nota de credito.", "Facturación Electrónica", MessageBoxButtons.OK)
            Else
                If validaMonto() Then
                    If cbMoneda.EditValue = "Seleccione" AndAlso txtParidad.EditValue = String.Empty Then
                        txtParidad.EditValue = "01"
                    End If
                    ' Reset so MetodoPagoList(recorrido) lines up with each ListRecibos item in
                    ' this pass.
                    recorrido = 0
                    ' For relation "07" every item is checked before anything is saved: a PPD
                    ' Monto may not exceed Saldo, a PUE Monto may not exceed Total, and zero is
                    ' rejected. E.g. PPD Monto 500 with Saldo 300 stops the save.
                    If lpeTipoRelacion.EditValue.ToString = "07" Then

                        For Each objDocumentoRelacionInfo In ListRecibos
                            If objDocumentoRelacionInfo.Monto > objDocumentoRelacionInfo.Saldo And MetodoPagoList(recorrido) = "PPD" Then
                                MessageBox.Show(String.Format("El comprobante con folio: {0}-{1} no tiene saldo pendiente por pagar, no lo puede aplicar a este tipo de relación.", objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber))
                                Exit Sub
                            ElseIf objDocumentoRelacionInfo.Monto > objDocumentoRelacionInfo.Total And MetodoPagoList(recorrido) = "PUE" Then
                                MessageBox.Show(String.Format("El comprobante con folio: {0}-{1} no tiene saldo pendiente por pagar, no lo puede aplicar a este tipo de relación.", objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber))
                                Exit Sub
                            End If
                            If objDocumentoRelacionInfo.Monto = 0 Then
                                MessageBox.Show(String.Format("El comprobante con folio: {0}-{1} no tiene Monto a pagar", objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber))
                                Exit Sub
                            End If
                            recorrido += 1
                        Next
                    End If
                    If OperationId = 0 Then
                        ' Reset again because ValidateTotalNotasCredito consumes one
                        ' MetodoPagoList entry per item in the loops below.
                        recorrido = 0
                        ' Summing mode: the first document's operation becomes the template and
                        ' the detail lines of each later document are appended to it.
                        If ckSumar.Checked = True Then
                            For Each objDocumentoRelacionInfo In ListRecibos

                                ' Monto is replaced by the full total in local currency, e.g.
                                ' Total 100 at Paridad 17.5 gives 1750.00, ignoring any
                                ' AplicarPago entry.
                                objDocumentoRelacionInfo.Monto = Math.Round(objDocumentoRelacionInfo.Total * objDocumentoRelacionInfo.Paridad, 2)
                                ' flags is True only for the first item, which supplies the
                                ' template operation.
                                If (flags) Then
                                    CurrentSerie = objDocumentoRelacionInfo.FolioSeries
                                    SerieInfoAux = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(CurrentSerie)
                                    objComprobante = comprobanteBAL.GetComprobanteBySerieFolio(objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber)

                                    ' The copied operation is reset so it saves as a new
                                    ' pre-invoice: Id and FolioNumber zeroed, Serie switched to
                                    ' this form's series, status flags cleared, CFD ids zeroed,
                                    ' MetodoPago set to "PUE", local taxes blanked.
                                    objOperacionInfo = ObjBAL.GetOperacion(SerieInfoAux, objComprobante.OperationId)
                                    objOperacionInfo.Id = 0
                                    objOperacionInfo.FolioNumber = 0
                                    objOperacionInfo.Serie = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(lblSerie.Text)
                                    objOperacionInfo.IsGenerated = False
                                    objOperacionInfo.IsCancelled = False
                                    objOperacionInfo.IsCancelledonSAT = False
                                    objOperacionInfo.IsPaid = False
                                    objOperacionInfo.BookId = SerieInfoAux.BookId
                                    objOperacionInfo.CfdBookId = 0
                                    objOperacionInfo.CfdId = 0
                                    objOperacionInfo.cxcFolioPoliza = 0
                                    ' Later documents replace FormaPago when their Total is larger
                                    ' than this first total. The value is not updated, so totals
                                    ' 100, 300, 200 take FormaPago from the 200 document.
                                    totalComprobante = objComprobante.Total
                                    objOperacionInfo.MetodoPago = "PUE"
                                    objOperacionInfo.ImpLocRetenidoImporte = 0
                                    objOperacionInfo.ImpLocRetenidoTasa = 0
                                    objOperacionInfo.ImpLocRetenidoDescripcion = String.Empty
                                    objOperacionInfo.ImpLocTrasladoImporte = 0
                                    objOperacionInfo.ImpLocTrasladoTasa = 0
                                    objOperacionInfo.ImpLocTrasladoDescripcion = String.Empty

                                    ' Throws when a limit is exceeded, which jumps to the Catch
                                    ' block and aborts the save.
                                    ValidateTotalNotasCredito(objComprobante, objDocumentoRelacionInfo)

                                    flags = False
                                Else
                                    ' Series info is fetched again only when the series changes
                                    ' between consecutive items.
                                    If objDocumentoRelacionInfo.FolioSeries <> CurrentSerie Then
                                        CurrentSerie = objDocumentoRelacionInfo.FolioSeries
                                        SerieInfoAux = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(CurrentSerie)
                                    End If
                                    objComprobante = comprobanteBAL.GetComprobanteBySerieFolio(objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber)

                                    objOperacion = ObjBAL.GetOperacion(SerieInfoAux, objComprobante.OperationId)
                                    If objComprobante.Total > totalComprobante Then
                                        objOperacionInfo.FormaPago = objOperacion.FormaPago
                                    End If
                                    ValidateTotalNotasCredito(objComprobante, objDocumentoRelacionInfo)

                                    ' Each later operation's detail lines are appended and their
                                    ' amounts added onto the template's totals, which already
                                    ' cover its own lines.
                                    For Each objDetalle As CLS_OperacionDetalleInfo In objOperacion.Detalle
                                        objOperacionInfo.Detalle.Add(objDetalle)
                                        objOperacionInfo.Subtotal += objDetalle.Importe
                                        objOperacionInfo.TotalIva += objDetalle.IvaImporte
                                        objOperacionInfo.IepsImporte += objDetalle.IepsImporte

                                        objOperacionInfo.IvaRetenido += objDetalle.IVARetImporte
                                        objOperacionInfo.IsrRetenido += objDetalle.ISRRetImporte
                                        objOperacionInfo.DescuentoImporte += objDetalle.DescuentoImporte
                                    Next
                                End If
                            Next
                            ' E.g. Subtotal 1000, IVA 160, no ISH or IEPS, no retentions and
                            ' discount 50 gives TotalImporte 1110.
                            objOperacionInfo.TotalImporte = objOperacionInfo.Subtotal + objOperacionInfo.TotalIva + objOperacionInfo.ISHImporte +
                            objOperacionInfo.IepsImporte - objOperacionInfo.IvaRetenido - objOperacionInfo.IsrRetenido - objOperacionInfo.DescuentoImporte
                            objOperacionInfo.cxcFolioPolizaCanc = folioPolizaCanc
                            ' Save returns the new operation id, used below for the relations.
                            IdPrefactura = ObjBAL.Save(objOperacionInfo)
                        Else
                            ' Non-summing mode: a single detail line is built, and each document
                            ' adds its Monto to it.
                            For Each objDocumentoRelacionInfo In ListRecibos
                                If (flags) Then
                                    Dim ClienteNombre As String
                                    Dim ClienteRfc As String, ClienteNum_Doc As String
                                    CurrentSerie = objDocumentoRelacionInfo.FolioSeries
                                    SerieInfoAux = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(CurrentSerie)
                                    objComprobante = comprobanteBAL.GetComprobanteBySerieFolio(objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber)
                                    objOperacionInfo = ObjBAL.GetOperacion(SerieInfoAux, objComprobante.OperationId)
                                    ' Customer data is taken from the source operation; ExpedidoEn
                                    ' becomes the first branch returned, so at least one branch
                                    ' must exist.
                                    ClienteNombre = objOperacionInfo.ExpedidoEn.Nombre
                                    ClienteRfc = objOperacionInfo.Receptor.Rfc
                                    ClienteNum_Doc = objOperacionInfo.IDCliente
                                    objOperacionInfo.ExpedidoEn = New CLS_SucursalDAO().GetSucursales().First()
                                    ' The receptor is reloaded from the customer catalogue by RFC
                                    ' and customer number.
                                    objOperacionInfo.Receptor = clienteBAL.GetClienteByRfc(ClienteRfc, ClienteNum_Doc)

                                    objOperacionInfo.Id = 0
                                    objOperacionInfo.FolioNumber = 0
                                    objOperacionInfo.Serie = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(lblSerie.Text)
                                    objOperacionInfo.IsGenerated = False
                                    objOperacionInfo.IsCancelled = False
                                    objOperacionInfo.IsCancelledonSAT = False
                                    objOperacionInfo.IsPaid = False
                                    objOperacionInfo.BookId = SerieInfoAux.BookId
                                    objOperacionInfo.CfdBookId = 0
                                    objOperacionInfo.CfdId = 0
                                    objOperacionInfo.cxcFolioPoliza = 0
                                    totalComprobante = objComprobante.Total
                                    objOperacionInfo.MetodoPago = "PUE"
                                    objOperacionInfo.ImpLocRetenidoImporte = 0
                                    objOperacionInfo.ImpLocRetenidoTasa = 0
                                    objOperacionInfo.ImpLocRetenidoDescripcion = String.Empty
                                    objOperacionInfo.ImpLocTrasladoImporte = 0
                                    objOperacionInfo.ImpLocTrasladoTasa = 0
                                    objOperacionInfo.ImpLocTrasladoDescripcion = String.Empty
                                    ' When a currency is chosen, Monto is converted by the form's
                                    ' paridad, e.g. 100 at 17.5 gives 1750.
                                    If cbMoneda.Text <> "Seleccione" Then
                                        objDocumentoRelacionInfo.Monto = objDocumentoRelacionInfo.Monto * Convert.ToDouble(txtParidad.Text)
                                    End If

                                    ValidateTotalNotasCredito(objComprobante, objDocumentoRelacionInfo)


                                    ' The copied detail is discarded and replaced by one line with
                                    ' fixed identification, product and unit codes and a
                                    ' description naming the first invoice.
                                    objOperacionInfo.Detalle.Clear()
                                    objDetalleOperacionInfo = New CLS_OperacionDetalleInfo
                                    objDetalleOperacionInfo.Identificacion = "0000"
                                    objDetalleOperacionInfo.ClaveProdServ = "84111506"
                                    objDetalleOperacionInfo.ClaveUnidad = "ACT"
                                    objDetalleOperacionInfo.Unidades = "ACTIVIDAD"
                                    objDetalleOperacionInfo.Descripcion = String.Format("Pago de factura {0}-{1}   ", objComprobante.FolioSeries, objComprobante.FolioNumber)
                                    objDetalleOperacionInfo.Cantidad = 1
                                    ' When the template carries IVA, Monto is treated as
                                    ' IVA-inclusive: Monto 1160 gives ValorUnitario 1000.000000
                                    ' and IvaImporte 160 at 16 percent.
                                    If objOperacionInfo.TotalIva > 0 Then
                                        objDetalleOperacionInfo.ValorUnitario = Math.Round(objDocumentoRelacionInfo.Monto / 1.16,
                                                                                           6)
                                        objDetalleOperacionInfo.IvaPorciento = 16
                                        objDetalleOperacionInfo.IvaImporte = (objDetalleOperacionInfo.ValorUnitario * 16) / 100
                                    Else
                                        objDetalleOperacionInfo.ValorUnitario = objDocumentoRelacionInfo.Monto
                                    End If
                                    objDetalleOperacionInfo.Importe = objDetalleOperacionInfo.ValorUnitario
                                    objDetalleOperacionInfo.ObjetoImp = "02"
                                    flags = False

                                Else

                                    If objDocumentoRelacionInfo.FolioSeries <> CurrentSerie Then
                                        CurrentSerie = objDocumentoRelacionInfo.FolioSeries
                                        SerieInfoAux = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(CurrentSerie)
                                    End If
                                    objComprobante = comprobanteBAL.GetComprobanteBySerieFolio(objDocumentoRelacionInfo.FolioSeries, objDocumentoRelacionInfo.FolioNumber)

                                    objOperacion = ObjBAL.GetOperacion(SerieInfoAux, objComprobante.OperationId)
                                    If objComprobante.Total > totalComprobante Then
                                        objOperacionInfo.FormaPago = objOperacion.FormaPago
                                    End If

                                    If cbMoneda.Text <> "Seleccione" Then
                                        objDocumentoRelacionInfo.Monto = objDocumentoRelacionInfo.Monto * Convert.ToDouble(txtParidad.Text)
                                    End If
                                    ValidateTotalNotasCredito(objComprobante, objDocumentoRelacionInfo)


                                    ' Each extra document is appended to the description, e.g.
                                    ' "Pago de factura A-1   |A-2|".
                                    objDetalleOperacionInfo.Descripcion = String.Concat(objDetalleOperacionInfo.Descripcion, String.Format("|{0}-{1}|", objComprobante.FolioSeries, objComprobante.FolioNumber))

                                    ' Template with IVA adds this Monto without IVA. If only this
                                    ' document's operation has IVA, the accumulated value is made
                                    ' net first and TotalIva set, so later items take the first
                                    ' branch. Otherwise Monto is added gross.
                                    If objOperacionInfo.TotalIva > 0 Then
                                        objDetalleOperacionInfo.ValorUnitario += Math.Round(objDocumentoRelacionInfo.Monto / 1.16,
                                                                                           6)
                                        objDetalleOperacionInfo.IvaImporte = (objDetalleOperacionInfo.ValorUnitario * 16) / 100
                                    ElseIf objOperacion.TotalIva > 0 Then
                                        objDetalleOperacionInfo.IvaPorciento = 16
                                        ' E.g. accumulated 500 becomes 431.034483 and Monto 1160
                                        ' adds 1000, giving 1431.034483 with IVA about 228.97.
                                        objDetalleOperacionInfo.ValorUnitario = objDetalleOperacionInfo.ValorUnitario / 1.16
                                        objDetalleOperacionInfo.ValorUnitario += Math.Round(objDocumentoRelacionInfo.Monto / 1.16,
                                                                                           6)
                                        objDetalleOperacionInfo.IvaImporte = (objDetalleOperacionInfo.ValorUnitario * 16) / 100
                                        objOperacionInfo.TotalIva = objDetalleOperacionInfo.IvaImporte
                                    Else
                                        objDetalleOperacionInfo.ValorUnitario += objDocumentoRelacionInfo.Monto
                                    End If
                                    objDetalleOperacionInfo.Importe = objDetalleOperacionInfo.ValorUnitario
                                    objDetalleOperacionInfo.ObjetoImp = "02"

                                End If
                            Next

                            ' The summary line is added once, after all documents are processed;
                            ' header totals are then zeroed and rebuilt from Detail.
                            objOperacionInfo.Detalle.Add(objDetalleOperacionInfo)
                            objOperacionInfo.Subtotal = 0
                            objOperacionInfo.TotalIva = 0
                            objOperacionInfo.TotalImporte = 0
                            objOperacionInfo.DescuentoImporte = 0
                            objOperacionInfo.IvaRetenido = 0
                            objOperacionInfo.IepsImporte = 0

                            For Each objDetalleOperacionInfo In objOperacionInfo.Detalle
                                objOperacionInfo.Subtotal += objDetalleOperacionInfo.Importe
                                objOperacionInfo.TotalIva += objDetalleOperacionInfo.IvaImporte
                            Next

                            ' Only Subtotal, IVA and ISH enter the total here; the retention and
                            ' discount fields were zeroed above.
                            objOperacionInfo.TotalImporte = objOperacionInfo.Subtotal + objOperacionInfo.TotalIva + objOperacionInfo.ISHImporte
                            objOperacionInfo.cxcFolioPolizaCanc = folioPolizaCanc
                            IdPrefactura = ObjBAL.Save(objOperacionInfo)
                        End If


                    Else
                        ' Editing: the stored operation is reloaded, moved to this form's series,
                        ' and keeps its own id.
                        objOperacionInfo = ObjBAL.GetOperacion(SerieInfo, OperationId)
                        objOperacionInfo.Serie = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(lblSerie.Text)
                        IdPrefactura = OperationId

                    End If

                    Dim cadFolios As String = String.Empty
                    Dim tipoRelacion As String = lpeTipoRelacion.EditValue


                    ' New operations stamp the new id on each relation; existing ones multiply
                    ' Monto back by the form paridad, undoing LoadDocumentosRelacionados. IVA,
                    ' SubTotal and Total are multiplied by the item's own Paridad, undoing
                    ' AddFol's division, e.g. 100 at 17.5 back to 1750.
                    For Each data As CLS_DocumentoRelacionInfo In ListRecibos
                        If OperationId = 0 Then
                            data.OperationId = IdPrefactura
                        Else
                            data.Monto = Math.Round(data.Monto * Convert.ToDouble(txtParidad.Text), 2)
                        End If

                        data.IVA = Math.Round(data.IVA * data.Paridad, 2)
                        data.SubTotal = Math.Round(data.SubTotal * data.Paridad, 2)
                        data.Total = Math.Round(data.Total * data.Paridad, 2)
                        ObjRecibosBAL.Save(data)

                        ' Joins UUIDs with "|" and no leading separator, e.g. "u1|u2".
                        cadFolios = String.Format("{0}{1}{2}", cadFolios, (If(String.IsNullOrEmpty(cadFolios), String.Empty, "|")), data.UUID)

                    Next

                    objOperacionInfo.UUIDCFDIRelacionado = cadFolios
                    ' The relation type is stored only when at least one UUID was collected.
                    objOperacionInfo.TipoRelacionCFDIRelacionado = If(String.IsNullOrEmpty(cadFolios), String.Empty, tipoRelacion)
                    objOperacionInfo.Paridad = txtParidad.EditValue
                    ' The second save carries the id returned by the first, together with the
                    ' relation UUIDs and paridad.
                    objOperacionInfo.Id = IdPrefactura
                    objOperacionInfo.cxcFolioPolizaCanc = folioPolizaCanc

                    ' When IdPrefactura is 0 nothing further runs and the form stays open without
                    ' a message.
                    If IdPrefactura > 0 Then
                        ObjBAL.Save(objOperacionInfo)
                        ' The poliza adjustment runs only when Libs\Polizas.ini exists relative to
                        ' the working directory.
                        If System.IO.File.Exists(System.IO.Path.Combine("Libs", "Polizas.ini")) Then
                            Dim PolizasFile As New CoreFoundation.eBook.BusinessLayer.CLS_Book_Document(New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(objOperacionInfo.Serie.BookId))
                            PolizasFile.SetNumDocto(IdPrefactura)


                            PolizasFile.dtEnc.Rows(0)("Folio") = 0
                            PolizasFile.dtEnc.Rows(0)("operacion") = 0
                            PolizasFile.dtEnc.Rows(0)("IdDocto") = 0

                            ' Header numbering fields are zeroed, and total takes the importe
                            ' value.
                            PolizasFile.dtEnc.Rows(0)("total") = PolizasFile.dtEnc.Rows(0)("importe")
                            For Each dtrow As DataRow In PolizasFile.dtDet.Rows

                                ' Rows whose address, upper-cased and trimmed, equals this text
                                ' get quantity 0 and their base amount; the others get quantity 1
                                ' and base plus IVA, e.g. 1000 at Ivapor 16 gives 1160.
                                If dtrow("address").ToString().ToUpper().Trim() = "SE DESCONTO SALDO POR NOTAS DE CRED" Then
                                    dtrow("cantidad") = 0
                                    dtrow("signo") = 1
                                    dtrow("importeb") = dtrow("importebase")
                                Else
                                    dtrow("cantidad") = 1
                                    dtrow("importeb") = dtrow("importebase") * (1 + (dtrow("Ivapor") / 100))
                                End If
                            Next
                            PolizasFile.Update()

                        End If
                        ' The form closes only on this success path; every validation failure
                        ' leaves it open for correction.
                        MessageBox.Show(String.Format("El proceso ha creado la pre-fatura {0} , para que se genere el C.F.D, debe ser autorizar en el administrador de pre-factura.", IdPrefactura.ToString), "Facturación Electrónica", MessageBoxButtons.OK)
                        Me.Close()

                    End If

                End If
            End If

        Catch ex As Exception
            ' Restores Monto for the indices present in both the snapshot and the list, so a
            ' change in list length cannot index past either.
            For k As Integer = 0 To Math.Min(montosGuardados.Count, ListRecibos.Count) - 1
                ListRecibos(k).Monto = montosGuardados(k)
            Next
            MessageBox.Show(String.Format("Ocurrió un error en el sistema: {0}", ex.Message), "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Checks one relation against its limit using MetodoPagoList(recorrido), then advances
    ''' recorrido, so it must be called once per ListRecibos item in list order after a reset.
    ''' Methods other than PPD and PUE are not checked. A failure throws and does not advance the
    ''' cursor.
    ''' </summary>
    Public Sub ValidateTotalNotasCredito(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Documento As CLS_DocumentoRelacionInfo)
        Try

            ' Sum already recorded in credit notes that reference this UUID.
            Dim TotalNotas As Decimal = New BusinessLayer.CLS_SerieBAL().GetMontosNotasByUUIDCFDIRelacional(Documento.UUID)

            Dim totalRecibo As Decimal = TotalNotas + Documento.Monto
            ' A zero paridad counts as 1, so a PUE limit is never reduced to zero by a missing
            ' exchange rate.
            Dim Paridad As Decimal = If(Documento.Paridad = 0, 1, Documento.Paridad)
            If MetodoPagoList(recorrido) = "PPD" Then

                ' PPD: Monto must not exceed the document's Saldo.
                If (Documento.Monto > Documento.Saldo) Then

                    Throw New Exception(String.Format("El Documento con Folio: {0} supera el saldo del Anticipo, no se puede agregar.", ComprobanteInfo.FolioNumber))
                End If
            ElseIf MetodoPagoList(recorrido) = "PUE" Then
                ' PUE: recorded notes plus Monto must fit in Total times Paridad, e.g. notes 300
                ' plus Monto 800 against Total 1000 at Paridad 1 throws.
                If (totalRecibo > (Documento.Total * Paridad)) Then
                    ' The message reports the recorded notes (300 in the example) and Total minus
                    ' them (700); the pending figure does not apply Paridad.
                    Throw New Exception(String.Format("El Documento con Folio: {0} supera el total del anticipo, no se puede agregar la relación." & vbCrLf & "Monto no  registrado:{1}." & vbCrLf & "Monto pendiente:{2}.", ComprobanteInfo.FolioNumber, totalRecibo - Documento.Monto, Documento.Total - (totalRecibo - Documento.Monto)))
                End If
            End If
            recorrido = recorrido + 1

        Catch ex As Exception
            ' Every failure, including the limit exceptions above, is rethrown with a general
            ' prefix and the inner message appended.
            Throw New Exception(String.Format("Ocurrió un error al considerar el monto de las Notas de Crédito para el cálculo del total del Anticipo." & vbCrLf & "Detalles: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Clears and reassigns the data source so the grid reads ListRecibos again, including after
    ''' LoadDocumentosRelacionados replaced the list object; a failure returns the default False.
    ''' </summary>
    Function InitData() As Boolean
        Try
            gridOperations.DataSource = Nothing
            gridOperations.DataSource = ListRecibos
            Return True
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Replaces ListRecibos with the relations stored for this operation. It rebuilds
    ''' MetodoPagoList in the same order by looking up each document's comprobante and operation. It
    ''' also converts stored local amounts back to document currency, e.g. Total 1750 at Paridad
    ''' 17.5 gives 100. Errors are swallowed and return False, possibly leaving the lists partly
    ''' rebuilt.
    ''' </summary>
    Public Function LoadDocumentosRelacionados() As Boolean
        Try
            Dim RecibosBAL As New CLS_DocumentoRelacionBAL

            ListRecibos.Clear()
            ' ListRecibos now points to a new object, so the grid must be rebound with InitData
            ' afterwards, as Load does.
            ListRecibos = RecibosBAL.GetDocumentoRelacionTable(SerieInfo.BookId, OperationId)
            MetodoPagoList.Clear()
            For Each item In ListRecibos
                Dim comprobanteDoc As CLS_ComprobanteInfo = New BusinessLayer.CLS_ComprobanteBAL().GetComprobanteBySerieFolio(item.FolioSeries, item.FolioNumber)
                MetodoPagoList.Add(New CLS_OperacionBAL().GetOperacionByComprobante(New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(item.FolioSeries), comprobanteDoc.OperationBookId, comprobanteDoc.OperationId).MetodoPago)
                item.IVA = item.IVA / item.Paridad
                item.SubTotal = item.SubTotal / item.Paridad
                item.Total = item.Total / item.Paridad
                ' Monto is divided by the form paridad rather than the item's, matching the
                ' multiplication in btnNewOperation when editing.
                item.Monto = item.Monto / Convert.ToDouble(txtParidad.Text)
            Next
            Return True
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Validates the typed series and folio before AddFol adds them. It rejects duplicates, unknown
    ''' series or comprobantes, wrong comprobante types and other receptors. It links a missing
    ''' customer and checks the balance. It sets FolioNumber, MetodoPago, clienteInfo and saldo for
    ''' AddFol; any failure shows its message and returns False.
    ''' </summary>
    Private Function Paso1() As Boolean

        Dim serieDocInfo As CLS_SerieInfo
        Dim comprobanteInfo As CLS_ComprobanteInfo
        Dim operacionInfo As CLS_OperacionInfo
        Dim comprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
        Dim operacionBAL As New CLS_OperacionBAL
        Dim tipoComprobante As CLS_TipoComprobanteInfo
        Dim validFromComprobante As Boolean = False
        Dim tipoComprobanteLookupEdit As Object
        Dim cLienteInfoList As List(Of CLS_ClienteInfo)

        Dim serieDocumento As String = txtSerieDoc.Text
        FolioNumber = txtFolio.Text

        Try

            ' A document counts as a duplicate when both series and folio match an item already in
            ' the list.
            If ListRecibos.Where(Function(s) s.FolioSeries = serieDocumento AndAlso s.FolioNumber = FolioNumber).ToList.Count > 0 Then
                Throw New Exception("Las Notas de Credito ya han sido agregadas, verifique.")
            End If

            ' Later documents are compared with the first item's receptor RFC.
            If ListRecibos.Count > 0 Then

                lblReceptor.Text = ListRecibos.First.ReceptorRFC
            End If

            serieDocInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(serieDocumento)

            If IsNothing(serieDocInfo) Then
                Throw New Exception("La serie no existe.")
            End If

            comprobanteInfo = comprobanteBAL.GetComprobanteBySerieFolio(serieDocumento, FolioNumber)

            If comprobanteInfo Is Nothing Then
                Throw New Exception(String.Format("No se encontró el comprobante con serie {0} y folio {1}.", serieDocumento, FolioNumber))
            Else

                operacionInfo = operacionBAL.GetOperacionByComprobante(serieDocInfo, comprobanteInfo.OperationBookId, comprobanteInfo.OperationId)

                MetodoPago = operacionInfo.MetodoPago

                tipoComprobante = New CLS_TipoComprobanteBAL().GetTipoComprobante(serieDocInfo.OperationType)

                validFromComprobante = False

                ' Each relation value allows specific comprobante types; a value matching none of
                ' the branches leaves validFromComprobante False, so the document is rejected.
                tipoComprobanteLookupEdit = lpeTipoRelacion.EditValue

                If tipoComprobanteLookupEdit = "07" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I
                ElseIf tipoComprobanteLookupEdit = "02" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I
                ElseIf tipoComprobanteLookupEdit = "Factura Global" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I Or tipoComprobante.TipoCfd = TypeCFD.T
                ElseIf tipoComprobanteLookupEdit = "Pago de facturas" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I Or tipoComprobante.TipoCfd = TypeCFD.E
                ElseIf tipoComprobanteLookupEdit = "03" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I Or tipoComprobante.TipoCfd = TypeCFD.E
                ElseIf tipoComprobanteLookupEdit = "Facturas de Traslado" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.T
                ElseIf tipoComprobanteLookupEdit = "Facturación de Traslado de Ingreso" Then
                    validFromComprobante = tipoComprobante.TipoCfd = TypeCFD.I Or tipoComprobante.TipoCfd = TypeCFD.E
                End If

                If Not validFromComprobante Then

                    Throw New Exception("El tipo del comprobante de origen no cumple con el tipo de serie que se envió a facturar.")
                Else

                    If Not String.IsNullOrEmpty(lblReceptor.Text) Then

                        If comprobanteInfo.ReceptorRfc.ToUpper().Trim() <> lblReceptor.Text.ToUpper().Trim() Then

                            ' Only the "Pago de facturas" relation accepts a document from a
                            ' different receptor.
                            If tipoComprobanteLookupEdit <> "Pago de facturas" Then

                                Throw New Exception(String.Format("El receptor del documento es distinto al comprobante que desea ingresar.<br>Ingresar un documento con Receptor: {0}", lblReceptor.Text, comprobanteInfo.ReceptorRfc))
                            End If
                        End If
                    End If

                    ' No customer linked: exactly one customer with the document's RFC is linked
                    ' directly; zero or several open a picker whose row must carry the same RFC.
                    ' Cancelling the picker aborts.
                    If comprobanteInfo.IDCliente = 0 Then

                        clienteInfo = New CLS_ClienteInfo() With {.Rfc = comprobanteInfo.ReceptorRfc}
                        cLienteInfoList = clienteBAL.FindBy(clienteInfo)

                        If cLienteInfoList.Count = 1 Then

                            comprobanteInfo.IDCliente = cLienteInfoList.Item(0).Id
                            operacionInfo.IDCliente = cLienteInfoList.Item(0).Id
                        Else
                            MessageBox.Show(String.Format("El Cliente con RFC: {0}, Nombre: {1} no existe. Para poder realizar la vinculacion seleccione de la lista, en caso contrario de clic en Cancelar.", comprobanteInfo.ReceptorRfc, comprobanteInfo.ReceptorName), "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Dim dataRecipet As Object = LORVAVEX.PROCNASA.Funciones.ayudaF4x_(clienteBAL.GetCatalogoDeClientes(), String.Empty, "Cliente", "Num_Doc", "Nombre Fiscal", "RFC", "RFC", "Nombre_Fiscal", "Num. Doc.", "Des_Doc", "Cta_Contable")

                            If Not dataRecipet Is Nothing Then

                                If dataRecipet("RFC").ToString.Trim <> comprobanteInfo.ReceptorRfc Then
                                    Throw New Exception(String.Format("El receptor que se envió contiene el RFC:{0}, el que se seleccionó es detinto al comprobante a ingresar", comprobanteInfo.ReceptorRfc))
                                End If
                                comprobanteInfo.IDCliente = dataRecipet("Num_Doc")
                                operacionInfo.IDCliente = dataRecipet("Num_Doc")
                            Else
                                Throw New Exception("No se eligio ningun elemento de la lista.")
                            End If
                        End If

                        ' Both the comprobante and its operation are saved with the linked
                        ' customer before the balance is read.
                        comprobanteBAL.Save(comprobanteInfo, Date.MinValue)
                        operacionInfo.Serie = serieDocInfo
                        operacionBAL.Save(operacionInfo)

                    End If

                End If

            End If

            ' The customer's accounting key is required, because the balance query below is keyed
            ' by it.
            clienteInfo = clienteBAL.GetClienteByRfcNum_Doc(comprobanteInfo.ReceptorRfc, comprobanteInfo.IDCliente)

            If String.IsNullOrWhiteSpace(clienteInfo.CveCtaContable) Then
                Throw New Exception("No se puede validar el cliente al consultar el saldo.")
            End If

            If Not String.IsNullOrWhiteSpace(clienteInfo.CveCtaContable) Then
                Dim saldo_ As Double = polBal.GetSaldoFactura(clienteInfo.CveCtaContable, txtSerieDoc.Text, txtFolio.Text)
                saldo = saldo_
                ' A zero balance rejects the document unless its operation is PUE, e.g. PPD with
                ' balance 0 fails and PUE with 0 passes.
                If (saldo_ = 0 And operacionInfo.MetodoPago <> "PUE") Then
                    Throw New Exception(String.Format("El Anticipo con folio {0} no cuenta con saldo.", FolioNumber))
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' bEnableEvents blocks re-entry while a document is added and is restored in Finally. The
    ''' relation is built from the comprobante Paso1 validated, with amounts in document currency
    ''' and Saldo read again from polBal.
    ''' </summary>
    Private Sub AddFol(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim comprobanteInfo As CLS_ComprobanteInfo
        If Me.bEnableEvents Then

            Me.bEnableEvents = False
            Try
                If Paso1() Then

                    Dim nextSerieInfo As CLS_SerieInfo = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(txtSerieDoc.Text)

                    Dim comprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
                    Dim operacionBAL As New CLS_OperacionBAL

                    comprobanteInfo = comprobanteBAL.GetComprobanteBySerieFolio(txtSerieDoc.Text, FolioNumber)
                    operacionBAL.GetOperacionByComprobante(nextSerieInfo, comprobanteInfo.OperationBookId, comprobanteInfo.OperationId)
                    ' A zero paridad becomes 1 so the divisions below keep amounts unchanged
                    ' instead of dividing by zero.
                    If comprobanteInfo.Paridad = 0 Then
                        comprobanteInfo.Paridad = 1
                    End If

                    Dim oDR As New CLS_DocumentoRelacionBAL
                    Dim infoDocumentosRela As New CLS_DocumentoRelacionInfo

                    With infoDocumentosRela
                        .ComprobanteBookId = nextSerieInfo.BookId
                        .ComprobanteId = comprobanteInfo.Id
                        .FechaTimbrado = comprobanteInfo.FechaTimbrado
                        .FolioNumber = comprobanteInfo.FolioNumber
                        .FolioSeries = comprobanteInfo.FolioSeries
                        .InvoiceDate = comprobanteInfo.InvoiceDate
                        ' Amounts are stored in document currency, e.g. Total 1750 at Paridad 17.5
                        ' gives 100; btnNewOperation multiplies them back before saving.
                        .IVA = comprobanteInfo.Iva / comprobanteInfo.Paridad
                        .Moneda = comprobanteInfo.Moneda
                        .OperationBookId = SerieInfo.BookId
                        ' OperationId is 0 for a new pre-invoice; btnNewOperation stamps the real
                        ' id later.
                        .OperationId = OperationId
                        .Paridad = comprobanteInfo.Paridad
                        .ReceptorName = comprobanteInfo.ReceptorName
                        .ReceptorRFC = comprobanteInfo.ReceptorRfc
                        .SubTotal = comprobanteInfo.SubTotal / comprobanteInfo.Paridad
                        .Total = comprobanteInfo.Total / comprobanteInfo.Paridad
                        .UUID = comprobanteInfo.UUID
                        .TipoRelacion = lpeTipoRelacion.EditValue
                        .Saldo = polBal.GetSaldoFactura(clienteInfo.CveCtaContable, txtSerieDoc.Text, txtFolio.Text)
                    End With

                    ' Both lists grow together so index k refers to the same document in each.
                    ListRecibos.Add(infoDocumentosRela)
                    MetodoPagoList.Add(MetodoPago)

                    ' Only the first document can switch the currency; the paridad is then cleared
                    ' so the user must enter the rate, which validaMonto requires for relation
                    ' "07".
                    If ListRecibos.Count <= 1 Then
                        If infoDocumentosRela.Moneda <> cbMoneda.Text AndAlso infoDocumentosRela.Moneda <> "Seleccione" Then
                            cbMoneda.EditValue = infoDocumentosRela.Moneda
                            txtParidad.EditValue = String.Empty
                        End If
                    End If

                    InitData()
                    txtSerieDoc.Text = String.Empty
                    txtFolio.Text = String.Empty

                End If
            Catch ex As Exception

                MessageBox.Show("Error al ingresar un Comprobante al proceso. Metodo:" & ex.TargetSite.Name & ". Messsage: " & ex.Message, "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Finally
                MyBase.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True

            End Try
        End If
    End Sub

    ''' <summary>
    ''' For each checked row it deletes the stored relation when Id &gt; 0, then removes the
    ''' matching item from both lists by ComprobanteBookId and ComprobanteId and subtracts its Monto
    ''' from the total. Errors are swallowed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click
        Try

            Dim documentoRelacionBAL As New CLS_DocumentoRelacionBAL
            If gridCheckMarksSelection.SelectedCount > 0 Then

                If MessageBox.Show("Esta seguro de que desea quitar la Nota de Crédito de la lista de documentos relacionados ? ", "Eliminar de Lista", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    For i As Integer = 0 To gridCheckMarksSelection.SelectedCount - 1

                        Dim Id As Integer = (TryCast(gridCheckMarksSelection.GetSelectedRow(i), CLS_DocumentoRelacionInfo)).Id
                        If Id > 0 Then

                            documentoRelacionBAL.Delete(Id)
                        End If

                        For j As Integer = 0 To Me.ListRecibos.Count - 1

                            If Me.ListRecibos(j).ComprobanteBookId = (TryCast(gridCheckMarksSelection.GetSelectedRow(i), CLS_DocumentoRelacionInfo)).ComprobanteBookId And Me.ListRecibos(j).ComprobanteId = (TryCast(gridCheckMarksSelection.GetSelectedRow(i), CLS_DocumentoRelacionInfo)).ComprobanteId Then
                                Total_ -= Me.ListRecibos(j).Monto
                                Me.ListRecibos.RemoveAt(j)
                                ' Removing the same index from MetodoPagoList keeps it aligned
                                ' with ListRecibos.
                                MetodoPagoList.RemoveAt(j)
                                lblTotal.Text = Total_
                                Exit For
                            End If
                        Next

                    Next

                End If

                gridCheckMarksSelection.ClearSelection()
                InitData()
            End If

            ' With an empty grid the receptor is cleared, so the next document added sets a new
            ' receptor.
            If gridViewOperations.RowCount = 0 Then

                lblReceptor.Text = String.Empty

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridView1_ValidatingEditor(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles gridViewOperations.ValidatingEditor


    End Sub

    ''' <summary>
    ''' Checks relation "07" only; other relations return True. A chosen currency with empty paridad
    ''' fails. Without summing, each grid row needs AplicarPago above zero, and rows in the selected
    ''' currency may not exceed Saldo. Any exception returns False.
    ''' </summary>
    Private Function validaMonto() As Boolean
        Try
            validaMonto = True

            If lpeTipoRelacion.EditValue = "07" Then
                If cbMoneda.EditValue <> "Seleccione" AndAlso String.IsNullOrEmpty(txtParidad.EditValue.ToString) Then
                    MessageBox.Show("El campo de paridad de la moneda no puede estar vacio")
                    ' Sets the result but continues into the row checks, which may still show
                    ' their own message.
                    validaMonto = False
                End If
                If ckSumar.Checked = False Then


                    For i As Integer = 0 To (gridViewOperations.DataRowCount - 1)
                        If Convert.ToDouble(gridViewOperations.GetRowCellValue(i, "AplicarPago")) <= 0 Then
                            MessageBox.Show("El comprobante que desea aplicar el pago debe de contener un monto mayor a cero")
                            Return False
                        ElseIf Convert.ToDouble(gridViewOperations.GetRowCellValue(i, "AplicarPago")) > Convert.ToDouble(gridViewOperations.GetRowCellValue(i, "Saldo")) Then
                            ' Rows in another currency skip the Saldo limit, because their Saldo
                            ' is in a different currency from the amount typed.
                            If gridViewOperations.GetRowCellValue(i, "Moneda") = cbMoneda.EditValue Then
                                MessageBox.Show("El monto ingresado sobrepasa el saldo actual del comprobante que usted desea pagar")
                                Return False
                            End If
                        End If
                    Next
                End If
            End If


        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' In summing mode btnNewOperation uses each document's full total, so AplicarPago is made
    ''' read-only.
    ''' </summary>
    Private Sub ckSumar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckSumar.CheckedChanged
        If ckSumar.Checked Then
            gridViewOperations.Columns("AplicarPago").OptionsColumn.ReadOnly = True
        Else
            gridViewOperations.Columns("AplicarPago").OptionsColumn.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the serialized projects. "SINF" returns the EbookDatabase name of the matching project
    ''' and "GUARDA" a full SQL connection string, each falling back to ProjectCode when its
    ''' configured id is 0. No match or another key returns Nothing, and with several matches the
    ''' last one wins.
    ''' </summary>
    Public Function FindProjectSinfGuardata(ByVal Proyecto As String) As String

        Dim ServerString As String = Nothing
        Try
            Dim Project As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project

            Dim Projects = Project.DeserializeProjects

            If Projects IsNot Nothing Then

                If Projects.Count > 0 Then
                    Select Case Proyecto
                        Case "SINF"
                            For Each objProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo In Projects
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    If objProject.Id = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode Then
                                        ServerString = objProject.EbookDatabase
                                    End If
                                Else
                                    If objProject.Id = gGeneralConfig.IdSINFProject Then
                                        ServerString = objProject.EbookDatabase
                                    End If
                                End If
                            Next
                        Case "GUARDA"
                            For Each objProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo In Projects
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If objProject.Id = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode Then
                                        ServerString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(objProject.EbookServer, objProject.EbookUser, objProject.EbookPassword, objProject.EbookDatabase)
                                    End If
                                Else
                                    If objProject.Id = gGeneralConfig.IdGuardataProject Then
                                        ServerString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(objProject.EbookServer, objProject.EbookUser, objProject.EbookPassword, objProject.EbookDatabase)
                                    End If
                                End If
                            Next
                    End Select
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar datos del sistema SINF.{0}", ex))
        End Try

        Return ServerString

    End Function

    ''' <summary>
    ''' Returns True when the folio must be rejected (no balance or any error) and False when it may
    ''' be used. The database name comes from FindProjectSinfGuardata, or from the project lookup
    ''' when that is empty. Emitted comprobantes of the date's year and month are then scanned.
    ''' </summary>
    Private Function ValidarNotaCredito(ByVal dfecha As Date) As Boolean
        Try
            Dim _tabla As DataTable
            Dim obj As New BusinessLayer.CLS_ComprobanteBAL
            FolioNumber = txtFolio.Text
            Dim MetodoPagoDT As DataTable

            _tabla = New DataTable
            Dim ResultMetodoPago As Boolean = True

            Dim _ServerString = String.Empty
            Dim Project As New CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            _ServerString = FindProjectSinfGuardata("SINF")
            ' Same fallback as Load: local project first, then the license service, using only the
            ' database name.
            If String.IsNullOrWhiteSpace(_ServerString) Then
                If gGeneralConfig.IdSINFProject = 0 Then
                    gGeneralConfig.IdSINFProject = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode
                End If
                Dim objSer As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                objSer.LicenseServiceActive()
                Project = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
                If Project Is Nothing Then
                    Project = objSer.GetProject(gGeneralConfig.IdSINFProject)
                End If
                _ServerString = Project.EbookDatabase
            End If

            MetodoPagoDT = obj.GetComprobantesEmitidosWithOperationTable33(dfecha.Year, dfecha.Month, Campos, CamposSimples, _ServerString)

            If Not MetodoPagoDT Is Nothing Then
                ' Rows whose Serie equals the folio decide the result: PPD passes only with a
                ' nonzero value, and the last matching PPD row wins. Any other method fails at
                ' once. No matching row leaves the result True, which returns False.
                For Each Dr2 As DataRow In MetodoPagoDT.Rows

                    If CStr(Dr2("Serie")) = FolioNumber Then
                        MetodoPago = Dr2("MetodoPago")
                        ' The column value is converted to the Integer saldo field; a value VB
                        ' cannot convert throws into the Catch block, which returns True.
                        saldo = CStr(Dr2("cxcFolioPoliza"))

                        If (MetodoPago.ToString = "PPD") Then
                            If saldo = 0 Then
                                ResultMetodoPago = False

                            Else
                                ResultMetodoPago = True

                            End If
                        Else
                            ResultMetodoPago = False

                            Exit For
                        End If

                    End If
                Next
            End If

            If ResultMetodoPago = False Then

                MessageBox.Show("El Folio de Anticipo " & Me.FolioNumber & " no contiene saldo", "Facturación Electrónica", MessageBoxButtons.OK)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("No se encontro CONPCTA: {0}", ex.Message))

            Return True
        End Try

    End Function

    ''' <summary>
    ''' Checks an edited AplicarPago amount for relation "07" and only shows messages; the entered
    ''' value stays in the cell. The column is matched by Caption, so renaming the caption disables
    ''' the check.
    ''' </summary>
    Private Sub gvAplicar_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gridViewOperations.CellValueChanged
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If Not view Is Nothing Then


            If e.Column.Caption = "AplicarPago" Then

                If lpeTipoRelacion.EditValue.ToString = "07" Then


                    Dim rHandle As Integer = view.GetDataRowHandleByGroupRowHandle(e.RowHandle)
                    ' The data-source index is used because MetodoPagoList follows ListRecibos
                    ' order, not the grid's sorted or grouped display order.
                    Dim listIndex As Integer = view.GetDataSourceRowIndex(rHandle)
                    Dim folioComprobanteColumn As String = view.GetRowCellValue(rHandle, "FolioCFDI").ToString
                    Dim Mnumber As String = view.GetRowCellValue(rHandle, "Serie").ToString
                    Dim rowHandle_ As Double = Convert.ToDouble(view.GetRowCellValue(rHandle, view.Columns("AplicarPago")).ToString)
                    Dim saldoDisponible As Double = Convert.ToDouble(view.GetRowCellValue(rHandle, view.Columns("cxcFolioPoliza")).ToString)
                    Dim totalPagar As Double = Convert.ToDouble(view.GetRowCellValue(rHandle, view.Columns("Saldo")).ToString)
                    Dim paridad As Double = Convert.ToDouble(view.GetRowCellValue(rHandle, view.Columns("tipo_cambio")).ToString)
                    ' A paridad above 1 converts the Saldo limit to local currency, e.g. Saldo 100
                    ' at 17.5 gives 1750.
                    If (paridad > 1) Then
                        totalPagar = totalPagar * paridad
                    End If


                    ' PPD amounts are limited by cxcFolioPoliza, PUE amounts by the converted
                    ' Saldo, and zero is rejected for any method.
                    If rowHandle_ > saldoDisponible And MetodoPagoList(listIndex) = "PPD" Then
                        MessageBox.Show("El Monto que se desea aplicar supera el Saldo disponible a pagar, verifíquelo")
                        Exit Sub

                    ElseIf rowHandle_ > totalPagar And MetodoPagoList(listIndex) = "PUE" Then
                        MessageBox.Show("El Monto que se desea aplicar supera el Saldo disponible a pagar, verifíquelo")
                        Exit Sub

                    ElseIf rowHandle_ = 0 Then
                        MessageBox.Show("El comprobante que desea aplicar el pago debe de contener un monto mayor a cero")
                        Exit Sub
                    End If

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads pending operations using the Campos field list into dtOperationTable; on failure a
    ''' message is shown and the table keeps its previous value.
    ''' </summary>
    Private Sub loadOperations()

        Try
            Dim obj As New CLS_OperacionBAL
            Dim objDR As DataTable
            objDR = obj.GetOperacionesPendientesTable(Campos, Nothing)
            dtOperationTable = objDR
        Catch ex As Exception

            MessageBox.Show(String.Format("No se pudieron cargar las operaciones pendientes, error {0}", ex.Message))

        End Try
    End Sub

End Class
