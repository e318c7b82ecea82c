' Runs the screen actions for payment documents: viewing their XML and previews, exporting to XML,
' PDF and Excel, e-mailing, deleting, stamping, cancelling and sending to Guardata. Most actions
' take ids as typed text, treat it as a list when it contains the p.a(-2138048371) marker and
' split it on commas, ask for confirmation, then call the business-layer classes once per id and
' report through message boxes. Most overloads with FechaAlta find the document by number and
' date, several REC and RECPAG methods find it by number in the book named by p.a(-2138055751),
' and most of the others start from the payment number. Instance state links calls: dtFacturasAux
' is rebuilt and filled inside CancelarPago with FechaAlta, and the connection string stored by
' three Guardata exports is read by Export2Guardata3. TimbradoPagos also writes the global
' gGeneralConfig, which the PDF exports read when they name files.
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Procesos para el control de facturas, toda la logica de la presentacion para facturas debe de estar aca,
''' ayuda a que la pantalla de presentacion no tenga mucho codigo y es reutilizable
''' </summary>
Public Class CLS_InvoicesPagos

#Region "Methods"
    ''' <summary>
    ''' Shows the stored XML of one payment in the xFEC750010 dialog. The XML comes straight from
    ''' the row that the data-layer GetXMLByOperationID returns for the parsed id, not through
    ''' CLS_ComprobanteBAL as in the FechaAlta overload further down.
    ''' </summary>
    Public Sub ViewXML(ByVal idRet As String)
        ' Text containing the p.a(-2138048371) marker is treated as a list of ids, and the same
        ' test guards the comma split in the other methods of this class; here a list is refused
        ' with a message before any lookup, so only one id reaches the data layer.
        If idRet.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138048363), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else

            Dim idRec As Object
            ' Integer.Parse throws on text that is not a whole number, for example an empty
            ' string, and nothing here catches it, so the exception goes to the caller. idRec is
            ' an Object, so the > 0 test is late bound; an id of 0 or below shows nothing and
            ' gives no message.
            idRec = Integer.Parse(idRet)
            If idRec > 0 Then
                Dim _RecepcionPagosDao As New DataLayer.Complementos.CLS_RecepcionPagosDAO
                Dim ds As DataRow
                Dim _ComprobanteInfo As New CLS_ComprobanteInfo

                ' The column named by p.a(-2138057736) is copied as text into CFDXML. ToString
                ' turns a DBNull value into an empty string, which the check below then treats as
                ' having no XML, so the dialog is skipped silently.
                ds = _RecepcionPagosDao.GetXMLByOperationID(idRec)
                _ComprobanteInfo.CFDXML = ds(p.a(-2138057736)).ToString
                If Not _ComprobanteInfo Is Nothing Then
                    If Not String.IsNullOrEmpty(_ComprobanteInfo.CFDXML) Then
                        ' Using disposes the form once the modal ShowDialog returns, so every call
                        ' builds a new dialog around the document object filled above.
                        Using frm As New xFEC750010(_ComprobanteInfo)
                            frm.ShowDialog()
                        End Using
                    End If
                End If
            End If

        End If

    End Sub

    '19 Multi Export XML
    Public Sub Export2XML(ByVal idRet As String)
        ' Export order: confirm, choose a folder, parse every id, then export them one at a time.
        ' Answering No, or leaving the folder dialog without a path, ends the method with no file
        ' written and no message shown.
        If MessageBox.Show(p.a(-2138048026), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim _frm As New FolderBrowserDialog
            Dim i As Integer
            _frm.ShowDialog()
            ' The DialogResult of ShowDialog is not read. A new FolderBrowserDialog starts with an
            ' empty SelectedPath, so Cancel on a dialog where nothing was picked ends the method
            ' here, the same as an empty choice.
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim path As String
            Dim ArrId() As String
            Dim ids() As Integer
            Dim counter As Integer
            Dim _ReportBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _RecepcionPagos As Complementos.CLS_RecepcionPagosBAL
            path = _frm.SelectedPath
            ' All ids are parsed before any export starts. Once the list branch is taken, an input
            ' such as "4,5," splits into three parts and the empty third part makes Integer.Parse
            ' throw, so no file at all is written and the exception reaches the caller.
            If idRet.Contains(p.a(-2138048371)) Then
                ArrId = idRet.Split(",")
                ReDim ids(ArrId.Length - 1)
                For i = 0 To ArrId.Length - 1
                    ids(i) = Integer.Parse(ArrId(i))
                Next
            Else
                ReDim ids(0)
                ids(0) = Integer.Parse(idRet)
            End If
            _ReportBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            _RecepcionPagos = New Complementos.CLS_RecepcionPagosBAL
            For counter = 0 To ids.Length - 1
                ' Each id gets its own ExportToXML call with the folder and two empty strings. The
                ' return value is not read, so the closing message names the folder but gives no
                ' count of files written or failed.
                _RecepcionPagos.ExportToXML(ids(counter), path, String.Empty, String.Empty)
            Next
            MessageBox.Show(p.a(-2138048041) & path, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the preview of a payment found by its payment number. The payment supplies
    ''' ComprobanteId and ComprobanteBookId, which locate the document; a document with missing
    ''' values is saved first, and only after that may its FolioSeries be replaced for display.
    ''' </summary>
    Public Sub ViewReport(ByVal idPAG As Integer)
        Dim _ComprobanteBAL As CLS_ComprobanteBAL
        Dim _compania As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        _compania = New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        Dim _compBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim _ComprobanteInfo As New CLS_ComprobanteInfo
        _ComprobanteBAL = New CLS_ComprobanteBAL

        Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL

        Dim arlist As New ArrayList

        arlist.Add(idPAG)
        Dim _Pago As New Complementos.CLS_Pago
        _Pago = _RecepcionPagos.GetComplementoByNumDoc(idPAG)
        'obtener datos del comprobante en base a la informacion del pago
        _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByBookIdNum_Doc(_Pago.ComprobanteId, _Pago.ComprobanteBookId)
        ' Save runs before the series replacement below, so the replacement value is never part of
        ' this save; it lives only in the object handed to the preview.
        If _ComprobanteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
            _ComprobanteBAL.Save(_ComprobanteInfo, Date.MinValue)
        End If

        'ojo no colocar letra en el RFC
        _compania = _compBAL.GetCompaniaInfo()
        ' When the receiver RFC equals the company's own RFC, the series shown is swapped for the
        ' p.a(-2138048117) value. Any other receiver keeps the stored series.
        If _ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            _ComprobanteInfo.FolioSeries = p.a(-2138048117)
        End If

        ' idPAG is passed on as the payment number, not the document id taken from the payment.
        CLS_FacturaPreview.ShowPreviewSelector(_ComprobanteInfo, idPAG)

    End Sub

    ''' <summary>
    ''' Renders one PDF per payment number into the chosen folder. Each id goes payment, then
    ''' document, then print rule, series and type, then report file, then export. Errors raised
    ''' inside the per-item Try are shown and the loop moves to the next id, so one bad report does
    ''' not stop the batch.
    ''' </summary>
    Public Sub Export2PDF(ByVal idPAG As String)
        If MessageBox.Show(p.a(-2138062301), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim Completo As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim counter As Integer
            Dim IDComp() As Integer
            Dim _ComprobanteBAL As CLS_ComprobanteBAL
            Dim _ComprobanteReporteBAL As CLS_ComprobanteBAL
            Dim j As Integer
            Dim dfdo As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim _frm As New FolderBrowserDialog
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim _PrintTemplateInfo As CLS_PrintTemplateInfo
            Dim ts As String = _frm.SelectedPath
            If idPAG.Contains(p.a(-2138048371)) Then
                Dim Ids() As String = idPAG.Split(",")
                ReDim IDComp(Ids.Length - 1)
                For j = 0 To Ids.Length - 1
                    IDComp(j) = Integer.Parse(Ids(j))
                Next
            Else
                ReDim IDComp(0)
                IDComp(0) = Integer.Parse(idPAG)
            End If
            Dim _ComprobanteInfo As New CLS_ComprobanteInfo
            _ComprobanteBAL = New CLS_ComprobanteBAL
            Dim _PagosBAL As New Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New Complementos.CLS_Pago
            Dim arlist As ArrayList

            For counter = 0 To IDComp.Length - 1
                arlist = New ArrayList

                ' GetComplementoByNumDoc, the document lookup and the Save below run outside the
                ' Try, so an exception from any of them leaves the loop and the method, and the
                ' closing message is never shown.
                _Pago = _PagosBAL.GetComplementoByNumDoc(IDComp(counter))

                _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByBookIdNum_Doc(_Pago.ComprobanteId, _Pago.ComprobanteBookId)
                If _ComprobanteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
                    _ComprobanteBAL.Save(_ComprobanteInfo, Date.MinValue)
                End If
                'obtener impresion de informacion fiscal
                Try
                    ' The report type starts from the document type and is then overwritten by the
                    ' print rule when one exists, so a print rule always wins over the type.
                    _PrintTemplateInfo = _ComprobanteBAL.GetComprobantePrintRule(_ComprobanteInfo)
                    Dim _Serie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(_ComprobanteInfo.FolioSeries)
                    Dim _FactTipoInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(_ComprobanteInfo.OperationType)
                    Dim _reportType As CLS_TipoComprobanteInfo.eReportsDefault = Nothing
                    If Not _FactTipoInfo Is Nothing Then
                        _reportType = _FactTipoInfo.ReportType
                    End If

                    If Not _PrintTemplateInfo Is Nothing Then
                        _reportType = _PrintTemplateInfo.ReportType
                    End If

                    _ComprobanteReporteBAL = New CLS_ComprobanteBAL

                    ' The data set is built from the document and its series; the report loaded
                    ' below gets the payment number as its only parameter.
                    Dim _Report As DataSet = _ComprobanteReporteBAL.GetReportDataSource(_ComprobanteInfo, _Serie)

                    Dim rptname As String = String.Empty
                    If Not _PrintTemplateInfo Is Nothing Then
                        Dim _PrintTemplateBAL As New CLS_PrintTemplateBAL
                        ' rptname is the plain concatenation of gSystemConfig.TempDirectory and
                        ' the published report name, so any path separator between them has to
                        ' come from one of those two values. A print rule picks its own report,
                        ' otherwise the document's report is used.
                        rptname = gSystemConfig.TempDirectory + _PrintTemplateBAL.LookForRPTPublished(_PrintTemplateInfo)
                    Else
                        rptname = gSystemConfig.TempDirectory + _ComprobanteReporteBAL.LookForRPTPublished(_ComprobanteInfo)
                    End If

                    Dim lastRptName As String = String.Empty

                    ' Missing values only raise a message at this point; the export still goes
                    ' ahead with the document as it was saved above.
                    If _ComprobanteReporteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
                        MessageBox.Show(p.a(-2138048106))
                    End If

                    Dim param As Hashtable
                    param = New Hashtable
                    ' The p.a(-2138047893) key carries the payment number IDComp(counter), not the
                    ' document id.
                    param.Add(p.a(-2138047893), IDComp(counter))
                    ' LoadRPT returns a new ReportDocument, so the one created before the loop is
                    ' replaced on the first pass; the QR code parameters are then loaded into this
                    ' new report.
                    Completo = CLS_Report.LoadRPT(rptname, param)
                    _ComprobanteBAL.LoadQRCodeParameters(Completo, _ComprobanteInfo)

                    'SE AGREGA VALIDACION PARA EL NOMBRE DEL ARCHIVO
                    If Not gGeneralConfig Is Nothing Then
                        ' A non-blank FormatOutputName in the global gGeneralConfig switches the
                        ' name to GetComprobanteOutputFileName through the p.a(-2138062097)
                        ' format; a missing config or a blank setting builds it from series and
                        ' folio number. TimbradoPagos assigns gGeneralConfig, so the names can
                        ' depend on what ran before.
                        If gGeneralConfig.FormatOutputName.Trim() <> String.Empty Then

                            lastRptName = String.Format(p.a(-2138062097), _ComprobanteReporteBAL.GetComprobanteOutputFileName(_ComprobanteInfo))

                        Else
                            lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)
                        End If
                    Else

                        lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)

                    End If

                    dfdo = New CrystalDecisions.Shared.DiskFileDestinationOptions
                    dfdo.DiskFileName = String.Format(p.a(-2138056882), ts, lastRptName)

                    Completo.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    ' ExportFormatType is assigned twice; the later PortableDocFormat value is the
                    ' one in force when Export runs, together with the PdfRtfWordFormatOptions set
                    ' between the two assignments.
                    Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                    Completo.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                    Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    Completo.ExportOptions.DestinationOptions = dfdo
                    Completo.Export()
                    dfdo = Nothing


                Catch ex As Exception
                    ' The failing item is reported with ex.Message and skipped; files already
                    ' written for earlier ids remain in the folder.
                    MessageBox.Show(String.Format(p.a(-2138047925), ex.Message))
                Finally
                    ' Finally runs after success and after failure, so each report loaded by
                    ' LoadRPT is disposed and Completo cleared before the next id loads its own.
                    If Completo IsNot Nothing Then Completo.Dispose()
                    Completo = Nothing
                End Try
            Next
            ' Shown even when some items failed; it carries the folder but no count.
            MessageBox.Show(p.a(-2138062083) & ts, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Sends the payment e-mail for each payment number. The question quotes idPAG exactly as
    ''' typed. Any exception, including a parse error, is caught and shown, and ids after the
    ''' failing one are not sent.
    ''' </summary>
    Public Sub EvioPagoF(ByVal idPAG As String)
        If MessageBox.Show(String.Format(p.a(-2138060799), idPAG), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Try
                Dim counter As Integer
                Dim IdsPago() As Integer

                If idPAG.Contains(p.a(-2138048371)) Then

                    Dim Ids() As String = idPAG.Split(",")
                    ReDim IdsPago(Ids.Length - 1)
                    For counter = 0 To Ids.Length - 1
                        IdsPago(counter) = Integer.Parse(Ids(counter))
                    Next
                Else
                    ReDim IdsPago(0)
                    IdsPago(0) = Integer.Parse(idPAG)
                End If
                Dim i As Integer
                Dim _ReportBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL

                Dim _RecepcionPagos As Complementos.CLS_RecepcionPagosBAL

                Dim counter_desp As Integer

                _ReportBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                _RecepcionPagos = New Complementos.CLS_RecepcionPagosBAL

                For i = 0 To IdsPago.Length - 1
                    ' The return values of EnvioCorreoPago are summed; for example, returns of 1,
                    ' 0 and 1 for three ids give counter_desp = 2, and one success message is
                    ' shown once the sum is above zero.
                    counter_desp = counter_desp + _RecepcionPagos.EnvioCorreoPago(IdsPago(i), String.Empty, False, False, False, String.Empty, String.Empty)
                Next


                ' A sum of zero or below shows no message at all, so the user sees nothing when no
                ' mail was reported.
                If counter_desp > 0 Then MessageBox.Show(p.a(-2138047966), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)


            Catch ex As Exception
                MessageBox.Show(ex.Message, p.a(-2138047942), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' Answering No also shows a message, so every path through this method ends with some
            ' feedback except a sum of zero.
            MessageBox.Show(p.a(-2138047994), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' 77. Exportar Plantilla de Facturas a Excel
    ''' </summary>
    ''' <param name="FechaAlta"></param>
    ''' <remarks></remarks>
    Public Sub ExportToExcelLineal(ByVal FechaAlta As Date)

        ' Writes the payment report for one month to an Excel file and opens it; any exception is
        ' shown with its message only.
        Try

            Dim _RecepcionPagosBAL As New Complementos.CLS_RecepcionPagosBAL
            Dim dTable As DataTable
            Dim fileName As String = String.Empty
            Dim Anio As String
            Dim Mes As Integer

            ' Only year and month of FechaAlta are used. For a date in month 3, Mes is 3 and goes
            ' out as "3", without a leading zero; Anio receives the four-digit year as text
            ' through implicit conversion.
            Anio = FechaAlta.Year
            Mes = FechaAlta.Month

            dTable = _RecepcionPagosBAL.GetRepSubPagosAnt(Anio.ToString, Mes.ToString)

            If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then

                fileName = String.Empty
                ' Above 65000 rows the dialog from AskForExcelFileNameToSave2 is used, otherwise
                ' AskForExcelFileNameToSave; exactly 65000 rows still takes the second.
                If dTable.Rows.Count > 65000 Then 'Limite de Renglones en Excel para Versiones Anteriores a 2007
                    fileName = CLS_Excel.AskForExcelFileNameToSave2
                Else
                    fileName = CLS_Excel.AskForExcelFileNameToSave
                End If

                ' An empty name, as from a cancelled dialog, skips both the save and the open
                ' without a message.
                If Not String.IsNullOrEmpty(fileName) Then
                    PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(dTable, fileName)
                    PROCNASA.BusinessLayer.CLS_Excel.OpenExcelFile(fileName)
                End If

            Else
                ' A Nothing table and a table with zero rows both end here with the same error
                ' message.
                MessageBox.Show(p.a(-2138047970), p.a(-2138047942), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' 77. Exportar Plantilla de Recepcionde Pagos a Excel
    ''' </summary>
    ''' <param name="FechaAlta"></param>
    ''' <remarks></remarks>
    Public Sub ExportToExcelLinealRECPAG(ByVal FechaAlta As Date)

        ' Same steps as ExportToExcelLineal; only the data source differs,
        ' GetRepSubPagosAntRECPAG. The row limit and the dialog choice are repeated in both
        ' methods, so a change to one should be made in the other.
        Try

            Dim _RecepcionPagosBAL As New Complementos.CLS_RecepcionPagosBAL
            Dim dTable As DataTable
            Dim fileName As String = String.Empty
            Dim Anio As String
            Dim Mes As Integer

            Anio = FechaAlta.Year
            Mes = FechaAlta.Month

            dTable = _RecepcionPagosBAL.GetRepSubPagosAntRECPAG(Anio.ToString, Mes.ToString)

            If Not dTable Is Nothing AndAlso dTable.Rows.Count > 0 Then

                fileName = String.Empty
                If dTable.Rows.Count > 65000 Then 'Limite de Renglones en Excel para Versiones Anteriores a 2007
                    fileName = CLS_Excel.AskForExcelFileNameToSave2
                Else
                    fileName = CLS_Excel.AskForExcelFileNameToSave
                End If

                If Not String.IsNullOrEmpty(fileName) Then
                    PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(dTable, fileName)
                    PROCNASA.BusinessLayer.CLS_Excel.OpenExcelFile(fileName)
                End If

            Else
                MessageBox.Show(p.a(-2138047970), p.a(-2138047942), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 31. Actualizar Correo del Cliente
    ''' </summary>
    ''' <param name="RFC"></param>
    ''' <remarks></remarks>
    Public Sub UpdateEmail(ByVal RFC As String)

        ' The client is found by RFC; an RFC with no client gives Nothing and ends the method
        ' silently, without a prompt.
        Try

            Dim _clienteBal As New CLS_ClienteBAL
            Dim _ClienteInfo As CLS_ClienteInfo

            _ClienteInfo = _clienteBal.GetClienteByRfc(RFC)

            If Not _ClienteInfo Is Nothing Then

                Dim email As Object
                ' The prompt is prefilled with the current e-mail, so OK without edits writes the
                ' same address back.
                email = InputBox(p.a(-2138047803), p.a(-2138060547), _ClienteInfo.Email)
                ' InputBox returns an empty string on Cancel, and then the e-mail is kept.
                If CStr(email) <> String.Empty Then
                    ' Because an emptied box also returns an empty string, this method can change
                    ' an address but never clear it. email is an Object holding the text InputBox
                    ' returned.
                    _clienteBal.UpdateClientEmail(_ClienteInfo.Id, email)
                End If

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one payment through CLS_RecepcionPagosBAL.SuprimirPago. Input containing the list
    ''' marker gets an information message and, when Pregunta is True, a question; no payment is
    ''' deleted in that branch.
    ''' </summary>
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal Pregunta As Boolean)

        Dim result As DialogResult = DialogResult.Yes
        If idPAG.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138047836), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Pregunta Then
                result = MessageBox.Show(String.Format(p.a(-2138047694), idPAG), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
        Else
            If result = Windows.Forms.DialogResult.Yes Then
                Dim idFac As Integer
                ' CInt accepts numeric text and rounds halves to even: "12" gives 12, "12.5" gives
                ' 12 and "13.5" gives 14. Text that is not numeric throws InvalidCastException,
                ' which is not caught here.
                idFac = CInt(idPAG)

                Dim _ReportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _RecepcionPagoBal As New Complementos.CLS_RecepcionPagosBAL
                ' Pregunta is forwarded, so any further confirmation is left to the business
                ' layer.
                _RecepcionPagoBal.SuprimirPago(idFac, Pregunta)
            ElseIf Pregunta Then
                MsgBox(p.a(-2138047719))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancelar Pago
    ''' </summary>
    ''' <param name="Num_Doc"></param>
    ''' <remarks></remarks>
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal Pregunta As Boolean)

        ' Cancels the document behind a payment number. Order: load the payments, load their
        ' document, confirm, take the reason, cancel through the service or record an earlier
        ' cancellation, post the accounting entry, send to Guardata, e-mail the acknowledgement.
        ' Pregunta = False suppresses the confirmation and most information boxes, but the reason
        ' form, the message when it is closed without OK, and the final not-found message still
        ' appear.
        Dim _ComprobanteInfo As New CLS_ComprobanteInfo

        If Num_Doc.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138047504), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            Dim _Pago As List(Of Complementos.CLS_Pago)
            Dim _PagosBAL As New Complementos.CLS_RecepcionPagosBAL
            _Pago = New List(Of Complementos.CLS_Pago)

            Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
            Dim _GeneralConfigBal As CLS_GeneralConfigBAL

            Dim _Operacion As CLS_OperacionInfo
            Dim _Serie As CLS_SerieInfo
            Dim Folio As String

            ' GetComplementoByNumDocMulti returns the payments for this number. The first one
            ' supplies the document ids and, later, the operation id; the whole list goes to the
            ' accounting step.
            _Pago = _PagosBAL.GetComplementoByNumDocMulti(Num_Doc)
            ' A Nothing list, or a first payment with Id 0 or below, ends at the message in the
            ' final Else of this method.
            If _Pago IsNot Nothing AndAlso _Pago(0).Id > 0 Then

                Dim _ComprobanteBal As New CLS_ComprobanteBAL
                _ComprobanteInfo.Id = _Pago(0).ComprobanteId
                _ComprobanteInfo.ComprobanteBookId = _Pago(0).ComprobanteBookId
                ' GetComprobante fills the document from the Id and ComprobanteBookId set just
                ' above, and its result replaces the object that was passed in.
                _ComprobanteInfo = _ComprobanteBal.GetComprobante(_ComprobanteInfo)

                Dim MotivoCacelacion As String
                Dim UUID As String
                Dim resultado As Integer
                Dim Resp As DialogResult = DialogResult.Yes

                If Pregunta Then
                    Resp = MessageBox.Show(String.Format(p.a(-2138049422) &
                                                         _ComprobanteInfo.FolioSeries &
                                                         p.a(-2138061759) &
                                                         _ComprobanteInfo.FolioNumber &
                                                         p.a(-2138061746)), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If

                ' With Pregunta False, Resp keeps its initial Yes, so the flow goes on without
                ' asking.
                If Resp <> Windows.Forms.DialogResult.Yes Then Exit Sub

                resultado = 0

                ' The live status is fetched by emisor RFC, receptor RFC, total and UUID; only its
                ' EsCancelable part is kept here, converted to the enum.
                Dim EsCancelable As CLS_ComprobanteInfo.eEsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(CLS_ComprobanteBAL.GetCfdiStatus(_ComprobanteInfo.EmisorRFC,
                                                                                                                                               _ComprobanteInfo.ReceptorRfc,
                                                                                                                                               _ComprobanteInfo.Total,
                                                                                                                                               _ComprobanteInfo.UUID).EsCancelable)

                Dim formMotiv As New Forms.xFEC830010()
                Try
                    ' When the status is CancelableConSustitucion the reason form is limited to
                    ' substitution; any other status leaves the form unrestricted.
                    formMotiv.OnlyBySustitution = (EsCancelable = CLS_ComprobanteInfo.eEsCancelable.CancelableConSustitucion)

                    If formMotiv.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        MotivoCacelacion = formMotiv.MotivoCancelacion
                        UUID = formMotiv.UUID
                    Else
                        MessageBox.Show(p.a(-2138049499), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                Finally
                    ' Finally also runs on the Exit Sub above, so the form is disposed whether or
                    ' not a reason was given.
                    formMotiv.Dispose()
                End Try

                'Validamos si el comprobante está previamente cancelado
                If _ComprobanteInfo.IsCancelled Then
                    ' An already cancelled document is handled further only when its Version
                    ' matches one of three p.a values; any other version gets a message and
                    ' resultado stays 0.
                    If _ComprobanteInfo.Version = p.a(-2138058489) OrElse _ComprobanteInfo.Version = p.a(-2138061796) OrElse _ComprobanteInfo.Version = p.a(-2138058479) Then
                        'Cambio para que los comprobantes Cancelados NO enviaran el comprobante para cancelar 
                        If _ComprobanteInfo.isCancelledSAT Then
                            If Pregunta Then
                                MessageBox.Show(p.a(-2138061584) &
                                                _ComprobanteInfo.FolioSeries &
                                                p.a(-2138061759) &
                                                _ComprobanteInfo.FolioNumber &
                                                p.a(-2138061611), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            ' For a document already marked with isCancelledSAT no service call is
                            ' made; SetCanceloDocumento(True) is the only change and resultado
                            ' stays 0, so the acknowledgement e-mail at the end is skipped.
                            CLS_ComprobanteBAL.SetCanceloDocumento(True)
                        Else
                            If Pregunta Then
                                MessageBox.Show(p.a(-2138061584) &
                                                _ComprobanteInfo.FolioSeries &
                                                p.a(-2138061759) &
                                                _ComprobanteInfo.FolioNumber &
                                                p.a(-2138061665), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            ' SetCanceloDocumento(True) is set before CancelaCFDIRetry runs, so
                            ' the flag is on even when the retry returns 0.
                            CLS_ComprobanteBAL.SetCanceloDocumento(True)

                            resultado = _ComprobanteBal.CancelaCFDIRetry(_ComprobanteInfo, MotivoCacelacion, UUID, True)
                            If resultado > 0 Then
                                If Pregunta Then
                                    MessageBox.Show(p.a(-2138061510), p.a(-2138060668), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If

                            ' A result of 0 with an empty UUID shows a message; a result of 0
                            ' while the document has a UUID shows nothing.
                            If resultado = 0 AndAlso String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                                If Pregunta Then
                                    MessageBox.Show(p.a(-2138049306) &
                                                    _ComprobanteInfo.FolioSeries &
                                                    p.a(-2138061759) &
                                                    _ComprobanteInfo.FolioNumber &
                                                    p.a(-2138049342), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    Else
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138061323) &
                                            _ComprobanteInfo.FolioSeries &
                                            p.a(-2138061759) &
                                            _ComprobanteInfo.FolioNumber &
                                            p.a(-2138061353), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    ' Documents not yet cancelled go through CancelaComprobante; a positive result
                    ' drives both the message here and the acknowledgement step at the end.
                    resultado = _ComprobanteBal.CancelaComprobante(_ComprobanteInfo, MotivoCacelacion, UUID, True)
                    If resultado > 0 Then
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138049306) &
                                            _ComprobanteInfo.FolioSeries &
                                            p.a(-2138061759) &
                                            _ComprobanteInfo.FolioNumber &
                                            p.a(-2138049359), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    If resultado = 0 AndAlso String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138049306) &
                                            _ComprobanteInfo.FolioSeries &
                                            p.a(-2138061759) &
                                            _ComprobanteInfo.FolioNumber &
                                            p.a(-2138049359), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

                Dim _CLS_Invoices As CLS_Invoices = New CLS_Invoices
                ' seCancelo comes from a new CLS_Invoices instance, so it does not depend on any
                ' field of this class. It gates both the accounting entry and the Guardata send.
                Dim seCancelo As Boolean = _CLS_Invoices.GetSeCancelo()

                _GeneralConfigBal = New CLS_GeneralConfigBAL()
                ' The configuration is loaded afresh here instead of being taken from the global
                ' gGeneralConfig.
                _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()


                ' The accounting entry is posted only when seCancelo is True and
                ' CxCContabilizaAutomatica is on.
                If seCancelo AndAlso _GeneralConfig.CxCContabilizaAutomatica Then

                    Folio = _ComprobanteInfo.FolioSeries

                    _Serie = New CLS_SerieInfo
                    _Serie = (New CLS_SerieBAL).GetSeriesBySerie(Folio)


                    If _GeneralConfig Is Nothing Then
                        _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()
                    End If

                    Dim _OpBal As New CLS_OperacionBAL

                    ' Without a UUID the operation is found from the series, its BookId and the
                    ' first payment's OperacionId; with a UUID it is found by the UUID.
                    If _ComprobanteInfo.UUID = String.Empty Then
                        _Operacion = _OpBal.GetOperacionByComprobante(_Serie, _Serie.BookId, _Pago(0).OperacionId)
                    Else
                        _Operacion = _OpBal.GetOperacionPolizaCXCByUUID(_Serie, _ComprobanteInfo.UUID)
                    End If

                    If _Operacion IsNot Nothing Then
                        Dim FolPol As String = String.Empty

                        ' A cancellation entry is generated only when cxcFolioPolizaCanc is empty
                        ' or equals the p.a(-2138058194) value; any other folio counts as already
                        ' posted and is shown instead.
                        If String.IsNullOrEmpty(_Operacion.cxcFolioPolizaCanc) OrElse _Operacion.cxcFolioPolizaCanc = p.a(-2138058194) Then


                            Select Case _GeneralConfig.idCxCProcesoDeContabilizacion

                                Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.[Default]
                                    ' A client of 0 and a Nothing table are passed here. The
                                    ' FechaAlta overload passes the client and dtFacturasAux instead.
                                    FolPol = _PagosBAL.GenerarPolizaPagoMulti(_Pago, True, 0, Nothing, Date.MinValue)
                                Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.ALDEVIA
                                    ' ALDEVIA posts one entry per payment; each call overwrites
                                    ' FolPol, so only the last payment's folio is stored.
                                    For Each _pagoP As Complementos.CLS_Pago In _Pago
                                        FolPol = _PagosBAL.GenerarPolizaPago_Aldevia(_pagoP, True)
                                    Next

                                ' SORDO_PRIVIRIO runs no call here; FolPol stays String.Empty and
                                ' that empty value is what gets stored below.
                                Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.SORDO_PRIVIRIO

                                ' Any setting not named above is handled the same way as Default.
                                Case Else
                                    FolPol = _PagosBAL.GenerarPolizaPagoMulti(_Pago, True, 0, Nothing, Date.MinValue)

                            End Select

                            _Operacion.cxcFolioPolizaCanc = FolPol

                            ' UpdateFolioPolizaCXC writes the folio chosen above back to the
                            ' operation, with True as its second argument.
                            _OpBal.UpdateFolioPolizaCXC(_Operacion, True)
                        Else
                            If Pregunta Then
                                MessageBox.Show(p.a(-2138049394) & _Operacion.cxcFolioPolizaCanc, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138049212), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                End If
                '' Enviar a Guardata si es que la configuracion esta activa
                If seCancelo AndAlso Not String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    ' The Guardata send needs seCancelo, a UUID, a loaded configuration, an
                    ' IdGuardataProject above 0 and IsAutomaticSending2Guardata.
                    If Not _GeneralConfig Is Nothing AndAlso _GeneralConfig.IdGuardataProject > 0 AndAlso _GeneralConfig.IsAutomaticSending2Guardata Then
                        Dim mylicenseService As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                        ' The project is looked up locally first; the license service is asked
                        ' only when GetProjectFromSys returns Nothing.
                        mylicenseService.LicenseServiceActive()
                        Dim LProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()).GetProjectFromSys(_GeneralConfig.IdGuardataProject)
                        If LProject Is Nothing Then
                            LProject = mylicenseService.GetProject(_GeneralConfig.IdGuardataProject)
                        End If
                        ' The connection string is built from the project's server, user, password
                        ' and database and stays local; the connectionstring field is not touched.
                        Dim _ConnectionString As String = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(LProject.EbookServer, LProject.EbookUser, LProject.EbookPassword, LProject.EbookDatabase)
                        Dim EbookIo As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore()
                        Dim _Interface2Guardata As New CLS_Interface2Guardata()
                        Dim SpSplashScreen As SplashScreenManager
                        Dim rowsAffected As Integer = 0

                        ' A failed archive send is shown, and the acknowledgement step
                        ' below still runs.
                        Try
                            SpSplashScreen = New SplashScreenManager()
                            _Interface2Guardata.StartCancelacion(_ComprobanteInfo.UUID, _ConnectionString, SpSplashScreen, p.a(-2138059454), rowsAffected)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                End If


                ' The acknowledgement is sent only after a positive resultado, with
                ' IsAutoSendAcuse on and a document Id above 0. The document is reloaded first so
                ' AcuseCancelado reflects the cancellation just made.
                If resultado > 0 AndAlso _GeneralConfig.IsAutoSendAcuse AndAlso Not _ComprobanteInfo Is Nothing AndAlso _ComprobanteInfo.Id > 0 Then
                    _ComprobanteInfo = _ComprobanteBal.GetComprobante(_ComprobanteInfo)
                    If Not IsDBNull(_ComprobanteInfo.AcuseCancelado) Then
                        If _ComprobanteInfo.AcuseCancelado <> String.Empty Then
                            'enviar Acuse por Email
                            Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL

                            ' Num_Doc is passed as given, with the same empty strings and False
                            ' flags that EvioPagoF uses.
                            _RecepcionPagos.EnvioCorreoPago(Num_Doc, String.Empty, False, False, False, String.Empty, String.Empty)
                        End If
                    End If
                End If

            Else
                ' Shown whatever the value of Pregunta.
                MessageBox.Show(p.a(-2138049221), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Obtiene las Operaciones como 
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetOperations(ByVal ID As Integer) As List(Of CLS_OperacionInfo)


        ' Builds the operations linked to a payment. PagoActual returns one row, but the loop
        ' walks every row of that row's table, so all rows returned together are used, in table
        ' order.
        Dim serieBal As New CLS_SerieBAL
        Dim comprobanteBal As New Facturak.BusinessLayer.CLS_ComprobanteBAL
        Dim operacionBal As New CLS_OperacionBAL
        Dim foliosInfo As List(Of CLS_OperacionInfo) = New List(Of CLS_OperacionInfo)

        Dim _dr As DataRow = New Complementos.CLS_RecepcionPagosBAL().PagoActual(ID)
        For Each drp As DataRow In _dr.Table.Rows
            ' Each row gives three values, from columns named by p.a: the document id, its book id
            ' and the series text.
            Dim _operacioncitart As Integer = drp(p.a(-2138058595))
            Dim bookido As Integer = drp(p.a(-2138049051))
            Dim folio As String = String.Empty

            folio = drp(p.a(-2138049040)).ToString

            Dim serie As CLS_SerieInfo = New CLS_SerieInfo
            Dim compInfo As CLS_ComprobanteInfo = New CLS_ComprobanteInfo

            ' The series comes from the row's series text, while the operation's book id and id
            ' come from the document loaded below.
            serie = serieBal.GetSeriesBySerie(folio)

            compInfo.Id = _operacioncitart
            compInfo.ComprobanteBookId = bookido

            compInfo = comprobanteBal.GetComprobante(compInfo)

            ' A Nothing result from GetOperacionByComprobante is still added, so the list length
            ' equals the number of rows walked; callers only test Count > 0.
            foliosInfo.Add(operacionBal.GetOperacionByComprobante(serie, compInfo.OperationBookId, compInfo.OperationId))
        Next

        Return foliosInfo
    End Function

    ''' <summary>
    ''' Stamps one payment: confirm, load the configuration into gGeneralConfig, make sure
    ''' gSinfConnectionString is set, collect the operations, then call TimbrarPagoOASIS or
    ''' TimbrarPago.
    ''' </summary>
    Public Sub TimbradoPagos(ByVal idPAG As String)
        If idPAG.Contains(p.a(-2138048371)) Then
            MsgBox(p.a(-2138049086))
        Else
            If MessageBox.Show(String.Format(p.a(-2138049099), idPAG), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim idFact As Integer = CInt(idPAG)
                Try
                    Dim _GeneralConfigBal As CLS_GeneralConfigBAL
                    Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
                    _GeneralConfigBal = New CLS_GeneralConfigBAL()
                    _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()
                    ' gGeneralConfig is global, so this assignment also changes what later calls
                    ' read, such as the file naming in the PDF exports.
                    gGeneralConfig = _GeneralConfig
                    If gGeneralConfig Is Nothing Then
                        ' A missing configuration becomes an exception, which the Catch below
                        ' shows as a message.
                        Throw New Exception(p.a(-2138048912))
                    Else
                        If String.IsNullOrEmpty(gSinfConnectionString) Then
                            GetSinfConnectionString()
                        End If
                    End If

                    Dim NumFac As Integer
                    Dim recp As CLS_RecepcionPagos

                    NumFac = idFact
                    recp = New CLS_RecepcionPagos
                    Dim operations As List(Of CLS_OperacionInfo)

                    operations = GetOperations(NumFac)

                    Dim ope As CLS_OperacionInfo = Nothing

                    ' A TipoPagoClientes other than 0 picks TimbrarPagoOASIS, 0 picks TimbrarPago.
                    ' Either call runs only when at least one operation was found.
                    If gGeneralConfig.TipoPagoClientes <> 0 Then
                        If operations IsNot Nothing AndAlso operations.Count > 0 AndAlso recp.TimbrarPagoOASIS(operations, ope, NumFac) Then
                            ' ope starts as Nothing and is examined after the stamping call; the
                            ' message adds series and folio through the p.a(-2138048974) format. A
                            ' False result or an empty list shows no message.
                            Dim dato As String = IIf(ope IsNot Nothing, String.Format(p.a(-2138048974), ope.FolioSerie, ope.FolioNumber), String.Empty)
                            MessageBox.Show(String.Format(p.a(-2138049004), dato), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If operations IsNot Nothing AndAlso operations.Count > 0 AndAlso recp.TimbrarPago(operations, ope, NumFac) Then
                            Dim dato As String = IIf(ope IsNot Nothing, String.Format(p.a(-2138048974), ope.FolioSerie, ope.FolioNumber), String.Empty)
                            MessageBox.Show(String.Format(p.a(-2138049004), dato), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If


                Catch ex As Exception
                    ' If(ex.Message, String.Empty) passes an empty string when Message is Nothing.
                    MessageBox.Show(If(ex.Message, String.Empty))
                End Try
            Else
                MsgBox(p.a(-2138048827))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Previews a payment found by number and FechaAlta. Unlike the overload without a date, a
    ''' document without a UUID is refused with a message, and the number given to the preview is
    ''' the payment found by GetComplementoByNumDocP rather than idPAG.
    ''' </summary>
    Public Sub ViewReport(ByVal idPAG As Integer, ByVal FechaAlta As Date)
        Dim _compBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim _compania As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        Dim _ComprobanteInfo As New CLS_ComprobanteInfo
        Dim _ComprobanteBAL As New CLS_ComprobanteBAL

        Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL

        Dim arlist As New ArrayList

        arlist.Add(idPAG)
        _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByNum_DocFecha(CStr(idPAG), FechaAlta)
        If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
            MessageBox.Show(String.Format(p.a(-2138048804), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If _ComprobanteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
            _ComprobanteBAL.Save(_ComprobanteInfo, Date.MinValue)
        End If
        ' The result is an Object; CInt at the preview call converts it, so it must hold a whole
        ' number or numeric text.
        Dim _Pago As Object = _RecepcionPagos.GetComplementoByNumDocP(idPAG, _ComprobanteInfo.ComprobanteBookId)
        'ojo no colocar letra en el RFC
        _compania = _compBAL.GetCompaniaInfo()
        If _ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            _ComprobanteInfo.FolioSeries = p.a(-2138048117)
        End If

        CLS_FacturaPreview.ShowPreviewSelector(_ComprobanteInfo, CInt(_Pago))

    End Sub

    Public Sub ViewXML(ByVal idRet As String, ByVal FechaAlta As Date)
        ' Shows the XML of a payment found through CLS_ComprobanteBAL by number and FechaAlta; the
        ' list check and parse work as in the overload without a date.
        If idRet.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138048363), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else

            Dim idRec As Object
            idRec = Integer.Parse(idRet)
            If idRec > 0 Then
                Dim _RecepcionPagosDao As New DataLayer.Complementos.CLS_RecepcionPagosDAO
                Dim _ComprobanteInfo As New CLS_ComprobanteInfo

                _ComprobanteInfo = (New CLS_ComprobanteBAL).GetComprobanteByNum_DocFecha(idRet, FechaAlta)
                ' A missing UUID shows a message but does not return; the dialog check below also
                ' requires a UUID, so nothing more is shown.
                If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    MessageBox.Show(String.Format(p.a(-2138048804), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If Not _ComprobanteInfo Is Nothing AndAlso Not String.IsNullOrEmpty(_ComprobanteInfo.CFDXML) AndAlso Not String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    Using frm As New xFEC750010(_ComprobanteInfo)
                        frm.ShowDialog()
                    End Using
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same rendering path as the one-argument Export2PDF, but documents are found by number and
    ''' FechaAlta, those without a UUID are skipped and counted, and the report parameter receives
    ''' the payment value from GetComplementoByNumDocP.
    ''' </summary>
    Public Sub Export2PDF(ByVal idPAG As String, ByVal FechaAlta As Date)
        If MessageBox.Show(p.a(-2138062301), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim Completo As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim counter As Integer
            Dim IDComp() As Integer
            Dim _ComprobanteBAL As CLS_ComprobanteBAL
            Dim _ComprobanteReporteBAL As CLS_ComprobanteBAL
            Dim j As Integer
            Dim dfdo As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim _frm As New FolderBrowserDialog
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim _PrintTemplateInfo As CLS_PrintTemplateInfo
            Dim ts As String = _frm.SelectedPath
            Dim facturasnotimbradas As Integer = 0
            Dim facturastimbradas As Integer = 0
            If idPAG.Contains(p.a(-2138048371)) Then
                Dim Ids() As String = idPAG.Split(",")
                ReDim IDComp(Ids.Length - 1)
                For j = 0 To Ids.Length - 1
                    IDComp(j) = Integer.Parse(Ids(j))
                Next
            Else
                ReDim IDComp(0)
                IDComp(0) = Integer.Parse(idPAG)
            End If
            Dim _ComprobanteInfo As New CLS_ComprobanteInfo
            _ComprobanteBAL = New CLS_ComprobanteBAL
            Dim _PagosBAL As New Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New Complementos.CLS_Pago
            Dim arlist As ArrayList

            For counter = 0 To IDComp.Length - 1
                arlist = New ArrayList

                _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByNum_DocFecha(CStr(IDComp(counter)), FechaAlta)
                ' No UUID: counted in facturasnotimbradas and skipped with no other lookup or
                ' save.
                If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    facturasnotimbradas = facturasnotimbradas + 1
                Else
                    If _ComprobanteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
                        _ComprobanteBAL.Save(_ComprobanteInfo, Date.MinValue)
                    End If
                    Dim _Pagos As Object = _PagosBAL.GetComplementoByNumDocP(IDComp(counter), _ComprobanteInfo.ComprobanteBookId)
                    'obtener impresion de informacion fiscal
                    Try
                        _PrintTemplateInfo = _ComprobanteBAL.GetComprobantePrintRule(_ComprobanteInfo)
                        Dim _Serie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(_ComprobanteInfo.FolioSeries)
                        Dim _FactTipoInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(_ComprobanteInfo.OperationType)
                        Dim _reportType As CLS_TipoComprobanteInfo.eReportsDefault = Nothing
                        If Not _FactTipoInfo Is Nothing Then
                            _reportType = _FactTipoInfo.ReportType
                        End If

                        If Not _PrintTemplateInfo Is Nothing Then
                            _reportType = _PrintTemplateInfo.ReportType
                        End If

                        _ComprobanteReporteBAL = New CLS_ComprobanteBAL

                        Dim _Report As DataSet = _ComprobanteReporteBAL.GetReportDataSource(_ComprobanteInfo, _Serie)

                        Dim rptname As String = String.Empty
                        If Not _PrintTemplateInfo Is Nothing Then
                            Dim _PrintTemplateBAL As New CLS_PrintTemplateBAL
                            rptname = gSystemConfig.TempDirectory + _PrintTemplateBAL.LookForRPTPublished(_PrintTemplateInfo)
                        Else
                            rptname = gSystemConfig.TempDirectory + _ComprobanteReporteBAL.LookForRPTPublished(_ComprobanteInfo)
                        End If

                        Dim lastRptName As String = String.Empty

                        If _ComprobanteReporteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
                            MessageBox.Show(p.a(-2138048106))
                        End If

                        Dim param As Hashtable
                        param = New Hashtable
                        param.Add(p.a(-2138047893), _Pagos)
                        Completo = CLS_Report.LoadRPT(rptname, param)
                        _ComprobanteBAL.LoadQRCodeParameters(Completo, _ComprobanteInfo)

                        'SE AGREGA VALIDACION PARA EL NOMBRE DEL ARCHIVO
                        If Not gGeneralConfig Is Nothing Then
                            If gGeneralConfig.FormatOutputName.Trim() <> String.Empty Then

                                lastRptName = String.Format(p.a(-2138062097), _ComprobanteReporteBAL.GetComprobanteOutputFileName(_ComprobanteInfo))

                            Else
                                lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)
                            End If
                        Else

                            lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)

                        End If

                        dfdo = New CrystalDecisions.Shared.DiskFileDestinationOptions
                        dfdo.DiskFileName = String.Format(p.a(-2138056882), ts, lastRptName)

                        Completo.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                        Completo.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                        Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        Completo.ExportOptions.DestinationOptions = dfdo
                        Completo.Export()
                        dfdo = Nothing
                        ' Counted only after Export returns; a failure jumps to Catch first and is
                        ' counted in neither total. For 5 ids where 2 lack a UUID and 1 fails, the
                        ' final message reports 2 exported and 2 not stamped.
                        facturastimbradas = facturastimbradas + 1

                    Catch ex As Exception
                        MessageBox.Show(String.Format(p.a(-2138047925), ex.Message))
                    Finally
                        If Completo IsNot Nothing Then Completo.Dispose()
                        Completo = Nothing
                    End Try
                End If

            Next
            MessageBox.Show(p.a(-2138048885) & ts & p.a(-2138048644) & facturastimbradas & p.a(-2138048697) & facturasnotimbradas, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Exports each id with ExportToXML2, passing FechaAlta, and counts exported and not exported
    ''' ids for the closing message.
    ''' </summary>
    Public Sub Export2XML(ByVal idRet As String, ByVal FechaAlta As Date)
        If MessageBox.Show(p.a(-2138048026), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim i As Integer
            Dim ids() As Integer
            Dim counter As Integer
            Dim noExportados As Integer = 0
            Dim exportados As Integer = 0
            Dim _frm As New FolderBrowserDialog
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim ArrId() As String
            Dim path As String = _frm.SelectedPath
            Dim _ReportBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _RecepcionPagos As Complementos.CLS_RecepcionPagosBAL
            If idRet.Contains(p.a(-2138048371)) Then
                ArrId = idRet.Split(",")
                ReDim ids(ArrId.Length - 1)
                For i = 0 To ArrId.Length - 1
                    ids(i) = Integer.Parse(ArrId(i))
                Next
            Else
                ReDim ids(0)
                ids(0) = Integer.Parse(idRet)
            End If
            _ReportBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            _RecepcionPagos = New Complementos.CLS_RecepcionPagosBAL
            For counter = 0 To ids.Length - 1
                ' An empty or Nothing return from ExportToXML2 counts as not exported, anything
                ' else as exported. With two ids returning a path and an empty string, the message
                ' shows 1 and 1.
                If String.IsNullOrEmpty(_RecepcionPagos.ExportToXML2(ids(counter), path, FechaAlta)) Then
                    noExportados = noExportados + 1
                Else
                    exportados = exportados + 1
                End If
            Next
            MessageBox.Show(p.a(-2138048722) & path & p.a(-2138048644) & exportados & p.a(-2138048541) & noExportados, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as SuprimirPago(idPAG, Pregunta), with FechaAlta passed on to the business layer's
    ''' three-argument SuprimirPago.
    ''' </summary>
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal Pregunta As Boolean, ByVal FechaAlta As Date)

        Dim result As DialogResult = DialogResult.Yes
        If idPAG.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138047836), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Pregunta Then
                result = MessageBox.Show(String.Format(p.a(-2138047694), idPAG), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
        Else
            If result = Windows.Forms.DialogResult.Yes Then
                Dim idFac As Integer
                idFac = CInt(idPAG)

                Dim _ReportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _RecepcionPagoBal As New Complementos.CLS_RecepcionPagosBAL
                _RecepcionPagoBal.SuprimirPago(idFac, Pregunta, FechaAlta)
            ElseIf Pregunta Then
                MsgBox(p.a(-2138047719))
            End If
        End If

    End Sub

    ''' <summary>
    ''' E-mails each payment found by number and FechaAlta that has a UUID, and reports sent and
    ''' not-sent counts.
    ''' </summary>
    Public Sub EvioPagoF(ByVal idPAG As String, ByVal FechaAlta As Date)
        Try
            Dim noEnviados As Integer = 0
            Dim enviados As Integer = 0
            Dim counter As Integer
            Dim IdsPago() As Integer

            ' Parsing happens before the question, so a bad id reaches the Catch and is shown
            ' before anything is asked.
            If idPAG.Contains(p.a(-2138048371)) Then
                Dim Ids() As String = idPAG.Split(",")
                ReDim IdsPago(Ids.Length - 1)
                For counter = 0 To Ids.Length - 1
                    IdsPago(counter) = Integer.Parse(Ids(counter))
                Next
            Else
                ReDim IdsPago(0)
                IdsPago(0) = Integer.Parse(idPAG)
            End If

            ' Here the question shows the number of ids, not the text typed.
            If MessageBox.Show(String.Format(p.a(-2138060799), IdsPago.Length), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim unSoloPago As Boolean = False
                Dim _ReportBAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _ComprobanteInfo As CLS_ComprobanteInfo
                Dim _EstuderConfig As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL
                _ComprobanteInfo = New CLS_ComprobanteInfo
                Dim _ComprobanteBAL As New CLS_ComprobanteBAL
                _EstuderConfig = New CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                _EstuderConfig = (New CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration).GetConfig()

                ' Sending needs an SmtpLogin that is not empty and differs from the
                ' p.a(-2138048566) value; otherwise nothing is sent and the p.a(-2138050447)
                ' message is shown.
                If _EstuderConfig.SmtpLogin <> p.a(-2138048566) And Not String.IsNullOrEmpty(_EstuderConfig.SmtpLogin) Then
                    For i = 0 To IdsPago.Length - 1
                        _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByNum_DocFecha(CStr(IdsPago(i)), FechaAlta)
                        If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                            noEnviados = noEnviados + 1
                        Else
                            ' unSoloPago is True only when exactly one id was given; it is the
                            ' fifth argument of EnvioCorreoPago.
                            If IdsPago.Length = 1 Then
                                unSoloPago = True
                            Else
                                unSoloPago = False
                            End If
                            ' Folio is the payment number for this document; CInt converts it for
                            ' the mail call.
                            Dim Folio As Object = _RecepcionPagos.GetComplementoByNumDocP(IdsPago(i), _ComprobanteInfo.ComprobanteBookId)
                            ' Only a return of exactly 1 counts as sent; 0, 2 or any other value
                            ' goes to noEnviados. With three ids where one has no UUID and the
                            ' others return 1 and 0, the message reads 1 sent and 2 not sent.
                            If _RecepcionPagos.EnvioCorreoPago(CInt(Folio), String.Empty, False, False, unSoloPago, String.Empty, String.Empty) = 1 Then
                                enviados = enviados + 1
                            Else
                                noEnviados = noEnviados + 1
                            End If
                        End If
                    Next
                    MessageBox.Show(p.a(-2138048601) & enviados & p.a(-2138048621) & noEnviados, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(p.a(-2138050447), p.a(-2138050518), MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show(p.a(-2138047994), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, p.a(-2138047942), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelar Pago
    ''' </summary>
    ''' <param name="Num_Doc"></param>
    ''' <remarks></remarks>
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal Pregunta As Boolean, ByVal FechaAlta As Date)

        ' Cancels a payment document found by number and FechaAlta. Before asking anything it
        ' checks the live status and the stored cancellation state, either of which can end the
        ' call. It then fills dtFacturasAux with the invoices related to the first payment, takes
        ' the reason, cancels, and posts the accounting entry using that table.
        Dim _ComprobanteInfo As New CLS_ComprobanteInfo

        If Num_Doc.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138047504), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim _Operacion As CLS_OperacionInfo
        Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
        Dim resultado As Integer
        Dim _ComprobanteBal As New CLS_ComprobanteBAL
        Dim _Pago As List(Of Complementos.CLS_Pago)
        Dim _OpBal As CLS_OperacionBAL
        Dim FolPol As String
        Dim _PagosBAL As New Complementos.CLS_RecepcionPagosBAL
        _Pago = New List(Of Complementos.CLS_Pago)
        Dim _Serie As CLS_SerieInfo
        Dim ClienteId As Integer = 0
        Dim Resp As DialogResult = DialogResult.Yes

        _ComprobanteInfo = _ComprobanteBal.GetComprobanteByNum_DocFecha(Num_Doc, FechaAlta)

        ' GetCfdiStatus is called even for a document with no UUID; that case is only stopped
        ' after dtFacturasAux is created.
        Dim CFDStatus As CLS_CfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(_ComprobanteInfo.EmisorRFC,
                                                                              _ComprobanteInfo.ReceptorRfc,
                                                                              _ComprobanteInfo.Total,
                                                                              _ComprobanteInfo.UUID)
        CLS_CancelacionCFDI.GetEnumEstatusCancelacion(CFDStatus.EstatusCancelacion)
        Dim EsCancelable As CLS_ComprobanteInfo.eEsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(CFDStatus.EsCancelable)

        ' This check reads the global gGeneralConfig, not the configuration loaded later in this
        ' method.
        If CFDStatus.Estado = p.a(-2138050497) AndAlso gGeneralConfig.CFDIEnProduccion Then
            MessageBox.Show(String.Format(p.a(-2138050541), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' For CancelableConSustitucion the user is asked first; any answer but Yes ends the call,
        ' and a Yes stays in Resp.
        If EsCancelable = CLS_ComprobanteInfo.eEsCancelable.CancelableConSustitucion Then
            'Si es cancelacion con sustitucion y no se desea continuar salir de este punto
            Resp = MessageBox.Show(String.Format(p.a(-2138050385), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber), p.a(-2138056486), MessageBoxButtons.YesNo, MessageBoxIcon.Information)

            If Resp <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

        End If

        ' EstatusCancelacion is read from the stored document, not from CFDStatus.
        If _ComprobanteInfo.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoHaciaSAT Then
            MessageBox.Show(String.Format(p.a(-2138050089), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' dtFacturasAux is rebuilt here, before the related invoices are added and before the Default
        ' accounting case passes it to GenerarPolizaPagoMulti. It is a class field, so
        ' creating a new table drops any rows left by an earlier call on the same instance.
        createTableAuxPago()

        ' Unstamped documents stop here. dtFacturasAux has already been created at this point, but no
        ' payment has been loaded yet.
        If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
            MessageBox.Show(p.a(-2138049948) & _ComprobanteInfo.FolioSeries & p.a(-2138049932) & _ComprobanteInfo.FolioNumber & p.a(-2138049922), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Payments are found by the document's Id and ComprobanteBookId; _Pago(0) is read below,
        ' so at least one payment has to come back.
        _Pago = _PagosBAL.GetComplementoByNumDocMulti(_ComprobanteInfo.Id, _ComprobanteInfo.ComprobanteBookId)

        ' Only the first payment's related invoices are added to dtFacturasAux, in the order that payment
        ' lists them. Each one is looked up by series and folio before it is added.
        For Each facturas As Complementos.CLS_DoctoRelacionado In _Pago(0).Documentos
            Dim Doc As New CLS_ComprobanteInfo
            Doc = _ComprobanteBal.GetComprobanteBySerieFolio(facturas.Serie, facturas.Folio)
            AddFactAux(Doc)
        Next

        ' With Pregunta False no question is asked and Resp is still Yes, either from its initial
        ' value or from the substitution question, which only lets a Yes through.
        If Pregunta Then
            Resp = MessageBox.Show(String.Format(p.a(-2138049422) &
                                                 _ComprobanteInfo.FolioSeries &
                                                 p.a(-2138061759) &
                                                 _ComprobanteInfo.FolioNumber &
                                                 p.a(-2138061746)), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If

        If Resp = Windows.Forms.DialogResult.Yes Then
            resultado = 0
            ' The reason form is shown here without OnlyBySustitution being set.
            Dim formMotiv As New Forms.xFEC830010()
            Dim MotivoCacelacion As String
            Dim UUID As String
            Try
                If formMotiv.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    MotivoCacelacion = formMotiv.MotivoCancelacion
                    UUID = formMotiv.UUID
                Else
                    MessageBox.Show(p.a(-2138049499), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            Finally
                formMotiv.Dispose()
            End Try

            'Validamos si el comprobante está previamente cancelado
            If _ComprobanteInfo.IsCancelled Then
                ' As in the overload without a date, only three Version values lead any further;
                ' the branches below follow the same rules for isCancelledSAT, the retry and the
                ' messages.
                If _ComprobanteInfo.Version = p.a(-2138058489) OrElse _ComprobanteInfo.Version = p.a(-2138061796) OrElse _ComprobanteInfo.Version = p.a(-2138058479) Then
                    'Cambio para que los comprobantes Cancelados NO enviaran el comprobante para cancelar 
                    If _ComprobanteInfo.isCancelledSAT Then
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138061584) &
                                            _ComprobanteInfo.FolioSeries &
                                            p.a(-2138061759) &
                                            _ComprobanteInfo.FolioNumber &
                                            p.a(-2138061611), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        CLS_ComprobanteBAL.SetCanceloDocumento(True)
                    Else
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138061584) &
                                            _ComprobanteInfo.FolioSeries &
                                            p.a(-2138061759) &
                                            _ComprobanteInfo.FolioNumber &
                                            p.a(-2138061665), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        CLS_ComprobanteBAL.SetCanceloDocumento(True)

                        resultado = _ComprobanteBal.CancelaCFDIRetry(_ComprobanteInfo, MotivoCacelacion, UUID, True)
                        If resultado > 0 Then
                            If Pregunta Then
                                MessageBox.Show(p.a(-2138061510), p.a(-2138060668), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                        If resultado = 0 AndAlso String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                            If Pregunta Then
                                MessageBox.Show(p.a(-2138049306) &
                                                _ComprobanteInfo.FolioSeries &
                                                p.a(-2138061759) &
                                                _ComprobanteInfo.FolioNumber &
                                                p.a(-2138049342), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                Else
                    If Pregunta Then
                        MessageBox.Show(p.a(-2138061323) &
                                        _ComprobanteInfo.FolioSeries &
                                        p.a(-2138061759) &
                                        _ComprobanteInfo.FolioNumber &
                                        p.a(-2138061353), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Else
                resultado = _ComprobanteBal.CancelaComprobante(_ComprobanteInfo, MotivoCacelacion, UUID, True)
                If resultado > 0 Then
                    If Pregunta Then
                        MessageBox.Show(p.a(-2138049306) &
                                        _ComprobanteInfo.FolioSeries &
                                        p.a(-2138061759) &
                                        _ComprobanteInfo.FolioNumber &
                                        p.a(-2138049359), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

                If resultado = 0 AndAlso String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    If Pregunta Then
                        MessageBox.Show(p.a(-2138049306) &
                                        _ComprobanteInfo.FolioSeries &
                                        p.a(-2138061759) &
                                        _ComprobanteInfo.FolioNumber &
                                        p.a(-2138049359), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            ''Obteniendo Cliente
            If _ComprobanteInfo.IDCliente > 0 Then
                ' An IDCliente of 0 or below leaves ClienteId at 0, and that is the client passed
                ' to GenerarPolizaPagoMulti.
                ClienteId = _ComprobanteInfo.IDCliente
            End If

            Dim _CLS_Invoices As CLS_Invoices = New CLS_Invoices
            Dim seCancelo As Boolean = _CLS_Invoices.GetSeCancelo()

            Dim _GeneralConfigBal As New CLS_GeneralConfigBAL()
            _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()

            ' In this overload accounting depends only on seCancelo; CxCContabilizaAutomatica is
            ' not read.
            If seCancelo Then

                Dim Folio As String = _ComprobanteInfo.FolioSeries

                _Serie = New CLS_SerieInfo
                _Serie = (New CLS_SerieBAL).GetSeriesBySerie(Folio)

                If _GeneralConfig Is Nothing Then
                    _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()
                End If

                _OpBal = New CLS_OperacionBAL

                If _ComprobanteInfo.UUID = String.Empty Then
                    _Operacion = _OpBal.GetOperacionByComprobante(_Serie, _Serie.BookId, _Pago(0).OperacionId)
                Else
                    _Operacion = _OpBal.GetOperacionPolizaCXCByUUID(_Serie, _ComprobanteInfo.UUID)
                End If

                If _Operacion IsNot Nothing Then
                    FolPol = String.Empty

                    ' Only an empty cxcFolioPolizaCanc triggers posting; any stored value is shown
                    ' as already posted.
                    If String.IsNullOrEmpty(_Operacion.cxcFolioPolizaCanc) Then

                        ' A setting that matches none of the three cases posts nothing and leaves
                        ' the operation unchanged.
                        Select Case _GeneralConfig.idCxCProcesoDeContabilizacion

                            Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.[Default]
                                ' The Default case posts one entry covering all payments,
                                ' passing dtFacturasAux, the client and the current time. The returned
                                ' folio is stored as the cancellation folio.
                                FolPol = _PagosBAL.GenerarPolizaPagoMulti(_Pago, True, ClienteId, dtFacturasAux, Date.Now)
                                _Operacion.cxcFolioPolizaCanc = FolPol
                                _OpBal.UpdateFolioPolizaCXC(_Operacion, True)

                            ' Each payment is posted and saved to the operation in turn, so after
                            ' the loop the operation holds the last payment's folio.
                            Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.ALDEVIA
                                For Each _pagoP As Complementos.CLS_Pago In _Pago
                                    FolPol = _PagosBAL.GenerarPolizaPago_Aldevia(_pagoP, True)
                                    _Operacion.cxcFolioPolizaCanc = FolPol
                                    _OpBal.UpdateFolioPolizaCXC(_Operacion, True)
                                Next

                            ' GenerarPolizaPagoCancela_SordoPrivirio receives the original
                            ' cxcFolioPoliza, and that same folio, not FolPol, is stored as the
                            ' cancellation folio.
                            Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eProcesoDeContabilizar.SORDO_PRIVIRIO
                                FolPol = _PagosBAL.GenerarPolizaPagoCancela_SordoPrivirio(_Operacion.cxcFolioPoliza)
                                _Operacion.cxcFolioPolizaCanc = _Operacion.cxcFolioPoliza
                                _OpBal.UpdateFolioPolizaCXC(_Operacion, True)

                        End Select
                    Else
                        If Pregunta Then
                            MessageBox.Show(p.a(-2138049394) & _Operacion.cxcFolioPolizaCanc, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    If Pregunta Then
                        MessageBox.Show(p.a(-2138049212), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            End If
            '' Enviar a Guardata si es que la configuracion esta activa
            If seCancelo AndAlso Not String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                If Not _GeneralConfig Is Nothing AndAlso _GeneralConfig.IdGuardataProject > 0 AndAlso _GeneralConfig.IsAutomaticSending2Guardata Then
                    Dim mylicenseService As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    mylicenseService.LicenseServiceActive()
                    Dim LProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()).GetProjectFromSys(_GeneralConfig.IdGuardataProject)
                    If LProject Is Nothing Then
                        LProject = mylicenseService.GetProject(_GeneralConfig.IdGuardataProject)
                    End If
                    Dim _ConnectionString As String = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(LProject.EbookServer, LProject.EbookUser, LProject.EbookPassword, LProject.EbookDatabase)
                    Dim EbookIo As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore()
                    Dim _Interface2Guardata As New CLS_Interface2Guardata()
                    Dim SpSplashScreen As SplashScreenManager
                    Dim rowsAffected As Integer = 0

                    ' Any failure of the archive send is shown, and the completed
                    ' cancellation and the acknowledgement step still go ahead.
                    Try
                        SpSplashScreen = New SplashScreenManager()
                        _Interface2Guardata.StartCancelacion(_ComprobanteInfo.UUID, _ConnectionString, SpSplashScreen, p.a(-2138059454), rowsAffected)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            End If


            ' Reloading through GetComprobante refreshes AcuseCancelado before it is tested.
            If resultado > 0 AndAlso _GeneralConfig.IsAutoSendAcuse AndAlso Not _ComprobanteInfo Is Nothing AndAlso _ComprobanteInfo.Id > 0 Then
                _ComprobanteInfo = _ComprobanteBal.GetComprobante(_ComprobanteInfo)
                If Not IsDBNull(_ComprobanteInfo.AcuseCancelado) Then
                    If _ComprobanteInfo.AcuseCancelado <> String.Empty Then
                        'enviar Acuse por Email
                        Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL

                        ' The payment number is looked up again from Num_Doc and the book id, and
                        ' converted with CInt before the mail call.
                        _RecepcionPagos.EnvioCorreoPago(CInt(_RecepcionPagos.GetComplementoByNumDocP(Num_Doc, _ComprobanteInfo.ComprobanteBookId)), String.Empty, False, False, False, String.Empty, String.Empty)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when LicenseSerial equals the p.a(-2138050024) value or ProjectCode converts to
    ''' 94646. Or evaluates both sides, so a ProjectCode that CDbl cannot convert throws even when
    ''' the serial matches; the Catch shows the error and the function ends without Return, giving
    ''' False.
    ''' </summary>
    Private Function EsLicenciaEspecial() As Boolean
        Try
            Dim licenseCode = PROCNASA.[GLOBAL].CONFIG.LicenseCode
            If PROCNASA.[GLOBAL].CONFIG.LicenseSerial = p.a(-2138050024) Or CDbl(PROCNASA.[GLOBAL].CONFIG.ProjectCode) = 94646 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            MessageBox.Show(p.a(-2138049806) & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stamps a payment found by number and FechaAlta. A document that already has a UUID stops
    ''' with a message. The number given to GetOperations and to the stamping calls is the payment
    ''' number from GetComplementoByNumDocP, not idPAG.
    ''' </summary>
    Public Sub TimbradoPagos(ByVal idPAG As String, ByVal FechaAlta As Date)
        If idPAG.Contains(p.a(-2138048371)) Then
            MsgBox(p.a(-2138049086))
        Else
            If MessageBox.Show(String.Format(p.a(-2138049839), idPAG), p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim idFact As Integer = CInt(idPAG)
                Try
                    Dim _RecepcionPagosBAL As New Complementos.CLS_RecepcionPagosBAL
                    Dim _ComprobanteBAL As New CLS_ComprobanteBAL
                    Dim _ComprobanteInfo As New CLS_ComprobanteInfo

                    _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByNum_DocFecha(CStr(idFact), FechaAlta)
                    ' Folio is read before the UUID test; both rest on the same lookup by number
                    ' and date.
                    Dim Folio As Object = _RecepcionPagosBAL.GetComplementoByNumDocP(idFact, _ComprobanteInfo.ComprobanteBookId)
                    If Not String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                        MsgBox(p.a(-2138049915))
                        Exit Sub
                    End If

                    Dim _GeneralConfigBal As CLS_GeneralConfigBAL
                    Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
                    _GeneralConfigBal = New CLS_GeneralConfigBAL()
                    _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()
                    gGeneralConfig = _GeneralConfig
                    If gGeneralConfig Is Nothing Then
                        Throw New Exception(p.a(-2138048912))
                    Else
                        If String.IsNullOrEmpty(gSinfConnectionString) Then
                            GetSinfConnectionString()
                        End If
                    End If

                    Dim NumFac As Integer
                    Dim recp As CLS_RecepcionPagos

                    ' CInt(Folio) needs a numeric value; Nothing converts to 0, and a non-numeric
                    ' value throws into the Catch below.
                    NumFac = CInt(Folio)
                    recp = New CLS_RecepcionPagos
                    Dim operations As List(Of CLS_OperacionInfo)

                    operations = GetOperations(NumFac)

                    Dim ope As CLS_OperacionInfo = Nothing

                    If gGeneralConfig.TipoPagoClientes <> 0 Then
                        If operations IsNot Nothing AndAlso operations.Count > 0 AndAlso recp.TimbrarPagoOASIS(operations, ope, NumFac) Then
                            Dim dato As String = IIf(ope IsNot Nothing, String.Format(p.a(-2138048974), ope.FolioSerie, ope.FolioNumber), String.Empty)
                            MessageBox.Show(String.Format(p.a(-2138049004), dato), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If operations IsNot Nothing AndAlso operations.Count > 0 AndAlso recp.TimbrarPago(operations, ope, NumFac) Then
                            Dim dato As String = IIf(ope IsNot Nothing, String.Format(p.a(-2138048974), ope.FolioSerie, ope.FolioNumber), String.Empty)
                            MessageBox.Show(String.Format(p.a(-2138049004), dato), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If


                Catch ex As Exception
                    MessageBox.Show(If(ex.Message, String.Empty))
                End Try
            Else
                MsgBox(p.a(-2138048827))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Crea la tabla Auxiliar de Facturas
    ''' </summary>
    ''' <remarks></remarks>
    Sub createTableAuxPago()
        Try

            ' Each call starts with an empty table with four String columns. If creation
            ' fails, dtFacturasAux keeps its previous value and no message is shown.
            dtFacturasAux = New DataTable(p.a(-2138049894))

            dtFacturasAux.Columns.Add(p.a(-2138057588), GetType(String))
            dtFacturasAux.Columns.Add(p.a(-2138057600), GetType(String))
            dtFacturasAux.Columns.Add(p.a(-2138049685), GetType(String))
            dtFacturasAux.Columns.Add(p.a(-2138049670), GetType(String))

        Catch ex As Exception
            'No hay que dar Feedback
        End Try
    End Sub

    ''' <summary>
    ''' Agrega a la Tabla Temporal los Pagos que se van incluyendo como Facturas
    ''' </summary>
    ''' <param name="Comp"></param>
    ''' <remarks></remarks>
    Sub AddFactAux(ByVal Comp As CLS_ComprobanteInfo)

        Try
            ' Values go in the column order set by createTableAuxPago: folio number, series,
            ' operation book id, operation id. Changing either side alone puts the data in the
            ' wrong columns. All four columns are String, so the ids are stored as text. Any
            ' failure, including dtFacturasAux still being Nothing, leaves the table unchanged and shows
            ' no message.
            dtFacturasAux.Rows.Add(Comp.FolioNumber, Comp.FolioSeries, Comp.OperationBookId, Comp.OperationId)
        Catch
            'No hay que dar Feedback
        End Try

    End Sub

    ''' <summary>
    ''' Exportar a Guardata
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Export2Guardata(ByVal NumDoc As String, ByVal UUID As String, ByVal RFC As String)


        ' Sends payments to Guardata as number and UUID pairs given by the caller. It needs a
        ' configuration with Id above 0 and an IdGuardataProject above 0; a config Id of 0 ends
        ' silently, a project id of 0 ends through the thrown message. It stores the project id
        ' and the connection string in this instance's fields, which Export2Guardata3 reads later.
        Dim mensaje As String = String.Empty
        Dim ejecutadas As Integer = 0
        Dim errores As Integer = 0
        Dim ArrDoc() As String
        Dim ArrUUID() As String
        Dim _CompaniaBAL As New CLS_CompaniaBAL
        Dim _Company As New CLS_CompaniaInfo

        Try

            Dim _GeneralConfigBal As CLS_GeneralConfigBAL
            Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

            _GeneralConfigBal = New CLS_GeneralConfigBAL()
            _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()

            _Company = _CompaniaBAL.GetCompaniaInfo()

            If Not _GeneralConfig Is Nothing AndAlso _GeneralConfig.Id > 0 Then

                If _GeneralConfig.IdGuardataProject > 0 Then

                    Me.IdGuardataProject = _GeneralConfig.IdGuardataProject

                    Dim mylicenseService As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    mylicenseService.LicenseServiceActive()

                    Dim LProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()).GetProjectFromSys(Me.IdGuardataProject)

                    If LProject Is Nothing Then
                        LProject = mylicenseService.GetProject(Me.IdGuardataProject)
                    End If

                    ' The connection string is stored in the connectionstring field, so it
                    ' outlives this call.
                    Me.connectionstring = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(LProject.EbookServer, LProject.EbookUser, LProject.EbookPassword, LProject.EbookDatabase)
                    Dim _Interface2Guardata As New CLS_Interface2Guardata


                    ' A project with Id 0 or below sends nothing and shows no count message.
                    If Not LProject Is Nothing AndAlso LProject.Id > 0 Then


                        If NumDoc.Contains(p.a(-2138048371)) Then
                            ArrDoc = NumDoc.Split(",")
                            ' Numbers and UUIDs are paired by position: the third number goes with
                            ' the third UUID. With three numbers and two UUIDs, the third access
                            ' throws IndexOutOfRangeException, which counts as one error while the
                            ' loop goes on.
                            ArrUUID = UUID.Split(",")

                            If (MessageBox.Show(String.Format(p.a(-2138049719), ArrDoc.Length), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes) Then
                                For counter As Integer = 0 To ArrDoc.Length - 1

                                    Try
                                        ' An empty UUID part counts as an error and that number is
                                        ' not sent.
                                        If Not String.IsNullOrEmpty(ArrUUID(counter)) Then
                                            ' The first argument is p.a(-2138049774) when RFC is
                                            ' given and differs from the company RFC, otherwise
                                            ' p.a(-2138059454). Save_Pago's return is added to
                                            ' ejecutadas, so its value, not the number of calls,
                                            ' sets the total.
                                            ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(RFC) AndAlso RFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, ArrDoc(counter), ArrUUID(counter))
                                        Else

                                            errores = errores + 1
                                        End If

                                    Catch ex As System.IndexOutOfRangeException
                                        ' Only IndexOutOfRangeException is caught per item; any
                                        ' other exception leaves the loop and is shown by the
                                        ' outer Catch, without the count message.
                                        errores = errores + 1
                                    End Try

                                Next

                            End If
                        Else
                            Dim res As DialogResult
                            ' A single number gets a different confirmation, and the whole UUID
                            ' argument is used as given.
                            res = MessageBox.Show(p.a(-2138049564), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If res = Windows.Forms.DialogResult.Yes Then
                                If Not String.IsNullOrEmpty(UUID) Then
                                    ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(RFC) AndAlso RFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, NumDoc, UUID)
                                Else
                                    errores = errores + 1
                                End If

                            End If
                        End If

                        If errores > 0 Then
                            mensaje = String.Format(p.a(-2138049626), errores)
                        End If

                        ' mensaje stays empty unless there were errors, in which case it carries
                        ' the error count through the p.a(-2138049626) format.
                        MessageBox.Show(String.Format(p.a(-2138051477), ejecutadas, p.a(-2138060675), mensaje), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                Else
                    Throw New Exception(p.a(-2138051496))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138051336), ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Exportar a Guardata
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Export2Guardata3(ByVal NumDoc As String, ByVal FechaAlta As Date)

        ' Sends each document's XML and its cancellation status to Guardata, found by number and
        ' FechaAlta. It does not load the project: the SendXMLtoGuardata helper gets the
        ' connectionstring field, which is String.Empty unless Export2Guardata, Export2Guardata2
        ' or Export2GuardataRECPAG already ran on this instance.
        Dim ArrDoc() As String
        Dim mensaje As String = String.Empty
        Dim ejecutadas As Integer = 0
        Dim errores As Integer = 0

        Dim _CompaniaBAL As New CLS_CompaniaBAL
        Dim _Company As New CLS_CompaniaInfo

        Dim _FacturaBal As New CLS_ComprobanteBAL
        Dim _FacturaInfo As New CLS_ComprobanteInfo

        Dim RecPagosBal As New Complementos.CLS_RecepcionPagosBAL


        Try

            Dim _GeneralConfigBal As CLS_GeneralConfigBAL
            Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

            _GeneralConfigBal = New CLS_GeneralConfigBAL()
            _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()

            _Company = _CompaniaBAL.GetCompaniaInfo()

            Dim _sendxml As New BusinessLayer.SendXMLtoGuardata With {.ConnectionString = connectionstring, .gGeneralConfig = _GeneralConfig}

            ' NumDoc is always split, without the marker test, so a single number gives one part
            ' and still goes through the count question.
            ArrDoc = NumDoc.Split(",")

            Dim res As DialogResult
            res = MessageBox.Show(String.Format(p.a(-2138049719), ArrDoc.Length), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If res = Windows.Forms.DialogResult.Yes Then
                ' _cmd uses the global gGuardataConnectionString, not the connectionstring field,
                ' and is shared by every UpdateComprobanteTable call in the loop.
                Dim _cmd As New PROCNASA.DataAccess.CLS_SqlCommandWithTransaction(gGuardataConnectionString)
                Dim _Interface2Guardata As New CLS_Interface2Guardata
                Dim AcuseEnviado As Boolean = True
                For counter As Integer = 0 To ArrDoc.Length - 1
                    Try
                        _FacturaInfo = _FacturaBal.GetComprobanteByNum_DocFecha(ArrDoc(counter), FechaAlta)
                        If Not String.IsNullOrEmpty(_FacturaInfo.UUID) Then
                            ' AcuseEnviado is reset for each document and turns False only after a
                            ' successful XML send, so a document adds at most 1 to ejecutadas: XML
                            ' sent gives 1 whatever the status send does, XML not sent but status
                            ' sent gives 1, and neither gives 0 without counting an error.
                            AcuseEnviado = True
                            If _sendxml.SendXML(_FacturaInfo.CFDXML) Then
                                ejecutadas = ejecutadas + 1
                                ' The table update follows only a successful SendXML; its second
                                ' argument depends on whether EmisorRFC is set and differs from
                                ' the company RFC.
                                _Interface2Guardata.UpdateComprobanteTable(_FacturaInfo, IIf(Not String.IsNullOrEmpty(_FacturaInfo.EmisorRFC) AndAlso _FacturaInfo.EmisorRFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), _cmd)
                                AcuseEnviado = False
                            End If

                            ' The status send runs for every document with a UUID, whether or not
                            ' its XML went through.
                            If _sendxml.SendIsEstatusCancelacion(_FacturaInfo.UUID, _FacturaInfo.AcuseCancelado, _FacturaInfo.IsCancelled) Then
                                If AcuseEnviado Then
                                    ejecutadas = ejecutadas + 1
                                End If
                            End If
                        Else
                            ' A document without a UUID counts as an error and nothing is sent for
                            ' it.
                            errores = errores + 1
                        End If
                    Catch ex As System.IndexOutOfRangeException
                        errores = errores + 1
                    End Try

                Next

                If errores > 0 Then
                    mensaje = String.Format(p.a(-2138049626), errores)
                End If

                MessageBox.Show(String.Format(p.a(-2138051477), ejecutadas, p.a(-2138060675), mensaje), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138051336), ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Exportar a Guardata
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Export2Guardata2(ByVal NumDoc As String, ByVal FechaAlta As Date)

        ' Like Export2Guardata, but the caller gives only numbers: each is looked up by number and
        ' FechaAlta, and the payment number from GetComplementoByNumDocP is sent with the
        ' document's own UUID. The first Save_Pago argument is chosen from the document's
        ' EmisorRFC instead of a caller's RFC.
        Dim ArrDoc() As String
        Dim mensaje As String = String.Empty
        Dim ejecutadas As Integer = 0
        Dim errores As Integer = 0

        Dim _CompaniaBAL As New CLS_CompaniaBAL
        Dim _Company As New CLS_CompaniaInfo

        Dim _FacturaBal As New CLS_ComprobanteBAL
        Dim _FacturaInfo As New CLS_ComprobanteInfo

        Dim RecPagosBal As New Complementos.CLS_RecepcionPagosBAL


        Try

            Dim _GeneralConfigBal As CLS_GeneralConfigBAL
            Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

            _GeneralConfigBal = New CLS_GeneralConfigBAL()
            _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()

            _Company = _CompaniaBAL.GetCompaniaInfo()

            If Not _GeneralConfig Is Nothing AndAlso _GeneralConfig.Id > 0 Then

                If _GeneralConfig.IdGuardataProject > 0 Then

                    Me.IdGuardataProject = _GeneralConfig.IdGuardataProject

                    Dim mylicenseService As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    mylicenseService.LicenseServiceActive()

                    Dim LProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()).GetProjectFromSys(Me.IdGuardataProject)

                    If LProject Is Nothing Then
                        LProject = mylicenseService.GetProject(Me.IdGuardataProject)
                    End If

                    Me.connectionstring = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(LProject.EbookServer, LProject.EbookUser, LProject.EbookPassword, LProject.EbookDatabase)
                    Dim _Interface2Guardata As New CLS_Interface2Guardata


                    If Not LProject Is Nothing AndAlso LProject.Id > 0 Then


                        If NumDoc.Contains(p.a(-2138048371)) Then
                            ArrDoc = NumDoc.Split(",")

                            Dim res As DialogResult
                            res = MessageBox.Show(String.Format(p.a(-2138049719), ArrDoc.Length), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If res = Windows.Forms.DialogResult.Yes Then
                                For counter As Integer = 0 To ArrDoc.Length - 1

                                    Try
                                        _FacturaInfo = _FacturaBal.GetComprobanteByNum_DocFecha(ArrDoc(counter), FechaAlta)
                                        Dim Folio As Object = RecPagosBal.GetComplementoByNumDocP(ArrDoc(counter), _FacturaInfo.ComprobanteBookId)
                                        If Not String.IsNullOrEmpty(_FacturaInfo.UUID) Then
                                            ' A document without a UUID counts as an error; for
                                            ' the rest, ejecutadas grows by Save_Pago's return.
                                            ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(_FacturaInfo.EmisorRFC) AndAlso _FacturaInfo.EmisorRFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, Folio, _FacturaInfo.UUID)

                                        Else

                                            errores = errores + 1
                                        End If

                                    Catch ex As System.IndexOutOfRangeException
                                        errores = errores + 1
                                    End Try

                                Next

                            End If
                        Else
                            Dim res As DialogResult
                            res = MessageBox.Show(p.a(-2138049564), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If res = Windows.Forms.DialogResult.Yes Then

                                _FacturaInfo = _FacturaBal.GetComprobanteByNum_DocFecha(NumDoc, FechaAlta)
                                Dim Folio As Object = RecPagosBal.GetComplementoByNumDocP(NumDoc, _FacturaInfo.ComprobanteBookId)
                                If Not String.IsNullOrEmpty(_FacturaInfo.UUID) Then
                                    ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(_FacturaInfo.EmisorRFC) AndAlso _FacturaInfo.EmisorRFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, Folio, _FacturaInfo.UUID)
                                Else
                                    errores = errores + 1
                                End If

                            End If
                        End If

                        If errores > 0 Then
                            mensaje = String.Format(p.a(-2138049626), errores)
                        End If

                        MessageBox.Show(String.Format(p.a(-2138051477), ejecutadas, p.a(-2138060675), mensaje), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                Else
                    Throw New Exception(p.a(-2138051496))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138051336), ex.Message))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Table of the invoices tied to the payment being cancelled. createTableAuxPago replaces it,
    ''' AddFactAux adds rows, and CancelarPago with FechaAlta passes it to GenerarPolizaPagoMulti;
    ''' it persists between calls on the same instance.
    ''' </summary>
    Private dtFacturasAux As DataTable
    ''' <summary>
    ''' Guardata connection string written by Export2Guardata, Export2Guardata2 and
    ''' Export2GuardataRECPAG; Export2Guardata3 only reads it, so it is String.Empty until one of
    ''' those has run.
    ''' </summary>
    Private connectionstring As String = String.Empty
    ''' <summary>
    ''' Project id copied from the configuration by the same three methods before the project
    ''' lookup; it is 0 until one of them runs.
    ''' </summary>
    Private IdGuardataProject As Integer = 0

    ''' <summary>
    ''' Shows the XML of a payment document in the book named by p.a(-2138055751). The book is read
    ''' with the system connection string, and its Id together with the parsed number locates the
    ''' document.
    ''' </summary>
    Public Sub ViewXMLREC(ByVal idRet As String)
        If idRet.Contains(p.a(-2138048371)) Then
            MessageBox.Show(String.Format(p.a(-2138048363), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else
            Dim idRec As Object
            idRec = Integer.Parse(idRet)
            If idRec > 0 Then
                Dim _RecepcionPagosDao As New DataLayer.Complementos.CLS_RecepcionPagosDAO
                Dim _ComprobanteBAL As CLS_ComprobanteBAL = New CLS_ComprobanteBAL()
                Dim _BookBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                With _BookBAL
                    .ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                End With
                Dim oBookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo =
                _BookBAL.GetBook(p.a(-2138055751))
                Dim _ComprobanteInfo As New CLS_ComprobanteInfo
                Dim sHeaderTable As String = oBookInfo.HeaderTableName
                Dim BookId As Integer = oBookInfo.Id

                ' idRec is an Object holding the parsed Integer and is passed as the document
                ' number.
                _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByBookIdNum_Doc(idRec, BookId)
                If Not _ComprobanteInfo Is Nothing Then
                    If Not String.IsNullOrEmpty(_ComprobanteInfo.CFDXML) Then
                        Using frm As New xFEC750010(_ComprobanteInfo)
                            frm.ShowDialog()
                        End Using
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as Export2XML without a date, but each id goes to ExportToXMLRECPAG with the
    ''' folder only, and the result is not counted.
    ''' </summary>
    Public Sub Export2XMLRECPAG(ByVal idRet As String)
        If MessageBox.Show(p.a(-2138048026), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim _frm As New FolderBrowserDialog
            Dim i As Integer
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim path As String
            Dim ArrId() As String
            Dim ids() As Integer
            Dim counter As Integer
            Dim _ReportBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _RecepcionPagos As Complementos.CLS_RecepcionPagosBAL
            path = _frm.SelectedPath
            If idRet.Contains(p.a(-2138048371)) Then
                ArrId = idRet.Split(",")
                ReDim ids(ArrId.Length - 1)
                For i = 0 To ArrId.Length - 1
                    ids(i) = Integer.Parse(ArrId(i))
                Next
            Else
                ReDim ids(0)
                ids(0) = Integer.Parse(idRet)
            End If
            _ReportBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            _RecepcionPagos = New Complementos.CLS_RecepcionPagosBAL
            For counter = 0 To ids.Length - 1
                _RecepcionPagos.ExportToXMLRECPAG(ids(counter), path)
            Next
            MessageBox.Show(p.a(-2138048041) & path, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Identical to Export2XMLRECPAG except that each id goes to ExportToXMLRECPAG2.
    ''' </summary>
    Public Sub Export2XMLRECPAG2(ByVal idRet As String)
        If MessageBox.Show(p.a(-2138048026), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim _frm As New FolderBrowserDialog
            Dim i As Integer
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim path As String
            Dim ArrId() As String
            Dim ids() As Integer
            Dim counter As Integer
            Dim _ReportBAL As CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _RecepcionPagos As Complementos.CLS_RecepcionPagosBAL
            path = _frm.SelectedPath
            If idRet.Contains(p.a(-2138048371)) Then
                ArrId = idRet.Split(",")
                ReDim ids(ArrId.Length - 1)
                For i = 0 To ArrId.Length - 1
                    ids(i) = Integer.Parse(ArrId(i))
                Next
            Else
                ReDim ids(0)
                ids(0) = Integer.Parse(idRet)
            End If
            _ReportBAL = New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            _RecepcionPagos = New Complementos.CLS_RecepcionPagosBAL
            For counter = 0 To ids.Length - 1
                _RecepcionPagos.ExportToXMLRECPAG2(ids(counter), path)
            Next
            MessageBox.Show(p.a(-2138048041) & path, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Previews a payment document from the book named by p.a(-2138055751). A document without a
    ''' UUID stops with a message. When a file is attached under the p.a field names, the stored PDF
    ''' is shown instead of the generated preview, except for two license serials, which keep the
    ''' preview selector.
    ''' </summary>
    Public Sub ViewReportRECPAG(ByVal idPAG As Integer)
        Dim _ComprobanteInfo As CLS_ComprobanteInfo
        Dim _compania As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        Dim _Pago As Object
        Dim _compBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        _compania = New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
        _ComprobanteInfo = New CLS_ComprobanteInfo
        Dim _ComprobanteBAL As New CLS_ComprobanteBAL

        Dim _RecepcionPagos As New Complementos.CLS_RecepcionPagosBAL

        Dim arlist As New ArrayList

        arlist.Add(idPAG)
        Dim _BookBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
        With _BookBAL
            .ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        End With
        Dim oBookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo =
        _BookBAL.GetBook(p.a(-2138055751))
        Dim sHeaderTable As String = oBookInfo.HeaderTableName
        Dim BookId As Integer = oBookInfo.Id

        _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByBookIdNum_Doc(idPAG, BookId)
        If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
            MessageBox.Show(String.Format(p.a(-2138048804), p.a(-2138060675)), p.a(-2138058607), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _Pago = _RecepcionPagos.GetComplementoByNumDocP(idPAG, _ComprobanteInfo.ComprobanteBookId)
        'ojo no colocar letra en el RFC
        _compania = _compBAL.GetCompaniaInfo()
        If _ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            _ComprobanteInfo.FolioSeries = p.a(-2138048117)
        End If
        'Se realiza cambio de visor para que visualice anexos
        Dim _FileFieldAttachmentBAL As New CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL
        ' GetFileName takes the operation's book id and id; an empty or blank name means no
        ' attachment and leads to the generated preview.
        If _FileFieldAttachmentBAL.GetFileName(_ComprobanteInfo.OperationBookId, p.a(-2138055791), _ComprobanteInfo.OperationId, p.a(-2138057686)).Trim() = String.Empty Then
            CLS_FacturaPreview.ShowPreviewSelector(_ComprobanteInfo, CInt(_Pago))
        Else
            'se Agrega Validacion Por Licencia Para Visualizar la versión Vieja
            If PROCNASA.[GLOBAL].CONFIG.LicenseSerial = p.a(-2138051419) Or
                PROCNASA.[GLOBAL].CONFIG.LicenseSerial = p.a(-2138051393) Then
                CLS_FacturaPreview.ShowPreviewSelector(_ComprobanteInfo, CInt(_Pago))

            Else
                ' ShowPreviewPDF receives False as its second argument.
                CLS_FacturaPreview.ShowPreviewPDF(_ComprobanteInfo, False)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Exports PDFs for payment documents from the same book. Documents whose receiver RFC equals
    ''' the company RFC and that have an attached file are written from the stored bytes; the rest
    ''' are rendered with Crystal Reports from the report data set. The final message counts
    ''' exported and unstamped documents.
    ''' </summary>
    Public Sub Export2PDFRECPAG(ByVal idPAG As String)
        If MessageBox.Show(p.a(-2138062301), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim Completo As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim IDComp() As Integer
            Dim facturasexportadas As Integer
            Dim _ComprobanteBAL As CLS_ComprobanteBAL
            Dim j As Integer
            Dim counter As Integer
            Dim dfdo As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim _frm As New FolderBrowserDialog
            _frm.ShowDialog()
            If String.IsNullOrEmpty(_frm.SelectedPath) Then Exit Sub
            Dim _PrintTemplateInfo As CLS_PrintTemplateInfo
            Dim _ComprobanteReporteBAL As CLS_ComprobanteBAL
            Dim ts As String = _frm.SelectedPath
            Dim _compania As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            Dim facturasnotimbradas As Integer
            Dim _FileFieldAttachmentBAL As CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL
            Dim archivo() As Byte
            Dim _compBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            _compania = New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            facturasnotimbradas = 0
            facturasexportadas = 0
            If idPAG.Contains(p.a(-2138048371)) Then
                Dim Ids() As String = idPAG.Split(",")
                ReDim IDComp(Ids.Length - 1)
                For j = 0 To Ids.Length - 1
                    IDComp(j) = Integer.Parse(Ids(j))
                Next
            Else
                ReDim IDComp(0)
                IDComp(0) = Integer.Parse(idPAG)
            End If
            Dim _ComprobanteInfo As New CLS_ComprobanteInfo
            _ComprobanteBAL = New CLS_ComprobanteBAL
            Dim _PagosBAL As New Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New Complementos.CLS_Pago
            Dim arlist As ArrayList

            For counter = 0 To IDComp.Length - 1
                arlist = New ArrayList

                ' The book is looked up again for each id, with the system connection string.
                Dim _BookBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                With _BookBAL
                    .ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                End With
                Dim oBookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo =
                _BookBAL.GetBook(p.a(-2138055751))
                Dim sHeaderTable As String = oBookInfo.HeaderTableName
                Dim BookId As Integer = oBookInfo.Id

                _ComprobanteInfo = _ComprobanteBAL.GetComprobanteByBookIdNum_Doc(IDComp(counter), BookId)
                If String.IsNullOrEmpty(_ComprobanteInfo.UUID) Then
                    facturasnotimbradas = facturasnotimbradas + 1
                Else
                    Dim _Pagos As Object = _PagosBAL.GetComplementoByNumDocP(IDComp(counter), _ComprobanteInfo.ComprobanteBookId)

                    'ojo no colocar letra en el RFC
                    _compania = _compBAL.GetCompaniaInfo()
                    ' SerieOriginal keeps the stored series so that the save further down can put
                    ' it back after the display swap.
                    Dim SerieOriginal As String = _ComprobanteInfo.FolioSeries
                    If _ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
                        _ComprobanteInfo.FolioSeries = p.a(-2138048117)
                    End If

                    ' An attachment with a name but no data, Nothing bytes, skips the document
                    ' without counting it in either total.
                    If _ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
                        _FileFieldAttachmentBAL = New CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL
                        If Not String.IsNullOrEmpty(_FileFieldAttachmentBAL.GetFileName(_ComprobanteInfo.OperationBookId, p.a(-2138055791), _ComprobanteInfo.OperationId, p.a(-2138057686))) Then
                            archivo = _FileFieldAttachmentBAL.GetFileData(_ComprobanteInfo.OperationBookId, p.a(-2138055791), _ComprobanteInfo.OperationId, p.a(-2138057686))
                            If archivo Is Nothing Then
                                Continue For
                            End If
                            ' The file name comes from GetComprobanteOutputFileName through the
                            ' p.a(-2138057716) format and is joined with the folder by the same
                            ' p.a(-2138056882) format as the rendered PDFs.
                            Dim nombreArchivo As String = String.Format(p.a(-2138057716), _ComprobanteBAL.GetComprobanteOutputFileName(_ComprobanteInfo))
                            PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(String.Format(p.a(-2138056882), ts, nombreArchivo), archivo)
                            ' A written attachment counts as exported, and Continue For skips the
                            ' rendering below.
                            facturasexportadas = facturasexportadas + 1
                            Continue For
                        End If
                    End If

                    'obtener impresion de informacion fiscal
                    Try
                        _PrintTemplateInfo = _ComprobanteBAL.GetComprobantePrintRule(_ComprobanteInfo)
                        Dim _Serie As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(_ComprobanteInfo.FolioSeries)
                        Dim _FactTipoInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(_ComprobanteInfo.OperationType)
                        Dim _reportType As CLS_TipoComprobanteInfo.eReportsDefault = Nothing
                        If Not _FactTipoInfo Is Nothing Then
                            _reportType = _FactTipoInfo.ReportType
                        End If

                        If Not _PrintTemplateInfo Is Nothing Then
                            _reportType = _PrintTemplateInfo.ReportType
                        End If

                        _ComprobanteReporteBAL = New CLS_ComprobanteBAL

                        Dim _Report As DataSet = _ComprobanteReporteBAL.GetReportDataSource(_ComprobanteInfo, _Serie)

                        Dim rptname As String = String.Empty
                        If Not _PrintTemplateInfo Is Nothing Then
                            Dim _PrintTemplateBAL As New CLS_PrintTemplateBAL
                            rptname = gSystemConfig.TempDirectory + _PrintTemplateBAL.LookForRPTPublished(_PrintTemplateInfo)
                        Else
                            rptname = gSystemConfig.TempDirectory + _ComprobanteReporteBAL.LookForRPTPublished(_ComprobanteInfo)
                        End If

                        Dim lastRptName As String = String.Empty

                        ' The stored series is put back for the save, and the shown one after it.
                        If _ComprobanteReporteBAL.FaltanValoresEnComprobante(_ComprobanteInfo) Then
                            Dim SerieMostrada As String = _ComprobanteInfo.FolioSeries
                            _ComprobanteInfo.FolioSeries = SerieOriginal
                            _ComprobanteBAL.Save(_ComprobanteInfo, Date.MinValue)
                            _ComprobanteInfo.FolioSeries = SerieMostrada
                        End If

                        Dim param As Hashtable
                        param = New Hashtable
                        param.Add(p.a(-2138047893), _Pagos)
                        ' Load is called on the single ReportDocument created before the loop, and
                        ' the data set from GetReportDataSource becomes its source; there is no
                        ' Finally here, so the same object serves every id.
                        Completo.Load(rptname)
                        Completo.SetDataSource(_Report)
                        _ComprobanteBAL.LoadQRCodeParameters(Completo, _ComprobanteInfo)

                        'SE AGREGA VALIDACION PARA EL NOMBRE DEL ARCHIVO
                        If Not gGeneralConfig Is Nothing Then
                            If gGeneralConfig.FormatOutputName.Trim() <> String.Empty Then

                                lastRptName = String.Format(p.a(-2138062097), _ComprobanteReporteBAL.GetComprobanteOutputFileName(_ComprobanteInfo))

                            Else
                                lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)
                            End If
                        Else

                            lastRptName = String.Format(p.a(-2138047880), _ComprobanteInfo.FolioSeries, _ComprobanteInfo.FolioNumber)

                        End If

                        dfdo = New CrystalDecisions.Shared.DiskFileDestinationOptions
                        dfdo.DiskFileName = String.Format(p.a(-2138056882), ts, lastRptName)

                        Completo.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                        Completo.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                        Completo.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        Completo.ExportOptions.DestinationOptions = dfdo
                        Completo.Export()
                        dfdo = Nothing
                        ' Counted after a successful Export; failures are shown and counted in
                        ' neither total.
                        facturasexportadas = facturasexportadas + 1

                    Catch ex As Exception
                        MessageBox.Show(String.Format(p.a(-2138047925), ex.Message))
                    End Try
                End If

            Next
            MessageBox.Show(p.a(-2138048885) & ts & p.a(-2138048644) & facturasexportadas & p.a(-2138048697) & facturasnotimbradas, p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Like Export2Guardata2, but documents are looked up by number in the book named by
    ''' p.a(-2138055751) instead of by FechaAlta. It also sets the IdGuardataProject and
    ''' connectionstring fields that Export2Guardata3 reads.
    ''' </summary>
    Public Sub Export2GuardataRECPAG(ByVal NumDoc As String)
        Dim mensaje As String = String.Empty
        Dim ejecutadas As Integer = 0
        Dim errores As Integer = 0
        Dim ArrDoc() As String
        Dim _CompaniaBAL As New CLS_CompaniaBAL
        Dim _Company As New CLS_CompaniaInfo

        Dim _FacturaBal As New CLS_ComprobanteBAL
        Dim _FacturaInfo As New CLS_ComprobanteInfo

        Dim RecPagosBal As New Complementos.CLS_RecepcionPagosBAL

        Try

            Dim _GeneralConfigBal As CLS_GeneralConfigBAL
            Dim _GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

            _GeneralConfigBal = New CLS_GeneralConfigBAL()
            _GeneralConfig = _GeneralConfigBal.LoadGeneralConfiguracion()

            _Company = _CompaniaBAL.GetCompaniaInfo()

            If Not _GeneralConfig Is Nothing AndAlso _GeneralConfig.Id > 0 Then

                If _GeneralConfig.IdGuardataProject > 0 Then

                    Me.IdGuardataProject = _GeneralConfig.IdGuardataProject


                    Dim mylicenseService As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    mylicenseService.LicenseServiceActive()

                    Dim LProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = (New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()).GetProjectFromSys(Me.IdGuardataProject)

                    If LProject Is Nothing Then
                        LProject = mylicenseService.GetProject(Me.IdGuardataProject)
                    End If

                    Me.connectionstring = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(LProject.EbookServer, LProject.EbookUser, LProject.EbookPassword, LProject.EbookDatabase)
                    Dim _BookBAL As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                    ' The book lookup runs once, before any confirmation, and its Id serves every
                    ' number.
                    Dim oBookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo =
                  _BookBAL.GetBook(p.a(-2138055751))
                    Dim sHeaderTable As String = oBookInfo.HeaderTableName
                    Dim BookId As Integer = oBookInfo.Id

                    Dim _Interface2Guardata As New CLS_Interface2Guardata


                    If Not LProject Is Nothing AndAlso LProject.Id > 0 Then


                        If NumDoc.Contains(p.a(-2138048371)) Then
                            ArrDoc = NumDoc.Split(",")

                            Dim res As DialogResult
                            res = MessageBox.Show(String.Format(p.a(-2138049719), ArrDoc.Length), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If res = Windows.Forms.DialogResult.Yes Then
                                For counter As Integer = 0 To ArrDoc.Length - 1

                                    Try
                                        _FacturaInfo = _FacturaBal.GetComprobanteByBookIdNum_Doc(ArrDoc(counter), BookId)
                                        ' The text part from the split is passed as the number to
                                        ' GetComplementoByNumDocP.
                                        Dim Folio As Object = RecPagosBal.GetComplementoByNumDocP(ArrDoc(counter), _FacturaInfo.ComprobanteBookId)
                                        If Not String.IsNullOrEmpty(_FacturaInfo.UUID) Then
                                            ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(_FacturaInfo.EmisorRFC) AndAlso _FacturaInfo.EmisorRFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, Folio, _FacturaInfo.UUID)

                                        Else

                                            errores = errores + 1
                                        End If

                                    Catch ex As System.IndexOutOfRangeException
                                        errores = errores + 1
                                    End Try

                                Next

                            End If
                        Else
                            Dim res As DialogResult
                            res = MessageBox.Show(p.a(-2138049564), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                            If res = Windows.Forms.DialogResult.Yes Then

                                _FacturaInfo = _FacturaBal.GetComprobanteByBookIdNum_Doc(NumDoc, BookId)
                                Dim Folio As Object = RecPagosBal.GetComplementoByNumDocP(NumDoc, _FacturaInfo.ComprobanteBookId)
                                If Not String.IsNullOrEmpty(_FacturaInfo.UUID) Then
                                    ejecutadas = ejecutadas + _Interface2Guardata.Save_Pago(IIf(Not String.IsNullOrEmpty(_FacturaInfo.EmisorRFC) AndAlso _FacturaInfo.EmisorRFC <> _Company.Rfc, p.a(-2138049774), p.a(-2138059454)), connectionstring, Folio, _FacturaInfo.UUID)
                                Else
                                    errores = errores + 1
                                End If

                            End If
                        End If

                        If errores > 0 Then
                            mensaje = String.Format(p.a(-2138049626), errores)
                        End If

                        MessageBox.Show(String.Format(p.a(-2138051477), ejecutadas, p.a(-2138060675), mensaje), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                Else
                    Throw New Exception(p.a(-2138051496))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(p.a(-2138051336), ex.Message))
        End Try
    End Sub


End Class
