Imports DevExpress.XtraBars

Partial Public Class xFEC540112

    ''' <summary>
    ''' The parts' names for the rows checked in the list and for the invoice routines point at the ones the screen builds;
    ''' the designer's grid shows the list's columns (its columns carry no field name) beside the check marks, its period editors and load button get
    ''' their captions, and each of the screen's actions gets a captioned item in an actions group, as the designer's items
    ''' carry no caption, name or handler; the refresh that the sales policy clicks (BarBtnRefresh) lists the month again, as does
    ''' the one that the cancel clicks (btnRefreshInvoice) while it still holds the screen's events.
    ''' </summary>
    Private Sub JoinActions()
        oCheckMarks = mCheckMarks : grdCheckMarks = mCheckMarks : _selectionManager = mCheckMarks
        oInvoices = New CLS_Invoices : Invoices = oInvoices
        ' The preview and the posting read the list's grid under the names of the designer's second half.
        GridSuccessfulOrders = GridControl1 : GridView_Masters = GridView1
        btnRefreshInvoice = New DevExpress.XtraEditors.SimpleButton
        AddHandler btnRefreshInvoice.Click, Sub(sender, e)
                                                bEnableEvents = True
                                                LoadData_Click(sender, e)
                                            End Sub
        Dim Columnas As New List(Of (Columna As DevExpress.XtraGrid.Columns.GridColumn, Campo As String, Titulo As String)) From {
            (GridColumn12, "FolioSeries", "Serie"), (GridColumn13, "FolioNumber", "Folio"), (GridColumn14, "UUID", "Folio fiscal"),
            (GridColumn15, "ReceptorName", "Cliente"), (GridColumn16, "ReceptorRFC", "RFC"), (GridColumn17, "Moneda", "Moneda"),
            (GridColumn18, "Email", "Correo"), (GridColumn19, "InvoiceDate", "Fecha"), (GridColumn20, "FechaTimbrado", "Timbrado"),
            (GridColumn21, FN_TEXT_ESTATUS_CANCELACION, "Estatus de cancelación"), (GridColumn23, "SubTotal", "Subtotal"),
            (GridColumn24, "IVA", "IVA"), (GridColumn25, "Total", "Total"), (GridColumn26, "isSent", "Enviado"), (GridColumn27, "isCancelled", "Cancelado")}
        For Each Columna As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            Dim Dato = Columnas.FirstOrDefault(Function(c) c.Columna Is Columna)
            Columna.Visible = Dato.Columna IsNot Nothing OrElse Columna Is mCheckMarks.CheckMarkColumn
            If Dato.Columna IsNot Nothing Then Columna.FieldName = Dato.Campo : Columna.Caption = Dato.Titulo
        Next
        LabelControl2.Text = "Año:" : LabelControl1.Text = "Mes:" : SimpleButton1.Text = "Mostrar"
        Dim Grupo As New DevExpress.XtraBars.Ribbon.RibbonPageGroup("Acciones")
        RibbonPage1.Groups.Add(Grupo)
        For Each Accion In New Dictionary(Of String, ItemClickEventHandler) From {
            {"Ver XML", AddressOf bbtnViewXML_ItemClick}, {"Ver PDF", AddressOf bbtnViewPDF_ItemClick}, {"Exportar a Excel", AddressOf bbtnToExcel_ItemClick},
            {"Exportar XML", AddressOf BtnGeneraXML}, {"Exportar PDF", AddressOf BtnGeneraPdf}, {"Exportar Word", AddressOf BtnGeneraWord},
            {"Enviar facturas", AddressOf BtnEnviaFacturas}, {"Vista previa", AddressOf BtnPrintPreview_ItemClick}, {"Cancelar", AddressOf mnOperation_ItemClick},
            {"Póliza de venta", AddressOf BtnGeneraPolizaVenta}, {"Contabilizar", AddressOf Contabilizar}, {"Actualizar", AddressOf LoadData_Click}}
            Dim Item As New BarButtonItem With {.Caption = Accion.Key}
            If Accion.Key = "Actualizar" Then BarBtnRefresh = Item
            AddHandler Item.ItemClick, Accion.Value
            RibbonControl.Items.Add(Item)
            Grupo.ItemLinks.Add(Item)
        Next
    End Sub

End Class
