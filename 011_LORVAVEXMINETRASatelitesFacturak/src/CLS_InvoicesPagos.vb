' Handles user actions on payment complement documents: showing their XML or report, exporting
' XML, PDF and Excel files, emailing, stamping, deleting and cancelling them, and sending them to
' the project set in IdGuardataProject. Methods that act on a selection take a comma-separated
' string of document numbers, split and parse it, confirm with message boxes, and then pass each
' number to CLS_RecepcionPagosBAL, CLS_ComprobanteBAL or CLS_RecepcionPagos. Results are mostly
' reported in message boxes rather than returned. Overloads that take FechaAlta first look up the
' comprobante by number and date, then use the complement number from GetComplementoByNumDocP. The
' RECPAG methods look up received documents through the 'eFact_ReceivedCFD' book. The class keeps
' state in three fields: TableAux, built during the dated cancellation, and ConnectionString with
' IdGuardataProject, set by the export-to-project methods; it also reads globals such as
' gGeneralConfig, gSystemConfig and gSinfConnectionString.
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_FileAccess
Imports LORVAVEX.EVRERA.DataAccess.SqlHelper
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Public Class CLS_InvoicesPagos

    ''' <summary>
    ''' Scratch table of the invoices related to a payment. It is rebuilt by createTableAuxPago,
    ''' filled row by row by AddFactAux during the dated CancelarPago, and then handed to
    ''' GenerarPolizaPagoMulti. It stays Nothing until createTableAuxPago runs for the first time.
    ''' </summary>
    Private TableAux As DataTable
    ''' <summary>
    ''' Connection string built from the project record by the Export2Guardata methods. It is passed
    ''' to every Save_Pago call and stays empty until one of those methods has run.
    ''' </summary>
    Private ConnectionString As String = String.Empty
    ''' <summary>
    ''' Project id copied from the general configuration by the Export2Guardata methods before the
    ''' project is looked up. It stays 0 until one of them runs.
    ''' </summary>
    Private IdGuardataProject As Integer = 0

    ''' <summary>
    ''' Shows the stored XML of one payment in the xFEC750010 dialog. A selection containing a comma
    ''' is refused with a notice. Otherwise idRet must be numeric: Integer.Parse throws on any other
    ''' text, and nothing here catches the exception.
    ''' </summary>
    Public Sub ViewXML(ByVal idRet As String)
        ' A comma means more than one id was selected, so the method returns after the notice and
        ' reads no data.
        If idRet.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' idRec is an Object holding a boxed Integer, so the comparison below is late-bound. An id
        ' of 0 or less skips the lookup and shows nothing.
        Dim idRec As Object = Integer.Parse(idRet)
        If idRec > 0 Then
            Dim Dao As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos.CLS_RecepcionPagosDAO
            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            ' The DAO returns the row by operation id. Its CFDXML column is the only value copied
            ' into the otherwise empty CLS_ComprobanteInfo that the dialog receives.
            Dim row As DataRow = Dao.GetXMLByOperationID(idRec)
            ComprobanteInfo.CFDXML = row("CFDXML").ToString
            ' The dialog opens only when the XML text is non-empty. A DBNull column becomes an
            ' empty string through ToString, so nothing is shown for it.
            If Not IsNothing(ComprobanteInfo) AndAlso Not String.IsNullOrEmpty(ComprobanteInfo.CFDXML) Then
                ' Using disposes the modal form once ShowDialog returns.
                Using _Form = New xFEC750010(ComprobanteInfo)
                    _Form.ShowDialog()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the XML of each selected payment into a folder the user picks. The order is: confirm,
    ''' pick the folder, parse the ids, then one ExportToXML call per id. The success message is
    ''' shown after the loop no matter what each call did.
    ''' </summary>
    Public Sub Export2XML(ByVal idRet As String)

        If MessageBox.Show("¿Desea exportar los XMLs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim NumDoc() As Integer
            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            ' Cancelling the folder dialog leaves SelectedPath empty, so the method ends before
            ' any id is parsed.
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath
            ' Example: '12,15' splits into {'12','15'} and NumDoc becomes {12, 15}, while '7'
            ' takes the else branch and gives {7}. An empty or non-numeric piece, as in '12,,15',
            ' makes Integer.Parse throw. With no handler, the exception leaves the method before
            ' any file is written.
            If idRet.Contains(",") Then
                Dim NumDocS() As String = idRet.Split(",")
                ' ReDim takes the upper bound, which is one less than the count, so the array has
                ' exactly one slot per piece.
                ReDim NumDoc(NumDocS.Length - 1)
                For N As Integer = 0 To NumDocS.Length - 1
                    NumDoc(N) = Integer.Parse(NumDocS(N))
                Next
            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idRet)
            End If

            Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            ' Ids are exported in the order they were listed. An exception from ExportToXML stops
            ' the loop and skips the success message.
            For X As Integer = 0 To NumDoc.Length - 1
                _Pagos_BAL.ExportToXML(NumDoc(X), PathXml)
            Next

            MessageBox.Show("Archivo(s) xml guardado(s) correctamente en: " & PathXml, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the preview selector for one payment, given its complement number. The payment is read
    ''' first to find its comprobante. Missing values are filled in and saved, and the displayed
    ''' series is replaced when the company is the receptor.
    ''' </summary>
    Public Sub ViewReport(ByVal idPAG As Integer)

        Dim bComp As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim _compania As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

        Dim ComprobanteInfo As New CLS_ComprobanteInfo
        Dim _Comprobante_BAL As New CLS_ComprobanteBAL
        Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
        Dim _Pago As New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago
        Dim arrComp As New ArrayList
        arrComp.Add(idPAG)

        ' GetComplementoByNumDoc supplies ComprobanteId and ComprobanteBookId, which are the keys
        ' the next lookup needs.
        _Pago = ComprobanteF_BAL.GetComplementoByNumDoc(idPAG)
        ComprobanteInfo = _Comprobante_BAL.GetComprobanteByBookIdNum_Doc(_Pago.ComprobanteId, _Pago.ComprobanteBookId)

        ' FaltanValoresEnComprobante decides whether Save runs, so the stored record is saved
        ' again before the preview reads it.
        If _Comprobante_BAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
            _Comprobante_BAL.Save(ComprobanteInfo)
        End If

        _compania = bComp.GetCompaniaInfo()


        ' When the company RFC equals the receptor RFC, the series becomes 'RECPAG' on this
        ' in-memory object only. Save has already run above, so the stored series is left as it
        ' was.
        If ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            ComprobanteInfo.FolioSeries = "RECPAG"
        End If

        ' The selector receives the complement number idPAG, not the comprobante id.
        CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, idPAG)

    End Sub

    ''' <summary>
    ''' Renders each selected payment with its Crystal Reports template and saves it as a PDF in a
    ''' folder the user picks. Each id is processed inside its own Try, so a failing item shows its
    ''' error and the loop goes on with the next one.
    ''' </summary>
    Public Sub Export2PDF(ByVal idPAG As String)

        If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim NumDoc() As Integer
            ' reportDoc is reused across iterations. LoadRPT replaces it, and the Finally block
            ' disposes it and sets it to Nothing after each item.
            Dim reportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim diskOpts As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath

            ' Parsing follows the same rules as Export2XML, and a bad piece throws here before any
            ' report is loaded.
            If idPAG.Contains(",") Then

                Dim NumDocS() As String = idPAG.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)

                For I As Integer = 0 To NumDocS.Length - 1
                    NumDoc(I) = Integer.Parse(NumDocS(I))
                Next

            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idPAG)
            End If

            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL
            Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago

            For I As Integer = 0 To NumDoc.Length - 1

                Dim arrComp As New ArrayList

                ' The payment supplies the comprobante keys. These two lookups sit outside the
                ' Try, so an exception in them ends the whole export with no per-item message and
                ' no final summary.
                _Pago = ComprobanteF_BAL.GetComplementoByNumDoc(NumDoc(I))
                ComprobanteInfo = _Comprobante_BAL.GetComprobanteByBookIdNum_Doc(_Pago.ComprobanteId, _Pago.ComprobanteBookId)

                ' Missing values are saved before the report data is read, so the rendered PDF
                ' uses the completed record.
                If _Comprobante_BAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
                    _Comprobante_BAL.Save(ComprobanteInfo)
                End If

                Try
                    '-----Leer De Comprobante
                    Dim ComprobantePrintTamplateInfo As CLS_PrintTemplateInfo = _Comprobante_BAL.GetComprobantePrintRule(ComprobanteInfo)

                    Dim _SerieBAL As New CLS_SerieBAL
                    Dim serieInfo As CLS_SerieInfo = _SerieBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                    Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                    Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = _TipoComprobanteBAL.GetTipoComprobante(ComprobanteInfo.OperationType)
                    Dim ReportType As String = ""

                    If Not IsNothing(TipoComprobanteInfo) Then
                        ReportType = TipoComprobanteInfo.ReportType
                    End If

                    If Not IsNothing(ComprobantePrintTamplateInfo) Then
                        ReportType = ComprobantePrintTamplateInfo.ReportType
                    End If

                    Dim _comprodante_bal As New CLS_ComprobanteBAL
                    Dim ds As DataSet = _comprodante_bal.GetReportDataSource(ComprobanteInfo, serieInfo)

                    Dim reportPath As String = ""

                    ' A print template found for the comprobante takes priority; without one, the
                    ' comprobante's own published report name is used. Either name is appended to
                    ' TempDirectory with no separator added.
                    If Not IsNothing(ComprobantePrintTamplateInfo) Then
                        Dim _PrintTemplate_BAL As New CLS_PrintTemplateBAL
                        reportPath = String.Format("{0}{1}", gSystemConfig.TempDirectory, _PrintTemplate_BAL.LookForRPTPublished(ComprobantePrintTamplateInfo))
                    Else
                        reportPath = String.Format("{0}{1}", gSystemConfig.TempDirectory, _comprodante_bal.LookForRPTPublished(ComprobanteInfo))
                    End If

                    Dim file_name As String = ""

                    ' This second check runs after the Save above, so 'Falta campos' appears only
                    ' if values are still missing after saving. The export continues either way.
                    If _comprodante_bal.FaltanValoresEnComprobante(ComprobanteInfo) Then
                        MessageBox.Show("Falta campos")
                    End If

                    ' @NUM_DOC is the only report parameter. Here it is the payment number taken
                    ' from the selection.
                    Dim Param As New Hashtable
                    Param.Add("@NUM_DOC", NumDoc(I))

                    reportDoc = eBook.CLS_Report.LoadRPT(reportPath, Param)

                    ' QR parameters are set on the loaded report, so this call must come after
                    ' LoadRPT and before Export.
                    _Comprobante_BAL.LoadQRCodeParameters(reportDoc, ComprobanteInfo)

                    ' When FormatOutputName is non-blank, the name comes from
                    ' GetComprobanteOutputFileName. Otherwise it is series plus folio: series 'A'
                    ' and folio 125 give 'A125.PDF'. A Nothing gGeneralConfig also uses the
                    ' fallback.
                    If Not IsNothing(gGeneralConfig) AndAlso gGeneralConfig.FormatOutputName.Trim <> String.Empty Then
                        file_name = String.Format("{0}.PDF", _comprodante_bal.GetComprobanteOutputFileName(ComprobanteInfo))
                    Else
                        file_name = String.Format("{0}{1}.PDF", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber)
                    End If
                    diskOpts = New CrystalDecisions.Shared.DiskFileDestinationOptions()

                    ' The file goes directly into the chosen folder, with the backslash added
                    ' here.
                    diskOpts.DiskFileName = String.Format("{0}\{1}", PathXml, file_name)

                    reportDoc.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                    reportDoc.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                    ' PortableDocFormat is the format in effect when Export runs, which matches
                    ' the .PDF file name.
                    reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    reportDoc.ExportOptions.DestinationOptions = diskOpts
                    reportDoc.Export()
                    diskOpts = Nothing
                Catch ex As Exception

                    MessageBox.Show(String.Format("Exportar a PDF {0}", ex.Message))
                Finally
                    ' Disposing in Finally releases the report whether the item succeeded or
                    ' failed.
                    If reportDoc IsNot Nothing Then reportDoc.Dispose()
                    reportDoc = Nothing
                End Try

            Next

            ' This message appears after the loop even when some items failed inside their Try.
            MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en: " & PathXml, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Emails each selected payment through EnvioCorreoPago after one confirmation that quotes the
    ''' raw id string. Parsing and sending run in one Try, so a bad id or a send that throws stops
    ''' the remaining items and shows the error.
    ''' </summary>
    Public Sub EvioPagoF(ByVal idPAG As String)

        If MessageBox.Show(String.Format("¿Desea enviar la(s) [{0}] factura(s) seleccionada(s)?", idPAG), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                Dim NumDoc() As Integer
                If idPAG.Contains(",") Then
                    Dim NumDocS() As String = idPAG.Split(",")
                    ReDim NumDoc(NumDocS.Length - 1)

                    For N As Integer = 0 To NumDocS.Length - 1
                        NumDoc(N) = Integer.Parse(NumDocS(N))
                    Next
                Else
                    ReDim NumDoc(0)
                    NumDoc(0) = Integer.Parse(idPAG)
                End If

                Dim Resp As Integer
                Dim RespFinal As Integer


                Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

                For X As Integer = 0 To NumDoc.Length - 1
                    ' The return values are summed. For example, three sends returning 1, 0 and 1
                    ' give 2.
                    RespFinal += _Pagos_BAL.EnvioCorreoPago(NumDoc(X))
                Next

                ' The completion message appears only when the sum is positive. When the sum is 0
                ' or less, nothing is shown.
                If RespFinal > 0 Then
                    MessageBox.Show("Proceso Terminado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' Declining the question shows 'Proceso Cancelado' and sends nothing.
            MessageBox.Show("Proceso Cancelado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Builds the payment report table for the year and month of FechaAlta, asks for a file name,
    ''' saves the table as an Excel file and opens it. Any exception is shown as its message.
    ''' </summary>
    Public Sub ExportToExcelLineal(ByVal FechaAlta As Date)
        Try
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            ' Year and month are passed as plain integer strings, so a date in March gives sMonth
            ' '3' with no leading zero.
            Dim sYear = FechaAlta.Year.ToString
            Dim sMonth = FechaAlta.Month.ToString

            Dim dtReport As DataTable
            ' A Nothing or empty result goes to the error message instead of the save dialog.
            dtReport = _Pagos_BAL.GetRepSubPagosAnt(sYear, sMonth)
            If dtReport IsNot Nothing AndAlso dtReport.Rows.Count > 0 Then
                Dim FileName As String = ""
                ' The row count chooses the file dialog. More than 65000 rows, for example 70000,
                ' uses AskForExcelFileNameToSave2; 65000 rows or fewer uses
                ' AskForExcelFileNameToSave.
                If dtReport.Rows.Count > 65000 Then
                    FileName = MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave2
                Else
                    FileName = MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave
                End If
                ' An empty file name skips both saving and opening.
                If Not String.IsNullOrEmpty(FileName) Then
                    ' The file is opened only after Save2ExcelFile returns. An exception from
                    ' either call is shown by the handler below.
                    EVRERA.BusinessLayer.CLS_Excel.Save2ExcelFile(dtReport, FileName)
                    EVRERA.BusinessLayer.CLS_Excel.OpenExcelFile(FileName)
                End If
            Else
                MessageBox.Show("No se pudo obtener información", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ExportToExcelLineal, except that the data comes from GetRepSubPagosAntRECPAG
    ''' for the same year and month strings.
    ''' </summary>
    Public Sub ExportToExcelLinealRECPAG(ByVal FechaAlta As Date)
        Try
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            Dim sYear = FechaAlta.Year.ToString
            Dim sMonth = FechaAlta.Month.ToString

            Dim dtReport As DataTable
            dtReport = _Pagos_BAL.GetRepSubPagosAntRECPAG(sYear, sMonth)
            If dtReport IsNot Nothing AndAlso dtReport.Rows.Count > 0 Then
                Dim FileName As String = ""
                ' The same 65000-row threshold chooses between the two file-name dialogs.
                If dtReport.Rows.Count > 65000 Then
                    FileName = MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave2
                Else
                    FileName = MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave
                End If
                If Not String.IsNullOrEmpty(FileName) Then
                    EVRERA.BusinessLayer.CLS_Excel.Save2ExcelFile(dtReport, FileName)
                    EVRERA.BusinessLayer.CLS_Excel.OpenExcelFile(FileName)
                End If
            Else
                MessageBox.Show("No se pudo obtener información", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the stored email of the client found by RFC. When no client matches, nothing is asked
    ''' and nothing is saved.
    ''' </summary>
    Public Sub UpdateEmail(ByVal RFC As String)
        Try
            Dim _Cliente_Bal As New CLS_ClienteBAL
            Dim _ClienteInfo As CLS_ClienteInfo = _Cliente_Bal.GetClienteByRfc(RFC)

            If Not IsNothing(_ClienteInfo) Then
                ' InputBox returns an empty string on Cancel, and then UpdateClientEmail is
                ' not called.
                Dim Email As Object = InputBox("Captura Correo a Modificar", "Email", _ClienteInfo.Email)
                If CStr(Email) <> "" Then
                    ' The update is keyed by the client's Id, not by the RFC, and stores the text
                    ' exactly as typed.
                    _Cliente_Bal.UpdateClientEmail(_ClienteInfo.Id, Email)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one payment by number through the payments BAL's SuprimirPago, passing Pregunta on.
    ''' A comma in idPAG shows the single-selection notice instead, and no deletion happens on that
    ''' path.
    ''' </summary>
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal Pregunta As Boolean)
        Dim RespSuprimir As DialogResult = DialogResult.Yes
        If idPAG.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para suprimir,{0}Debe seleccionar únicamente un pago para suprimir.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Pregunta = True Then
                RespSuprimir = MessageBox.Show(String.Format("¿Desea suprimir el pago [{0}]?", idPAG), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
        Else
            ' RespSuprimir keeps its initial Yes on this path, so a single id always reaches the
            ' deletion call.
            If RespSuprimir = DialogResult.Yes Then
                ' idPAG converts implicitly to Integer. A non-numeric value throws here, and
                ' nothing handles it.
                Dim NumDoc As Integer = idPAG
                Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _Pagos_BAL = New MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
                _Pagos_BAL.SuprimirPago(NumDoc, Pregunta)
            Else
                If Pregunta = True Then
                    MsgBox("Suprimir Cancelado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels the comprobante of one payment. When the cancellation is recorded, it then posts the
    ''' cancelling accounting entry and cancels the document in the external project, and it may
    ''' finally email the cancellation receipt. Pregunta controls the confirmation and the progress
    ''' notices; when it is False, those are skipped.
    ''' </summary>
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal Pregunta As Boolean)

        Dim Cancelado As Boolean = False
        Dim ComprobanteInfo As New CLS_ComprobanteInfo
        If Num_Doc.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para Cancelar,{0}solo se puede Cancelar de uno por uno.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim _Comprobante_BAL As CLS_ComprobanteBAL
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            Dim _Pagos As List(Of CLS_Pago) = New List(Of CLS_Pago)
            ' GetComplementoByNumDocMulti returns the payment records for the number. Only the
            ' first entry's Id is checked and only its keys locate the comprobante, while the
            ' whole list is used for accounting.
            _Pagos = _Pagos_BAL.GetComplementoByNumDocMulti(Num_Doc)
            If _Pagos IsNot Nothing AndAlso _Pagos(0).Id > 0 Then
                _Comprobante_BAL = New CLS_ComprobanteBAL()

                ' The comprobante is loaded through the id and book id set on a fresh object, and
                ' GetComprobante returns the full record that replaces it.
                ComprobanteInfo.Id = _Pagos(0).ComprobanteId
                ComprobanteInfo.ComprobanteBookId = _Pagos(0).ComprobanteBookId
                ComprobanteInfo = _Comprobante_BAL.GetComprobante(ComprobanteInfo)

                Dim _Response As DialogResult = DialogResult.Yes
                If Pregunta = True Then
                    ' The question shows series and folio. Answering No skips cancellation,
                    ' accounting and email.
                    _Response = MessageBox.Show(String.Format("¿Desea Cancelar la Factura (PAGO), Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ?"), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If

                Dim result As Integer

                If _Response = DialogResult.Yes Then
                    result = 0
                    ' For a document already cancelled locally with version 3.0, 3.2 or 3.3, the
                    ' SAT flag decides whether only the flag is set or the cancellation is also
                    ' sent through CancelaCFDIRetry. Any other version is treated as a CFD and is
                    ' only reported.
                    If ComprobanteInfo.IsCancelled Then
                        If ComprobanteInfo.Version = "3.2" OrElse ComprobanteInfo.Version = "3.0" OrElse ComprobanteInfo.Version = "3.3" Then
                            If ComprobanteInfo.isCancelledSAT Then
                                If Pregunta Then
                                    MessageBox.Show("El Comprobante CFDI, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ya está Cancelado correctamente en el sistema y también en el SAT.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                ' SetCanceloDocumento is called on the class, not on
                                ' _Comprobante_BAL. The CanceloDoc value read below through
                                ' CLS_Invoices.GetSeCancelo is what gates accounting and the
                                ' external cancellation.
                                CLS_ComprobanteBAL.SetCanceloDocumento(True)
                            Else
                                If Pregunta Then
                                    MessageBox.Show("El Comprobante CFDI, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " está Cancelado en el sistema; ahora se enviará al PAC para que su registro en el SAT.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                CLS_ComprobanteBAL.SetCanceloDocumento(True)

                                ' result stays 0 unless a cancel call returns a positive value,
                                ' and only a positive result can lead to the receipt email at the
                                ' end.
                                result = _Comprobante_BAL.CancelaCFDIRetry(ComprobanteInfo, True)
                                If result > 0 AndAlso Pregunta Then
                                    MessageBox.Show("Comprobante CFDI Cancelado correctamente en el SAT", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                ' The 'cancelled in the system' notice needs both result 0 and an
                                ' empty UUID, so a stamped document that returns 0 gets no
                                ' message.
                                If result = 0 AndAlso String.IsNullOrEmpty(ComprobanteInfo.UUID) AndAlso Pregunta Then
                                    MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente en sl Sistema", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        Else
                            If Pregunta = True Then
                                MessageBox.Show("El Comprobante CFD, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ya está Cancelado. El comprobante es un CFD, no será necesario enviarse al PAC.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                        ' For a document not yet cancelled, CancelaComprobante performs the
                        ' cancellation, and a positive result is reported as success, as with
                        ' CancelaCFDIRetry.
                        result = _Comprobante_BAL.CancelaComprobante(ComprobanteInfo, True)

                        If result > 0 AndAlso Pregunta = True Then
                            MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        If result = 0 AndAlso String.IsNullOrEmpty(ComprobanteInfo.UUID) AndAlso Pregunta = True Then
                            MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' GetSeCancelo on a new CLS_Invoices is read once, after the cancel branch. It
                    ' decides both the accounting block and the external cancellation below.
                    Dim InvCancelado As New CLS_Invoices
                    Dim CanceloDoc As Boolean = InvCancelado.GetSeCancelo()

                    Dim _GeneralConfig_BAL As New CLS_GeneralConfigBAL
                    ' The general configuration is loaded once here. It supplies the accounting
                    ' switch, the process choice, the project settings and IsAutoSendAcuse.
                    Dim _GeneralConfigInfo As CLS_GeneralConfigInfo = _GeneralConfig_BAL.LoadGeneralConfiguracion
                    Dim _Operacion As CLS_OperacionInfo
                    Dim _Operacion_BAL As CLS_OperacionBAL
                    Dim _Serie As CLS_SerieInfo
                    Dim _Serie_BAL As CLS_SerieBAL
                    Dim _PolizaFolio As String
                    Dim _folio_serie = ComprobanteInfo.FolioSeries    'Serie del Documento


                    If CanceloDoc Then
                        ' The accounting entry is generated only when CxCContabilizaAutomatica is
                        ' on. The external cancellation further down does not depend on this
                        ' switch.
                        If _GeneralConfigInfo.CxCContabilizaAutomatica Then
                            _Serie = New CLS_SerieInfo()
                            _Serie_BAL = New CLS_SerieBAL
                            _Serie = _Serie_BAL.GetSeriesBySerie(_folio_serie)

                            If _GeneralConfigInfo Is Nothing Then
                                _GeneralConfigInfo = _GeneralConfig_BAL.LoadGeneralConfiguracion
                            End If

                            _Operacion_BAL = New CLS_OperacionBAL
                            ' An unstamped comprobante finds its operation through the series book
                            ' and the first payment's OperacionId. A stamped one is found by UUID.
                            If ComprobanteInfo.UUID = "" Then
                                _Operacion = _Operacion_BAL.GetOperacionByComprobante(_Serie, _Serie.BookId, _Pagos(0).OperacionId)
                            Else
                                _Operacion = _Operacion_BAL.GetOperacionPolizaCXCByUUID(_Serie, ComprobanteInfo.UUID)
                            End If
                            If _Operacion IsNot Nothing Then
                                _PolizaFolio = ""
                                '-----------Buscar la Póliza de Contabilización--------2014/01/09
                                If String.IsNullOrEmpty(_Operacion.cxcFolioPolizaCanc) OrElse _Operacion.cxcFolioPolizaCanc = "0" Then
                                    ' idCxCProcesoDeContabilizacion chooses the generator. 0, and
                                    ' any value other than 0, 1 or 2, use GenerarPolizaPagoMulti
                                    ' on the whole list. 1 calls GenerarPolizaPago_Aldevia for
                                    ' each payment and keeps the last folio. 2 generates nothing
                                    ' and leaves _PolizaFolio empty.
                                    Select Case _GeneralConfigInfo.idCxCProcesoDeContabilizacion
                                        Case 0
                                            _PolizaFolio = _Pagos_BAL.GenerarPolizaPagoMulti(_Pagos, True)
                                        Case 1
                                            For Each _Pago As CLS_Pago In _Pagos
                                                _PolizaFolio = _Pagos_BAL.GenerarPolizaPago_Aldevia(_Pago, True)
                                            Next
                                        Case 2
                                        Case Else
                                            _PolizaFolio = _Pagos_BAL.GenerarPolizaPagoMulti(_Pagos, True)
                                    End Select
                                    ' Whatever folio the chosen case produced, an empty one
                                    ' included, is stored on the operation.
                                    _Operacion.cxcFolioPolizaCanc = _PolizaFolio
                                    _Operacion_BAL.UpdateFolioPolizaCXC(_Operacion)
                                Else
                                    If Pregunta = True Then
                                        MessageBox.Show("La Cancelación del PAGO ya está Contabilizado: " & _Operacion.cxcFolioPolizaCanc, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            Else
                                If Pregunta = True Then
                                    MessageBox.Show("No se encontró la Operación, No se Contabilizó", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If

                        If CanceloDoc Then
                            If Not String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                                ' The external cancellation needs a UUID, a configured project id
                                ' above 0, and IsAutomaticSending2Guardata switched on.
                                If _GeneralConfigInfo IsNot Nothing AndAlso _GeneralConfigInfo.IdGuardataProject > 0 AndAlso _GeneralConfigInfo.IsAutomaticSending2Guardata Then
                                    Dim _LicenseServiceProxy As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

                                    ' LicenseServiceActive is called before the project is read
                                    ' from the system or from the license service proxy.
                                    _LicenseServiceProxy.LicenseServiceActive()

                                    Dim _Proyecto_BAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                                    Dim _Proyecto As MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = _Proyecto_BAL.GetProjectFromSys(_GeneralConfigInfo.IdGuardataProject)
                                    ' 'Not x IsNot Nothing' reads as 'x Is Nothing', so the proxy
                                    ' is asked only when the local lookup found no project.
                                    If Not _Proyecto IsNot Nothing Then
                                        _Proyecto = _LicenseServiceProxy.GetProject(_GeneralConfigInfo.IdGuardataProject)
                                    End If

                                    ' The connection string is built from the project's server,
                                    ' user, password and database, and is passed to
                                    ' StartCancelacion.
                                    Dim _strConnectionString As String = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(_Proyecto.EbookServer, _Proyecto.EbookUser, _Proyecto.EbookPassword, _Proyecto.EbookDatabase)


                                    Dim _Interface2GuardataCore As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
                                    Dim _Interface2Guardata As New CLS_Interface2Guardata()
                                    Dim Folio As Integer = 0

                                    ' Errors from the archive cancellation are shown to the
                                    ' user. The local and SAT cancellation stays
                                    ' in place.
                                    Try
                                        Dim _SplashScreenManager As New SplashScreenManager
                                        ' StartCancelacion receives the UUID, the connection, a
                                        ' new splash manager and the category 'Clientes'; Folio
                                        ' goes in as 0.
                                        Dim _Return = _Interface2Guardata.StartCancelacion(ComprobanteInfo.UUID, _strConnectionString, _SplashScreenManager, "Clientes", Folio)
                                    Catch ex As Exception
                                        MessageBox.Show("No fue posible cancelar el comprobante en Guardata: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try
                                End If
                            End If
                        End If
                    End If

                    ' Only a positive cancel result can trigger the receipt email, and only when
                    ' IsAutoSendAcuse is on.
                    If result > 0 Then
                        If _GeneralConfigInfo.IsAutoSendAcuse Then
                            If Not IsNothing(ComprobanteInfo) AndAlso ComprobanteInfo.Id > 0 Then

                                ' The comprobante is reloaded so that AcuseCancelado reflects what
                                ' the cancellation stored.
                                ComprobanteInfo = _Comprobante_BAL.GetComprobante(ComprobanteInfo)

                                ' A DBNull or empty receipt skips the email. Otherwise Num_Doc is
                                ' passed as the payment number.
                                If If(IsDBNull(ComprobanteInfo.AcuseCancelado), "", ComprobanteInfo.AcuseCancelado) <> "" Then
                                    Dim _ProcessPagosLorvavex As New MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                                    _ProcessPagosLorvavex.EnvioCorreoPago(Num_Doc)
                                End If
                            End If
                        End If
                    End If
                End If

            Else
                ' Shown when the lookup returned Nothing or the first payment's Id is 0 or less.
                ' This notice ignores Pregunta.
                MessageBox.Show("No se encontró el Pago Seleccionado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the license serial equals one fixed literal or the project code equals one
    ''' fixed number, and False otherwise. If reading the configuration throws, the error is shown
    ''' and the function ends with its default value, False.
    ''' </summary>
    Private Function ProcesoPagosAldevia() As Boolean
        Try
            Dim _Codigo As String = EVRERA.[GLOBAL].CONFIG.LicenseCode
            Dim _Serial As String = EVRERA.[GLOBAL].CONFIG.LicenseSerial

            ' 'Or' evaluates both comparisons, so ProjectCode is read even when the serial already
            ' matches.
            If _Serial = "XXXX-XXXX-0000-0001" Or EVRERA.[GLOBAL].CONFIG.ProjectCode = 94646 Then
                ProcesoPagosAldevia = True
                Return ProcesoPagosAldevia
            Else
                ProcesoPagosAldevia = False
            End If
        Catch ex As Exception
            MessageBox.Show("ProcesoPagosAldevia: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Collects the operation behind every row of the table that PagoActual's row belongs to, one
    ''' entry per row in table order. For each row, the series, the comprobante and the operation
    ''' are looked up in turn, and whatever the operation lookup returns, Nothing included, is added
    ''' to the list.
    ''' </summary>
    Public Function GetOperations(ID As Integer) As List(Of CLS_OperacionInfo)
        Dim _Serie_BAL As New CLS_SerieBAL()
        Dim ComprobanteBAL As New CLS_ComprobanteBAL
        Dim _Operacion_BAL As New CLS_OperacionBAL
        Dim dr As DataRow
        Dim _Operaciones As New List(Of CLS_OperacionInfo)
        Dim _PagosBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
        ' PagoActual returns a single DataRow, but the loop walks dr.Table.Rows, so every row in
        ' that row's table is used.
        dr = _PagosBAL.PagoActual(ID)

        For Each row As DataRow In dr.Table.Rows
            ' NUM_DOC and BOOKID convert implicitly to Integer, so a DBNull in either column
            ' throws.
            Dim NUM_DOC As Integer = row.Item("NUM_DOC")
            Dim BOOKID As Integer = row.Item("BOOKID")
            Dim FACTSERIES As String = String.Empty
            ' ToString turns a DBNull FOLIOSERIES into an empty string, which is then used to look
            ' up the series.
            FACTSERIES = row.Item("FOLIOSERIES").ToString
            Dim _Serie As New CLS_SerieInfo()
            Dim _Comprobante As New CLS_ComprobanteInfo
            Dim _Operacion As CLS_OperacionInfo

            _Serie = _Serie_BAL.GetSeriesBySerie(FACTSERIES)
            _Comprobante.Id = NUM_DOC
            _Comprobante.ComprobanteBookId = BOOKID
            ' The comprobante is read by id and book id. Its OperationBookId and OperationId then
            ' locate the operation.
            _Comprobante = ComprobanteBAL.GetComprobante(_Comprobante)

            _Operacion = _Operacion_BAL.GetOperacionByComprobante(_Serie, _Comprobante.OperationBookId, _Comprobante.OperationId)
            _Operaciones.Add(_Operacion)
        Next
        Return _Operaciones

    End Function

    ''' <summary>
    ''' Stamps one payment. It reloads gGeneralConfig, gathers the payment's operations with
    ''' GetOperations, and calls the stamping routine of CLS_RecepcionPagos that TipoPagoClientes
    ''' selects. A comma in idPAG, or a No answer, stops with a message before anything is loaded.
    ''' </summary>
    Public Sub TimbradoPagos(ByVal idPAG As String)
        Dim _Operaciones As List(Of CLS_OperacionInfo)
        Dim _Operacion As CLS_OperacionInfo

        If idPAG.Contains(",") Then
            MsgBox("Solamente se puede Timbrar un Pago ala vez")
        Else
            If MessageBox.Show(String.Format("¿Desea Timbrar la(s) [{0}] factura(s) seleccionada(s)?", idPAG), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' This implicit conversion runs before the Try, so a non-numeric idPAG throws out
                ' of the method.
                Dim idPagp As Integer = idPAG
                Try
                    Dim CLS_GeneralConfig_BAL As New MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL

                    ' gGeneralConfig is a shared global. Reloading it here means this stamping,
                    ' and any later PDF export that reads it, uses the current settings.
                    gGeneralConfig = CLS_GeneralConfig_BAL.LoadGeneralConfiguracion
                    If gGeneralConfig IsNot Nothing Then
                        ' GetSinfConnectionString fills the connection string global only when it
                        ' is still empty.
                        If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                    Else
                        ' A configuration that cannot be loaded becomes an exception, which the
                        ' handler below shows as its message.
                        Throw New Exception("No fue posible cargar la configuración general de facturak.")
                    End If

                    Dim NumDoc As Integer = idPagp

                    Dim dao = New CLS_RecepcionPagos

                    _Operaciones = GetOperations(NumDoc)
                    ' _Operacion starts as Nothing. If the stamping call leaves it set, the
                    ' success message names that operation's series and folio.
                    _Operacion = Nothing
                    ' A non-zero TipoPagoClientes uses TimbrarPagoOASIS, and zero uses
                    ' TimbrarPago. Both receive the operations, _Operacion and the number.
                    If gGeneralConfig.TipoPagoClientes <> 0 Then
                        ' AndAlso stops before stamping when the list is Nothing or empty, and no
                        ' message is shown in that case.
                        If _Operaciones IsNot Nothing AndAlso _Operaciones.Count > 0 AndAlso dao.TimbrarPagoOASIS(_Operaciones, _Operacion, NumDoc) Then
                            Dim sCom As String = IIf(_Operacion IsNot Nothing, String.Format(" y el comprobante [{0}-{1}]", _Operacion.FolioSerie, _Operacion.FolioNumber), "")
                            MessageBox.Show(String.Format("Pago generado correctamente el Pago {0}.", sCom), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If _Operaciones IsNot Nothing AndAlso _Operaciones.Count > 0 AndAlso dao.TimbrarPago(_Operaciones, _Operacion, NumDoc) Then
                            Dim sCom As String = IIf(_Operacion IsNot Nothing, String.Format(" y el comprobante [{0}-{1}]", _Operacion.FolioSerie, _Operacion.FolioNumber), "")
                            MessageBox.Show(String.Format("Pago generado correctamente el Pago {0}.", sCom), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Catch ex As Exception
                    ' Any error, including a configuration load that failed, is shown as its
                    ' message text.
                    MessageBox.Show((ex.Message) & "")
                Finally

                End Try


            Else
                MsgBox("Timbrado Cancelado")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Date-based preview. The comprobante is found by number and FechaAlta, and an unstamped one
    ''' is refused. The preview receives the complement number from GetComplementoByNumDocP rather
    ''' than idPAG.
    ''' </summary>
    Public Sub ViewReport(ByVal idPAG As Integer, ByVal FechaAlta As Date)

        Dim bComp As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim _compania As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

        Dim ComprobanteInfo As New CLS_ComprobanteInfo
        Dim _Comprobante_BAL As New CLS_ComprobanteBAL
        Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
        Dim arrComp As New ArrayList
        arrComp.Add(idPAG)

        ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(idPAG, FechaAlta)


        ' An empty UUID means the document is not stamped, so the method stops before saving or
        ' previewing.
        If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If _Comprobante_BAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
            _Comprobante_BAL.Save(ComprobanteInfo)
        End If

        ' ComplPagos is an Object and is converted with CInt for the preview; a Nothing value
        ' would become 0.
        Dim ComplPagos As Object = ComprobanteF_BAL.GetComplementoByNumDocP(idPAG, ComprobanteInfo.ComprobanteBookId) 'Recuperar el numdoc del Pago que se muestra

        _compania = bComp.GetCompaniaInfo()

        ' This runs after Save, so only the displayed series changes.
        If ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            ComprobanteInfo.FolioSeries = "RECPAG"
        End If

        CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, CInt(ComplPagos))

    End Sub

    ''' <summary>
    ''' Shows the XML of one payment found by number and FechaAlta, but only when it is stamped and
    ''' has XML text.
    ''' </summary>
    Public Sub ViewXML(ByVal idRet As String, ByVal FechaAlta As Date)
        If idRet.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim idRec As Object = Integer.Parse(idRet)
        If idRec > 0 Then
            Dim Dao As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos.CLS_RecepcionPagosDAO
            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL()

            ' The lookup receives the original string, while idRec was parsed only to check that
            ' it is above 0.
            ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(idRet, FechaAlta)

            ' The not-stamped notice appears first. The Return below then keeps the dialog closed
            ' in that case, and a comprobante with no XML returns without a dialog.
            If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If Not IsNothing(ComprobanteInfo) AndAlso Not String.IsNullOrEmpty(ComprobanteInfo.CFDXML) Then
                If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                    Return
                End If
                Using _Form = New xFEC750010(ComprobanteInfo)
                    _Form.ShowDialog()
                End Using

            End If
        End If
    End Sub

    ''' <summary>
    ''' Date-based PDF export. Unstamped items are counted and skipped. Stamped ones are rendered as
    ''' in Export2PDF, but with the complement number as the report parameter, and the final message
    ''' gives the saved and not-saved counts.
    ''' </summary>
    Public Sub Export2PDF(ByVal idPAG As String, ByVal FechaAlta As Date)

        If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim NumDoc() As Integer
            Dim reportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim diskOpts As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath
            ' cont1 counts unstamped items and cont2 counts successful exports; an item that
            ' throws inside the Try is in neither count. For example, three ids with one unstamped
            ' and one failing give 1 saved and 1 not saved.
            Dim cont1 As Integer = 0
            Dim cont2 As Integer = 0
            Dim xx As String = String.Empty

            If idPAG.Contains(",") Then

                Dim NumDocS() As String = idPAG.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)

                For I As Integer = 0 To NumDocS.Length - 1
                    NumDoc(I) = Integer.Parse(NumDocS(I))
                Next

            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idPAG)
            End If

            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL
            Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago

            For I As Integer = 0 To NumDoc.Length - 1

                Dim arrComp As New ArrayList

                ' Every number is looked up with the single FechaAlta passed in.
                ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(NumDoc(I), FechaAlta)

                If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                    cont1 = cont1 + 1
                Else
                    If _Comprobante_BAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
                        _Comprobante_BAL.Save(ComprobanteInfo)
                    End If
                    ' This lookup sits outside the Try, so an exception here ends the whole export
                    ' without the summary.
                    Dim ComplPagos As Object = ComprobanteF_BAL.GetComplementoByNumDocP(NumDoc(I), ComprobanteInfo.ComprobanteBookId)

                    Try
                        '-----Leer De Comprobante
                        Dim ComprobantePrintTamplateInfo As CLS_PrintTemplateInfo = _Comprobante_BAL.GetComprobantePrintRule(ComprobanteInfo)

                        Dim _SerieBAL As New CLS_SerieBAL
                        Dim serieInfo As CLS_SerieInfo = _SerieBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                        Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                        Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = _TipoComprobanteBAL.GetTipoComprobante(ComprobanteInfo.OperationType)
                        Dim ReportType As String = ""

                        If Not IsNothing(TipoComprobanteInfo) Then
                            ReportType = TipoComprobanteInfo.ReportType
                        End If

                        If Not IsNothing(ComprobantePrintTamplateInfo) Then
                            ReportType = ComprobantePrintTamplateInfo.ReportType
                        End If

                        Dim _comprodante_bal As New CLS_ComprobanteBAL
                        Dim ds As DataSet = _comprodante_bal.GetReportDataSource(ComprobanteInfo, serieInfo)

                        Dim reportPath As String = ""

                        If Not IsNothing(ComprobantePrintTamplateInfo) Then
                            Dim _PrintTemplate_BAL As New CLS_PrintTemplateBAL
                            ' Plain concatenation gives the same path as the format string used in
                            ' Export2PDF.
                            reportPath = gSystemConfig.TempDirectory & _PrintTemplate_BAL.LookForRPTPublished(ComprobantePrintTamplateInfo)
                        Else
                            reportPath = gSystemConfig.TempDirectory & _comprodante_bal.LookForRPTPublished(ComprobanteInfo)
                        End If

                        Dim file_name As String = ""

                        If _comprodante_bal.FaltanValoresEnComprobante(ComprobanteInfo) Then
                            MessageBox.Show("Falta campos")
                        End If

                        Dim Param As New Hashtable
                        ' The report parameter is the complement number from
                        ' GetComplementoByNumDocP, not the selected number.
                        Param.Add("@NUM_DOC", ComplPagos)

                        reportDoc = eBook.CLS_Report.LoadRPT(reportPath, Param)

                        _Comprobante_BAL.LoadQRCodeParameters(reportDoc, ComprobanteInfo)

                        If Not IsNothing(gGeneralConfig) AndAlso gGeneralConfig.FormatOutputName.Trim <> String.Empty Then
                            file_name = String.Format("{0}.PDF", _comprodante_bal.GetComprobanteOutputFileName(ComprobanteInfo))
                        Else
                            file_name = String.Format("{0}{1}.PDF", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber)
                        End If
                        diskOpts = New CrystalDecisions.Shared.DiskFileDestinationOptions()

                        diskOpts.DiskFileName = String.Format("{0}\{1}", PathXml, file_name)

                        reportDoc.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                        reportDoc.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                        reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        reportDoc.ExportOptions.DestinationOptions = diskOpts
                        reportDoc.Export()
                        diskOpts = Nothing
                        cont2 = cont2 + 1
                    Catch ex As Exception

                        MessageBox.Show(String.Format("Exportar a PDF {0}", ex.Message))
                    Finally
                        ' The report is disposed after each item, before the next iteration
                        ' loads a new one.
                        If reportDoc IsNot Nothing Then reportDoc.Dispose()
                        reportDoc = Nothing
                    End Try

                End If

            Next

            ' The two counts add up to the number of ids only when no item threw inside its Try.
            MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en " & PathXml & ": " & cont2 & vbCrLf & " Archivo(s) PDF no guardado(s): " & cont1, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Date-based XML export. ExportToXML2 returns the name of the file it wrote, and an empty name
    ''' counts the item as not saved.
    ''' </summary>
    Public Sub Export2XML(ByVal idRet As String, ByVal FechaAlta As Date)


        If MessageBox.Show("¿Desea exportar los XMLs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim NumDoc() As Integer
            Dim cont As Integer = 0
            Dim cont1 As Integer = 0
            Dim archivoXml As String = String.Empty

            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath

            If idRet.Contains(",") Then
                Dim NumDocS() As String = idRet.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)
                For N As Integer = 0 To NumDocS.Length - 1
                    NumDoc(N) = Integer.Parse(NumDocS(N))
                Next
            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idRet)
            End If

            Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            For X As Integer = 0 To NumDoc.Length - 1
                ' Example: for ids '3,4', where ExportToXML2 returns a name for 3 and an empty
                ' string for 4, the result is 1 saved and 1 not saved.
                archivoXml = _Pagos_BAL.ExportToXML2(NumDoc(X), PathXml, FechaAlta)
                If String.IsNullOrEmpty(archivoXml) Then
                    cont = cont + 1
                Else
                    cont1 = cont1 + 1
                End If
            Next

            ' The counts are shown after the loop. An exception from ExportToXML2 leaves the
            ' method before this message.
            MessageBox.Show("Archivo(s) xml guardado(s) correctamente en " & PathXml & ": " & cont1 & vbCrLf & " Archivo(s) xml no guardado(s): " & cont, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' Dated overload of SuprimirPago with the same single-selection rule. FechaAlta is passed on
    ''' to the BAL's delete.
    ''' </summary>
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal Pregunta As Boolean, ByVal FechaAlta As Date)
        Dim RespSuprimir As DialogResult = DialogResult.Yes
        If idPAG.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para suprimir,{0}Debe seleccionar únicamente un pago para suprimir.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Pregunta = True Then
                RespSuprimir = MessageBox.Show(String.Format("¿Desea suprimir el pago [{0}]?", idPAG), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
        Else
            If RespSuprimir = DialogResult.Yes Then
                ' A non-numeric idPAG throws in this implicit conversion, and nothing here handles
                ' it.
                Dim NumDoc As Integer = idPAG
                Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _Pagos_BAL = New MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
                _Pagos_BAL.SuprimirPago(NumDoc, Pregunta, FechaAlta)
            Else
                If Pregunta = True Then
                    MsgBox("Suprimir Cancelado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emails stamped payments selected by number and FechaAlta, after checking that a sender login
    ''' is configured, and reports how many were sent and not sent. Unlike the undated overload, the
    ''' ids are parsed before the question, and the question shows how many were selected.
    ''' </summary>
    Public Sub EvioPagoF(ByVal idPAG As String, ByVal FechaAlta As Date)
        Try
            Dim NumDoc() As Integer
            Dim Resp As Integer
            Dim RespFinal As Integer = 0
            Dim RespFinal1 As Integer = 0

            ' Parsing sits inside the Try, so a bad piece shows its error instead of escaping the
            ' method.
            If idPAG.Contains(",") Then
                Dim NumDocS() As String = idPAG.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)

                For N As Integer = 0 To NumDocS.Length - 1
                    NumDoc(N) = Integer.Parse(NumDocS(N))
                Next
            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idPAG)
            End If

            ' The question shows NumDoc.Length, so '4,9,12' asks about 3.
            If MessageBox.Show(String.Format("¿Desea enviar la(s) [{0}] factura(s) seleccionada(s)?", NumDoc.Length), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim SeEnvia As Boolean = False
                Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo
                Dim _Comprobante_BAL As New CLS_ComprobanteBAL
                Dim _ConfiguracionMail As New CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                Dim _Transporte As New CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration

                ' The mail configuration is read once for the whole batch.
                _ConfiguracionMail = _Transporte.GetConfig()

                ' Sending starts only when SmtpLogin is non-empty and differs from one fixed
                ' literal login. Otherwise the 'not configured' message is shown and nothing is
                ' sent.
                If Not _ConfiguracionMail.SmtpLogin = "remitente@correo.example" And Not String.IsNullOrEmpty(_ConfiguracionMail.SmtpLogin) Then
                    For X As Integer = 0 To NumDoc.Length - 1

                        ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(NumDoc(X), FechaAlta)

                        ' Unstamped items are counted as not sent and skipped without calling the
                        ' mailer.
                        If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                            RespFinal = RespFinal + 1
                            Continue For
                        End If

                        ' SeEnvia is True only for a one-item selection, and it is passed as the
                        ' last argument of EnvioCorreoPago.
                        If NumDoc.Length = 1 Then
                            SeEnvia = True
                        Else
                            SeEnvia = False
                        End If

                        Dim ComplPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(NumDoc(X), ComprobanteInfo.ComprobanteBookId)

                        ' The call receives the complement number. The second argument is left out
                        ' so its default applies, followed by False, False and SeEnvia.
                        Resp = _Pagos_BAL.EnvioCorreoPago(ComplPagos,, False, False, SeEnvia)

                        ' Only a return of 1 counts as sent, and any other value counts as not
                        ' sent. For example, '4,9,12' with 9 unstamped and 12 returning 0 gives 1
                        ' sent and 2 not sent.
                        If Resp = 1 Then
                            RespFinal1 = RespFinal1 + 1
                        Else
                            RespFinal = RespFinal + 1
                        End If
                    Next
                    MessageBox.Show("Proceso Terminado" & vbCrLf & "Correos Enviados: " & RespFinal1 & vbCrLf & "Correos no Enviados: " & RespFinal, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("El Email Remitente de la empresa no esta Configurado", "Enviar Pagos", MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show("Proceso Cancelado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Dated cancellation. It finds the comprobante by number and FechaAlta, records the related
    ''' invoices in TableAux, and cancels the document. When the cancellation is recorded, it posts
    ''' the cancelling entry and cancels the document in the external project, and it may then email
    ''' the receipt. Accounting here does not check CxCContabilizaAutomatica, and the process choice
    ''' has its own cases.
    ''' </summary>
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal Pregunta As Boolean, ByVal FechaAlta As Date)

        Dim Cancelado As Boolean = False
        Dim ComprobanteInfo As New CLS_ComprobanteInfo

        If Num_Doc.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para Cancelar,{0}solo se puede Cancelar de uno por uno.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
            Dim _Pagos As List(Of CLS_Pago) = New List(Of CLS_Pago)
            Dim Id_Cliente As Integer = 0

            ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(Num_Doc, FechaAlta)

            ' TableAux is recreated on every call before the UUID check, so rows from an earlier
            ' cancellation never carry over.
            createTableAuxPago()
            ' An unstamped document ends the method without any message, whatever Pregunta is.
            If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                Exit Sub
            End If

            ' The payment records are fetched by the comprobante's id and book id.
            _Pagos = _Pagos_BAL.GetComplementoByNumDocMulti(ComprobanteInfo.Id, ComprobanteInfo.ComprobanteBookId)

            Dim Factura As CLS_ComprobanteInfo
            Dim Comp As CLS_DoctoRelacionado

            ' Each related document of the first payment is looked up by series and folio and
            ' added to TableAux. Documents of the other payments in the list are not added.
            For Each un As CLS_DoctoRelacionado In _Pagos(0).Documentos
                Factura = New CLS_ComprobanteInfo
                Comp = un
                Factura = _Comprobante_BAL.GetComprobanteBySerieFolio(un.Serie, un.Folio)
                Comp = Nothing
                ' AddFactAux swallows its own errors, so a Nothing invoice leaves its row out of
                ' TableAux without stopping the loop.
                AddFactAux(Factura)
            Next


            Dim CancelPagoResponse As DialogResult = DialogResult.Yes

            If Pregunta = True Then
                CancelPagoResponse = MessageBox.Show(String.Format("¿Desea Cancelar la Factura (PAGO), Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ?"), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            Dim result As Integer
            If CancelPagoResponse = DialogResult.Yes Then
                result = 0
                ' The branch order and messages follow the undated overload: already cancelled
                ' versus not, then version and SAT flag.
                If ComprobanteInfo.IsCancelled Then
                    If ComprobanteInfo.Version = "3.2" OrElse ComprobanteInfo.Version = "3.0" OrElse ComprobanteInfo.Version = "3.3" Then
                        If ComprobanteInfo.isCancelledSAT Then
                            If Pregunta Then
                                MessageBox.Show("El Comprobante CFDI, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ya está Cancelado correctamente en el sistema y también en el SAT.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            CLS_ComprobanteBAL.SetCanceloDocumento(True)
                        Else
                            If Pregunta Then
                                MessageBox.Show("El Comprobante CFDI, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " está Cancelado en el sistema; ahora se enviará al PAC para que su registro en el SAT.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            CLS_ComprobanteBAL.SetCanceloDocumento(True)

                            result = _Comprobante_BAL.CancelaCFDIRetry(ComprobanteInfo, True)
                            If result > 0 AndAlso Pregunta Then
                                MessageBox.Show("Comprobante CFDI Cancelado correctamente en el SAT", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If result = 0 AndAlso String.IsNullOrEmpty(ComprobanteInfo.UUID) AndAlso Pregunta Then
                                MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente en sl Sistema", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                        If Pregunta = True Then
                            MessageBox.Show("El Comprobante CFD, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ya está Cancelado. El comprobante es un CFD, no será necesario enviarse al PAC.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    result = _Comprobante_BAL.CancelaComprobante(ComprobanteInfo, True)

                    If result > 0 AndAlso Pregunta = True Then
                        MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    If result = 0 AndAlso String.IsNullOrEmpty(ComprobanteInfo.UUID) AndAlso Pregunta = True Then
                        MessageBox.Show("Factura(PAGO) Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " cancelada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                '---Recuperar Cliente--AgregarCorreoCliente--2014/02/15
                If ComprobanteInfo.IDCliente > 0 Then
                    ' The client id is passed to GenerarPolizaPagoMulti, and it stays 0 when the
                    ' comprobante has none above 0.
                    Id_Cliente = ComprobanteInfo.IDCliente
                End If
                '------------------------------------------------------
                Dim InvCancFact As New CLS_Invoices
                ' CanceloDoc is read once, after the cancel branch, and gates both accounting and
                ' the external cancellation.
                Dim CanceloDoc As Boolean = InvCancFact.GetSeCancelo()

                Dim _GeneralConfig_BAL As New CLS_GeneralConfigBAL
                Dim _GeneralConfigInfo As CLS_GeneralConfigInfo = _GeneralConfig_BAL.LoadGeneralConfiguracion
                Dim _Serie As CLS_SerieInfo
                Dim _Serie_BAL As CLS_SerieBAL
                Dim _folio_serie As String = ComprobanteInfo.FolioSeries    'Serie del Documento
                Dim _Operacion As CLS_OperacionInfo
                Dim _Operacion_BAL As CLS_OperacionBAL
                Dim _PolizaFolio As String

                ' Accounting here depends only on CanceloDoc, not on CxCContabilizaAutomatica.
                If CanceloDoc Then
                    _Serie = New CLS_SerieInfo()
                    _Serie_BAL = New CLS_SerieBAL
                    _Serie = _Serie_BAL.GetSeriesBySerie(_folio_serie)

                    If _GeneralConfigInfo Is Nothing Then
                        _GeneralConfigInfo = _GeneralConfig_BAL.LoadGeneralConfiguracion
                    End If

                    _Operacion_BAL = New CLS_OperacionBAL
                    ' An unstamped comprobante finds its operation through the series book and the
                    ' first payment's OperacionId; a stamped one is found by UUID.
                    If ComprobanteInfo.UUID = "" Then
                        _Operacion = _Operacion_BAL.GetOperacionByComprobante(_Serie, _Serie.BookId, _Pagos(0).OperacionId)
                    Else
                        _Operacion = _Operacion_BAL.GetOperacionPolizaCXCByUUID(_Serie, ComprobanteInfo.UUID)
                    End If
                    If _Operacion IsNot Nothing Then
                        _PolizaFolio = ""
                        '-----------Buscar la Póliza de Contabilización--------2014/01/09
                        If String.IsNullOrEmpty(_Operacion.cxcFolioPolizaCanc) Then
                            Select Case _GeneralConfigInfo.idCxCProcesoDeContabilizacion
                                ' Process 0 uses GenerarPolizaPagoMulti with the client id and
                                ' TableAux, and stores the folio it returns.
                                Case 0
                                    _PolizaFolio = _Pagos_BAL.GenerarPolizaPagoMulti(_Pagos, True, Id_Cliente, TableAux)
                                    _Operacion.cxcFolioPolizaCanc = _PolizaFolio
                                    _Operacion_BAL.UpdateFolioPolizaCXC(_Operacion)
                                ' Process 1 generates one entry per payment and stores no folio on
                                ' the operation.
                                Case 1
                                    For Each _Pago As CLS_Pago In _Pagos
                                        _PolizaFolio = _Pagos_BAL.GenerarPolizaPago_Aldevia(_Pago, True)
                                    Next
                                ' Process 2 passes the original cxcFolioPoliza to the cancel
                                ' generator and stores that same folio as the cancelling one. Any
                                ' value other than 0, 1 or 2 does nothing.
                                Case 2
                                    _PolizaFolio = _Pagos_BAL.GenerarPolizaPagoCancela_DorlaTix(_Operacion.cxcFolioPoliza)
                                    _Operacion.cxcFolioPolizaCanc = _Operacion.cxcFolioPoliza
                                    _Operacion_BAL.UpdateFolioPolizaCXC(_Operacion)
                            End Select
                        Else
                            If Pregunta = True Then
                                MessageBox.Show("La Cancelación del PAGO ya está Contabilizado: " & _Operacion.cxcFolioPolizaCanc, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                        If Pregunta = True Then
                            MessageBox.Show("No se encontró la Operación, No se Contabilizó", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    If CanceloDoc Then
                        If Not String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                            ' Same conditions as the undated overload: a UUID, a project id above
                            ' 0, and IsAutomaticSending2Guardata.
                            If _GeneralConfigInfo IsNot Nothing AndAlso _GeneralConfigInfo.IdGuardataProject > 0 AndAlso _GeneralConfigInfo.IsAutomaticSending2Guardata Then
                                Dim _LicenseServiceProxy As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

                                _LicenseServiceProxy.LicenseServiceActive()

                                Dim _Proyecto_BAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                                Dim _Proyecto As MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = _Proyecto_BAL.GetProjectFromSys(_GeneralConfigInfo.IdGuardataProject)
                                ' 'Not x IsNot Nothing' reads as 'x Is Nothing', so the proxy is
                                ' asked only when the local lookup returned no project.
                                If Not _Proyecto IsNot Nothing Then
                                    _Proyecto = _LicenseServiceProxy.GetProject(_GeneralConfigInfo.IdGuardataProject)
                                End If

                                Dim _strConnectionString As String = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(_Proyecto.EbookServer, _Proyecto.EbookUser, _Proyecto.EbookPassword, _Proyecto.EbookDatabase)


                                Dim _Interface2GuardataCore As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
                                Dim _Interface2Guardata As New CLS_Interface2Guardata()
                                Dim Folio As Integer = 0

                                ' Errors from the archive cancellation are shown to the user.
                                Try
                                    Dim _SplashScreenManager As New SplashScreenManager
                                    Dim _Return = _Interface2Guardata.StartCancelacion(ComprobanteInfo.UUID, _strConnectionString, _SplashScreenManager, "Clientes", Folio)
                                Catch ex As Exception
                                    MessageBox.Show("No fue posible cancelar el comprobante en Guardata: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        End If
                    End If
                End If

                ' As in the undated overload, only a positive result together with IsAutoSendAcuse
                ' leads to the receipt email.
                If result > 0 Then
                    If _GeneralConfigInfo.IsAutoSendAcuse Then
                        If Not IsNothing(ComprobanteInfo) AndAlso ComprobanteInfo.Id > 0 Then

                            ComprobanteInfo = _Comprobante_BAL.GetComprobante(ComprobanteInfo)

                            If If(IsDBNull(ComprobanteInfo.AcuseCancelado), "", ComprobanteInfo.AcuseCancelado) <> "" Then
                                Dim _ProcessPagosLorvavex As New MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                                ' Here the email uses the complement number found from Num_Doc and
                                ' the book id, not Num_Doc itself.
                                Dim ComplPagos As Object = _ProcessPagosLorvavex.GetComplementoByNumDocP(Num_Doc, ComprobanteInfo.ComprobanteBookId)
                                _ProcessPagosLorvavex.EnvioCorreoPago(ComplPagos)
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Dated stamping. The comprobante is found by number and FechaAlta, and an already stamped one
    ''' stops with a notice. The complement number from GetComplementoByNumDocP then drives
    ''' GetOperations and the stamping call.
    ''' </summary>
    Public Sub TimbradoPagos(ByVal idPAG As String, ByVal FechaAlta As Date)
        Dim _Operaciones As List(Of CLS_OperacionInfo)
        Dim _Operacion As CLS_OperacionInfo

        If idPAG.Contains(",") Then
            MsgBox("Solamente se puede Timbrar un Pago ala vez")
        Else
            If MessageBox.Show(String.Format("¿Desea Timbrar la factura [{0}] seleccionada?", idPAG), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' This conversion runs before the Try, so a non-numeric idPAG throws out of the
                ' method.
                Dim idPagp As Integer = idPAG
                Try
                    Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()
                    Dim _Comprobante_BAL As New CLS_ComprobanteBAL
                    Dim ComprobanteInfo As New CLS_ComprobanteInfo

                    ' These lookups run inside the Try, so a missing comprobante shows its error
                    ' instead of escaping.
                    ComprobanteInfo = _Comprobante_BAL.GetComprobanteByNum_DocFecha(idPagp, FechaAlta)
                    Dim ComplPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(idPagp, ComprobanteInfo.ComprobanteBookId)

                    ' A non-empty UUID means the payment is already stamped, so the method returns
                    ' before the configuration is reloaded.
                    If Not String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                        MsgBox("Pago ya Timbrado")
                        Return
                    End If

                    Dim CLS_GeneralConfig_BAL As New MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL

                    gGeneralConfig = CLS_GeneralConfig_BAL.LoadGeneralConfiguracion
                    If gGeneralConfig IsNot Nothing Then
                        If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                    Else
                        Throw New Exception("No fue posible cargar la configuración general de facturak.")
                    End If

                    ' ComplPagos converts implicitly to Integer, and this complement number, not
                    ' idPagp, is what gets stamped.
                    Dim NumDoc As Integer = ComplPagos

                    Dim dao = New CLS_RecepcionPagos

                    _Operaciones = GetOperations(NumDoc)
                    _Operacion = Nothing
                    ' TipoPagoClientes chooses the routine as in the undated overload: non-zero
                    ' uses TimbrarPagoOASIS, zero uses TimbrarPago.
                    If gGeneralConfig.TipoPagoClientes <> 0 Then
                        If _Operaciones IsNot Nothing AndAlso _Operaciones.Count > 0 AndAlso dao.TimbrarPagoOASIS(_Operaciones, _Operacion, NumDoc) Then
                            Dim sCom As String = IIf(_Operacion IsNot Nothing, String.Format(" y el comprobante [{0}-{1}]", _Operacion.FolioSerie, _Operacion.FolioNumber), "")
                            MessageBox.Show(String.Format("Pago generado correctamente el Pago {0}.", sCom), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If _Operaciones IsNot Nothing AndAlso _Operaciones.Count > 0 AndAlso dao.TimbrarPago(_Operaciones, _Operacion, NumDoc) Then
                            Dim sCom As String = IIf(_Operacion IsNot Nothing, String.Format(" y el comprobante [{0}-{1}]", _Operacion.FolioSerie, _Operacion.FolioNumber), "")
                            MessageBox.Show(String.Format("Pago generado correctamente el Pago {0}.", sCom), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show((ex.Message) & "")
                Finally

                End Try


            Else
                MsgBox("Timbrado Cancelado")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces TableAux with an empty table of four string columns, Folio, Serie, OperBookId and
    ''' OperId, in the order AddFactAux fills them. Any error is swallowed.
    ''' </summary>
    Public Sub createTableAuxPago()
        Try
            TableAux = New DataTable("TableAux")
            TableAux.Columns.Add("Folio", GetType(String))
            TableAux.Columns.Add("Serie", GetType(String))
            TableAux.Columns.Add("OperBookId", GetType(String))
            TableAux.Columns.Add("OperId", GetType(String))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends one row from the comprobante's folio number, series, operation book id and operation
    ''' id, matched to the columns by position; DataTable converts the values to the string columns.
    ''' Any error, such as TableAux not yet created or Comp being Nothing, is swallowed and the row
    ''' is dropped.
    ''' </summary>
    Public Sub AddFactAux(ByVal Comp As CLS_ComprobanteInfo)
        Try
            TableAux.Rows.Add(Comp.FolioNumber, Comp.FolioSeries, Comp.OperationBookId, Comp.OperationId)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends selected payments to the project set in IdGuardataProject through Save_Pago, pairing
    ''' each number with the UUID at the same position. NumDoc and UUID are parallel comma lists.
    ''' The category is 'Proveedores' when RFC is given and differs from the company's RFC, and
    ''' 'Clientes' otherwise.
    ''' </summary>
    Public Sub Export2Guardata(ByVal NumDoc As String, ByVal UUID As String, ByVal RFC As String)
        Dim UUIDS() As String
        Dim NumDocs() As String
        Dim sMsg As String
        Dim sMsg1 As String = ""
        Dim Cont As Integer = 0
        Dim Cont1 As Integer = 0
        Dim _Compania_BAL As New CLS_CompaniaBAL
        Dim _CompaniaInfo As New CLS_CompaniaInfo

        Try
            Dim _Configuracion_BAL As New CLS_GeneralConfigBAL
            Dim _Configuracion As CLS_GeneralConfigInfo = _Configuracion_BAL.LoadGeneralConfiguracion

            _CompaniaInfo = _Compania_BAL.GetCompaniaInfo

            ' With no configuration, or an Id of 0 or less, nothing happens and no message is
            ' shown. A configuration with no project id raises the error caught below.
            If _Configuracion IsNot Nothing AndAlso _Configuracion.Id > 0 Then
                If _Configuracion.IdGuardataProject > 0 Then
                    ' The field is set before the project lookup, and ConnectionString below stays
                    ' in its field after the method ends.
                    IdGuardataProject = _Configuracion.IdGuardataProject

                    Dim _LicenseServiceProxy As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    _LicenseServiceProxy.LicenseServiceActive()

                    Dim _Proyecto_BAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                    Dim _Proyecto As MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = _Proyecto_BAL.GetProjectFromSys(IdGuardataProject)
                    ' The local system lookup is tried first, and the license service proxy only
                    ' when that lookup returns Nothing.
                    If _Proyecto Is Nothing Then _Proyecto = _LicenseServiceProxy.GetProject(IdGuardataProject)

                    ConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(_Proyecto.EbookServer, _Proyecto.EbookUser, _Proyecto.EbookPassword, _Proyecto.EbookDatabase)

                    Dim Nproject As New CLS_Interface2Guardata()

                    ' The questions and sends happen only for a project with an Id above 0.
                    If _Proyecto IsNot Nothing AndAlso _Proyecto.Id > 0 Then
                        ' Preguntar por todos los facturas 

                        If NumDoc.Contains(",") Then
                            NumDocs = NumDoc.Split(",")
                            ' UUIDs are matched by index. NumDoc '10,11,12' with UUID 'u1,,u3'
                            ' sends 10 and 12 and counts 11 as missing. With UUID 'u1,u2', index 2
                            ' raises IndexOutOfRangeException, which is caught below and counted
                            ' as missing.
                            UUIDS = UUID.Split(",")

                            sMsg = String.Format("¿Desea enviar al proyecto de guardata los [{0}] pagos seleccionados?", NumDocs.Length)

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

                                For i As Integer = 0 To NumDocs.Length - 1
                                    Try
                                        If Not String.IsNullOrEmpty(UUIDS(i)) Then
                                            ' Save_Pago's return value is added to Cont, so the
                                            ' sent count is the sum of its results, not the number
                                            ' of calls.
                                            Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(RFC) AndAlso RFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, NumDocs(i), UUIDS(i))
                                        Else
                                            Cont1 = Cont1 + 1
                                        End If
                                    Catch ex As IndexOutOfRangeException
                                        Cont1 = Cont1 + 1
                                    End Try
                                Next
                            End If
                        Else
                            sMsg = "¿Desea enviar al proyecto de guardata el pago seleccionado?"

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                If Not String.IsNullOrEmpty(UUID) Then
                                    Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(RFC) AndAlso RFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, NumDoc, UUID)
                                Else
                                    Cont1 = Cont1 + 1
                                End If
                            End If

                        End If

                        If Cont1 > 0 Then
                            sMsg1 = String.Format("Se encontraron {0} pagos sin UUID los cuales no se enviaron.", Cont1)
                        End If
                        ' The summary appears even when the question was answered No, in which
                        ' case it shows 0 sent.
                        MessageBox.Show(String.Format("{0} pagos enviados correctamente. {1}{2}", Cont, vbCrLf, sMsg1), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ' This exception is caught by the handler below and shown with the
                    ' 'VerifyExtraModulesConfiguration' prefix.
                    Throw New Exception("No tiene configurado ningún proyecto de Guardata en la configuración general de Facturak.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("VerifyExtraModulesConfiguration: {0}", ex.Message))
        End Try

    End Sub
    ''' <summary>
    ''' Dated variant of Export2Guardata. Each number is resolved with FechaAlta to its comprobante,
    ''' whose UUID and emisor RFC take the place of the caller's lists, and Save_Pago receives the
    ''' complement number.
    ''' </summary>
    Public Sub Export2Guardata2(ByVal NumDoc As String, ByVal FechaAlta As Date)
        Dim NumDocs() As String
        Dim sMsg As String
        Dim sMsg1 As String = ""
        Dim Cont As Integer = 0
        Dim Cont1 As Integer = 0
        Dim _Compania_BAL As New CLS_CompaniaBAL
        Dim _CompaniaInfo As New CLS_CompaniaInfo
        Dim _Facturak_Bal As New CLS_ComprobanteBAL
        Dim _Factura As New CLS_ComprobanteInfo
        Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

        Try
            Dim _Configuracion_BAL As New CLS_GeneralConfigBAL
            Dim _Configuracion As CLS_GeneralConfigInfo = _Configuracion_BAL.LoadGeneralConfiguracion

            _CompaniaInfo = _Compania_BAL.GetCompaniaInfo

            If _Configuracion IsNot Nothing AndAlso _Configuracion.Id > 0 Then
                If _Configuracion.IdGuardataProject > 0 Then
                    IdGuardataProject = _Configuracion.IdGuardataProject

                    Dim _LicenseServiceProxy As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    _LicenseServiceProxy.LicenseServiceActive()

                    Dim _Proyecto_BAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                    Dim _Proyecto As MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = _Proyecto_BAL.GetProjectFromSys(IdGuardataProject)
                    If _Proyecto Is Nothing Then _Proyecto = _LicenseServiceProxy.GetProject(IdGuardataProject)

                    ConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(_Proyecto.EbookServer, _Proyecto.EbookUser, _Proyecto.EbookPassword, _Proyecto.EbookDatabase)

                    Dim Nproject As New CLS_Interface2Guardata()

                    If _Proyecto IsNot Nothing AndAlso _Proyecto.Id > 0 Then
                        ' Preguntar por todos los facturas 

                        If NumDoc.Contains(",") Then
                            NumDocs = NumDoc.Split(",")

                            sMsg = String.Format("¿Desea enviar al proyecto de guardata los [{0}] pagos seleccionados?", NumDocs.Length)

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

                                For i As Integer = 0 To NumDocs.Length - 1
                                    Try
                                        ' Each number is looked up with the same FechaAlta. A
                                        ' lookup exception other than IndexOutOfRangeException
                                        ' ends the whole loop through the outer handler.
                                        _Factura = _Facturak_Bal.GetComprobanteByNum_DocFecha(NumDocs(i), FechaAlta)

                                        Dim ComPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(NumDocs(i), _Factura.ComprobanteBookId)

                                        If Not String.IsNullOrEmpty(_Factura.UUID) Then
                                            ' The category comes from the comprobante's EmisorRFC:
                                            ' a non-empty RFC that differs from the company's
                                            ' gives 'Proveedores', and anything else gives
                                            ' 'Clientes'.
                                            Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(_Factura.EmisorRFC) AndAlso _Factura.EmisorRFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, ComPagos, _Factura.UUID)
                                        Else
                                            Cont1 = Cont1 + 1
                                        End If
                                    Catch ex As IndexOutOfRangeException
                                        Cont1 = Cont1 + 1
                                    End Try
                                Next
                            End If
                        Else
                            sMsg = "¿Desea enviar al proyecto de guardata el pago seleccionado?"

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                ' The single-item path resolves the number and complement the same
                                ' way as the loop, but has no inner handler.
                                _Factura = _Facturak_Bal.GetComprobanteByNum_DocFecha(NumDoc, FechaAlta)

                                Dim ComPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(NumDoc, _Factura.ComprobanteBookId)


                                If Not String.IsNullOrEmpty(_Factura.UUID) Then
                                    Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(_Factura.EmisorRFC) AndAlso _Factura.EmisorRFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, ComPagos, _Factura.UUID)
                                Else
                                    Cont1 = Cont1 + 1
                                End If
                            End If

                        End If

                        If Cont1 > 0 Then
                            sMsg1 = String.Format("Se encontraron {0} pagos sin UUID los cuales no se enviaron.", Cont1)
                        End If
                        MessageBox.Show(String.Format("{0} pagos enviados correctamente. {1}{2}", Cont, vbCrLf, sMsg1), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    Throw New Exception("No tiene configurado ningún proyecto de Guardata en la configuración general de Facturak.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("VerifyExtraModulesConfiguration: {0}", ex.Message))
        End Try

    End Sub

    'PAGOS IMPORTADOS
    Public Sub ViewXMLREC(ByVal idRet As String)
        If idRet.Contains(",") Then
            MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' A non-numeric idRet throws here; an id of 0 or less does nothing.
        Dim idRec As Object = Integer.Parse(idRet)
        If idRec > 0 Then
            Dim Dao As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos.CLS_RecepcionPagosDAO
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL
            Dim _Book As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
            ' The book reader gets the system connection string before GetBook is called.
            _Book.ConnectionString = EVRERA.[GLOBAL].CONFIG.SystemConnectionString
            ' Received payments are read within the 'eFact_ReceivedCFD' book, so its id locates
            ' the comprobante together with the number.
            Dim bookInfo = _Book.GetBook("eFact_ReceivedCFD")

            Dim ComprobanteInfo As New CLS_ComprobanteInfo()
            Dim TableName As String = bookInfo.HeaderTableName
            Dim BookId As Integer = bookInfo.Id

            ComprobanteInfo = _Comprobante_BAL.GetComprobanteByBookIdNum_Doc(idRec, BookId)

            ' The dialog opens only when the comprobante exists and carries XML text.
            If Not IsNothing(ComprobanteInfo) AndAlso Not String.IsNullOrEmpty(ComprobanteInfo.CFDXML) Then
                Using _Form = New xFEC750010(ComprobanteInfo)
                    _Form.ShowDialog()
                End Using
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the undated Export2XML, with ExportToXMLRECPAG writing the XML of each received
    ''' payment. The success message is shown no matter what each call did.
    ''' </summary>
    Public Sub Export2XMLRECPAG(ByVal idRet As String)
        If MessageBox.Show("¿Desea exportar los XMLs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim NumDoc() As Integer
            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath
            If idRet.Contains(",") Then
                Dim NumDocS() As String = idRet.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)
                For N As Integer = 0 To NumDocS.Length - 1
                    NumDoc(N) = Integer.Parse(NumDocS(N))
                Next
            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idRet)
            End If

            Dim rb As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
            Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

            For X As Integer = 0 To NumDoc.Length - 1
                _Pagos_BAL.ExportToXMLRECPAG(NumDoc(X), PathXml)
            Next

            MessageBox.Show("Archivo(s) xml guardado(s) correctamente en: " & PathXml, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Previews a received payment. A stored PDF attachment is shown as it is; otherwise the
    ''' preview selector renders the document.
    ''' </summary>
    Public Sub ViewReportRECPAG(ByVal idPAG As Integer)

        Dim bComp As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
        Dim _compania As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

        Dim ComprobanteInfo As New CLS_ComprobanteInfo
        Dim _Comprobante_BAL As New CLS_ComprobanteBAL
        Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
        Dim arrComp As New ArrayList
        arrComp.Add(idPAG)

        Dim _Book As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
        _Book.ConnectionString = EVRERA.[GLOBAL].CONFIG.SystemConnectionString
        Dim bookInfo = _Book.GetBook("eFact_ReceivedCFD")

        Dim TableName As String = bookInfo.HeaderTableName
        Dim BookId As Integer = bookInfo.Id

        ' The number is read within the received book, and an unstamped result stops the method.
        ComprobanteInfo = _Comprobante_BAL.GetComprobanteByBookIdNum_Doc(idPAG, BookId)

        If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ComplPagos As Object = ComprobanteF_BAL.GetComplementoByNumDocP(idPAG, ComprobanteInfo.ComprobanteBookId) 'Recuperar el numdoc del Pago que se muestra

        _compania = bComp.GetCompaniaInfo()

        If ComprobanteInfo.ReceptorRfc = _compania.Rfc Then
            ComprobanteInfo.FolioSeries = "RECPAG"
        End If


        Dim _FileFieldAttachment_BAL As New CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL

        ' The blank-name check on the operation's 'PDFFile' attachment chooses the path: a blank
        ' name renders the document, and a stored name shows the attachment.
        If _FileFieldAttachment_BAL.GetFileName(ComprobanteInfo.OperationBookId, "E", ComprobanteInfo.OperationId, "PDFFile").Trim = "" Then
            CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, CInt(ComplPagos))
        Else
            CLS_FacturaPreview.ShowPreviewPDF(ComprobanteInfo, False)
        End If

    End Sub

    ''' <summary>
    ''' Exports received payments as PDF. Unstamped items are counted as not saved. For items whose
    ''' receptor is the company and that have a stored PDF attachment, that file is copied. All
    ''' others are rendered through Crystal Reports as in the dated Export2PDF.
    ''' </summary>
    Public Sub Export2PDFRECPAG(ByVal idPAG As String)

        If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim NumDoc() As Integer
            Dim reportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim diskOpts As CrystalDecisions.Shared.DiskFileDestinationOptions = Nothing
            Dim Folder As New FolderBrowserDialog
            Folder.ShowDialog()
            If String.IsNullOrEmpty(Folder.SelectedPath) Then Exit Sub
            Dim PathXml As String = Folder.SelectedPath

            Dim _Compania_BAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim _CompaniaInfo As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

            Dim cont1 As Integer = 0
            Dim cont2 As Integer = 0
            Dim xx As String = String.Empty

            If idPAG.Contains(",") Then

                Dim NumDocS() As String = idPAG.Split(",")
                ReDim NumDoc(NumDocS.Length - 1)

                For I As Integer = 0 To NumDocS.Length - 1
                    NumDoc(I) = Integer.Parse(NumDocS(I))
                Next

            Else
                ReDim NumDoc(0)
                NumDoc(0) = Integer.Parse(idPAG)
            End If

            Dim ComprobanteInfo As New CLS_ComprobanteInfo
            Dim _Comprobante_BAL As New CLS_ComprobanteBAL
            Dim ComprobanteF_BAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
            Dim _Pago As New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago

            For I As Integer = 0 To NumDoc.Length - 1

                Dim arrComp As New ArrayList

                ' The book is read again on every iteration, each time with the system connection
                ' string set first.
                Dim _Book As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                _Book.ConnectionString = EVRERA.[GLOBAL].CONFIG.SystemConnectionString
                Dim bookInfo = _Book.GetBook("eFact_ReceivedCFD")

                Dim TableName As String = bookInfo.HeaderTableName
                Dim BookId As Integer = bookInfo.Id


                ComprobanteInfo = _Comprobante_BAL.GetComprobanteByBookIdNum_Doc(NumDoc(I), BookId)

                If String.IsNullOrEmpty(ComprobanteInfo.UUID) Then
                    cont1 = cont1 + 1
                Else
                    Dim ComplPagos As Object = ComprobanteF_BAL.GetComplementoByNumDocP(NumDoc(I), ComprobanteInfo.ComprobanteBookId) 'Recuperar el numdoc del Pago que se muestra

                    _CompaniaInfo = _Compania_BAL.GetCompaniaInfo()
                    ' SerieOriginal keeps the stored series so the Save below can restore it after
                    ' the 'RECPAG' override.
                    Dim SerieOriginal As String = ComprobanteInfo.FolioSeries

                    If ComprobanteInfo.ReceptorRfc = _CompaniaInfo.Rfc Then
                        ComprobanteInfo.FolioSeries = "RECPAG"
                    End If

                    ' Only documents whose receptor is the company try the stored PDF; the others
                    ' go directly to rendering.
                    If ComprobanteInfo.ReceptorRfc = _CompaniaInfo.Rfc Then
                        Dim _FileFieldAttachment_BAL As New CoreFoundation.eBook.BusinessLayer.CLS_FileFieldAttachmentBAL
                        Dim content_name As String = _FileFieldAttachment_BAL.GetFileName(ComprobanteInfo.OperationBookId, "E", ComprobanteInfo.OperationId, "PDFFile")

                        If Not String.IsNullOrEmpty(content_name) Then
                            Dim file_content As Byte() = _FileFieldAttachment_BAL.GetFileData(ComprobanteInfo.OperationBookId, "E", ComprobanteInfo.OperationId, "PDFFile")

                            ' When there is a file name but no data, nothing is written and the
                            ' item is not counted, and Continue For still skips rendering.
                            If file_content IsNot Nothing Then
                                ' The copied file is named by GetComprobanteOutputFileName with a
                                ' lowercase '.pdf', using the 'RECPAG' series set above.
                                Dim pdf_name = String.Format("{0}.pdf", _Comprobante_BAL.GetComprobanteOutputFileName(ComprobanteInfo))

                                WriteFile(String.Format("{0}\{1}", PathXml, pdf_name), file_content)
                                cont2 = cont2 + 1
                            End If

                            Continue For
                        End If
                    End If

                    Try
                        '-----Leer De Comprobante
                        Dim ComprobantePrintTamplateInfo As CLS_PrintTemplateInfo = _Comprobante_BAL.GetComprobantePrintRule(ComprobanteInfo)

                        Dim _SerieBAL As New CLS_SerieBAL
                        Dim serieInfo As CLS_SerieInfo = _SerieBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                        Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                        Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = _TipoComprobanteBAL.GetTipoComprobante(ComprobanteInfo.OperationType)
                        Dim ReportType As String = ""

                        If Not IsNothing(TipoComprobanteInfo) Then
                            ReportType = TipoComprobanteInfo.ReportType
                        End If

                        If Not IsNothing(ComprobantePrintTamplateInfo) Then
                            ReportType = ComprobantePrintTamplateInfo.ReportType
                        End If

                        Dim _comprodante_bal As New CLS_ComprobanteBAL
                        Dim ds As DataSet = _comprodante_bal.GetReportDataSource(ComprobanteInfo, serieInfo)

                        Dim reportPath As String = ""

                        If Not IsNothing(ComprobantePrintTamplateInfo) Then
                            Dim _PrintTemplate_BAL As New CLS_PrintTemplateBAL
                            reportPath = String.Format("{0}{1}", gSystemConfig.TempDirectory, _PrintTemplate_BAL.LookForRPTPublished(ComprobantePrintTamplateInfo))
                        Else
                            reportPath = String.Format("{0}{1}", gSystemConfig.TempDirectory, _comprodante_bal.LookForRPTPublished(ComprobanteInfo))
                        End If

                        Dim file_name As String = ""

                        ' Unlike the other exports, Save runs here after the series override
                        ' above, so the stored series is put back for the save.
                        If _comprodante_bal.FaltanValoresEnComprobante(ComprobanteInfo) Then
                            Dim SerieMostrada As String = ComprobanteInfo.FolioSeries
                            ComprobanteInfo.FolioSeries = SerieOriginal
                            _Comprobante_BAL.Save(ComprobanteInfo)
                            ComprobanteInfo.FolioSeries = SerieMostrada
                        End If

                        Dim Param As New Hashtable
                        ' As in the dated Export2PDF, the report parameter is the complement
                        ' number.
                        Param.Add("@NUM_DOC", ComplPagos)

                        reportDoc = eBook.CLS_Report.LoadRPT(reportPath, Param)

                        _Comprobante_BAL.LoadQRCodeParameters(reportDoc, ComprobanteInfo)

                        If Not IsNothing(gGeneralConfig) AndAlso gGeneralConfig.FormatOutputName.Trim <> String.Empty Then
                            file_name = String.Format("{0}.PDF", _comprodante_bal.GetComprobanteOutputFileName(ComprobanteInfo))
                        Else
                            file_name = String.Format("{0}{1}.PDF", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber)
                        End If
                        diskOpts = New CrystalDecisions.Shared.DiskFileDestinationOptions()

                        diskOpts.DiskFileName = String.Format("{0}\{1}", PathXml, file_name)

                        reportDoc.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                        reportDoc.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions
                        reportDoc.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        reportDoc.ExportOptions.DestinationOptions = diskOpts
                        reportDoc.Export()
                        diskOpts = Nothing
                        ' Rendered items count as saved only after Export returns, and an item
                        ' that throws is in neither count.
                        cont2 = cont2 + 1
                    Catch ex As Exception

                        MessageBox.Show(String.Format("Exportar a PDF {0}", ex.Message))
                    Finally
                        If reportDoc IsNot Nothing Then reportDoc.Dispose()
                        reportDoc = Nothing
                    End Try

                End If

            Next

            MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en " & PathXml & ": " & cont2 & vbCrLf & " Archivo(s) PDF no guardado(s): " & cont1, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Received-payment variant of Export2Guardata2. Numbers are resolved within the
    ''' 'eFact_ReceivedCFD' book instead of by date, and the category and counting rules are
    ''' unchanged.
    ''' </summary>
    Public Sub Export2GuardataRECPAG(ByVal NumDoc As String)
        Dim NumDocs() As String
        Dim sMsg As String
        Dim sMsg1 As String = ""
        Dim Cont As Integer = 0
        Dim Cont1 As Integer = 0
        Dim _Compania_BAL As New CLS_CompaniaBAL
        Dim _CompaniaInfo As New CLS_CompaniaInfo
        Dim _Facturak_Bal As New CLS_ComprobanteBAL
        Dim _Factura As New CLS_ComprobanteInfo
        Dim _Pagos_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

        Try
            Dim _Configuracion_BAL As New CLS_GeneralConfigBAL
            Dim _Configuracion As CLS_GeneralConfigInfo = _Configuracion_BAL.LoadGeneralConfiguracion

            _CompaniaInfo = _Compania_BAL.GetCompaniaInfo

            If _Configuracion IsNot Nothing AndAlso _Configuracion.Id > 0 Then
                If _Configuracion.IdGuardataProject > 0 Then
                    IdGuardataProject = _Configuracion.IdGuardataProject

                    Dim _LicenseServiceProxy As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    _LicenseServiceProxy.LicenseServiceActive()

                    Dim _Proyecto_BAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                    Dim _Proyecto As MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = _Proyecto_BAL.GetProjectFromSys(IdGuardataProject)
                    If _Proyecto Is Nothing Then _Proyecto = _LicenseServiceProxy.GetProject(IdGuardataProject)
                    ConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(_Proyecto.EbookServer, _Proyecto.EbookUser, _Proyecto.EbookPassword, _Proyecto.EbookDatabase)

                    Dim _Book As New CoreFoundation.eBook.BusinessLayer.CLS_Book()
                    Dim bookInfo = _Book.GetBook("eFact_ReceivedCFD")
                    Dim TableName As String = bookInfo.HeaderTableName
                    ' The received book's id is read once, before the loop, and reused for every
                    ' number.
                    Dim BookId As Integer = bookInfo.Id


                    Dim Nproject As New CLS_Interface2Guardata()

                    If _Proyecto IsNot Nothing AndAlso _Proyecto.Id > 0 Then
                        ' Preguntar por todos los facturas

                        If NumDoc.Contains(",") Then
                            NumDocs = NumDoc.Split(",")

                            sMsg = String.Format("¿Desea enviar al proyecto de guardata los [{0}] pagos seleccionados?", NumDocs.Length)

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

                                For i As Integer = 0 To NumDocs.Length - 1
                                    Try
                                        ' Each number is read within the received book, and its
                                        ' EmisorRFC decides the category as in Export2Guardata2.
                                        _Factura = _Facturak_Bal.GetComprobanteByBookIdNum_Doc(NumDocs(i), BookId)

                                        Dim ComPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(NumDocs(i), _Factura.ComprobanteBookId)

                                        If Not String.IsNullOrEmpty(_Factura.UUID) Then
                                            Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(_Factura.EmisorRFC) AndAlso _Factura.EmisorRFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, ComPagos, _Factura.UUID)
                                        Else
                                            Cont1 = Cont1 + 1
                                        End If
                                    Catch ex As IndexOutOfRangeException
                                        Cont1 = Cont1 + 1
                                    End Try
                                Next
                            End If
                        Else
                            sMsg = "¿Desea enviar al proyecto de guardata el pago seleccionado?"

                            If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                _Factura = _Facturak_Bal.GetComprobanteByBookIdNum_Doc(NumDoc, BookId)
                                Dim ComPagos As Object = _Pagos_BAL.GetComplementoByNumDocP(NumDoc, _Factura.ComprobanteBookId)


                                If Not String.IsNullOrEmpty(_Factura.UUID) Then
                                    Cont = Cont + Nproject.Save_Pago(IIf(Not String.IsNullOrEmpty(_Factura.EmisorRFC) AndAlso _Factura.EmisorRFC <> _CompaniaInfo.Rfc, "Proveedores", "Clientes"), ConnectionString, ComPagos, _Factura.UUID)
                                Else
                                    Cont1 = Cont1 + 1
                                End If
                            End If

                        End If

                        If Cont1 > 0 Then
                            sMsg1 = String.Format("Se encontraron {0} pagos sin UUID los cuales no se enviaron.", Cont1)
                        End If
                        ' The summary appears whatever the answer to the question was, with 0 sent
                        ' when it was No.
                        MessageBox.Show(String.Format("{0} pagos enviados correctamente. {1}{2}", Cont, vbCrLf, sMsg1), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    Throw New Exception("No tiene configurado ningún proyecto de Guardata en la configuración general de Facturak.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("VerifyExtraModulesConfiguration: {0}", ex.Message))
        End Try

    End Sub


End Class
