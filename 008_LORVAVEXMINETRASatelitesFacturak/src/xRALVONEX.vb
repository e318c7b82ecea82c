' For each invoice row checked in the grid, it finds the matching customer record and copies that
' customer's fiscal data onto the stored fixed invoice. The customer is found by IDCliente or,
' failing that, by RFC. When the data differs, it also refreshes each detail line's ObjetoImpuesto
' from the product catalog and saves the document. Progress is shown per row, and rows needing
' manual handling are collected. A summary of updated, manual and unchanged counts is shown at the
' end.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Interfaces
Imports LORVAVEX.MINETRA.eBook.eFacturasFijas.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports CFDI_Lib
Imports BlobStorage

Namespace Forms

Partial Class xRALVONEX
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds the checked grid rows the batch works on; the handler reads SelectedCount and
    ''' GetSelectedRow(n), then clears the selection when it finishes.
    ''' </summary>
    Private CheckMarkGridSelection As GridBandedCheckMarksSelection
    ''' <summary>
    ''' Shown only while the batch runs; its MaxValue is set to the number of selected rows.
    ''' </summary>
    Friend WithEvents XtraProgressControl1 As XtraProgressControl

    Private Sub UpdateCustomerDataBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents blocks re-entry while Application.DoEvents pumps messages mid-loop;
        ' Finally always sets it back to True.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            ' Leaving with nothing selected still runs Finally, which hides the progress control
            ' and restores the cursor.
            If CheckMarkGridSelection.SelectedCount <= 0 Then Exit Try
            ' The book definition is loaded once and shared by every CLS_Book_Document built in
            ' the loop.
            Dim bookInfo = New CLS_Book().GetBook("eFact_FacturasFijas")
            XtraProgressControl1.Visible = True
            XtraProgressControl1.BringToFront()
            XtraProgressControl1.Reset()
            XtraProgressControl1.MaxValue = CheckMarkGridSelection.SelectedCount
            Application.DoEvents()
            Dim nUpdated As Integer = 0
            Dim lErrors As New List(Of String)
            Dim nError As Integer = 0
            Dim clientes As List(Of CLS_ClientInfo)
            For n As Integer = 0 To CheckMarkGridSelection.SelectedCount - 1
                ' Reset on each row so a previous row's lookup result cannot carry over.
                clientes = Nothing
                ' A positive IDCliente gives a one-element list; otherwise a non-blank RFC is
                ' looked up, and that lookup may return several customers.
                If Not IsDBNull(CheckMarkGridSelection.GetSelectedRow(n)("IDCliente")) AndAlso CLng(CheckMarkGridSelection.GetSelectedRow(n)("IDCliente")) > 0 Then
                    clientes = New List(Of CLS_ClientInfo)
                    clientes.Add(New Client().GetClient(CLng(CheckMarkGridSelection.GetSelectedRow(n)("IDCliente"))))
                Else
                    If Not IsDBNull(CheckMarkGridSelection.GetSelectedRow(n)("RFC")) AndAlso Not String.IsNullOrWhiteSpace(CheckMarkGridSelection.GetSelectedRow(n)("RFC")) Then
                        clientes = New CLS_ClienteBAL() _
                        .GetClient(CheckMarkGridSelection.GetSelectedRow(n)("RFC"))
                    End If
                End If
                SetProgramMessage(String.Format("Actualizando datos del cliente en la factura {0} de {1}...", n + 1, CheckMarkGridSelection.SelectedCount))
                ' No match or an ambiguous RFC match leaves the invoice untouched and records its
                ' NUM_DOC for the manual-update message.
                If clientes Is Nothing OrElse clientes.Count > 1 Then
                    lErrors.Add(CheckMarkGridSelection.GetSelectedRow(n)("NUM_DOC"))
                    nError += 1
                Else
                    Dim docFactura As New CLS_Book_Document(bookInfo)
                    docFactura.SetNumDocto(CheckMarkGridSelection.GetSelectedRow(n)("num_doc"))
                    ' True when any of the five customer fields is non-blank, not ".", and differs
                    ' from the header. For example, a customer RFC of "." is ignored, but
                    ' CodigoPostal "01000" against a header value of "02000" triggers a save.
                    Dim bToSave = (Not String.IsNullOrWhiteSpace(clientes(0).RFC) AndAlso clientes(0).RFC <> "." AndAlso clientes(0).RFC <> docFactura.dtEnc.Rows(0)("RFC").ToString) OrElse
                        (Not String.IsNullOrWhiteSpace(clientes(0).NombreComercial) AndAlso clientes(0).NombreComercial <> "." AndAlso clientes(0).NombreComercial <> docFactura.dtEnc.Rows(0)("NombreComercial").ToString) OrElse
                        (Not String.IsNullOrWhiteSpace(clientes(0).RazonSocial) AndAlso clientes(0).RazonSocial <> "." AndAlso clientes(0).RazonSocial <> docFactura.dtEnc.Rows(0)("RazonSocial").ToString) OrElse
                        (Not String.IsNullOrWhiteSpace(clientes(0).RegimenFiscalReceptor) AndAlso clientes(0).RegimenFiscalReceptor <> "." AndAlso clientes(0).RegimenFiscalReceptor <> docFactura.dtEnc.Rows(0)("RegimenFiscalReceptor").ToString) OrElse
                        (Not String.IsNullOrWhiteSpace(clientes(0).CodigoPostal) AndAlso clientes(0).CodigoPostal <> "." AndAlso clientes(0).CodigoPostal <> docFactura.dtEnc.Rows(0)("CodigoPostal").ToString)
                    If bToSave Then
                        ' Once saving, all five fields are copied as they are, including any that
                        ' are blank or ".".
                        docFactura.dtEnc.Rows(0)("RFC") = clientes(0).RFC
                        docFactura.dtEnc.Rows(0)("NombreComercial") = clientes(0).NombreComercial
                        docFactura.dtEnc.Rows(0)("RazonSocial") = clientes(0).RazonSocial
                        docFactura.dtEnc.Rows(0)("RegimenFiscalReceptor") = clientes(0).RegimenFiscalReceptor
                        docFactura.dtEnc.Rows(0)("CodigoPostal") = clientes(0).CodigoPostal
                        docFactura.dtEnc.Rows(0)("ExportacionSAT") = "01"

                        ' For each detail line, ObjetoImpuesto is replaced with the catalog value
                        ' for its ClaveProducto. Lines with no key, no product, or a blank catalog
                        ' value keep their current value.
                        For m As Integer = 0 To docFactura.dtDet.Rows.Count - 1
                            Dim sCproducto As String = docFactura.dtDet.Rows(m)("ClaveProducto").ToString
                            Dim oProduct As CLS_ProductInfo = Nothing
                            If Not String.IsNullOrWhiteSpace(sCproducto) Then
                                oProduct = New CLS_ProductoBAL().GetProductoByClaveIdentificacion(sCproducto)
                            End If
                            If oProduct IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(oProduct.ObjetoImpuesto) AndAlso oProduct.ObjetoImpuesto <> docFactura.dtDet.Rows(m)("ObjetoImpuesto").ToString Then
                                docFactura.dtDet.Rows(m)("ObjetoImpuesto") = oProduct.ObjetoImpuesto
                            End If
                        Next

                        ' Only documents that actually changed are written and counted.
                        docFactura.Update()
                        nUpdated += 1
                    End If
                    XtraProgressControl1.PerformStep()
                    Application.DoEvents()
                End If
            Next
            ' The list of invoices needing manual work is shown before the final summary.
            If nError > 0 Then
                MessageBox.Show($"{nError} facturas fijas requieren ser actualizadas manualmente por no tener asignado un IDCliente o por existir más de un registro en eClient, se listan a continuación los Ids: {String.Join(",", lErrors)}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            LoadData()
            ' Rows that resolved to one customer but needed no change. For example, 10 selected, 6
            ' updated and 2 errors gives 2.
            Dim nNoUpdated = CheckMarkGridSelection.SelectedCount - (nUpdated + nError)
            MessageBox.Show($"Proceso terminado correctamente. {Environment.NewLine}{nUpdated} de {CheckMarkGridSelection.SelectedCount} actualizados correctamente. {Environment.NewLine}{nError} de {CheckMarkGridSelection.SelectedCount} requieren actualización manual. {Environment.NewLine}{nNoUpdated} de {CheckMarkGridSelection.SelectedCount} no requirió actualización.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' An exception stops the remaining rows; documents already passed to Update earlier in
            ' the loop are not rolled back here.
            MessageBox.Show($"UpdateCustomerDataBarButtonItem_ItemClick: {ex.Message}")
        Finally
            ' Cleanup runs on every exit path: the progress control is hidden, the selection and
            ' status message are cleared, and the cursor and event flag are restored.
            XtraProgressControl1.Visible = False
            CheckMarkGridSelection.ClearSelection()
            SetProgramMessage("")
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

End Class

End Namespace
