' Form for relating an operation to previously issued contra-recibo vouchers of the same receiver,
' and for choosing how much of each voucher to relate. Load resolves the voucher type and the list
' of relation types, shows the operation's receiver RFC and total, and then calls InitData.
' InitData fills the grid with each voucher's remaining balance and the amount already related to
' this operation, and checks the rows whose amount is above zero. Editing an amount keeps the
' running total in LabelControl2 and the row's check mark in step. The save button deletes the
' stored relation records, writes one record per checked row, and writes the comma-joined UUIDs
' and the relation type back onto the operation.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessObjects

Public Class xFEC590111
    ''' <summary>
    ''' Must be set before the form loads: Load reads its OperationType, Serie and BookId without a
    ''' null check, and save uses its BookId to scope the delete.
    ''' </summary>
    Public Property SerieInfo As CLS_SerieInfo
    ''' <summary>
    ''' A value above zero loads that operation and shows its RFC. Zero or less leaves the RFC label
    ''' empty, so InitData then queries with an empty RFC.
    ''' </summary>
    Public Property OperationId As Double
    ''' <summary>
    ''' Overwritten with OperationId on save; the operation is saved back only when this is above
    ''' zero.
    ''' </summary>
    Public Property IdPrefactura As Double
    ''' <summary>
    ''' Created in Load over GridView1. InitData, the save handler and both grid events use it, so
    ''' none of them can run before Load.
    ''' </summary>
    Private CheckMarkSelection As GridCheckMarksSelection
    Private OperacionInfo As CLS_OperacionInfo
    Private ListDocumentoRelacion As List(Of CLS_DocumentoRelacionInfo) = New List(Of CLS_DocumentoRelacionInfo)
    Private MontoSeleccionado As Double = 0
    Private Sub xFEC590111_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name
        MontoSeleccionado = 0
        CheckMarkSelection = New GridCheckMarksSelection(GridView1)
        Dim OperacionBal As CLS_OperacionBAL = New CLS_OperacionBAL
        OperacionInfo = New CLS_OperacionInfo
        Dim TipoComprobanteBal As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL
        Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteInfo
        TipoComprobanteInfo = TipoComprobanteBal.GetTipoComprobante(SerieInfo.OperationType)
        Dim TipoRelacionBal = New CLS_TipoRelacionBAL
        Dim dt = New DataTable
        ' The filter drops relation types whose description is 'IE' in any letter case. The combo
        ' then starts on the first row of the result, ordered by Valor.
        Dim sWhere As String = String.Format("{0} AND UPPER({1})<>UPPER('IE')", CLS_TipoRelacionInfo.Field.Valor.ToString, CLS_TipoRelacionInfo.Field.Descripcion.ToString)
        dt = TipoRelacionBal.GetTiposRelacionesTable(sWhere, String.Format("ORDER BY {0} ", CLS_TipoRelacionInfo.Field.Valor.ToString))
        LookUpEdit1.Properties.DataSource = dt
        LookUpEdit1.Properties.ValueMember = CLS_TipoRelacionInfo.Field.Valor.ToString
        LookUpEdit1.Properties.DisplayMember = CLS_TipoRelacionInfo.Field.Descripcion.ToString
        LookUpEdit1.ItemIndex = 0
        ' The RFC label must be filled here, before InitData runs at the end of Load, because
        ' InitData passes this label's text as the receiver filter.
        If OperationId > 0 Then
            OperacionInfo = OperacionBal.GetOperacion(SerieInfo, OperationId)
            LabelControl6.Text = OperacionInfo.Receptor.Rfc
            LabelControl7.Text = OperacionInfo.TotalImporte
            CheckEdit1.Checked = True
            LoadDocumentosRelacionados()
        Else
            LabelControl6.Text = String.Empty
            LabelControl7.Text = String.Empty
            ' For credit, return and debit notes the relation type is forced to a fixed code and
            ' the combo is locked. Invoices, collections and pre-invoices keep the first item and
            ' leave the combo editable.
            Select Case TipoComprobanteInfo.TipoOperacion
                Case TipoOperacion.NotaCredito
                    LookUpEdit1.EditValue = "01"
                    LookUpEdit1.Enabled = False
                Case TipoOperacion.NotaDevolucion
                    LookUpEdit1.EditValue = "02"
                    LookUpEdit1.Enabled = False
                Case TipoOperacion.NotaDebito
                    LookUpEdit1.EditValue = "03"
                    LookUpEdit1.Enabled = False
                Case TipoOperacion.Factura
                Case TipoOperacion.Cobro
                Case TipoOperacion.Prefactura
            End Select
        End If
        ' The series label filled here is read again on save to refetch the series.
        Dim cfdtype As TypeCFD = TipoComprobanteInfo.TipoCfd
        LabelControl9.Text = cfdtype.ToString
        LabelControl11.Text = SerieInfo.Serie
        InitData()
    End Sub

    Private Sub LookUpEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles LookUpEdit1.EditValueChanged
        Dim Sql As String
        Dim TipoRelacionBal = New CLS_TipoRelacionBAL
        Dim dt = New DataTable
        Sql = String.Format("and upper({0}) = upper('{0}')", CLS_TipoRelacionInfo.Field.Valor.ToString)
        ' Single quotes in the chosen value are doubled before it is embedded in the ORDER BY
        ' text.
        dt = TipoRelacionBal.GetTiposRelacionesTable(Sql, String.Format("ORDER BY {0}='{1}' ", CLS_TipoRelacionInfo.Field.Valor.ToString, Replace(CStr(LookUpEdit1.EditValue), "'", "''")))
        ' Only the first row's Valor is copied to MemoEdit1, so an empty result throws at Rows(0).
        MemoEdit1.Text = dt.Rows(0).Item(CLS_TipoRelacionInfo.Field.Valor.ToString)
    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        Try
            LookUpEdit1.Focus()
            Dim ComprobanteBal = New BusinessLayer.CLS_ComprobanteBAL
            Dim DocumentoRelacionBal = New CLS_DocumentoRelacionBAL
            Dim sUUIDRelacionados As String = String.Empty
            Dim TipoRelacion As String = LookUpEdit1.EditValue
            Dim OperacionBal As New CLS_OperacionBAL
            Dim OperacionCFDI As New CLS_OperacionInfo
            ' The operation is reread from storage rather than taken from OperacionInfo. Its Serie
            ' is refetched by the series code shown in LabelControl11.
            OperacionCFDI = OperacionBal.GetOperacion(SerieInfo, OperationId)
            OperacionCFDI.Serie = New BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(LabelControl11.Text)
            IdPrefactura = OperationId
            OperacionCFDI.Id = IdPrefactura
            ' Both relation fields are cleared first, so saving with no rows checked leaves the
            ' operation with no related UUIDs and no relation type.
            OperacionCFDI.UUIDCFDIRelacionado = String.Empty
            OperacionCFDI.TipoRelacionCFDIRelacionado = String.Empty
            ' Existing relation records for this book and operation are deleted before the checked
            ' rows are saved, so the new records come only from the current selection.
            DocumentoRelacionBal.Delete(SerieInfo.BookId, OperationId)
            Dim ComprobanteInfo As CLS_ComprobanteInfo
            If CheckMarkSelection.SelectedCount > 0 Then
                ' Loops over selection positions 0 to SelectedCount - 1 and reads each checked row
                ' as a DataRowView.
                For rowHandle As Integer = 0 To CheckMarkSelection.SelectedCount - 1
                    Dim folio As Integer = TryCast(CheckMarkSelection.GetSelectedRow(rowHandle), DataRowView)(CLS_DocumentoRelacionInfo.Field.FolioNumber.ToString)
                    Dim serieFolio As String = TryCast(CheckMarkSelection.GetSelectedRow(rowHandle), DataRowView)(CLS_DocumentoRelacionInfo.Field.FolioSeries.ToString)
                    Dim uuidOperacion As String = TryCast(CheckMarkSelection.GetSelectedRow(rowHandle), DataRowView)(CLS_DocumentoRelacionInfo.Field.UUID.ToString)
                    ' The UUIDRelacionado column holds the amount that InitData or the editor put
                    ' there, not a UUID. That amount becomes the record's Monto.
                    Dim anticipo As String = TryCast(CheckMarkSelection.GetSelectedRow(rowHandle), DataRowView)(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)
                    ' Builds a comma-separated list: UUIDs A and then B give "A" and then "A,B".
                    sUUIDRelacionados = String.Format("{0}{1}{2}", sUUIDRelacionados, If(String.IsNullOrEmpty(sUUIDRelacionados), String.Empty, ","), uuidOperacion)
                    Dim SerieComprobanteBal As New BusinessLayer.CLS_SerieBAL
                    Dim SerieCfdi As CLS_SerieInfo = SerieComprobanteBal.GetSeriesBySerie(serieFolio)
                    ComprobanteInfo = New CLS_ComprobanteInfo
                    ' The record's voucher fields come from the voucher looked up by series and
                    ' folio. Only the amount comes from the grid, and the relation type comes from
                    ' the combo.
                    ComprobanteInfo = ComprobanteBal.GetComprobanteBySerieFolio(serieFolio, folio)
                    Dim DocumentoRelacionSaveBal = New CLS_DocumentoRelacionBAL
                    Dim DocumentoRelacion As CLS_DocumentoRelacionInfo = New CLS_DocumentoRelacionInfo
                    DocumentoRelacion.ComprobanteBookId = ComprobanteInfo.ComprobanteBookId
                    DocumentoRelacion.ComprobanteId = ComprobanteInfo.Id
                    DocumentoRelacion.FechaTimbrado = ComprobanteInfo.FechaTimbrado
                    DocumentoRelacion.FolioNumber = ComprobanteInfo.FolioNumber
                    DocumentoRelacion.FolioSeries = ComprobanteInfo.FolioSeries
                    DocumentoRelacion.InvoiceDate = ComprobanteInfo.InvoiceDate
                    DocumentoRelacion.IVA = ComprobanteInfo.Iva
                    DocumentoRelacion.Moneda = ComprobanteInfo.Moneda
                    DocumentoRelacion.OperationBookId = SerieInfo.BookId
                    DocumentoRelacion.OperationId = OperationId
                    DocumentoRelacion.Paridad = ComprobanteInfo.Paridad
                    DocumentoRelacion.ReceptorName = ComprobanteInfo.ReceptorName
                    DocumentoRelacion.ReceptorRFC = ComprobanteInfo.ReceptorRfc
                    DocumentoRelacion.SubTotal = ComprobanteInfo.SubTotal
                    DocumentoRelacion.Total = ComprobanteInfo.Total
                    DocumentoRelacion.UUID = ComprobanteInfo.UUID
                    DocumentoRelacion.TipoRelacion = LookUpEdit1.EditValue
                    DocumentoRelacion.Monto = anticipo
                    DocumentoRelacionSaveBal.Save(DocumentoRelacion)
                Next
                OperacionCFDI.UUIDCFDIRelacionado = sUUIDRelacionados
                OperacionCFDI.TipoRelacionCFDIRelacionado = If(String.IsNullOrEmpty(sUUIDRelacionados), String.Empty, TipoRelacion)
                ' GenNotaAnticipo follows CheckEdit1, which Load checks when an operation id is
                ' given. It is set only when at least one row is checked.
                OperacionCFDI.GenNotaAnticipo = If(CheckEdit1.Checked, True, False)
            End If
            If IdPrefactura > 0 Then OperacionBal.Save(OperacionCFDI)
            ' The success message and the close happen even when IdPrefactura is zero and nothing
            ' was saved. Any exception instead shows its text and keeps the form open.
            MessageBox.Show(String.Format("Se relacionó correctamente el comprobante {0}.", IdPrefactura.ToString), Me.Name, MessageBoxButtons.OK)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al intentar relacionar serie y folio. {0}", ex.Message), Me.Name, MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Called at the end of Load; it relies on CheckMarkSelection existing and on LabelControl6
    ''' already holding the RFC.
    ''' </summary>
    Public Function InitData() As Boolean
        Try
            GridControl1.DataSource = Nothing
            ' DoEvents lets the emptied grid repaint before the queries run.
            Application.DoEvents()
            Dim DocumentoRelacionBal = New CLS_DocumentoRelacionBAL
            Dim ComprobanteBal = New BusinessLayer.CLS_ComprobanteBAL
            Dim sWhere As String = "WHERE UPPER({0}) LIKE '%CONTRARECIBO%'"
            ' Vouchers are fetched for the RFC in LabelControl6 and the contra-recibo operation
            ' type, and each row is then passed to CheckEstatusRelacion.
            Dim dt As DataTable = ComprobanteBal.GetComprobantesEmitidos33Table(LabelControl6.Text, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.DbSystem, TipoOperacion.ContraRecibo, sWhere)
            Dim Fila As DataRow
            For Each Fila In dt.Rows
                DocumentoRelacionBal.CheckEstatusRelacion(Fila)
            Next
            ' The same query runs again after the status pass, so the rows bound to the grid are
            ' read after CheckEstatusRelacion has handled them.
            dt = ComprobanteBal.GetComprobantesEmitidos33Table(LabelControl6.Text, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.DbSystem, TipoOperacion.ContraRecibo, sWhere)
            ' Columns added by name alone are String typed. In this grid FolioNumberRelacionado
            ' carries the remaining balance and UUIDRelacionado carries the amount related to this
            ' operation.
            dt.Columns.Add(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString)
            dt.Columns.Add(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)
            dt.Columns.Add(CLS_DocumentoRelacionInfo.Field.Observaciones2.ToString)
            dt.Columns.Add(CLS_DocumentoRelacionInfo.Field.ExtraNumerico1.ToString)
            dt.Columns.Add(CLS_DocumentoRelacionInfo.Field.ExtraNumerico5.ToString)
            Dim AnticipoAcumulado As Double = 0
            For Each Fila In dt.Rows
                Dim DocumentoListRelacionado As DataTable = DocumentoRelacionBal.GetDocumentoRelacionTableAnticipos(Fila(CLS_DocumentoRelacionInfo.Field.FolioSeries.ToString), Fila(CLS_DocumentoRelacionInfo.Field.FolioNumber.ToString))
                If Not DocumentoListRelacionado Is Nothing AndAlso DocumentoListRelacionado.Rows.Count > 0 Then
                    Dim AnticipoRelacionadoAcumulado As Double = 0
                    Dim ContraRecibo As DataRow
                    For Each ContraRecibo In DocumentoListRelacionado.Rows
                        ' Only a record belonging to this operation sets the row's related amount;
                        ' if there are several, the last one wins.
                        If OperationId = ContraRecibo(CLS_DocumentoRelacionInfo.Field.OperationId.ToString) Then
                            Fila(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString) = ContraRecibo(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)
                        End If
                        ' Records flagged GenNotaAnticipo = 1 reduce the balance cumulatively. For
                        ' example, Total 1000 with flagged amounts 300 and 200 gives a balance of
                        ' 700 and then 500.
                        If Not IsDBNull(ContraRecibo(CLS_DocumentoRelacionInfo.Field.GenNotaAnticipo.ToString)) AndAlso ContraRecibo(CLS_DocumentoRelacionInfo.Field.GenNotaAnticipo.ToString) = 1 Then
                            AnticipoRelacionadoAcumulado += ContraRecibo(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)
                            Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString) = Fila(CLS_DocumentoRelacionInfo.Field.Total.ToString) - AnticipoRelacionadoAcumulado
                        End If
                    Next
                Else
                    ' With no related records, the row starts with an amount of 0.00 and its whole
                    ' Total as the balance.
                    Fila(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString) = "0.00"
                    Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString) = Fila(CLS_DocumentoRelacionInfo.Field.Total.ToString)
                End If
                Dim OperacionBal As CLS_OperacionBAL = New CLS_OperacionBAL
                ' The operation behind each voucher supplies Observaciones2, ExtraNumerico1 and
                ' ExtraNumerico5. When no operation is found, those cells stay DBNull.
                Dim OperacionInfo As CLS_OperacionInfo = OperacionBal.GetOperacionByComprobante(Nothing, Fila(CLS_DocumentoRelacionInfo.Field.ComprobanteBookId.ToString), Fila(CLS_DocumentoRelacionInfo.Field.ComprobanteId.ToString))
                If Not OperacionInfo Is Nothing Then
                    Fila(CLS_DocumentoRelacionInfo.Field.Observaciones2.ToString) = OperacionInfo.Observaciones2
                    Fila(CLS_DocumentoRelacionInfo.Field.ExtraNumerico1.ToString) = OperacionInfo.ExtraNumerico1
                    Fila(CLS_DocumentoRelacionInfo.Field.ExtraNumerico5.ToString) = OperacionInfo.ExtraNumerico5
                End If
                ' These are fallbacks for rows where no branch above set a value: the balance
                ' becomes Total and the amount becomes 0.
                If IsDBNull(Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString)) Then Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString) = Fila(CLS_DocumentoRelacionInfo.Field.Total.ToString)
                If IsDBNull(Fila(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)) Then Fila(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString) = 0
                ' When ExtraNumerico5 is positive and some balance remains, its difference from
                ' Total is added to the balance. For example, Total 1000, balance 500 and
                ' ExtraNumerico5 800 give 500 + (800 - 1000) = 300.
                If Not IsDBNull(Fila(CLS_DocumentoRelacionInfo.Field.ExtraNumerico5.ToString)) AndAlso Convert.ToDecimal(Fila(CLS_DocumentoRelacionInfo.Field.ExtraNumerico5.ToString)) > 0 AndAlso Convert.ToDecimal(Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString)) > 0 Then
                    Dim SaldoNC As Decimal = Convert.ToDecimal(Fila(CLS_DocumentoRelacionInfo.Field.ExtraNumerico5.ToString)) - Convert.ToDecimal(Fila(CLS_DocumentoRelacionInfo.Field.Total.ToString))
                    Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString) = Convert.ToDecimal(Fila(CLS_DocumentoRelacionInfo.Field.FolioNumberRelacionado.ToString)) + SaldoNC
                End If
                ' Sums the related amounts over all rows; the sum is shown in LabelControl2 as the
                ' starting running total.
                AnticipoAcumulado += Fila(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)
            Next
            GridControl1.DataSource = dt
            ' All rows are checked first. They are then walked from the last selection position
            ' down, and a row keeps its check only where its related amount is above zero.
            CheckMarkSelection.SelectAll()
            For seleccionado = CheckMarkSelection.SelectedCount - 1 To 0 Step -1
                If CDbl(TryCast(CheckMarkSelection.GetSelectedRow(seleccionado), DataRowView)(CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString)) > 0 Then
                    CheckMarkSelection.SelectRow(seleccionado, True)
                Else
                    CheckMarkSelection.SelectRow(seleccionado, False)
                End If
            Next
            LabelControl2.Text = AnticipoAcumulado.ToString
            ' Any exception is caught and ignored, so the function returns False and the grid may
            ' be left unbound.
            Application.DoEvents()
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Function LoadDocumentosRelacionados() As Boolean
        Try
            Dim DocumentoRelacionBal = New CLS_DocumentoRelacionBAL
            ListDocumentoRelacion.Clear()
            ' The old list is emptied and then replaced by the records for this book and
            ' operation. A failure is caught and ignored, and the function returns False.
            ListDocumentoRelacion = DocumentoRelacionBal.GetDocumentoRelacionTable(SerieInfo.BookId, OperationId)
            Return True
        Catch ex As Exception
        End Try
    End Function

    Private Sub GridView1_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles GridView1.RowCellClick
        ' Handles clicks in the "Seleccionado" column on rows that are not yet in the selection.
        If e.Column.Caption = "Seleccionado" And Not CheckMarkSelection.IsRowSelected(e.RowHandle) Then
            Dim MontoAnterior As Double = GridView1.GetFocusedRowCellValue(GridColumnMontoSeleccionado)
            ' The focused row's GridColumnMontoSeleccionado value is subtracted from the running
            ' total, with an empty label treated as 0. The clicked row's amount is then reset to
            ' 0.
            Dim MontoSeleccionado As Double = Convert.ToDouble(IIf(LabelControl2.Text = String.Empty, 0, LabelControl2.Text)) - MontoAnterior
            LabelControl2.Text = MontoSeleccionado.ToString
            GridView1.SetRowCellValue(e.RowHandle, CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString, 0)
        End If
    End Sub

    Private Sub GridView1_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor

        ' Only edits to the amount column are checked. MontoMaximo is the value of GridColumn14 in
        ' the same row.
        If GridView1.FocusedColumn.FieldName = CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString Then
            Dim MontoAnterior As Double = GridView1.FocusedValue
            Dim Monto As Double = 0
            Dim MontoMaximo As Double = Convert.ToDouble(GridView1.GetFocusedRowCellValue(GridColumn14))
            ' Empty or non-positive input unchecks the row, becomes 0 and takes the old amount off
            ' the total. For example, a previous amount of 200 with a total of 500 gives 300.
            If e.Value Is Nothing OrElse (e.Value.ToString = String.Empty OrElse e.Value <= 0) Then
                CheckMarkSelection.SelectRow(GridView1.FocusedRowHandle, False)
                e.Value = 0
                e.Valid = True
                Dim Monto2 As Double = e.Value - MontoAnterior
                Monto = Convert.ToDouble(IIf(LabelControl2.Text = String.Empty, 0, LabelControl2.Text)) + Monto2
            Else
                ' An amount above the row's maximum is rejected with an error, and the total and
                ' the check mark are left unchanged.
                If Convert.ToDouble(e.Value) > MontoMaximo Then
                    e.Valid = False
                    e.ErrorText = "No puede asignar una monto mayor a la cantidad a relacionar"
                    Exit Sub
                Else
                    ' A valid positive amount checks the row and adds the change to the total. For
                    ' example, previous 0, new 150 and total 300 give 450.
                    CheckMarkSelection.SelectRow(GridView1.FocusedRowHandle, True)
                    e.Value = Convert.ToDouble(e.Value)
                    e.Valid = True
                    Dim Monto2 As Double = e.Value - MontoAnterior
                    Monto = Convert.ToDouble(IIf(LabelControl2.Text = String.Empty, 0, LabelControl2.Text)) + Monto2
                End If
            End If
            ' The accepted value is written to the cell, and the new running total is written to
            ' LabelControl2.
            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, CLS_DocumentoRelacionInfo.Field.UUIDRelacionado.ToString, e.Value)
            LabelControl2.Text = Monto.ToString
        End If
    End Sub

End Class
