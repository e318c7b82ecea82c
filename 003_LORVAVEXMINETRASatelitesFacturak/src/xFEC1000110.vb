' Lists payment receipts issued in a date range, drops those whose status from EstatusAnteSAT is
' Cancelado or Desconocido, and reissues the checked ones as new receipts. The refresh click loads
' rows into dtComprobantesPago, binds them to the grid and passes them to
' RemoverComprobantesTimbrados, which either removes each row or clears its Duplicar flag. The
' mark click walks the rows checked through mGridCheckMarks, rebuilds the payments from each
' stored receipt's XML and hands them to CreateComprobanteFromOperacion. That method gathers the
' related documents' operations into OperacionList and builds OperacionPago before creating the
' new receipt. Results are written back into the checked rows with Duplicar set to True. Both
' clicks use bEnableEvents to ignore further clicks while one runs.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms.Common

Public Class xFEC1000110

#Region "Declarations"
    ''' <summary>
    ''' Checked-row selection for the grid; the mark click reads the checked rows through
    ''' SelectedCount and GetSelectedRow(i), casting each one to a DataRowView of
    ''' dtComprobantesPago.
    ''' </summary>
    Private mGridCheckMarks As New GridCheckMarksSelection
    ''' <summary>
    ''' Receipts loaded by the refresh click and bound to the grid. RemoverComprobantesTimbrados
    ''' removes rows from it and sets Duplicar to False, and the mark click sets Duplicar to True,
    ''' so it must be loaded before marking has rows to work on.
    ''' </summary>
    Private dtComprobantesPago As DataTable
    ''' <summary>
    ''' Built anew for each receipt by CreateComprobanteFromOperacion from the first entry of
    ''' OperacionList, then passed on to create the new receipt.
    ''' </summary>
    Public OperacionPago As CLS_OperacionInfo
    ''' <summary>
    ''' One business object shared by the mark click and CreateComprobanteFromOperacion for parsing
    ''' payments, building OperacionPago and creating the receipt.
    ''' </summary>
    Dim RecepcionPagosBAL As New CLS_RecepcionPagosBAL
    Private PagosList As New List(Of CLS_Pago)
    ''' <summary>
    ''' Operations of the documents related to the current receipt's payments; each
    ''' CreateComprobanteFromOperacion call clears and refills it.
    ''' </summary>
    Public OperacionList As New List(Of CLS_OperacionInfo)

#End Region

