' Lets the user link advance-payment invoices to an operation and save those links. Load reads the
' operation and relation types, fixes the relation type for some operation kinds, and then calls
' InitData. InitData fills the grid with the receptor's advance invoices, each row's remaining
' balance and the amount already assigned, and pre-checks rows with a positive amount. The
' cell-edit and check-click handlers keep LabelControl12 equal to the running sum of assigned
' amounts. The save button clears this operation's stored links, saves one link per checked row,
' writes the joined UUID list onto the operation and closes the form.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Utils.Forms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessInfo
Imports LORVAVEX.PROCNASA

Partial Public Class xFEC590110

    ''' <summary>
    ''' Check-box selection helper over GridView1, created in Load. InitData sets it, the cell
    ''' handlers change it, and the save button reads its checked rows.
    ''' </summary>
    Dim gridCheck As GridCheckMarksSelection
    ''' <summary>
    ''' Must be set before the form loads, because Load reads its OperationType, BookId and Serie
    ''' without a null check.
    ''' </summary>
    Public Property SerieInfo As CLS_SerieInfo
    ''' <summary>
    ''' A value above zero means an existing operation, which Load reads from the database. Zero or
    ''' less leaves the receptor and total fields blank.
    ''' </summary>
    Public Property OperationId As Double
    Public Property IdPrefactura As Double
    Private OperacionInfo As CLS_OperacionInfo
    Private documentosRelacion As New List(Of CLS_DocumentoRelacionInfo)
    Private CalculoSaldo As Double = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#Region "   Event Handlers."

    Private Sub OnCatalogo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.FormNameBarStaticItem.Caption = "FormOperacion9"
        CalculoSaldo = 0

        gridCheck = New GridCheckMarksSelection(GridView1)

        Dim opService As New CLS_OperacionBAL
        Me.OperacionInfo = New CLS_OperacionInfo
        Dim tipoComprobanteService As New CLS_TipoComprobanteBAL
        Dim tipoComprobanteInfo As New CLS_TipoComprobanteInfo

        'asignación de combo de operaciones
        tipoComprobanteInfo = tipoComprobanteService.GetTipoComprobante(Me.SerieInfo.OperationType)

        Dim oTipoRelacionBAL As New CLS_TipoRelacionBAL
        Dim tblTiposRelaciones As New DataTable()
        Dim where As String = String.Format("{0}='{1}'", CLS_TipoRelacionBAL.TipoRelacionId, CLS_TipoRelacionBAL.TipoRelacionName)
        tblTiposRelaciones = oTipoRelacionBAL.GetTiposRelacionesTable(where, String.Format("{0} ASC", CLS_TipoRelacionBAL.TipoRelacionId))

        checkEditActive.Properties.DataSource = tblTiposRelaciones
        checkEditActive.Properties.ValueMember = CLS_TipoRelacionBAL.TipoRelacionId
        checkEditActive.Properties.DisplayMember = CLS_TipoRelacionBAL.TipoRelacionName
        checkEditActive.ItemIndex = 0
        ' TextEdit1 must hold the receptor RFC before InitData runs below, because InitData's
        ' query filters the advance invoices by that text.
        If Me.OperationId > 0 Then
            Me.OperacionInfo = opService.GetOperacion(Me.SerieInfo, Me.OperationId)
            TextEdit1.Text = Me.OperacionInfo.Receptor.Rfc
            TextEdit3.Text = Me.OperacionInfo.TotalImporte
            LoadDocumentosRelacionados()
        Else
            TextEdit1.Text = String.Empty
            TextEdit3.Text = String.Empty
            ' Devolucion, Descuento and Cancelacion force a fixed relation type and lock the
            ' combo. Any other kind keeps item 0 and leaves the combo editable.
            Select Case tipoComprobanteInfo.TipoOperacion
                Case TipoOperacion.Devolucion
                    checkEditActive.EditValue = "Devolución"
                    checkEditActive.Enabled = False
                Case TipoOperacion.Descuento
                    checkEditActive.EditValue = "Descuentos y/o bonificaciones"
                    checkEditActive.Enabled = False
                Case TipoOperacion.Cancelacion
                    checkEditActive.EditValue = "ComprobanteCancelacion interior hecha 'factura global"
                    checkEditActive.Enabled = False
            End Select


        End If
        Dim tipoCFD As TypeCFD = tipoComprobanteInfo.TipoCfd
        LabelControl13.Text = tipoCFD.ToString
        TextEdit2.Text = SerieInfo.Serie

        ' Runs last so the grid query sees the RFC already placed in TextEdit1.
        InitData()
    End Sub

    Private Sub checkEditActive_EditValueChanged(sender As Object, e As System.EventArgs) Handles checkEditActive.EditValueChanged
        Dim tipoRelacionService As New CLS_TipoRelacionBAL
        Dim oRes As New DataTable()
        Dim where As String = String.Format("{0} <> ''", CLS_TiposRelacionSQL.TipoRelacionName)
        oRes = tipoRelacionService.GetTiposRelacionesTable(where, _
                                                    String.Format("{0}={1}", CLS_TiposRelacionSQL.TipoRelacionId, _
                                                                  checkEditActive.EditValue))

        ' Takes the first row of the result. An empty result raises an exception here because
        ' Rows(0) does not exist.
        TextEdit9.Text = oRes.Rows(0)(CLS_TiposRelacionSQL.TipoRelacionName)
    End Sub

    Private Sub BarButtonItem_VerDocumento_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem_VerDocumento.ItemClick
        Try

            ' Moves focus off the grid so an open cell editor ends and its value is validated
            ' before the checked rows are read.
            checkEditActive.Focus()

            Dim comprobanteBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL

            Dim documentoRelacionService As New CLS_DocumentoRelacionBAL
            Dim UUIDList As String = String.Empty
            Dim relacionId As String = CType(Me.checkEditActive.EditValue, String)

            Dim opService As New CLS_OperacionBAL
            Dim opInfo As New CLS_OperacionInfo

            ' The serie is replaced with the one looked up from the text in TextEdit2. The
            ' relation fields are then cleared, so with no checked rows the saved operation
            ' carries no related UUIDs.
            opInfo = opService.GetOperacion(Me.SerieInfo, Me.OperationId)
            opInfo.Serie = New CLS_SerieBAL().GetSeriesBySerie(TextEdit2.Text)

            Me.IdPrefactura = Me.OperationId
            opInfo.Id = IdPrefactura
            opInfo.UUIDCFDIRelacionado = String.Empty
            opInfo.TipoRelacionCFDIRelacionado = String.Empty


            ' All stored links for this book and operation are deleted first, so saving again
            ' replaces the earlier set instead of adding to it. If an exception occurs later, the
            ' links saved before it remain and the operation itself is not saved.
            documentoRelacionService.Delete(Me.SerieInfo.BookId, Me.OperationId)

            ''Crear Documentos Relacionados
            If (Me.gridCheck.SelectedCount > 0) Then
                For ij As Integer = 0 To Me.gridCheck.SelectedCount - 1
                    ' Each checked row supplies four values: the book id, the folio used for the
                    ' lookups, the value appended to the UUID list, and the amount stored as
                    ' Monto.
                    Dim cboookId As Integer = TryCast(Me.gridCheck.GetSelectedRow(ij), DataRowView).Item(GridColumn3.FieldName)
                    Dim cboFolio As String = TryCast(Me.gridCheck.GetSelectedRow(ij), DataRowView).Item(GridColumn2.FieldName)
                    Dim nroDoc As String = TryCast(Me.gridCheck.GetSelectedRow(ij), DataRowView).Item(GridColumn_ComprobanteImporteCobrado.FieldName)
                    Dim cobrado As String = TryCast(Me.gridCheck.GetSelectedRow(ij), DataRowView).Item(GridColumn_ComprobanteSerieFactura.FieldName)

                    ' Joins the values with CharSeparator and puts no separator before the first.
                    ' For example, values A then B give "A", then A, the separator and B.
                    UUIDList = String.Format("{0}{1}{2}", UUIDList, If(String.IsNullOrEmpty(UUIDList), String.Empty, CLS_DocumentoRelacionSQL.CharSeparator), nroDoc)

                    Dim serieBal As New CLS_SerieBAL
                    Dim serieInfo2 As CLS_SerieInfo = serieBal.GetSeriesBySerie(cboFolio)
                    Dim comprobanteInfo As New CLS_ComprobanteInfo
                    ' The link copies its invoice data from the invoice found by folio and book
                    ' id. The operation ids come from this form, and the relation type comes from
                    ' the combo.
                    comprobanteInfo = comprobanteBAL.GetComprobanteBySerieFolio(cboFolio, cboookId)
                    Dim documentoRelacionbaL As New CLS_DocumentoRelacionBAL

                    Dim drInfo As New CLS_DocumentoRelacionInfo()
                    drInfo.ComprobanteBookId = comprobanteInfo.ComprobanteBookId
                    drInfo.ComprobanteId = comprobanteInfo.Id

                    drInfo.FechaTimbrado = comprobanteInfo.FechaTimbrado
                    drInfo.FolioNumber = comprobanteInfo.FolioNumber
                    drInfo.FolioSeries = comprobanteInfo.FolioSeries

                    drInfo.InvoiceDate = comprobanteInfo.InvoiceDate
                    drInfo.IVA = comprobanteInfo.Iva

                    drInfo.Moneda = comprobanteInfo.Moneda
                    drInfo.OperationBookId = Me.SerieInfo.BookId
                    drInfo.OperationId = Me.OperationId
                    drInfo.Paridad = comprobanteInfo.Paridad

                    drInfo.ReceptorName = comprobanteInfo.ReceptorName
                    drInfo.ReceptorRFC = comprobanteInfo.ReceptorRfc
                    drInfo.SubTotal = comprobanteInfo.SubTotal

                    drInfo.Total = comprobanteInfo.Total
                    drInfo.UUID = comprobanteInfo.UUID
                    drInfo.TipoRelacion = CType(Me.checkEditActive.EditValue, String)
                    drInfo.Monto = CType(cobrado, Double)
                    documentoRelacionbaL.Save(drInfo)
                Next

                opInfo.UUIDCFDIRelacionado = UUIDList
                ' The relation type is stored only when at least one UUID was collected.
                opInfo.TipoRelacionCFDIRelacionado = If(String.IsNullOrEmpty(UUIDList), String.Empty, relacionId)
            End If

            ' Only an operation id above zero is saved. The message and Close still run either
            ' way, while an exception shows its message and leaves the form open.
            If Me.IdPrefactura > 0 Then
                opService.Save(opInfo)
            End If
            System.Windows.Forms.MessageBox.Show(String.Format("Almacena la operación Id de Prefactura {0}", Me.IdPrefactura.ToString), "Documento Enviado", MessageBoxButtons.OK)
            Me.Close()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("Existió alguna excepcion {0}", ex.Message), "Documento Enviado", MessageBoxButtons.OK)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True after the grid is filled. Any exception is swallowed, and the function then
    ''' returns its default False.
    ''' </summary>
    Public Function InitData() As Boolean
        Try
            Me.GridControl1.DataSource = Nothing
            System.Windows.Forms.Application.DoEvents()
            Dim dataRelacion As New CLS_DocumentoRelacionBAL()

            'Cargar Documentos Destino Anticipos
            Dim comprobanteBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
            Dim cboFilter2 As String = "FolioSeries <> 'EG'"
            ' Advance invoices issued to the RFC in TextEdit1, excluding the FolioSeries 'EG'.
            Dim dtAnticipos As DataTable = comprobanteBAL.GetComprobantesEmitidos33Table(Me.TextEdit1.Text, PROCNASA.GLOBAL.CONFIG.DbSystem, TipoOperacion.Anticipo, cboFilter2)
            For Each row As DataRow In dtAnticipos.Rows
                Call dataRelacion.CheckEstatusRelacion(row)
            Next


            ' The table is queried again after the per-row status check, so the rows bound to the
            ' grid come from a fresh read.
            dtAnticipos = comprobanteBAL.GetComprobantesEmitidos33Table(Me.TextEdit1.Text, PROCNASA.GLOBAL.CONFIG.DbSystem, TipoOperacion.Anticipo, cboFilter2)

            ' The three added columns start as DBNull in every row and are filled in the loop
            ' below.
            dtAnticipos.Columns.Add(GridColumn_Cantidadf.FieldName)
            dtAnticipos.Columns.Add(GridColumn_ComprobanteSerieFactura.FieldName)
            dtAnticipos.Columns.Add(GridColumn_OperacionObservaciones4.FieldName)

            Dim sumTotal As Double = 0


            For Each row As DataRow In dtAnticipos.Rows
                Dim dt As DataTable = dataRelacion.GetDocumentoRelacionTableAnticipos(row.Item("FolioSeries"), row.Item("OperationId"))

                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    Dim totalCapitalizado As Double = 0
                    For Each dr As DataRow In dt.Rows
                        ' Only the link belonging to this form's operation sets the row's "A
                        ' Capitalizar" value.
                        If OperationId = dr.Item("OperationId") Then
                            row.Item("A Capitalizar") = dr.Item("A Capitalizar")
                        End If


                        If Not IsDBNull(dr.Item("Estatus")) Then

                            ' Only links with Estatus 1 reduce the balance. For example, an
                            ' invoice amount of 1000 with active links of 300 and 200 gives a
                            ' remaining balance of 700 and then 500.
                            If dr.Item("Estatus") = 1 Then
                                totalCapitalizado += dr.Item("A Capitalizar")
                                row.Item(GridColumn_Cantidadf.FieldName) = row.Item(GridColumn_ComprobanteProveedor.FieldName) - totalCapitalizado

                            End If
                        End If
                    Next
                Else
                    row.Item("A Capitalizar") = 0
                    row.Item(GridColumn_Cantidadf.FieldName) = row.Item(GridColumn_ComprobanteProveedor.FieldName)
                End If

                Dim opInfo As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacionByComprobante(Nothing, row.Item(CLS_ComprobanteSQL.ComprobanteBookId), row.Item(CLS_ComprobanteSQL.ComprobanteId))
                If Not opInfo Is Nothing Then
                    row.Item(GridColumn_OperacionObservaciones4.FieldName) = opInfo.Observaciones2
                End If


                ' A row whose links are all inactive never got a balance, so it falls back to the
                ' full amount.
                If IsDBNull(row.Item(GridColumn_Cantidadf.FieldName)) Then
                    row.Item(GridColumn_Cantidadf.FieldName) = row.Item(GridColumn_ComprobanteProveedor.FieldName)
                End If

                If IsDBNull(row.Item(GridColumn_ComprobanteSerieFactura.FieldName)) Then
                    row.Item(GridColumn_ComprobanteSerieFactura.FieldName) = 0
                End If


                ' The sum shown in LabelControl12 is this column's total over all rows. The cell
                ' handlers adjust it afterwards.
                sumTotal += row.Item(GridColumn_ComprobanteSerieFactura.FieldName)

            Next


            Me.GridControl1.DataSource = dtAnticipos

            Dim i As Integer
            ' Every row is checked first. The loop then re-tests each checked position from last
            ' to first, keeping it checked only when its amount is above zero.
            Me.gridCheck.SelectAll()

            For i = Me.gridCheck.SelectedCount - 1 To 0 Step -1
                If CDbl(TryCast(Me.gridCheck.GetSelectedRow(i), DataRowView).Item(GridColumn_ComprobanteSerieFactura.FieldName)) > 0 Then
                    Me.gridCheck.SelectRow(i, True)
                Else
                    Me.gridCheck.SelectRow(i, False)
                End If


            Next i

            Me.LabelControl12.Text = sumTotal.ToString
            System.Windows.Forms.Application.DoEvents()
            InitData = True
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Replaces documentosRelacion with this operation's stored links. It returns True on success,
    ''' and on an exception it returns False with the list left cleared.
    ''' </summary>
    Public Function LoadDocumentosRelacionados() As Boolean
        Try
            Dim documentoRelacionService As New CLS_DocumentoRelacionBAL
            documentosRelacion.Clear()
            Me.documentosRelacion = documentoRelacionService.GetDocumentoRelacionTable(Me.SerieInfo.BookId, Me.OperationId)

            LoadDocumentosRelacionados = True
        Catch

        End Try
    End Function

    Private Sub GridView1_RowCellClick(ByVal sender As Object, ByVal e As RowCellClickEventArgs) Handles GridView1.RowCellClick
        ' Applies when the "Seleccionar" column is clicked while the row is not checked. It takes
        ' the focused row's amount off the label total and zeroes that row's cell. For example, a
        ' total of 1500 and an amount of 400 leave 1100.
        If e.Column.Caption = "Seleccionar" And gridCheck.IsRowSelected(e.RowHandle) = False Then
            Dim acumulado, acumuladotmp As Double
            acumulado = GridView1.GetFocusedRowCellValue(GridColumn_ComprobanteSerieFactura)
            acumuladotmp = Convert.ToDouble(IIf(LabelControl12.Text = String.Empty, 0, LabelControl12.Text)) - acumulado
            LabelControl12.Text = acumuladotmp.ToString
            GridView1.SetRowCellValue(e.RowHandle, GridColumn_ComprobanteSerieFactura.Name, 0)
        End If
    End Sub

    Private Sub GridView1_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        If GridView1.FocusedColumn.FieldName = GridColumn_ComprobanteSerieFactura.FieldName Then
            ' FocusedValue still holds the cell's old amount, so the label moves by the difference
            ' between the new and old amounts.
            Dim viImp1 As Double = GridView1.FocusedValue
            Dim acumuladotmp As Double = 0
            ' The balance in the Cantidadf column is the upper limit for the amount typed into the
            ' cell.
            Dim RowImporte As Double = Convert.ToDouble(GridView1.GetFocusedRowCellValue(GridColumn_Cantidadf))
            ' An empty, zero or negative entry becomes 0 and unchecks the row. For example, an old
            ' amount of 400 with a label of 1500 gives 1100.
            If e.Value Is Nothing OrElse e.Value.ToString = String.Empty OrElse e.Value <= 0 Then

                Me.gridCheck.SelectRow(GridView1.FocusedRowHandle, False)
                e.Value = 0
                e.Valid = True
                Dim val As Double = e.Value - viImp1
                acumuladotmp = Convert.ToDouble(IIf(LabelControl12.Text = String.Empty, 0, LabelControl12.Text)) + val

            Else
                ' An amount above the balance is rejected. The editor then shows the error, and
                ' the label and cell keep their values.
                If Convert.ToDouble(e.Value) > RowImporte Then
                    e.Valid = False
                    e.ErrorText = "El importe es mayor al saldo"

                    Exit Sub
                Else
                    Me.gridCheck.SelectRow(GridView1.FocusedRowHandle, True)

                    e.Value = Convert.ToDouble(e.Value)
                    e.Valid = True
                    ' A valid amount checks the row. For example, a balance of 700, an old amount
                    ' of 200 and a new amount of 500 raise the label by 300.
                    Dim val As Double = e.Value - viImp1
                    acumuladotmp = Convert.ToDouble(IIf(LabelControl12.Text = String.Empty, 0, LabelControl12.Text)) + val
                End If
            End If

            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridColumn_ComprobanteSerieFactura.FieldName, e.Value)

            LabelControl12.Text = acumuladotmp.ToString

        End If
    End Sub

#End Region

End Class
