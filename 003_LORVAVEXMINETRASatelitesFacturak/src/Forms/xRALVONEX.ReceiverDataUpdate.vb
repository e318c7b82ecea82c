' Rewrites the receiver data on selected CFDI invoices so that it matches the client catalog. The
' handler walks the rows checked in the multi-select grid and resolves one client per row, either
' by client id or by RFC. It loads that row's document from the CFDI book and compares the
' receiver fields. When they differ, it overwrites them, refreshes each concept's ObjetoImpuesto
' from the product catalog and saves. Progress, counters and a final summary report the outcome.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.WinForms.Helper
Imports LORVAVEX.MINETRA.WinForms.Common


Namespace Forms
Partial Public Class xRALVONEX
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Obtener la referencia del grid de selección multiple
    ''' </summary>
    Private GridInvoices As GridBandedCheckMarksSelection

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents blocks re-entry while the loop runs, because Application.DoEvents lets
        ' further clicks through; the Finally block sets it back to True even after an error.
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try

                '13-09-2017
                'procesar las facturas a emitir
                If GridInvoices.SelectedCount > 0 Then

                    ' The book is resolved once, and every document loaded below is read from and
                    ' saved to it.
                    Dim SelectedBook As CLS_BookInfo = New CLS_Book().GetBook(CLS_EXTERNAL_FORMS_BUSSINES.DBNAME_CFDI)

                    'Gestion de facturas
                    tProgress.Visible = True
                    tProgress.BringToFront()
                    tProgress.Reset()
                    ' The maximum equals the selected count, but PerformStep runs only for rows
                    ' that resolved to a single client, so the bar may stop short when some rows
                    ' fail.
                    tProgress.MaxValue = GridInvoices.SelectedCount
                    Application.DoEvents()

                    'generar una lista de documentos con error
                    Dim ErrInvoices As New List(Of String)
                    Dim InvoicesOK As Integer = 0
                    Dim InvoicesError As Integer = 0
                    Dim subI As Integer = 0

                    ' Any exception jumps to Catch and stops the run; invoices already saved by
                    ' docFactura.Update stay saved, and the summary is not shown.
                    For i As Integer = 0 To GridInvoices.SelectedCount - 1

                        ' subI is declared outside the loop, so it must be reset here; otherwise
                        ' the detail loop of the next document would start past its first row.
                        subI = 0

                        Dim SelectedClient As List(Of CLS_ClientInfo) = Nothing

                        ' A positive CLTE id takes priority over RFC. Lookup by RFC returns a
                        ' list, so several clients can share one RFC.
                        If Not IsDBNull(GridInvoices.GetSelectedRow(i)("CLTE")) AndAlso Convert.ToInt64(GridInvoices.GetSelectedRow(i)("CLTE")) > 0 Then
                            SelectedClient = New List(Of CLS_ClientInfo)
                            SelectedClient.Add(New Client().GetClient(Convert.ToInt64(GridInvoices.GetSelectedRow(i)("CLTE"))))
                        ElseIf Not IsDBNull(GridInvoices.GetSelectedRow(i)("RFC")) AndAlso Not String.IsNullOrWhiteSpace(GridInvoices.GetSelectedRow(i)("RFC")) Then
                            SelectedClient = New CLS_ClienteBAL().GetClient(GridInvoices.GetSelectedRow(i)("RFC"))
                        End If

                        SetProgramMessage(String.Format("{1}/{0}  Procesando documento(s)...", i + 1, GridInvoices.SelectedCount))

                        ' Rows with no client, or with more than one match, are not modified.
                        ' Their Serie_Folio is collected for the warning message.
                        If SelectedClient Is Nothing OrElse SelectedClient.Count > 1 Then
                            ErrInvoices.Add(GridInvoices.GetSelectedRow(i)("Serie_Folio"))
                            InvoicesError += 1
                        Else
                            'No se encontraron clientes repetidos                    
                            Dim docFactura As New CLS_Book_Document(SelectedBook)
                            docFactura.SetNumDocto(GridInvoices.GetSelectedRow(i)("NumDocto"))

                            ' AndAlso binds tighter than OrElse, so each field is a separate test.
                            ' A field triggers the update only if the catalog value is non-blank,
                            ' is not "Indistinto", and differs from the header. If no field
                            ' differs, the document is neither saved nor counted.
                            If Not String.IsNullOrWhiteSpace(SelectedClient(0).RFC) AndAlso SelectedClient(0).RFC <> "Indistinto" _
                                AndAlso SelectedClient(0).RFC <> docFactura.dtEnc.Rows(0)("RFC").ToString() OrElse
                            (Not String.IsNullOrWhiteSpace(SelectedClient(0).NombreComercial) AndAlso SelectedClient(0).NombreComercial <> "Indistinto" _
                            AndAlso SelectedClient(0).NombreComercial <> docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.NombreAttributeName).ToString()) OrElse
                            (Not String.IsNullOrWhiteSpace(SelectedClient(0).RazonSocial) AndAlso SelectedClient(0).RazonSocial <> "Indistinto" _
                             AndAlso SelectedClient(0).RazonSocial <> docFactura.dtEnc.Rows(0)("RazonSocial").ToString()) OrElse
                             (Not String.IsNullOrWhiteSpace(SelectedClient(0).RegimenFiscalReceptor) AndAlso SelectedClient(0).RegimenFiscalReceptor <> "Indistinto" _
                              AndAlso SelectedClient(0).RegimenFiscalReceptor <> docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.RegimenFiscalReceptorAttributeName).ToString() OrElse
                            (Not String.IsNullOrWhiteSpace(SelectedClient(0).CodigoPostal) AndAlso SelectedClient(0).CodigoPostal <> "Indistinto" _
                             AndAlso SelectedClient(0).CodigoPostal <> docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.DomicilioFiscalReceptorAttributeName).ToString())) Then

                                ' After any single mismatch, all five header fields are
                                ' overwritten from the client, including ones that are blank or
                                ' "Indistinto". Tag marks the document as changed by this tool.
                                docFactura.dtEnc.Rows(0)("RFC") = SelectedClient(0).RFC
                                docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.NombreAttributeName) = SelectedClient(0).NombreComercial
                                docFactura.dtEnc.Rows(0)("RazonSocial") = SelectedClient(0).RazonSocial
                                docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.RegimenFiscalReceptorAttributeName) = SelectedClient(0).RegimenFiscalReceptor
                                docFactura.dtEnc.Rows(0)(CFDLib.v40.CFDI40.Comprobante.Receptor.DomicilioFiscalReceptorAttributeName) = SelectedClient(0).CodigoPostal
                                docFactura.dtEnc.Rows(0)("Tag") = "Modificado en la herramienta de actualización de RFCs."

                                ' Each detail row is visited by index, from 0 to Rows.Count - 1.
                                Do While subI <= (docFactura.dtDet.Rows.Count - 1)

                                    Dim ClaveProdServ As String = docFactura.dtDet.Rows(subI)(CFDLib.v40.CFDI40.Comprobante.Conceptos.Concepto.ClaveProdServAttributeName).ToString()

                                    Dim Producto As CLS_ProductInfo = Nothing
                                    If Not String.IsNullOrWhiteSpace(ClaveProdServ) Then
                                        ' Concepts with a blank ClaveProdServ, or with no product
                                        ' matching that key, keep their current ObjetoImpuesto.
                                        Producto = New CLS_ProductoBAL().GetProductoByClaveIdentificacion(ClaveProdServ)
                                    End If

                                    If Producto IsNot Nothing Then
                                        ' The value is copied only when the product defines a
                                        ' non-blank ObjetoImpuesto that differs from the one on
                                        ' the row.
                                        If Not String.IsNullOrWhiteSpace(Producto.ObjetoImpuesto) AndAlso Producto.ObjetoImpuesto <> docFactura.dtDet.Rows(subI)(CFDLib.v40.CFDI40.Comprobante.Conceptos.Concepto.ObjetoImpuestoAttributeName).ToString() Then
                                            docFactura.dtDet.Rows(subI)(CFDLib.v40.CFDI40.Comprobante.Conceptos.Concepto.ObjetoImpuestoAttributeName) = Producto.ObjetoImpuesto
                                        End If
                                    End If

                                    subI += 1
                                Loop
                                ' Header and detail changes are saved together here, once per
                                ' document. An exception thrown later in the run does not undo
                                ' documents that were already saved.
                                docFactura.Update()
                                InvoicesOK += 1
                            End If

                            ' The step and DoEvents run for every row with exactly one client,
                            ' whether or not it needed changes, so the UI stays responsive.
                            tProgress.PerformStep()

                            Application.DoEvents()
                        End If

                    Next

                    ' This first message lists only the documents whose client could not be
                    ' resolved uniquely.
                    If InvoicesError > 0 Then
                        MessageBox.Show(String.Format("No se encontraron {0} registro(s) exacto(s) del cliente." & vbCrLf & "Revisar los siguientes documentos: {1}", InvoicesError, String.Join(", ", ErrInvoices)), "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    RefreshGridInvoices()

                    ' Rows that matched their client and were left unsaved fall into neither
                    ' counter, so they appear here as not processed. The count uses SelectedCount
                    ' as read after the refresh. For example, with 10 selected, 6 updated and 2
                    ' errors, the result is 2.
                    Dim NotProcess As Integer = GridInvoices.SelectedCount - (InvoicesOK + InvoicesError)

                    MessageBox.Show(String.Format("Final de proceso:{0}  Documentos actualizados {1} de {2},{0} no actualizados {3}, no procesados {4}.", Environment.NewLine, InvoicesOK, GridInvoices.SelectedCount, InvoicesError, NotProcess), "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)


                End If


            Catch ex As Exception
                MessageBox.Show(String.Format("Se presento un error al procesar los registros seleccionados {0}.", ex.Message))
            Finally

                ' Cleanup runs on success and on error. It hides the bar, drops the grid selection
                ' and clears the status text before events are re-enabled.
                tProgress.Visible = False
                GridInvoices.ClearSelection()
                SetProgramMessage(String.Empty)

                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If
    End Sub

End Class
End Namespace