#Region "Events"

    ''' <summary>
    ''' Both date pickers start at today, so a refresh without changes asks for that single day.
    ''' </summary>
    Private Sub xFECDuplicados_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        dtpFechaInicio.EditValue = Now.Date
        dtpFechaFin.EditValue = Now.Date
        FormNameBarStaticItem.Caption = Me.Name
        ' mGridCheckMarks must be rebuilt around grdComprobantes. The field's initial instance is not attached
        ' to any grid.
        mGridCheckMarks = New GridCheckMarksSelection(Me.grdComprobantes)
    End Sub

    Private Sub xFECDuplicados_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub efecRefrescaBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles efecRefrescaBoton.Click
        ' While bEnableEvents is False any further click is ignored; Finally sets it back even
        ' when loading fails.
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If SplashScreenManager1.IsSplashFormVisible = False Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormCaption("Espere un momento por favor...")
                SplashScreenManager1.SetWaitFormDescription("Generando información...")
                Dim _pago As New CLS_RecepcionPagosBAL
                ' The returned table replaces any earlier one, so values written by a previous
                ' marking run are discarded.
                dtComprobantesPago = _pago.GetComprobantesPagoByFechas(Me.dtpFechaInicio.EditValue, Me.dtpFechaFin.EditValue)
                ' The grid is bound before filtering. Rows removed from dtComprobantesPago must be followed by
                ' RefreshDataSource to disappear.
                Me.grdComprobantes.DataSource = dtComprobantesPago
                Me.SplashScreenManager1.SetWaitFormDescription("Búscando duplicados...")
                ' Exceptions inside RemoverComprobantesTimbrados are shown there and not rethrown,
                ' so the grid is still refreshed with whatever rows remain.
                Me.RemoverComprobantesTimbrados()
                Me.grdComprobantes.RefreshDataSource()
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero la siguiente excepción:{0}", ex.Message))
            Finally
                If SplashScreenManager1.IsSplashFormVisible = True Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each row's stored receipt is loaded by UUID and folio, and its Total is read from the XML
    ''' before the status query. A row answering Cancelado or Desconocido is removed, one answering
    ''' any other value gets Duplicar set to False, and a row whose receipt is not found or has Id 0
    ''' keeps its Duplicar value.
    ''' </summary>
    Private Sub RemoverComprobantesTimbrados()
        Try
            ' An empty table returns at once; the Finally block still runs.
            If dtComprobantesPago.Rows.Count = 0 Then
                Exit Sub
            End If
            If dtComprobantesPago.Rows.Count > 0 Then
                Dim _todelete As New List(Of DataRow)
                Dim i As Integer = 0
                For Each _row As DataRow In dtComprobantesPago.Rows
                    i += 1
                    ' The counter is one-based against the row total, e.g. 3/40 on the third of
                    ' forty rows.
                    Me.SplashScreenManager1.SetWaitFormDescription(String.Format("Búscando duplicados...{0}/{1}", i, dtComprobantesPago.Rows.Count))
                    Dim _id As Integer = _row.Item("Identificador")
                    Dim _bookid As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                    Dim _book As Integer = _row.Item("BookId")
                    Dim _folioserie As String = _row.Item("Serie")
                    Dim _uuid As String = _row.Item("UUID")
                    ' Folio must hold integer text because it is converted with CInt for the
                    ' lookup; a non-numeric value throws, ends the scan, and the collected
                    ' removals are never applied.
                    Dim _folio As String = _row.Item("Folio")
                    Dim _foliobo As CLS_ComprobanteInfo
                    Dim _factbal As New CLS_ComprobanteBAL
                    _foliobo = New CLS_ComprobanteInfo
                    _foliobo.Id = _id
                    _foliobo.ComprobanteBookId = _book
                    _foliobo.FolioSeries = _folioserie
                    _foliobo = _factbal.GetComprobante2(_uuid, CInt(_folio))
                    If _foliobo Is Nothing Then
                    Else
                        If _foliobo.Id > 0 Then
                            Dim _istimbrado As Boolean = False
                            Dim xmlDoc As New Xml.XmlDocument()
                            Dim myDataSet = New DataSet()
                            ' CFDXML is parsed into a DataSet so that Total can be read as a
                            ' column of the first inferred table's first row; a load failure or a
                            ' missing Total ends the scan the same way.
                            xmlDoc.LoadXml(_foliobo.CFDXML)
                            Dim xmlReader = New Xml.XmlNodeReader(xmlDoc)
                            myDataSet.ReadXml(xmlReader)
                            Dim myDataTable = New DataTable()
                            Dim _importe As Decimal
                            ' CDec converts the text with the current culture's number format.
                            _importe = CDec(myDataSet.Tables(0).Rows(0)("Total").ToString)


                            ' The query receives issuer RFC, receiver RFC, total and UUID; only
                            ' the exact strings Cancelado and Desconocido queue the row for
                            ' removal.
                            Dim status = _factbal.EstatusAnteSAT(_foliobo.EmisorRFC, _foliobo.ReceptorRfc, _importe, _foliobo.UUID)
                            If status = "Cancelado" Or status = "Desconocido" Then
                                _istimbrado = True
                                _todelete.Add(_row)
                            End If
                            If _istimbrado = False Then
                                _row.Item("Duplicar") = False
                            End If
                        End If
                    End If
                Next
                ' Rows are removed after the loop because removing them from dtComprobantesPago.Rows inside For
                ' Each would break the enumeration.
                For Each _rowDelete In _todelete
                    ' Remove takes the row out of the collection, so it disappears from the grid
                    ' after RefreshDataSource.
                    dtComprobantesPago.Rows.Remove(_rowDelete)
                Next

            End If
            Exit Sub
        Catch ex As Exception
            ' The message is shown and the method returns normally, so no row from this run is
            ' removed and the caller carries on.
            MessageBox.Show(ex.Message, "Comprobantes Duplicados/Listado de Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reissues each checked row whose Duplicar is False and writes the new receipt's UUID,
    ''' certificate number, invoice date and stamping date back into that row.
    ''' </summary>
    Private Sub btnMarcarComprobantes_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMarcarComprobantes.ItemClick
        If bEnableEvents = True Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' With nothing checked, Exit Sub still leaves through Finally, which restores
                ' bEnableEvents and the cursor.
                If mGridCheckMarks.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ningún comprobante para duplicar")
                    Exit Sub
                Else
                    If mGridCheckMarks.SelectedCount > 0 Then
                        If SplashScreenManager1.IsSplashFormVisible = False Then
                            SplashScreenManager1.ShowWaitForm()
                        End If
                        SplashScreenManager1.SetWaitFormCaption("Espere un momento por favor...")
                        Dim _pago As New CLS_Pago
                        Dim _bal As New CLS_ComprobanteBAL

                        Dim _comp As New CLS_ComprobanteInfo


                        Dim i As Integer
                        For i = 0 To mGridCheckMarks.SelectedCount - 1
                            ' The shown counter is i + 1, so the third checked row reads 3/N.
                            Me.SplashScreenManager1.SetWaitFormDescription(String.Format("Duplicando Pago...{0}/{1}", i + 1, mGridCheckMarks.SelectedCount))
                            Try
                                ' Rows already marked True are skipped, so a second click does not
                                ' reissue a receipt that was already reissued.
                                If Not CBool(TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("Duplicar")) Then
                                    Dim _comprobante As New CLS_ComprobanteInfo
                                    Dim _id As Integer = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("Identificador")

                                    Dim _bookid As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                                    Dim bookIds As Integer = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("BookId")
                                    Dim _folio As String = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("Serie")
                                    ' _serie holds the row's UUID and _numero its Folio;
                                    ' GetComprobante2 receives them in that order, as in
                                    ' RemoverComprobantesTimbrados.
                                    Dim _serie As String = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("UUID")
                                    Dim _numero As String = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("Folio")
                                    Dim _operationdate As Date = TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("FechaFacturacion")

                                    ' _comp is Nothing here only when the previous row's lookup
                                    ' found nothing, so a fresh object is made before its fields
                                    ' are set.
                                    If _comp Is Nothing Then
                                        _comp = New CLS_ComprobanteInfo
                                    End If
                                    _comp.Id = _id
                                    _comp.ComprobanteBookId = bookIds
                                    _comp.FolioSeries = _folio
                                    ' The lookup result replaces _comp; if nothing is found, the
                                    ' next line throws and the inner Catch moves on to the next
                                    ' checked row.
                                    _comp = _bal.GetComprobante2(_serie, CInt(_numero))
                                    _comp.InvoiceDate = _operationdate
                                    Dim _oper As New CLS_OperacionInfo

                                    ' PagosList is replaced per row with the payments parsed from that
                                    ' receipt's XML.
                                    PagosList = RecepcionPagosBAL.GetListPagosFromXML(_comp.CFDXML)

                                    Dim _comp1 = CreateComprobanteFromOperacion(PagosList, _comp)

                                    ' Only a result carrying a UUID counts as success; otherwise
                                    ' the row is left as it was and still shows Duplicar False.
                                    If _comp1 Is Nothing = False And String.IsNullOrEmpty(_comp1.UUID) = False Then
                                        TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("Duplicar") = True
                                        TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("UUID") = _comp1.UUID
                                        TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("NumeroCertificado") = _comp1.CertificateSerialNumber
                                        TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("FechaFacturacion") = _comp1.InvoiceDate
                                        TryCast(mGridCheckMarks.GetSelectedRow(i), DataRowView)("FechaTimbrado") = _comp1.FechaTimbrado
                                    End If

                                End If
                            Catch

                            End Try
                        Next

                        ' The message appears after the loop whatever each row's outcome, since
                        ' per-row failures are swallowed by the inner Catch.
                        MessageBox.Show("Comprobantes Timbrados, ahora dé click en el boton Re-timbrar!", "Timbrado de Nota de Cargo", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' Refreshing makes the values written into the DataRowViews visible in the
                        ' grid.
                        grdComprobantes.RefreshDataSource()
                    End If

            End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ha ocurrido una excepción: {0}", ex.Message))
            Finally
                If SplashScreenManager1.IsSplashFormVisible = True Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Builds a new receipt from a list of payments and the receipt they came from. Issuer data
    ''' comes from the operation of the first related document found, and receiver RFC and name from
    ''' p_comprobante.
    ''' </summary>
    Private Function CreateComprobanteFromOperacion(p_importesList As List(Of CLS_Pago), p_comprobante As CLS_ComprobanteInfo) As CLS_ComprobanteInfo
        Try

            Dim _serieBal As New CLS_SerieBAL
            Dim _operacionBal As New CLS_OperacionBAL
            Dim _comprobantebal As New CLS_ComprobanteBAL


            ' OperacionList is emptied and filled again for each receipt, so element 0, which supplies
            ' the issuer data of the new invoice, is the operation of this receipt's first document.
            OperacionList.Clear()
            If OperacionList Is Nothing = True OrElse OperacionList.Count > 0 = False Then
                For Each _pago In p_importesList
                    For Each _docrelacioado In _pago.Documentos
                        Dim _operacion As New CLS_OperacionInfo
                        Dim _serie As New CLS_SerieInfo
                        Dim _comprobante As New CLS_ComprobanteInfo

                        ' Each related document is looked up by its IdDocumento UUID and its
                        ' series by Serie, and together they locate the operation through
                        ' OperationId; a document whose operation is not found adds nothing.
                        _comprobante = _comprobantebal.GetComprobanteByUUID(_docrelacioado.IdDocumento)
                        _serie = _serieBal.GetSeriesBySerie(_docrelacioado.Serie)
                        _operacion = _operacionBal.GetOperacion(_serie, _comprobante.OperationId)
                        If _operacion Is Nothing = False Then
                            OperacionList.Add(_operacion)

                        End If
                    Next
                Next
            End If

            ' If no operation was found, OperacionList(0) throws and the empty Catch makes the
            ' function return Nothing. For example, two payments with one related document each
            ' give two entries, but only the first one's postal code, residence and tax
            ' registration number are used.
            OperacionPago = RecepcionPagosBAL.CreateOperacionPago(OperacionList(0).ExpedidoEn.CodigoPostal, OperacionList(0).Receptor.Rfc, OperacionList(0).Receptor.RazonSocial, _
                                         OperacionList(0).ResidenciaFiscal, OperacionList(0).NumRegIdTrib, String.Empty, String.Empty, _
                                          Nothing, _
                                          p_comprobante.FolioSeries, String.Empty, String.Empty)
            ' The receiver values taken from OperacionList(0) are overwritten here with those of
            ' the receipt being reissued.
            OperacionPago.Receptor.Rfc = p_comprobante.ReceptorRfc
            OperacionPago.Receptor.RazonSocial = p_comprobante.ReceptorName

            ' The caller reads UUID, CertificateSerialNumber, InvoiceDate and FechaTimbrado from
            ' the object returned here.
            Dim _cfdi = RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, RecepcionPagosBAL.ConvertPagotoCFDPago(p_importesList), Nothing, p_comprobante)

            Return _cfdi
        Catch

        End Try
    End Function

#End Region


End Class
