Option Explicit On

Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBOOK.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Keeps no per-call state of its own beyond the shared error text; methods that need the business
''' layer create their own CLS_ComprobanteBAL, often a new one for each selected row.
''' </summary>
Public Class CLS_Invoices
    ''' <summary>
    ''' Shared, so every instance of the class reads and writes the same text;
    ''' SendByMailSelectorRequestForCancellation stores its error here instead of throwing.
    ''' </summary>
    Public Shared m_ErrorMessage As String
    ''' <summary>
    ''' Instance property over the shared field: setting it on one instance changes what all other
    ''' instances return.
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
        Set(ByVal value As String)
            m_ErrorMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Previews the first checked invoice. Unlike PrintPreview it does not reject a selection of
    ''' several rows, it uses row 0 only, and it does not save missing values before the preview.
    ''' </summary>
    Public Function PrintPreview33(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            ' Each call overwrites these globals: the module name, the startup path as application
            ' directory, and a Temp folder under the current working directory that ends with a
            ' directory separator.
            gSystemConfig.ModuleName = "Factura Kontrolada CFD"
            gSystemConfig.ApplicationDirectory = String.Format("{0}", Application.StartupPath)
            gSystemConfig.TempDirectory = Path.Combine(Environment.CurrentDirectory, "Temp") & Path.DirectorySeparatorChar

            ' Exit Function leaves the Boolean result at its default, so the caller receives False
            ' when nothing is checked.
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un CFDI por favor.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ' Only the first checked row is read. The DataRowView values are converted
                ' implicitly, so a DBNull in ComprobanteId or ComprobanteBookId throws and lands
                ' in the Catch below.
                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ' The stub carries only the three keys; GetComprobante returns the fully loaded
                ' record, which replaces the stub before it goes to the previewer.
                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)
                CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, 0)

            End If
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Previews exactly one checked invoice. Before the preview it saves the record if the business
    ''' layer reports missing values, so the preview works from the stored, completed data.
    ''' </summary>
    Public Function PrintPreview(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            gSystemConfig.ModuleName = "Factura Kontrolada CFD"
            gSystemConfig.ApplicationDirectory = String.Format("{0}", Application.StartupPath)
            gSystemConfig.TempDirectory = Path.Combine(Environment.CurrentDirectory, "Temp") & Path.DirectorySeparatorChar

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un CFDI por favor.")
                Exit Function
            End If
            ' A selection of more than one row is refused and cleared, so the user starts the next
            ' attempt with an empty selection; the result is False.
            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Sólo es permitido ver una {0} a la vez. Revise la selección.", gSystemTerms.Invoice), "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)
                ' The Then branch is empty on purpose of the test's shape: the record is saved
                ' only when FaltanValoresEnComprobante returns True. Save receives
                ' DateTime.MinValue as its date argument.
                If Not ComprobanteBAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
                Else
                    ComprobanteBAL.Save(ComprobanteInfo, DateTime.MinValue)
                End If

                ' The second argument is 0 in every preview call in this class.
                CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, 0)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Previews the invoice held in a plain DataRow. A Nothing row does no work yet still returns
    ''' True, so True does not prove a preview was shown.
    ''' </summary>
    Public Function PrintPreview(ByVal InvoiceRow As DataRow) As Boolean

        Try
            If Not InvoiceRow Is Nothing Then

                ' The columns are converted implicitly to Integer; a DBNull or non-numeric value
                ' throws, the message is shown, and the result is False.
                Dim ObjectId As Integer = InvoiceRow("ComprobanteId")
                Dim BookId As Integer = InvoiceRow("ComprobanteBookId")
                Dim FolioSeries As String = InvoiceRow("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)
                CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, 0)

            End If
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Mails each checked invoice again after one confirmation. With IsRefact True the progress
    ''' control is never touched, neither in the loop nor in Finally, and the selection is still
    ''' cleared at the end.
    ''' </summary>
    Public Function ReSendByEmail(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal XtraProgressControl1 As XtraProgressControl, Optional IsRefact As Boolean = False) As Boolean

        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Try
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            With ComprobanteBAL
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Seleccione un registro.")
                    Exit Function
                End If

                ' The confirmation names how many rows are checked; answering No skips the loop
                ' but still returns True and clears the selection in Finally.
                If MessageBox.Show(String.Format("Están seleccionados {0} CFDIS. ¿Desea continuar con la operación?", TempGridCheckMarksSelection.SelectedCount), "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If Not IsRefact Then
                        XtraProgressControl1.Visible = True
                        XtraProgressControl1.BringToFront()
                        XtraProgressControl1.Reset()
                        XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                        ' Lets the form paint the reset progress control before the first,
                        ' possibly slow, send starts.
                        Application.DoEvents()
                    End If

                    Dim s As Integer
                    Dim SendCount As Integer

                    ' Rows are handled in selection order, from index 0 to SelectedCount - 1.
                    For s = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("FolioSeries").ToString()
                        Dim VarEmail = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("Email").ToString()
                        ComprobanteInfo = New CLS_ComprobanteInfo
                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries
                        ' The lookup reuses the BAL created once for the whole batch, unlike most
                        ' other loops here, which create a new one per row.
                        ComprobanteInfo = .GetComprobante(ComprobanteInfo)
                        ' The address typed or shown in the grid's Email column replaces whatever
                        ' address the loaded record holds, so the mail goes to the grid's value.
                        ComprobanteInfo.Email = VarEmail
                        ' SendByMailSelector rethrows its errors, so a failure on one row ends the
                        ' whole loop; rows already sent keep their "enviado" mark.
                        SendCount = SendByMailSelector(ComprobanteInfo)
                        If SendCount > 0 Then
                            ' Marks the bound grid row as sent only when the send reported at
                            ' least one delivery.
                            CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("enviado") = 1
                        End If
                        If Not IsRefact Then
                            XtraProgressControl1.PerformStep()
                            Application.DoEvents()
                        End If
                    Next s

                    If Not IsRefact Then
                        XtraProgressControl1.Visible = False
                    End If
                    ' SendCount holds only the last row's result. For three rows where the first
                    ' two send and the third returns 0, the error message is shown although two
                    ' mails went out.
                    If SendCount > 0 Then
                        MessageBox.Show("El envío de los documentos ha concluido satisfactoriamente.", "Envío CFDI por Correo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No hay comprobantes los datos contienen errores.", "Sin Documentos por Enviar", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message), "Sin Documentos por Enviar", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not IsRefact Then
                XtraProgressControl1.Visible = False
            End If
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Same report-type choice as SendByMailSelector, but errors are turned into a Yes/No question
    ''' instead of an exception. Both answers end with the Integer default, so the caller gets 0
    ''' after any error.
    ''' </summary>
    Public Function SendAcuseByMailSelector(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer

        Dim ComprobanteBAL As CLS_ComprobanteBAL
        Dim PrintTemplateInfo As CLS_PrintTemplateInfo

        Try
            ComprobanteBAL = New CLS_ComprobanteBAL
            ' The print rule for the invoice and the settings of its operation type are both
            ' looked up; either may give a report type.
            PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo)
            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(ComprobanteInfo.OperationType)
            Dim reportType As String = String.Empty

            If TipoComprobanteInfo IsNot Nothing Then
                If Not String.IsNullOrEmpty(TipoComprobanteInfo.ReportType) Then
                    reportType = TipoComprobanteInfo.ReportType
                End If
            End If
            ' The print template's report type wins over the operation type's. Example: the type
            ' says "Modelo 4 (personalizable)" but the template says something else, so
            ' SendByMailEx is used.
            If PrintTemplateInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(PrintTemplateInfo.ReportType) Then
                reportType = PrintTemplateInfo.ReportType
            End If

            ' The comparison ignores case, so "modelo 4 (PERSONALIZABLE)" also selects the
            ' configurable path; an empty reportType selects SendByMailEx.
            If String.Compare(reportType, "Modelo 4 (personalizable)", True) = 0 Then
                Dim estuderConfig As CLS_EstuderConfigurationInfo = (New CLS_ClientConfiguration).GetConfig
                Return ComprobanteBAL.SendByMail(ComprobanteInfo, estuderConfig, PrintTemplateInfo)
            Else
                Return ComprobanteBAL.SendByMailEx(ComprobanteInfo, New XtraReportFactura, PrintTemplateInfo)
            End If
        Catch ex As Exception
            ' Shows the folio and the error text; the question only decides between Exit Function
            ' and falling through, and both return 0.
            If MessageBox.Show(String.Format("En el proceso de envío del No.{0} llamado a la {1} se ha producido el siguiente error: {2} ¿Desea seleccionar otro Destinatario?", ComprobanteInfo.FolioNumber, gSystemTerms.Invoice, ex.Message), "Confrmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Chooses between the two mail senders and returns the count the business layer reports.
    ''' ReSendByEmail treats a count above zero as a successful send.
    ''' </summary>
    Public Function SendByMailSelector(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Dim ComprobanteBAL As CLS_ComprobanteBAL
        Dim PrintTemplateInfo As CLS_PrintTemplateInfo

        Try
            ComprobanteBAL = New CLS_ComprobanteBAL
            PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo)
            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(ComprobanteInfo.OperationType)
            Dim reportType As String = String.Empty

            If TipoComprobanteInfo IsNot Nothing Then
                If Not String.IsNullOrEmpty(TipoComprobanteInfo.ReportType) Then
                    reportType = TipoComprobanteInfo.ReportType
                End If
            End If
            ' Template beats operation type here as well, so a template change alters which sender
            ' runs for every invoice using it.
            If PrintTemplateInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(PrintTemplateInfo.ReportType) Then
                reportType = PrintTemplateInfo.ReportType
            End If

            ' The configurable model is mailed with the client configuration from
            ' CLS_ClientConfiguration; every other model is rendered with a new XtraReportFactura.
            If String.Compare(reportType, "Modelo 4 (personalizable)", True) = 0 Then
                Dim estuderConfig As CLS_EstuderConfigurationInfo = (New CLS_ClientConfiguration).GetConfig
                Return ComprobanteBAL.SendByMail(ComprobanteInfo, estuderConfig, PrintTemplateInfo)
            Else
                Return ComprobanteBAL.SendByMailEx(ComprobanteInfo, New XtraReportFactura, PrintTemplateInfo)
            End If
        Catch ex As Exception
            ' The rethrown exception carries only the message text, not the original type or stack
            ' trace, so callers can match on nothing but the text.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Mails the document for a cancellation request. Errors never escape: their text goes to the
    ''' shared ErrorMessage and the result is 0, so callers must read ErrorMessage after a 0.
    ''' </summary>
    Public Function SendByMailSelectorRequestForCancellation(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Dim ComprobanteBAL As CLS_ComprobanteBAL
        Dim PrintTemplateInfo As CLS_PrintTemplateInfo

        Try
            ComprobanteBAL = New CLS_ComprobanteBAL
            ' The flag is set before GetComprobantePrintRule, so the same BAL has it in place for
            ' the print-rule lookup and for the send that follows.
            ComprobanteBAL.EsSolicitudCancelacion = True
            PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo)
            Dim TipoComprobanteInfo As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(ComprobanteInfo.OperationType)
            Dim reportType As String = String.Empty

            If TipoComprobanteInfo IsNot Nothing Then
                If Not String.IsNullOrEmpty(TipoComprobanteInfo.ReportType) Then
                    reportType = TipoComprobanteInfo.ReportType
                End If
            End If
            If PrintTemplateInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(PrintTemplateInfo.ReportType) Then
                reportType = PrintTemplateInfo.ReportType
            End If

            If String.Compare(reportType, "Modelo 4 (personalizable)", True) = 0 Then
                Dim estuderConfig As CLS_EstuderConfigurationInfo = (New CLS_ClientConfiguration).GetConfig
                Return ComprobanteBAL.SendByMail(ComprobanteInfo, estuderConfig, PrintTemplateInfo)
            Else
                Return ComprobanteBAL.SendByMailEx(ComprobanteInfo, New XtraReportFactura, PrintTemplateInfo)
            End If
        Catch ex As Exception
            ' Stored in the shared field, so the text stays visible to every instance until
            ' something overwrites it.
            ErrorMessage = ex.Message
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Creates a new operation from each checked invoice. The business call's result is not
    ''' checked, so the success message appears whenever no exception was raised.
    ''' </summary>
    Public Function CopyOperation(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal XtraProgressControl1 As XtraProgressControl) As Boolean

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then

                XtraProgressControl1.Visible = True
                XtraProgressControl1.BringToFront()
                XtraProgressControl1.Reset()
                XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                Application.DoEvents()

                Dim s As Integer
                For s = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    Dim ObjectId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteId")
                    Dim BookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteBookId")
                    ' Only this loop trims the series before use; the other loops pass FolioSeries
                    ' as read from the row.
                    Dim FolioSeries As String = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("FolioSeries").ToString.Trim

                    Dim ComprobanteBAL As New CLS_ComprobanteBAL
                    ' A fresh BAL per row; if a row throws, earlier rows stay copied and later
                    ' rows are not attempted.
                    ComprobanteBAL.CopyAndCreateOperationFromComprobante(ObjectId, BookId, FolioSeries)

                    XtraProgressControl1.PerformStep()
                    Application.DoEvents()
                Next s

                XtraProgressControl1.Visible = False
                MessageBox.Show("Las operaciones seleccionadas se han copiado, completado y generado satisfactoriamente. ", "Copiado satisfactoriamente", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            Return True
        Catch ex As Exception
            ' On error the message is shown and the result is False; Finally then hides the
            ' progress control and clears the selection.
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Creates the replacement operation for a re-invoice from one invoice and returns the business
    ''' layer's Integer result. On error it shows the message and returns 0, the Integer default.
    ''' </summary>
    Public Function CopyOperationRefacturacion(ByVal SelectedCount As Integer, ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal Serie As String, _
                                               ByVal TipoRelacion As String, ByVal UUIDRelacionado As String, ByVal FHAFacturaOriginalRefact As DateTime) As Integer

        Try
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            Return ComprobanteBAL.CopyAndCreateOperationFromComprobanteRefacturacion(ComprobanteId, ComprobanteBookId, Serie, "T", UUIDRelacionado, FHAFacturaOriginalRefact)
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Sends each checked invoice to "Facturas Fijas" after asking for a start date and a
    ''' periodicity. The result reflects only the last row processed.
    ''' </summary>
    Public Function SendInvoiceToFacturasFijas(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal XtraProgressControl1 As XtraProgressControl) As Boolean
        Dim Periodo As Date

        Dim Periodicidad As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.", "Envio a Facturas Fijas.")
                Exit Function
            Else
                ' The date dialog is shown only when at least one row is checked.
                Periodo = CLS_OpenCommonDialogs.PerformDateParameterDialog("El sistema obtendrá los comprobantesReceptores a partir de la fecha", "Facturas Fijas")
            End If

            ' IsDate on a Date variable is always True, so the check below always runs.
            If IsDate(Periodo) Then

                Dim DatPeriodo As Date = Periodo
                Dim DatAhora As Date = Now

                ' Any date from midnight today onward is refused. Example: choosing today is
                ' refused with the message and False; choosing yesterday continues.
                If DatPeriodo >= DatAhora.Date Then

                Else
                    MessageBox.Show("El rango de la fecha debe ser anterior a hoy.", "Envio a Facturas Fijas.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            ' GetPeriodicidad returns an empty string when the dialog is cancelled and Nothing
            ' when it fails; IsNullOrEmpty treats both as no answer.
            Periodicidad = GetPeriodicidad()

            If String.IsNullOrEmpty(Periodicidad) Then
                MessageBox.Show("Seleccione la periodicidad para generar el XML de FF.", "Envio a Facturas Fijas.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False

            Else

                ' Overwritten by every row, so only the last row's result reaches the caller; a
                ' failure on an earlier row is not reflected.
                Dim Resultado As Boolean = False

                If TempGridCheckMarksSelection.SelectedCount > 0 Then

                    XtraProgressControl1.Visible = True
                    XtraProgressControl1.BringToFront()
                    XtraProgressControl1.Reset()
                    XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                    Application.DoEvents()
                    For s As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteId")
                        Dim BookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries As String = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("FolioSeries").ToString
                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        ' Each row's ComprobanteId, ComprobanteBookId and FolioSeries go to the
                        ' business layer with the chosen date and periodicity.
                        Resultado = ComprobanteBAL.SendOperationToFacturasFijas(ObjectId, BookId, FolioSeries, Periodo, Periodicidad)
                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                    Next s
                End If
                Return Resultado
            End If
        Catch ex As Exception
            ' The message is shown and False returned; Finally hides the control and clears the
            ' selection whatever happened.
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Same flow as SendInvoiceToFacturasFijas but for grids of pre-invoices: it reads other column
    ''' names, calls SendOperationToFacturasFijas2 and shows no progress.
    ''' </summary>
    Public Function SendPreFacToFacturasFijas(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim Periodo As Date
        Dim Periodicidad As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.", "Envio a Facturas Fijas.")
                Exit Function
            Else
                Periodo = CLS_OpenCommonDialogs.PerformDateParameterDialog("El sistema obtendrá los comprobantesReceptores a partir de la fecha", "Facturas Fijas")
            End If
            If IsDate(Periodo) Then
                Dim DatPeriodo As Date = Periodo
                Dim DatAhora As Date = Now
                ' As above, a start date today or later is refused; only earlier dates pass.
                If DatPeriodo >= DatAhora.Date Then
                Else
                    MessageBox.Show("El rango de la fecha debe ser anterior a hoy.", "Envio a Facturas Fijas.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            Periodicidad = GetPeriodicidad()

            If String.IsNullOrEmpty(Periodicidad) Then
                MessageBox.Show("Seleccione la periodicidad para generar el XML de FF.", "Envio a Facturas Fijas.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                Dim Resultado As Boolean = False
                If TempGridCheckMarksSelection.SelectedCount > 0 Then
                    For s As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        ' This grid's key columns are "ordentrabajoId" and "Serie" instead of
                        ' "ComprobanteId" and "FolioSeries"; "ComprobanteBookId" is shared.
                        Dim ObjectId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ordentrabajoId")
                        Dim BookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries As String = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("Serie").ToString
                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Resultado = ComprobanteBAL.SendOperationToFacturasFijas2(ObjectId, BookId, FolioSeries, Periodo, Periodicidad)
                    Next s
                End If
                ' Like the invoice version, the result comes from the last row only.
                Return Resultado

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))

        Finally
            TempGridCheckMarksSelection.ClearSelection()

        End Try

    End Function
    ''' <summary>
    ''' Reads CanceloDocumento through a new CLS_ComprobanteBAL. Cancel and CancelarFacturaImportada
    ''' set a cancellation flag through the shared SetCanceloDocumento.
    ''' </summary>
    Public Function GetSeCancelo() As Boolean
        Return New CLS_ComprobanteBAL().CanceloDocumento
    End Function
    ''' <summary>
    ''' Cancels one checked invoice. SeCancelaPago or IsRefact skip the confirmation; IsRefact also
    ''' keeps the progress control untouched. The result is True only when CancelaComprobante
    ''' returned a positive id.
    ''' </summary>
    Public Function Cancel(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal XtraProgressControl1 As XtraProgressControl, Optional ByVal SeCancelaPago As Boolean = False, Optional IsRefact As Boolean = False) As Boolean
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim id As Integer

        Dim comboMotivoCancelacion As String
        Dim comboComprobante As String

        Dim comprobanteCancelado As Boolean

        Dim result As DialogResult

        Try
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            With ComprobanteBAL
                ' The selection must hold exactly one row: none gives a notice, several give a
                ' message and a cleared selection, both returning False.
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Seleccione un registro.", "Aviso")
                    Exit Function
                End If
                If TempGridCheckMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show(String.Format("Sólo es permitido cancelar un {0} a la vez. Revise la selección.", gSystemTerms.Invoice), "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TempGridCheckMarksSelection.ClearSelection()
                    Exit Function
                End If
                Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                Dim FolioSeries As String = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim PayId As New CLS_ComprobanteInfo

                PayId.Id = ComprobanteId
                PayId.ComprobanteBookId = ComprobanteBookId
                ' The lookup stub carries only Id and ComprobanteBookId.
                ComprobanteInfo = ComprobanteBAL.GetComprobante(PayId)


                ' Starts as Yes so that callers passing SeCancelaPago or IsRefact go straight to
                ' the cancellation without a question.
                result = DialogResult.Yes
                If Not SeCancelaPago Then
                    If Not IsRefact Then
                        result = MessageBox.Show(String.Format("¿Esta Usted seguro de " & vbCrLf & "Cancelar el Comprobante: " & ComprobanteInfo.FolioSeries & vbCrLf & "Folio No. " & ComprobanteInfo.FolioNumber & "?", TempGridCheckMarksSelection.SelectedCount), "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                End If


                If result = DialogResult.Yes Then
                    If Not IsRefact Then
                        XtraProgressControl1.Visible = True
                        XtraProgressControl1.BringToFront()
                        XtraProgressControl1.Reset()
                        XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                        Application.DoEvents()
                    End If

                    ' The SAT status is queried before the dialog opens, using the emitter RFC,
                    ' receiver RFC, the total as Double and the UUID; a failure here ends in the
                    ' Catch before anything is cancelled.
                    Dim EsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(CLS_ComprobanteBAL.GetCfdiStatus(ComprobanteInfo.EmisorRFC, ComprobanteInfo.ReceptorRfc, Convert.ToDouble(ComprobanteInfo.Total), ComprobanteInfo.UUID).EsCancelable)


                    Using frmComprobanteCancel As New Forms.xFEC830010
                        ' When the SAT says the invoice can be cancelled only by substitution, the
                        ' dialog is told so before it is shown.
                        frmComprobanteCancel.OnlyBySustitution = EsCancelable = CLS_ComprobanteInfo.eEsCancelable.PorSustitucion
                        ' Closing the dialog without OK ends the method with a notice and False;
                        ' Using still disposes the form.
                        If Not frmComprobanteCancel.ShowDialog() = DialogResult.OK Then
                            MessageBox.Show("La operación se canceló por el usuario.", "Cancelar Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        ' The reason and the related UUID are copied out before the Using block
                        ' disposes the dialog.
                        comboMotivoCancelacion = frmComprobanteCancel.MotivoCancelacion
                        comboComprobante = frmComprobanteCancel.UUID
                    End Using

                    ' A record already flagged as cancelled is not cancelled again through
                    ' CancelaComprobante; the version decides what follows.
                    If ComprobanteInfo.IsCancelled Then
                        ' The version must equal one of these four strings exactly; any other
                        ' value, such as "4.0", only shows the message in the Else branch.
                        If ComprobanteInfo.Version = "3.2" OrElse ComprobanteInfo.Version = "3.3" OrElse ComprobanteInfo.Version = "3.30" OrElse ComprobanteInfo.Version = "3.3a" Then
                            If ComprobanteInfo.isCancelledSAT Then
                                MessageBox.Show("El " & ComprobanteInfo.FolioSeries & vbCrLf & "Folio No. " & ComprobanteInfo.FolioNumber & " ya se encuentra cancelado anteriormente y ya fue marcado manualmente como cancelado en el SAT" & vbCrLf & "Revere en Consulta para verificar el estatus en el SAT", "Consulta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Already cancelled locally and at the SAT: nothing is sent; only
                                ' the shared cancellation flag is set to True.
                                CLS_ComprobanteBAL.SetCanceloDocumento(True)
                            Else
                                MessageBox.Show("El " & ComprobanteInfo.FolioSeries & vbCrLf & "Folio No. " & ComprobanteInfo.FolioNumber & " ya se encuentra cancelado en el SAT revise en consultas para verificar que el estatus en el SAT.", "Consulta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Cancelled locally but not at the SAT: the SAT cancellation is
                                ' retried with the reason and related UUID from the dialog, and an
                                ' id of zero or less is reported.
                                id = .CancelaCFDIRetry(ComprobanteInfo, comboMotivoCancelacion, comboComprobante, False)
                                If id <= 0 Then
                                    MessageBox.Show("No se logró marcar la factura como cancelada en la base de datos", "Cancelar Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        Else
                            MessageBox.Show("El " & ComprobanteInfo.FolioSeries & vbCrLf & "Folio No. " & ComprobanteInfo.FolioNumber & " ya se encuentra cancelado, Revise en Consultas para verificar el estatus", "Consulta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        ' A positive id means the cancellation was accepted; the grid row then
                        ' mirrors the cancelled and SAT flags that ComprobanteInfo holds after the
                        ' call.
                        id = .CancelaComprobante(ComprobanteInfo, comboMotivoCancelacion, comboComprobante, False)
                        If id > 0 Then

                            CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("cancelado") = If(ComprobanteInfo.IsCancelled, 1, 0)
                            CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("canceladoSAT") = If(ComprobanteInfo.isCancelledSAT, 1, 0)
                            comprobanteCancelado = True
                        End If

                    End If
                    If Not IsRefact Then
                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                        XtraProgressControl1.Visible = False
                    End If
                    ' Only the CancelaComprobante path sets comprobanteCancelado. Every already-cancelled path
                    ' reaches the Return False below.
                    If comprobanteCancelado Then
                        Dim info As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                        ' For configured versions 312, 314 or 32 with a positive id the success
                        ' message appears here. Otherwise it appears below, and both cases
                        ' return True.
                        If info.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Ver_312 OrElse info.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Ver_314 OrElse info.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Ver_32 Then
                            If id > 0 Then
                                MessageBox.Show("Su comprobante fue enviado a cancelar ante el SAT exitosamente", "Cancelar Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return True
                            End If
                        End If


                        MessageBox.Show("Su comprobante fue enviado a cancelar ante el SAT exitosamente", "Cancelar Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return True
                    End If
                    ' Reached when CancelaComprobante returned zero or less, besides the
                    ' already-cancelled paths.
                    Return False
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            ' Errors are shown and the result is False; the selection is not cleared here, unlike
            ' the single-row branch above.
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        Finally
            If Not IsRefact Then
                XtraProgressControl1.Visible = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Cancels an imported invoice found by UUID and date, then records the outcome in the shared
    ''' cancellation flag. Errors are rethrown with their message only.
    ''' </summary>
    Public Sub CancelarFacturaImportada(ByVal uuid As String, ByVal fecha As Date)
        Try
            Dim BAL = New CLS_ComprobanteBAL
            Dim entity = New CLS_ComprobanteInfo

            entity = BAL.GetComprobanteByUuidFecha(uuid, fecha)

            ' Any non-zero result counts as a change; 0 sets the shared flag to False, so a
            ' previous True is reset.
            Dim changed = BAL.CancelaComprobanteImportado(entity) <> 0

            CLS_ComprobanteBAL.SetCanceloDocumento(changed)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels every checked invoice after one confirmation, asking for the reason in a dialog for
    ''' each row. Unlike Cancel it never clears the selection.
    ''' </summary>
    Public Function CancelMany(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal XtraProgressControl1 As XtraProgressControl) As Boolean

        Dim ComprobanteInfo As CLS_ComprobanteInfo

        Dim comboMotivoCancelacion As String
        Dim comboComprobante As String

        Try
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            With ComprobanteBAL

                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("Seleccione un registro.", "Aviso")
                    Exit Function
                End If

                ' One question covers all rows; answering No still returns True.
                If MessageBox.Show(String.Format("Está Usted seguro de Cancelar los {0} comprobantes seleccionados?", TempGridCheckMarksSelection.SelectedCount), "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    For s As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                        Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteId")
                        Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries As String = CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("FolioSeries").ToString()

                        Dim PayId As New CLS_ComprobanteInfo

                        PayId.Id = ComprobanteId
                        PayId.ComprobanteBookId = ComprobanteBookId
                        ComprobanteInfo = .GetComprobante(PayId)
                        ' The progress control is reset and later hidden inside each iteration, so
                        ' it never shows more than one step of the batch at a time.
                        XtraProgressControl1.Visible = True
                        XtraProgressControl1.BringToFront()
                        XtraProgressControl1.Reset()
                        XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
                        Application.DoEvents()

                        ' Each row queries the SAT again for whether it can be cancelled, before
                        ' its own dialog is shown.
                        Dim EsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(CLS_ComprobanteBAL.GetCfdiStatus(ComprobanteInfo.EmisorRFC, ComprobanteInfo.ReceptorRfc, Convert.ToDouble(ComprobanteInfo.Total), ComprobanteInfo.UUID).EsCancelable)


                        Using frmComprobanteCancel As New Forms.xFEC830010
                            frmComprobanteCancel.OnlyBySustitution = EsCancelable = CLS_ComprobanteInfo.eEsCancelable.PorSustitucion
                            ' Closing any row's dialog without OK ends the whole batch with False;
                            ' rows processed before it stay cancelled.
                            If Not frmComprobanteCancel.ShowDialog() = DialogResult.OK Then
                                MessageBox.Show("La operación se canceló por el usuario.", "Cancelar Comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If

                            comboMotivoCancelacion = frmComprobanteCancel.MotivoCancelacion
                            comboComprobante = frmComprobanteCancel.UUID
                        End Using

                        If ComprobanteInfo.IsCancelled Then
                            ' Only "3.2" and "3.3" are retried here, a shorter list than Cancel's;
                            ' the retry's result is not reported, and other versions only get a
                            ' message.
                            If ComprobanteInfo.Version = "3.2" OrElse ComprobanteInfo.Version = "3.3" Then
                                If .CancelaCFDIRetry(ComprobanteInfo, comboMotivoCancelacion, comboComprobante, False) > 0 Then
                                End If
                            Else
                                MessageBox.Show("El " & ComprobanteInfo.FolioSeries & vbCrLf & "Folio No. " & ComprobanteInfo.FolioNumber & " ya se encuentra cancelado, Revise en Consultas para verificar el estatus", "Consulta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' On success both grid flags are set to 1 directly, not copied from
                            ' ComprobanteInfo as Cancel does.
                            If .CancelaComprobante(ComprobanteInfo, comboMotivoCancelacion, comboComprobante, False) > 0 Then

                                CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("cancelado") = 1
                                CType(TempGridCheckMarksSelection.GetSelectedRow(s), DataRowView)("canceladoSAT") = 1

                            End If
                        End If

                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                        XtraProgressControl1.Visible = False
                    Next s
                    ' Shown after the loop whatever each row's outcome was.
                    MessageBox.Show("El proceso de Cancelación ha concluido correctamente.", "Confirmación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        Finally
            XtraProgressControl1.Visible = False
        End Try

    End Function

    ''' <summary>
    ''' Shows the XML of exactly one checked invoice in an xFEC750010 dialog owned by ParentForm.
    ''' </summary>
    Public Function ShowXML(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal ParentForm As Form) As Boolean
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(gSystemMessages.ComprobanteRowRequired)
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Solo es permitido ver un {0} a la vez. Revise la selección.", gSystemTerms.Invoice), "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Function
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                Dim Frm As New xFEC750010(ComprobanteInfo)
                ' Modal, so the method returns only after the dialog is closed.
                Frm.ShowDialog(ParentForm)

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function

    ''' <summary>
    ''' Shows the PDF of exactly one checked invoice; ShowPreviewPDF receives True as its second
    ''' argument.
    ''' </summary>
    Public Function ShowPDF(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal ParentForm As Form) As Boolean
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(gSystemMessages.ComprobanteRowRequired)
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Solo es permitido ver un {0} a la vez. Revise la selección.", gSystemTerms.Invoice), "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Function
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                CLS_FacturaPreview.ShowPreviewPDF(ComprobanteInfo, True)

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Shows the cancellation receipt of one checked invoice, but only if the grid already marks it
    ''' cancelled and a receipt is stored.
    ''' </summary>
    Public Function ShowAcuse(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal ParentForm As Form) As Boolean
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(gSystemMessages.ComprobanteRowRequired)
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Solo es permitido ver un {0} a la vez. Revise la selección.", gSystemTerms.Invoice), "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Function
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ' The grid's ComprobanteCancelado column is checked before any database load, so a
                ' row the grid still shows as not cancelled is refused even if the database
                ' differs.
                Dim ComprobanteCancelado As Boolean = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteCancelado")
                If Not ComprobanteCancelado Then
                    MessageBox.Show("El comprobante no esta cancelado, la cancelación concluye la consulta de de su estatus ante el SAT.", "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TempGridCheckMarksSelection.ClearSelection()
                    Exit Function

                End If

                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                ComprobanteInfo = New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                ' A cancelled invoice without a stored receipt gets an explanation and a cleared
                ' selection; the method still returns True.
                If ComprobanteInfo.AcuseCancelado IsNot Nothing Then
                    Dim Frm As New xFEC770010(ComprobanteInfo)
                    Frm.ShowDialog(ParentForm)
                Else
                    MessageBox.Show("El comprobante esta cancelado, no hay acuse guardado en la base de datos, el acuse se obtuvo solamente al cancelar.", "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TempGridCheckMarksSelection.ClearSelection()
                End If

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try

    End Function
    ''' <summary>
    ''' Adds an addenda to the first checked invoice only; extra checked rows are neither used nor
    ''' refused.
    ''' </summary>
    Public Function AddAddenda(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim ObjectId As Integer
        Dim BookId As Integer
        Dim FolioSeries As String

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(gSystemMessages.ComprobanteRowRequired)
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("FolioSeries").ToString()

                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo

                ComprobanteInfo.Id = ObjectId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo.FolioSeries = FolioSeries

                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)


                CLS_Addenda.VerifyAddenda(ComprobanteInfo)

                ' Shown whenever VerifyAddenda returned without throwing.
                MessageBox.Show("El comprobante ha sido adendado exitosamente. El servicio podrá ser consultado mediante el botón Consultar.", "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha producido el siguiente error: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Exports the stored XML of every checked invoice to a chosen folder. Version "3.2" records
    ''' are passed over without notice, and existing files are left in place.
    ''' </summary>
    Public Function ExportXML(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim DireccionXml As String
        Dim i As Integer
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                Dim treturn As DialogResult = MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                ' Answering No ends the method with True and nothing written.
                If MessageBox.Show("Desea exportar el Xml a otro pais?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim fbd As New FolderBrowserDialog()
                    ' The dialog's result is not read; an empty SelectedPath, which is what a
                    ' cancelled dialog normally leaves, is caught below instead.
                    fbd.ShowDialog()

                    Dim ObtenerDireccion As String = fbd.SelectedPath
                    DireccionXml = ObtenerDireccion

                    If DireccionXml = String.Empty Then
                        MessageBox.Show("Se ha producido un error: La ruta seleccionada no es válida.")
                        Exit Function
                    Else
                        ' The trailing separator lets the file name be appended directly later.
                        DireccionXml = DireccionXml & Path.DirectorySeparatorChar
                    End If

                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo = New CLS_ComprobanteInfo

                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries

                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        If ComprobanteInfo.Version = "3.2" Then
                        Else
                            Dim xmlDoc As System.Xml.XmlDocument
                            xmlDoc = New System.Xml.XmlDocument()
                            ' The stored XML is trimmed and parsed; malformed XML throws, and the
                            ' Catch then skips every remaining row.
                            xmlDoc.LoadXml(ComprobanteInfo.CFDXML.Trim)
                            Dim FileName As String = String.Empty
                            FileName = String.Format("{0}.xml", ComprobanteBAL.GetComprobanteOutputFileName(ComprobanteInfo))

                            ' A file with the same name is never overwritten and no message says
                            ' so; the final message names the folder even if nothing new was
                            ' written.
                            If System.IO.File.Exists(DireccionXml & FileName) Then
                            Else
                                xmlDoc.Save(DireccionXml & FileName)
                            End If

                        End If
                    Next
                    MessageBox.Show("Los XML se encuentran en la ubicación: " & DireccionXml, "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Same export as ExportXML except that the file name comes from GetComprobanteOutputFileName2,
    ''' so the two can write differently named files for the same invoice.
    ''' </summary>
    Public Function ExportXML2(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim DireccionXml As String
        Dim i As Integer
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                Dim treturn As DialogResult = MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Desea exportar el Xml a otro pais?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim fbd As New FolderBrowserDialog()
                    fbd.ShowDialog()

                    Dim ObtenerDireccion As String = fbd.SelectedPath
                    DireccionXml = ObtenerDireccion

                    If DireccionXml = String.Empty Then
                        MessageBox.Show("Se ha producido un error: La ruta seleccionada no es válida.")
                        Exit Function
                    Else
                        DireccionXml = DireccionXml & Path.DirectorySeparatorChar
                    End If

                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo = New CLS_ComprobanteInfo

                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries

                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        If ComprobanteInfo.Version = "3.2" Then
                        Else
                            Dim xmlDoc As System.Xml.XmlDocument
                            xmlDoc = New System.Xml.XmlDocument()
                            xmlDoc.LoadXml(ComprobanteInfo.CFDXML.Trim)
                            Dim FileName As String = String.Empty
                            FileName = String.Format("{0}.xml", ComprobanteBAL.GetComprobanteOutputFileName2(ComprobanteInfo))

                            If System.IO.File.Exists(DireccionXml & FileName) Then
                            Else
                                xmlDoc.Save(DireccionXml & FileName)
                            End If

                        End If
                    Next
                    MessageBox.Show("Los XML se encuentran en la ubicación: " & DireccionXml, "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Exports the stored cancellation receipt XML of each checked invoice; rows not cancelled or
    ''' without a receipt get a message and the loop continues.
    ''' </summary>
    Public Function ExportAcuseCancelado(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim DireccionXml As String
        Dim i As Integer

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                Dim treturn As DialogResult = MessageBox.Show(gSystemMessages.ComprobanteRowRequired)
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Desea exportar el Xml a otro pais?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim fbd As New FolderBrowserDialog()
                    fbd.ShowDialog()

                    Dim ObtenerDireccion As String = fbd.SelectedPath
                    DireccionXml = ObtenerDireccion

                    If DireccionXml = String.Empty Then
                        MessageBox.Show("Se ha producido un error: La ruta seleccionada no es válida.")
                        Exit Function
                    Else
                        DireccionXml = DireccionXml & Path.DirectorySeparatorChar
                    End If

                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                        ' The cancelled state comes from the grid column, not from the loaded
                        ' record.
                        Dim ComprobanteCancelado As Boolean = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteCancelado")
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                        Dim FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo = New CLS_ComprobanteInfo

                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries

                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        If ComprobanteCancelado Then
                            If ComprobanteInfo.AcuseCancelado IsNot Nothing Then
                                If ComprobanteInfo.Version = "3.2" Then
                                Else
                                    Dim xmlDoc As System.Xml.XmlDocument
                                    xmlDoc = New System.Xml.XmlDocument()
                                    xmlDoc.LoadXml(ComprobanteInfo.AcuseCancelado)
                                    Dim FileName As String = String.Empty
                                    ' The receipt file adds "Cancelado" before the extension.
                                    ' Example: an output name "A15" gives "A15Cancelado.xml".
                                    FileName = String.Format("{0}Cancelado.xml", ComprobanteBAL.GetComprobanteOutputFileName(ComprobanteInfo))

                                    If System.IO.File.Exists(DireccionXml & FileName) Then
                                    Else
                                        xmlDoc.Save(DireccionXml & FileName)
                                    End If
                                End If
                            Else
                                MessageBox.Show("El comprobante " & ComprobanteInfo.FolioSeries.ToString & ComprobanteInfo.FolioNumber & " no tiene Acuse almacenado en la base de datos", "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            MessageBox.Show("El comprobante " & ComprobanteInfo.FolioSeries.ToString & ComprobanteInfo.FolioNumber & " no está cancelado en la base de datos", "Ups...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Next
                    MessageBox.Show("Los XML se encuentran en la ubicación: " & DireccionXml, "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Function
    ''' <summary>
    ''' Defaults the direction to Recibido, so this overload uses each row's own series and saves
    ''' missing values before rendering.
    ''' </summary>
    Public Function ExportPDF(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Return ExportPDF(TempGridCheckMarksSelection, CLS_ComprobanteInfo.eCFDDirection.Recibido)
    End Function
    ''' <summary>
    ''' Writes a PDF per checked invoice into a chosen folder, either from an attached file or by
    ''' rendering the invoice's report. One ReportDocument is reused for every row and closed and
    ''' disposed in Finally.
    ''' </summary>
    Public Function ExportPDF(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection, ByVal CfdDirection As CLS_ComprobanteInfo.eCFDDirection) As Boolean

        Dim rpt As ReportDocument = Nothing
        Dim options As DiskFileDestinationOptions
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim DireccionPdf As String
        Dim FolioSeries As String
        Dim i As Integer
        Dim SerieInfo As CLS_SerieInfo
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("¿Desea seleccionar una ruta para guardar el CFDI generado?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    rpt = New ReportDocument
                    options = Nothing

                    Dim fbd As New FolderBrowserDialog
                    fbd.ShowDialog()

                    Dim ObtenerDireccion As String = fbd.SelectedPath
                    DireccionPdf = ObtenerDireccion

                    If DireccionPdf = String.Empty Then
                        MessageBox.Show("Se ha producido un error: La ruta seleccionada no es válida.")
                        Exit Function
                    Else
                        DireccionPdf = DireccionPdf & Path.DirectorySeparatorChar
                    End If

                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                        FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        ComprobanteInfo = New CLS_ComprobanteInfo

                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries

                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        ' Version "3.2" rows produce no file and no message.
                        If ComprobanteInfo.Version = "3.2" Then

                        Else
                            Dim SerieBAL As New CLS_SerieBAL
                            SerieInfo = New CLS_SerieInfo

                            ' Received invoices look up the series from the row; issued invoices
                            ' always use the series named "FACTURA".
                            If CfdDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido Then
                                SerieInfo = SerieBAL.GetSeriesBySerie(FolioSeries)
                            Else
                                SerieInfo = SerieBAL.GetSeriesBySerie("FACTURA")
                            End If

                            If CfdDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido Then
                                Dim FileFieldAttachmentBal As New CLS_FileFieldAttachmentBAL
                                ' For issued invoices, a file attached in the "Archivo" field of
                                ' the operation's "Factura" record takes the place of the rendered
                                ' report.
                                If Not String.IsNullOrEmpty(FileFieldAttachmentBal.GetFileName(ComprobanteInfo.OperationBookId, "Factura", ComprobanteInfo.OperationId, "Archivo")) Then
                                    Dim p_FileData As Byte() = FileFieldAttachmentBal.GetFileData(ComprobanteInfo.OperationBookId, "Factura", ComprobanteInfo.OperationId, "Archivo")
                                    If Not p_FileData Is Nothing Then
                                        Dim AttachmentOutputFileName As String = String.Format("{0}.pdf", ComprobanteBAL.GetComprobanteOutputFileName(ComprobanteInfo))
                                        Dim OutputFilePath As String = String.Format("{0}{1}", DireccionPdf, AttachmentOutputFileName)
                                        CLS_FileAccess.WriteFile(OutputFilePath, p_FileData)
                                    End If
                                    ' Once an attachment name exists the row is done, even if its
                                    ' data came back Nothing and no file was written.
                                    Continue For
                                End If
                            End If

                            ' A row whose report data set is Nothing or has no tables is passed
                            ' over without a message.
                            Dim t_Reportds As DataSet = ComprobanteBAL.GetReportDataSource(ComprobanteInfo, SerieInfo)
                            If t_Reportds IsNot Nothing AndAlso t_Reportds.Tables.Count > 0 Then
                                ' With a print template the template's published RPT is used,
                                ' otherwise the invoice's own; either name is placed under
                                ' gSystemConfig.TempDirectory.
                                Dim PrintTemplateInfo As CLS_PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo, SerieInfo, t_Reportds)
                                Dim ReportFileName As String = String.Empty
                                If PrintTemplateInfo IsNot Nothing Then
                                    Dim PrintTemplateBAL As New CLS_PrintTemplateBAL
                                    ReportFileName = gSystemConfig.TempDirectory & PrintTemplateBAL.LookForRPTPublished(PrintTemplateInfo)
                                Else
                                    ReportFileName = gSystemConfig.TempDirectory & ComprobanteBAL.LookForRPTPublished(ComprobanteInfo)
                                End If
                                Dim OutputFileName As String = String.Empty

                                ' Missing values are saved only for received invoices; issued ones
                                ' are rendered as they are.
                                If ComprobanteBAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
                                    If CfdDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido Then
                                        ComprobanteBAL.Save(ComprobanteInfo, DateTime.MinValue)
                                    End If
                                End If

                                ' Loading a new report file into the shared ReportDocument
                                ' replaces the previous row's report.
                                rpt.Load(ReportFileName)

                                rpt.SetDataSource(t_Reportds)

                                'Inicializaciones QR PT
                                Dim BalComp = New CLS_ComprobanteBAL
                                ' The QR code parameters are filled after the data source is set.
                                BalComp.LoadQRCodeParameters(rpt, ComprobanteInfo)
                                OutputFileName = String.Format("{0}.pdf", ComprobanteBAL.GetComprobanteOutputFileName(ComprobanteInfo))

                                options = New DiskFileDestinationOptions()
                                options.DiskFileName = String.Format("{0}{1}", DireccionPdf, OutputFileName)

                                rpt.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                                rpt.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                                rpt.ExportOptions.ExportFormatOptions = New PdfRtfWordFormatOptions()

                                ' The later assignment is the one in effect, so the export is a
                                ' PDF; PdfRtfWordFormatOptions serves PDF exports as well.
                                rpt.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                                rpt.ExportOptions.DestinationOptions = options
                                rpt.Export()

                                options = Nothing

                                ' Unlike ExportWord, no QR code is deleted after this export.
                                Dim BalQR = New CLS_QRCodeBAL
                                BalQR.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString


                                'Fin Inicializaciones QR PT

                            End If

                        End If

                    Next
                    MessageBox.Show(gSystemMessages.OutputLocatedAt & DireccionPdf, "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                ' Also reached when the user answered No, so True does not mean a file was
                ' written.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If rpt IsNot Nothing Then
                rpt.Close()
                rpt.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes a Word document per checked invoice, named from the trimmed series and folio, into a
    ''' chosen folder. It reuses one ReportDocument and deletes each invoice's QR code after
    ''' exporting.
    ''' </summary>
    Public Function ExportWord(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim rpt As ReportDocument = Nothing
        Dim options As DiskFileDestinationOptions
        Dim DireccionWord As String
        Dim i As Integer
        Dim FolioSeries As String
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim SerieInfo As CLS_SerieInfo

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Desea exportar el Word?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    rpt = New ReportDocument
                    options = Nothing

                    Dim fbd As New FolderBrowserDialog()
                    fbd.ShowDialog()

                    Dim ObtenerDireccion As String = fbd.SelectedPath
                    DireccionWord = ObtenerDireccion

                    If DireccionWord = String.Empty Then
                        MessageBox.Show("Se ha producido un error: La ruta seleccionada no es válida.")
                        Exit Function
                    Else
                        DireccionWord = DireccionWord & Path.DirectorySeparatorChar
                    End If

                    For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                        Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                        FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        ComprobanteInfo = New CLS_ComprobanteInfo

                        ComprobanteInfo.Id = ObjectId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo.FolioSeries = FolioSeries

                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        Dim SerieBAL As New CLS_SerieBAL
                        SerieInfo = New CLS_SerieInfo

                        ' The series always comes from the row; there is no version check and no
                        ' saving of missing values here.
                        SerieInfo = SerieBAL.GetSeriesBySerie(FolioSeries)

                        Dim t_Reportds As DataSet = ComprobanteBAL.GetReportDataSource(ComprobanteInfo, SerieInfo)
                        If t_Reportds IsNot Nothing AndAlso t_Reportds.Tables.Count > 0 Then
                            Dim PrintTemplateInfo As CLS_PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo, SerieInfo, t_Reportds)
                            Dim ReportFileName As String = String.Empty
                            If PrintTemplateInfo IsNot Nothing Then
                                Dim PrintTemplateBAL As New CLS_PrintTemplateBAL
                                ReportFileName = gSystemConfig.TempDirectory & PrintTemplateBAL.LookForRPTPublished(PrintTemplateInfo)
                            Else
                                ReportFileName = gSystemConfig.TempDirectory & ComprobanteBAL.LookForRPTPublished(ComprobanteInfo)
                            End If

                            rpt.Load(ReportFileName)

                            rpt.SetDataSource(t_Reportds)

                            'Inicializaciones QR PT
                            Dim BalComp = New CLS_ComprobanteBAL
                            BalComp.LoadQRCodeParameters(rpt, ComprobanteInfo)

                            'Fin Inicializaciones QR PT

                            Dim OutputFileName As String = String.Empty
                            ' The file name is the trimmed series followed by the folio number.
                            ' Example: series "A" and folio 15 give "A15.doc".
                            OutputFileName = String.Format("{0}{1}.doc", ComprobanteInfo.FolioSeries.ToString.Trim, ComprobanteInfo.FolioNumber.ToString.Trim)

                            options = New DiskFileDestinationOptions()
                            options.DiskFileName = String.Format("{0}{1}", DireccionWord, OutputFileName)

                            rpt.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                            rpt.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                            rpt.ExportOptions.ExportFormatOptions = New PdfRtfWordFormatOptions()

                            ' The final format set before Export is Word.
                            rpt.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                            rpt.ExportOptions.DestinationOptions = options

                            'Aquí llamamos al método verificarconexiones para que antes de imprimir por la aplicación cliente nos deja limpia la conexión
                            'Para no tener problemas con el cliente
                            LORVAVEX.PROCNASA.GLOBAL.CONFIG.VerifyConnectionToDatabases()

                            rpt.Export()

                            options = Nothing

                            Dim BalQR = New CLS_QRCodeBAL
                            BalQR.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                            ' Runs after each export, so the next render of the same invoice
                            ' builds its QR code again.
                            BalQR.DeleteQRCode(ComprobanteInfo)

                        End If

                    Next
                    MessageBox.Show("El Word se encuentra en la ruta: " & DireccionWord, "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If rpt IsNot Nothing Then
                rpt.Close()
                rpt.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Prints every checked invoice to the default printer, as many copies as the user types, using
    ''' the same report choice as the exports plus a dedicated report for operation type 9.
    ''' </summary>
    Public Function PrintPDF(ByVal TempGridCheckMarksSelection As GridCheckMarksSelection) As Boolean
        Dim rpt As ReportDocument = Nothing
        Dim options As DiskFileDestinationOptions
        Dim i As Integer
        Dim FolioSeries As String
        Dim SerieInfo As CLS_SerieInfo
        Dim ComprobanteInfo As CLS_ComprobanteInfo

        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("Seleccione un registro.")
                Exit Function
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Imprimir Documentos Seleccionados", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    rpt = New ReportDocument
                    options = Nothing

                    ' The typed text is validated below; an empty answer only shows a message, and
                    ' the method still returns True.
                    Dim CantidadImpresiones As String = CLS_OpenCommonDialogs.PerformTextParameterDialog("Ingrese la cantidad de impresiones a realizar", "Imprimir CFDI", 5, Nothing)
                    If String.IsNullOrEmpty(CantidadImpresiones) Then
                        MessageBox.Show("Ingrese la cantidad de impresiones mayor a cero")
                    'Valida la caja numerica
                    ElseIf IsNumeric(CantidadImpresiones) AndAlso CInt(CantidadImpresiones) > 0 Then
                        For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                            Dim ObjectId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                            Dim BookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                            FolioSeries = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("FolioSeries").ToString()

                            Dim ComprobanteBAL As New CLS_ComprobanteBAL
                            ComprobanteInfo = New CLS_ComprobanteInfo

                            ComprobanteInfo.Id = ObjectId
                            ComprobanteInfo.ComprobanteBookId = BookId
                            ComprobanteInfo.FolioSeries = FolioSeries

                            ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                            Dim SerieBAL As New CLS_SerieBAL
                            SerieInfo = New CLS_SerieInfo

                            SerieInfo = SerieBAL.GetSeriesBySerie(FolioSeries)

                            Dim t_Reportds As DataSet = ComprobanteBAL.GetReportDataSource(ComprobanteInfo, SerieInfo)
                            If t_Reportds IsNot Nothing AndAlso t_Reportds.Tables.Count > 0 Then
                                Dim PrintTemplateInfo As CLS_PrintTemplateInfo = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo, SerieInfo, t_Reportds)
                                Dim ReportFileName As String = String.Empty

                                If PrintTemplateInfo IsNot Nothing Then
                                    Dim PrintTemplateBAL As New CLS_PrintTemplateBAL
                                    ReportFileName = gSystemConfig.TempDirectory & PrintTemplateBAL.LookForRPTPublished(PrintTemplateInfo)
                                Else
                                    ' Operation type 9 without a print template uses the report
                                    ' named "Formas Libres - Comprobante de Pago" from the
                                    ' Reportes\Formas_Libres\Comprobante_Facturas folder under the
                                    ' current directory, not from the Temp directory.
                                    If ComprobanteInfo.OperationType = 9 Then 'Es pago
                                        Dim ReportBAL As New CLS_ReportBAL
                                        Dim l_ReportInfo As CLS_ReportInfo = ReportBAL.GetReport("Formas Libres - Comprobante de Pago")
                                        If l_ReportInfo Is Nothing Then
                                            ' A missing payment report stops the whole print run;
                                            ' the Catch shows the text and clears the selection.
                                            Throw New Exception("No se encontró el reporte 'Formas Libres - Comprobante de Pago'")
                                        End If
                                        Dim reportFolder As String = Path.Combine(Environment.CurrentDirectory, "Reportes", "Formas_Libres", "Comprobante_Facturas")
                                        ReportFileName = ReportBAL.GetRPTFilePath(reportFolder, l_ReportInfo.Id)
                                    Else
                                        ReportFileName = gSystemConfig.TempDirectory & ComprobanteBAL.LookForRPTPublished(ComprobanteInfo)
                                    End If
                                End If

                                ' Unlike ExportPDF, missing values are saved here whatever the
                                ' direction of the invoice.
                                If ComprobanteBAL.FaltanValoresEnComprobante(ComprobanteInfo) Then
                                    ComprobanteBAL.Save(ComprobanteInfo, DateTime.MinValue)
                                End If

                                rpt.Load(ReportFileName)

                                rpt.SetDataSource(t_Reportds)

                                'Inicializaciones QR PT
                                Dim BalComp = New CLS_ComprobanteBAL
                                BalComp.LoadQRCodeParameters(rpt, ComprobanteInfo)

                                'Fin Inicializaciones QR PT

                                Dim OutputFileName As String = ComprobanteInfo.FolioSeries.ToString.Trim
                                ComprobanteInfo.FolioNumber.ToString.Trim()

                                rpt.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                                rpt.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                                rpt.ExportOptions.ExportFormatOptions = New PdfRtfWordFormatOptions()

                                rpt.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                                rpt.ExportOptions.DestinationOptions = options

                                ' A new PrinterSettings starts out naming the system default
                                ' printer, so output goes there.
                                Dim printerSettings As New Printing.PrinterSettings

                                rpt.PrintOptions.PrinterName = printerSettings.PrinterName

                                ' Prints the requested number of copies without collation; start
                                ' and end page 0 print all pages.
                                rpt.PrintToPrinter(CInt(CantidadImpresiones), False, 0, 0)

                                options = Nothing

                                Dim BalQR = New CLS_QRCodeBAL
                                BalQR.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString

                            End If
                        Next
                        MessageBox.Show("Impresiones Concluidas.", "Ruta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Ingrese la cantidad de impresiones mayor a cero")
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al Imprimir PDF " & ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If rpt IsNot Nothing Then
                rpt.Close()
                rpt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Restores the grid layout saved for this form. On the first run, when no file exists, it
    ''' saves the current layout as the starting file and returns False.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Dim filePath As String
        Try
            ' Unlike the preview methods, the application directory is taken from the current
            ' directory, not the startup path.
            gSystemConfig.ApplicationDirectory = String.Format("{0}", Environment.CurrentDirectory)
            gSystemConfig.TempDirectory = Path.Combine(gSystemConfig.ApplicationDirectory, "Temp") & Path.DirectorySeparatorChar
            ' One file per form, named after the lowercased form name. Example: a form named
            ' "frmFacturas" uses Temp\frmfacturas.xml.
            filePath = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If File.Exists(filePath) Then
                gv.RestoreLayoutFromXml(filePath)
                Return True
            Else
                ' Creates the Temp folder if needed so the first save cannot fail on a missing
                ' directory.
                Directory.CreateDirectory(gSystemConfig.TempDirectory)
                filePath = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
                gv.SaveLayoutToXml(filePath)

                Return False
            End If
        Catch Ex As Exception
            MessageBox.Show("EExcepción al intentar restórar el Layout: " & Ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Saves the grid layout to the same per-form file that RestoreDevexpressLayout reads, creating
    ''' the Temp folder if needed.
    ''' </summary>
    Public Function SaveDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Dim filePath As String
        Try
            gSystemConfig.ApplicationDirectory = String.Format("{0}", Environment.CurrentDirectory)
            gSystemConfig.TempDirectory = Path.Combine(gSystemConfig.ApplicationDirectory, "Temp") & Path.DirectorySeparatorChar

            If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                Directory.CreateDirectory(gSystemConfig.TempDirectory)
            End If

            filePath = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            gv.SaveLayoutToXml(filePath)
            Return True
        Catch Ex As Exception
            MessageBox.Show(String.Format("Excepción al intentar salvar el Layout: {0}", Ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Deletes the saved layout file of the form. It does not set gSystemConfig.TempDirectory
    ''' itself, so it relies on a previous Restore or Save call having set it.
    ''' </summary>
    Public Function ClearDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Dim filePath As String
        Try
            filePath = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If File.Exists(filePath) Then
                Dim tempFilePath As String = filePath
                File.Delete(tempFilePath)

                filePath = String.Format("{0}{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
                gv.RestoreLayoutFromXml(filePath)

                Return True
            Else
                ' Nothing to delete gives False.
                Return False
            End If
        Catch Ex As Exception
            MessageBox.Show("EExcepción al intentar restórar el Layout: " & Ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Checks each received invoice id in a comma-separated list against the SAT, saves the
    ''' resulting cancelled flags, and reports counts in a message. The result is never assigned, so
    ''' the caller receives False on every path.
    ''' </summary>
    Public Function ValidarContraElSAT(ByVal IdComprobantesRecibidos As String) As Boolean
        Dim IdValidar() As String
        Dim vigentes As Integer = 0
        Dim canceladosSAT As Integer = 0
        Dim canceladosSolo As Integer = 0
        Dim depurados As Integer = 0
        Dim CFDStatus As String
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim vigente As Boolean = True

        Try
            If Not String.IsNullOrEmpty(IdComprobantesRecibidos) Then
                ' Example: "12,15,20" gives three ids. An empty entry, as in "12,,15", fails in
                ' CInt and the Catch ends the run at that point.
                IdValidar = IdComprobantesRecibidos.Split(",")

                For i As Integer = 0 To IdValidar.Length - 1
                    ' Keeps the form responsive between SAT queries.
                    Application.DoEvents()
                    Dim VarId As Integer = CInt(IdValidar(i))
                    Dim GuardataId As Integer = New CLS_Book().GetId("Guardata")
                    Dim ComProvayBAL = New CLS_ComprobanteBAL
                    Dim ComProvayInfo As New CLS_ComprobanteInfo
                    ComProvayInfo.Id = VarId
                    ComProvayInfo.ComprobanteBookId = GuardataId

                    ' The record is loaded by id alone; when Nothing or with Id 0 or less it is
                    ' skipped and counted nowhere.
                    ComprobanteInfo = ComProvayBAL.GetComprobanteRecibido(VarId)
                    If Not ComprobanteInfo Is Nothing Then

                        If ComprobanteInfo.Id > 0 Then
                            Dim cancelado As Boolean = ComprobanteInfo.IsCancelled

                            ' Counts the local flag before the query, independently of the SAT
                            ' answer, so one invoice can count here and among the SAT-cancelled
                            ' ones.
                            If ComprobanteInfo.IsCancelled Then
                                canceladosSolo = canceladosSolo + 1
                            End If

                            vigente = True
                            Dim cancelado_depurado = False
                            ' The total is cut out of the raw XML text instead of being parsed.
                            ' IndexOf(" Total=") + 8 skips the space, the six characters of Total=
                            ' and the opening quote; the search ignores case, so it finds the total
                            ' of 3.2 (total=) and of 3.3/4.0 (Total=) but not SubTotal=. The 50
                            ' characters taken from there are then cut at the next double quote.
                            ' Example: for Total="1160.00" the window starts at the 1 and yields
                            ' "1160.00". Substring throws when fewer than 50 characters follow, and
                            ' the outer Catch then shows the error and skips the remaining ids.
                            Dim DataCfdi As String = ComprobanteInfo.CFDXML.Substring(ComprobanteInfo.CFDXML.IndexOf(" Total=", StringComparison.OrdinalIgnoreCase) + 8, 50)
                            Dim total As Decimal = DataCfdi.Substring(0, DataCfdi.IndexOf(""""))

                            ' The status query uses the total cut from the XML, converted to
                            ' Double.
                            CFDStatus = ComProvayBAL.EstatusAnteSAT(ComprobanteInfo.EmisorRFC, ComprobanteInfo.ReceptorRfc, Convert.ToDouble(total), ComprobanteInfo.UUID)

                            ' The comparisons are case-sensitive. "Vigente" keeps vigente True.
                            ' "Cancelado" sets it False, and the invoice is then marked
                            ' cancelled locally and at the SAT. Any other reply, including an
                            ' empty one, goes to depurados and nothing is saved.
                            If CFDStatus = "Vigente" Or CFDStatus = "Cancelado" Then
                                cancelado_depurado = True
                                If CFDStatus = "Vigente" Then
                                    vigente = True
                                End If

                                If CFDStatus = "Cancelado" Then
                                    vigente = False
                                End If
                                ComprobanteInfo.EstatusSAT = CFDStatus
                            Else
                                ' For an unknown reply this text is set on the record, but the
                                ' record is not saved, because saving happens only in the branch
                                ' below.
                                ComprobanteInfo.EstatusSAT = "No encontrado en el SAT"
                            End If

                            If cancelado_depurado Then
                                If vigente = False Then
                                    canceladosSAT = canceladosSAT + 1
                                    ' The cancellation dates are set only when the flags were
                                    ' still False, so validating again keeps the first dates.
                                    If ComprobanteInfo.isCancelledSAT = False Then
                                        ComprobanteInfo.CancelledOnSAT = DateTime.Now
                                    End If
                                    If ComprobanteInfo.IsCancelled = False Then
                                        ComprobanteInfo.CancelledOn = DateTime.Now
                                    End If
                                    ComprobanteInfo.IsCancelled = True
                                    ComprobanteInfo.isCancelledSAT = True ''CANCELA LA FACTURA EN EL SAT
                                Else
                                    ' A reply of "Vigente" clears both flags, so an invoice
                                    ' cancelled only locally is marked active again.
                                    vigentes = vigentes + 1
                                    ComprobanteInfo.IsCancelled = False
                                    ComprobanteInfo.isCancelledSAT = False
                                End If


                                ' A positive result means the change was stored; the record is
                                ' then reloaded by UUID from the "Guardata" book and its status
                                ' passed on with SetEstatusDeComprobanteRespectoAGuardata.
                                Dim vigenteresult = ComProvayBAL.SetComprobanteVigente(ComprobanteInfo)

                                If vigenteresult > 0 Then
                                    ComprobanteInfo = ComProvayBAL.GetComprobante(ComprobanteInfo.UUID, "Guardata")
                                    Dim cancelado_dep = ComprobanteInfo.IsCancelled

                                    Dim resultComp = ComProvayBAL.SetEstatusDeComprobanteRespectoAGuardata(ComprobanteInfo)

                                End If
                            Else
                                depurados = depurados + 1

                            End If
                        End If

                    End If

                Next
                ' Processed is the sum of SAT-cancelled, active and unknown. Example: one
                ' "Vigente", one "Cancelado" and one unknown reply give 1, 1 and 3 processed;
                ' "solo Cancelados" is not part of that sum.
                MessageBox.Show("Los documentos seleccionados han sido validados respecto del SAT." & vbNewLine + vbNewLine & _
                                "Documentos en el SAT Cancelados: " + canceladosSAT.ToString & vbNewLine + vbNewLine & _
                                "Documentos solo Cancelados: " + (canceladosSolo).ToString & vbNewLine + vbNewLine & _
                                "Documentos Vigentes: " + vigentes.ToString & vbNewLine + vbNewLine & _
                                "Documentos Procesados: " + (canceladosSAT + vigentes + depurados).ToString, _
                                "Proceso Concluido", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                ' Shown for an empty or Nothing id list.
                MessageBox.Show("No hay facturas que validar contra el SAT")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error con los CFDI seleccionados", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Silent variant of ValidarContraElSAT: no messages, errors are swallowed, and every status
    ''' other than "Cancelado", unknown replies included, is saved as not cancelled. The result is
    ''' never assigned, so it is False.
    ''' </summary>
    Public Function ValidarContraElSATSinMsj(ByVal IdComprobantesRecibidos As String) As Boolean
        Dim ID_Validar() As String
        Dim canceladosSAT As Integer = 0
        Dim canceladosSolo As Integer = 0
        Dim depurados As Integer = 0
        Dim CFDStatus As String
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim vigente As Boolean = True
        Dim total As Decimal

        Try
            If Not String.IsNullOrEmpty(IdComprobantesRecibidos) Then
                ID_Validar = IdComprobantesRecibidos.Split(",")

                For i As Integer = 0 To ID_Validar.Length - 1
                    Application.DoEvents()
                    ' A non-numeric entry throws, and the empty Catch ends the run without notice
                    ' at that id.
                    Dim VarId As Integer = CInt(ID_Validar(i))
                    Dim GuardataId As Integer = New CLS_Book().GetId("Guardata")
                    Dim ComProvayBAL = New CLS_ComprobanteBAL
                    Dim ComProvayInfo As New CLS_ComprobanteInfo
                    ComProvayInfo.Id = VarId
                    ComProvayInfo.ComprobanteBookId = GuardataId

                    ComprobanteInfo = ComProvayBAL.GetComprobanteRecibido(VarId)
                    If Not ComprobanteInfo Is Nothing Then
                        If ComprobanteInfo.Id > 0 Then
                            Dim cancelado As Boolean = ComprobanteInfo.IsCancelled

                            If ComprobanteInfo.IsCancelled Then
                                canceladosSolo = canceladosSolo + 1
                            End If

                            vigente = True

                            ' The whole XML is lowercased and every total=" removed, then 50
                            ' characters are taken from 8 past the first "<comprobante " and cut
                            ' at the next double quote; text that cannot convert to Decimal throws
                            ' and silently ends the run.
                            Dim data As String = ComprobanteInfo.CFDXML.ToLower().Replace("total=""", "")
                            Dim first_50 As String = data.Substring(data.IndexOf("<comprobante ") + 8, 50)
                            total = first_50.Substring(0, first_50.IndexOf(""""))

                            CFDStatus = ComProvayBAL.EstatusAnteSAT(ComprobanteInfo.EmisorRFC.ToString(), ComprobanteInfo.ReceptorRfc.ToString(), Convert.ToDouble(total), ComprobanteInfo.UUID)

                            If CFDStatus = "Vigente" Or CFDStatus = "Cancelado" Then

                                If CFDStatus = "Vigente" Then
                                    vigente = True
                                End If

                                If CFDStatus = "Cancelado" Then
                                    vigente = False
                                End If
                                ComprobanteInfo.EstatusSAT = CFDStatus

                            Else
                                ComprobanteInfo.EstatusSAT = "No encontrado en el SAT"
                            End If

                            ' vigente is reset to True for each id, so any reply other than
                            ' "Cancelado" takes the else branch and clears both flags.
                            If vigente = False Then
                                canceladosSAT = canceladosSAT + 1
                                If ComprobanteInfo.isCancelledSAT = False Then
                                    ComprobanteInfo.CancelledOnSAT = DateTime.Now
                                End If
                                If ComprobanteInfo.IsCancelled = False Then
                                    ComprobanteInfo.CancelledOn = DateTime.Now
                                End If
                                ComprobanteInfo.IsCancelled = True
                                ComprobanteInfo.isCancelledSAT = True ''CANCELA LA FACTURA EN EL SAT
                            Else
                                ComprobanteInfo.IsCancelled = False
                                ComprobanteInfo.isCancelledSAT = False

                            End If
                            ' Every loaded record is saved here, including those whose reply was
                            ' unknown.
                            Dim vigenteresult = ComProvayBAL.SetComprobanteVigente(ComprobanteInfo)

                            If vigenteresult > 0 Then
                                ComprobanteInfo = ComProvayBAL.GetComprobante(ComprobanteInfo.UUID, "Guardata")
                                Dim cancelado_dep = ComprobanteInfo.IsCancelled

                                Dim resultComp = ComProvayBAL.SetEstatusDeComprobanteRespectoAGuardata(ComprobanteInfo)

                            End If

                        End If

                    End If

                Next
                Dim CanceladosSATStr As String = canceladosSAT.ToString
                Dim CanceladosSoloStr As String = canceladosSolo.ToString
                Dim depuradosStr As String = depurados.ToString
                Dim canceladosSATStr_ As String = canceladosSAT.ToString
                Dim X2 As String = canceladosSAT.ToString

            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Asks for the periodicity in an xEBR230013 question dialog with one mandatory String question
    ''' named "Period". Cancel returns an empty string; an error is swallowed and the result is
    ''' Nothing.
    ''' </summary>
    Public Function GetPeriodicidad() As String
        Try
            Dim questions As New List(Of CLS_ReportQuestionInfo)()
            Dim QuestionInfo As New CLS_ReportQuestionInfo
            With QuestionInfo
                .CompareOperator = String.Empty
                .FilterPrompt = "Periodicidad"
                .FieldType = "String"
                .FilterName = "Period"
                .Obligatorio = True
                ' The help entry shown for the question is looked up by the key "FACFI".
                .HelpId = (New CLS_HELP).GetHelpId("FACFI")
                .Id = 1
                questions.Add(QuestionInfo)
            End With

            Using xFrm As New xEBR230013()
                xFrm.Text = "Facturas Fijas"
                xFrm.ReportQuestions = questions
                If xFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The answer is read by the filter name "Period" set above.
                    Return CType(xFrm.GetAnswers()("Period"), String)
                Else
                    Return String.Empty
                End If
            End Using
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Applies a SAT status already obtained as text to one received invoice and saves it. Returns
    ''' False for an invalid id, a missing record or any error, otherwise True, even when nothing
    ''' was stored.
    ''' </summary>
    Public Function ValidarContraElSATSinMsj(ByVal ComprobanteId As Integer, ByVal CFDIStatus As String) As Boolean
        Dim ComprobanteBal As CLS_ComprobanteBAL
        Dim ComprobanteInfo As CLS_ComprobanteInfo
        Dim Validado As Boolean

        Try
            If ComprobanteId <= 0 Then
                Return False
            End If

            Application.DoEvents()
            Dim GuardataId As Integer = New CLS_Book().GetId("Guardata")
            ComprobanteBal = New CLS_ComprobanteBAL
            ComprobanteInfo = New CLS_ComprobanteInfo
            ComprobanteInfo.ComprobanteBookId = GuardataId

            ' The record is loaded by id alone.
            ComprobanteInfo = ComprobanteBal.GetComprobanteRecibido(ComprobanteId)
            If ComprobanteInfo Is Nothing OrElse ComprobanteInfo.Id <= 0 Then
                Return False
            End If

            Validado = True
            Dim CFDStatus As String
            ' Same extraction as the list overload; a conversion failure lands in the Catch and
            ' gives False before anything is saved.
            Dim data As String = ComprobanteInfo.CFDXML.ToLower().Replace("total=""", "")
            Dim first_50 As String = data.Substring(data.IndexOf("<comprobante ") + 8, 50)
            Dim total As Decimal = first_50.Substring(0, first_50.IndexOf(""""))
            ' Takes the text after " : " on the first line that starts with "Estado". Example:
            ' "Estado del comprobante : Cancelado" gives "Cancelado".
            Dim rLook As New System.Text.RegularExpressions.Regex("^Estado.*? : (.*)", System.Text.RegularExpressions.RegexOptions.Multiline)
            ' Without a match the group's Value is an empty string, not Nothing, so the default
            ' text is supplied by the IsNullOrEmpty test below.
            CFDStatus = If(rLook.Match(CFDIStatus).Groups(1).Value, "No encontrado en el SAT")
            If String.IsNullOrEmpty(CFDStatus) Then
                CFDStatus = "No encontrado en el SAT"
            End If

            ' Only "Cancelado" clears Validado. "Vigente", "No encontrado en el SAT" and
            ' any other text all save the invoice as not cancelled.
            If CFDStatus = "Vigente" Then
                Validado = True
            End If
            If CFDStatus = "Cancelado" Then
                Validado = False
            End If

            ComprobanteInfo.EstatusSAT = CFDStatus


            If Not Validado = True Then
                ' The local cancellation date is set only if the record was not already cancelled;
                ' the SAT cancellation date is not set in this overload.
                If ComprobanteInfo.IsCancelled = False Then
                    ComprobanteInfo.CancelledOn = DateTime.Now
                End If
                ComprobanteInfo.IsCancelled = True
                ComprobanteInfo.isCancelledSAT = True

            Else
                ComprobanteInfo.IsCancelled = False
                ComprobanteInfo.isCancelledSAT = False

            End If

            ' True is returned even when the save reports 0; only the follow-up update depends on
            ' a positive result.
            Dim ResultadoVigente As Integer = ComprobanteBal.SetComprobanteVigente(ComprobanteInfo)
            If ResultadoVigente > 0 Then
                ComprobanteInfo = ComprobanteBal.GetComprobante(ComprobanteInfo.UUID, "Guardata")

                ComprobanteBal.SetEstatusDeComprobanteRespectoAGuardata(ComprobanteInfo)

            End If
        Catch
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Points the global configuration at a project's three databases. Returns True only when a
    ''' project with Id above 0 was found; an id of 0 or less, an unknown project or any error gives
    ''' False.
    ''' </summary>
    Public Function ChangeConfig99Connection(ByVal ProjectId As Integer) As Boolean
        Dim conf As CLS_Config99
        Try
            If ProjectId > 0 Then
                Dim licBAL = New CLS_LicenseServiceProxy
                Dim project As CLS_ProjectInfo
                ' The license service call comes first; its result is not checked.
                licBAL.LicenseServiceActive()
                ' The project is looked up locally first and asked from the license service only
                ' when the local lookup gives Nothing.
                project = (New CLS_Project).GetProjectFromSys(ProjectId)

                If project Is Nothing Then
                    project = licBAL.GetProject(ProjectId)
                End If

                If Not project Is Nothing AndAlso project.Id > 0 Then
                    conf = LORVAVEX.PROCNASA.GLOBAL.CONFIG
                    With conf
                        .ProjectName = project.ConfigurationName
                        .LicenseSerial = project.LicenseSerial
                        .LicenseObjectId = project.LicenseObjectId
                        .ProjectCode = project.Id
                        ' Three connection strings are built from the project's server, user,
                        ' password and database, and the CONN_STRING_* fields then mirror them:
                        ' SIST the Estuder one, PASS the password one, BOOK the system one.
                        .SystemConnectionString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(project.EbookServer, project.EbookUser, project.EbookPassword, project.EbookDatabase)
                        .EstuderConnectionString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(project.EstuderServer, project.EstuderUser, project.EstuderPassword, project.EstuderDatabase)
                        .PassConnectionString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(project.PasswordServer, project.PasswordUser, project.PasswordPassword, project.PasswordDatabase)
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                    End With
                    Return True
                End If
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Opens the printed format of the invoice with this UUID, searching the requested module first
    ''' and then, unless FindOnAllModules is False, the other modules. Each try repoints the global
    ''' connection, which is not restored afterwards.
    ''' </summary>
    Public Function VerFormato(ByVal ProjectsIds As Dictionary(Of Integer, Integer),
                               ByVal UUID As String,
                               ByVal BookId As Integer,
                               ByVal CfdModule As eCFDModules,
                               Optional ByVal FindOnAllModules As Boolean = True) As Boolean
        Try
            ' A blank UUID throws into the outer Catch, which shows the error and returns False.
            If String.IsNullOrWhiteSpace(UUID) Then
                Throw New Exception("Falta el argumento UUID.")
            End If
            ' The requested module goes first, then the rest in enum order without repeats.
            ' Example: ValidaNet gives ValidaNet, Guardata, AuditaNet, Facturak; with
            ' FindOnAllModules False only ValidaNet is tried.
            Dim modulesToSearch = New List(Of String)
            modulesToSearch.Add(CfdModule)
            If FindOnAllModules Then
                If Not modulesToSearch.Contains(eCFDModules.Guardata) Then modulesToSearch.Add(eCFDModules.Guardata)
                If Not modulesToSearch.Contains(eCFDModules.AuditaNet) Then modulesToSearch.Add(eCFDModules.AuditaNet)
                If Not modulesToSearch.Contains(eCFDModules.ValidaNet) Then modulesToSearch.Add(eCFDModules.ValidaNet)
                If Not modulesToSearch.Contains(eCFDModules.Facturak) Then modulesToSearch.Add(eCFDModules.Facturak)
            End If
            ' Captured before any switch, so modules without an entry in ProjectsIds fall back to
            ' the project that was current when the call began.
            Dim projectId As Integer = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode
            Dim found As Boolean = False

            For Each JaguarSatelite As String In modulesToSearch
                Dim modulo As String = JaguarSatelite
                Try
                    If modulo = eCFDModules.Guardata Then
                        ' Repoints the global connection to this module's project before any
                        ' lookup in it.
                        ChangeConfig99Connection(If(ProjectsIds IsNot Nothing AndAlso ProjectsIds.ContainsKey(eCFDModules.Guardata), ProjectsIds(eCFDModules.Guardata), projectId))
                        ' An alert returned for this report name means the module is skipped.
                        Dim Alerta = GetSatelliteAlert(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, "Formas libres CHK_CFD Guardata")
                        If Alerta Is Nothing Then
                            Dim bal = New CLS_gMaestraBAL
                            ' No record for the UUID in this module leaves found false and moves
                            ' on to the next module.
                            Dim info = bal.GetEntityObjectsByUUID(UUID)
                            If info IsNot Nothing Then
                                Dim bal2 = New CLS_ReportBAL
                                Dim infoReport As CLS_ReportInfo
                                ' Records whose Origen is "Guardata" use the received-invoice
                                ' report; others use the report named "CONTA".
                                If info.Origen.Trim = "Guardata".Trim Then
                                    infoReport = bal2.GetReport("CONTA - Comprobante Recibido - Guardata")
                                Else
                                    infoReport = bal2.GetReport("CONTA")
                                End If
                                Dim _parameters = New ArrayList
                                Dim _param = ""
                                ' _param starts empty, so the parameter is always just the
                                ' record's ID.
                                If String.IsNullOrEmpty(_param) Then
                                    _param = String.Format("{0}", info.ID)
                                Else
                                    _param = String.Format("{0},{1}", _param, info.ID)
                                End If
                                _parameters.Add(_param)
                                Dim rpt As New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report
                                rpt.PerformReport(infoReport.Id, _parameters, 0)
                                ' Assigning the function name sets the return value; Exit For
                                ' stops the search at the first module that showed a format.
                                VerFormato = True
                                Exit For
                            End If
                        Else
                            Continue For
                        End If
                    ElseIf modulo = eCFDModules.AuditaNet Then
                        ChangeConfig99Connection(If(ProjectsIds IsNot Nothing AndAlso ProjectsIds.ContainsKey(eCFDModules.AuditaNet), ProjectsIds(eCFDModules.AuditaNet), projectId))
                        Dim Alerta = GetSatelliteAlert(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, "Formas Libres AuditaNet")
                        If Alerta Is Nothing Then
                            Dim bal = New CLS_gMaestraBAL
                            Dim info = bal.GetEntityObjectsByUUID(UUID)
                            If info IsNot Nothing Then
                                Dim bal2 = New CLS_ReportBAL
                                Dim infoReport As CLS_ReportInfo
                                If info.Origen.Trim = "Guardata".Trim Then
                                    infoReport = bal2.GetReport("CONTA - Comprobante Recibido - Auditanet")
                                Else
                                    infoReport = bal2.GetReport("CONTA - Auditanet")
                                End If
                                ' When the report is not found the search continues with the next
                                ' module.
                                If infoReport IsNot Nothing Then
                                    Dim _parameters = New ArrayList
                                    Dim _param = ""
                                    If String.IsNullOrEmpty(_param) Then
                                        _param = String.Format("{0}", info.ID)
                                    Else
                                        _param = String.Format("{0},{1}", _param, info.ID)
                                    End If
                                    _parameters.Add(_param)
                                    Dim rpt As New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report
                                    rpt.PerformReport(infoReport.Id, _parameters, 0)
                                    VerFormato = True
                                    Exit For
                                End If
                            End If
                        Else
                            Continue For
                        End If
                    ElseIf modulo = eCFDModules.ValidaNet Then
                        ChangeConfig99Connection(If(ProjectsIds IsNot Nothing AndAlso ProjectsIds.ContainsKey(eCFDModules.ValidaNet), ProjectsIds(eCFDModules.ValidaNet), projectId))
                        Dim Alerta = GetSatelliteAlert(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, "Formas libres Word Excel The Pen ValidaNet")
                        If Alerta Is Nothing Then
                            Dim BAL As New CLS_ComprobanteBAL
                            Dim ComprobanteInfo As CLS_ComprobanteInfo = Nothing
                            Dim GuardataId As Integer = New CLS_Book().GetId("Guardata")
                            ' A positive BookId narrows the lookup to that book; otherwise the
                            ' UUID alone is used.
                            If BookId > 0 Then
                                Dim receivedBal = New CLS_ReceivedComprobanteBAL
                                ComprobanteInfo = BAL.GetComprobante2(UUID, BookId)
                            Else
                                ComprobanteInfo = BAL.GetComprobanteByUUID(UUID)
                            End If
                            If ComprobanteInfo IsNot Nothing Then
                                If ComprobanteInfo IsNot Nothing Then
                                    ' Versions other than "3.2" show the attached PDF when the
                                    ' operation has one and the selector preview otherwise; "3.2"
                                    ' uses the CBB preview.
                                    If ComprobanteInfo.Version <> "3.2" Then
                                        Dim fileFieldAttachmentBal As New CLS_FileFieldAttachmentBAL
                                        If String.IsNullOrWhiteSpace(fileFieldAttachmentBal.GetFileName(ComprobanteInfo.OperationBookId, "Factura", ComprobanteInfo.OperationId, "Archivo").Trim) Then
                                            CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, 0)
                                        Else
                                            CLS_FacturaPreview.ShowPreviewPDF(ComprobanteInfo, False)
                                        End If
                                    Else
                                        CLS_FacturaPreview.ShowPreviewCBB(ComprobanteInfo)
                                    End If
                                    ' Set only once a preview has been opened.
                                    VerFormato = True
                                    Exit For
                                End If
                            End If
                        Else
                            Continue For
                        End If
                    ElseIf modulo = eCFDModules.Facturak Then
                        ChangeConfig99Connection(If(ProjectsIds IsNot Nothing AndAlso ProjectsIds.ContainsKey(eCFDModules.Facturak), ProjectsIds(eCFDModules.Facturak), projectId))
                        Dim Alerta = GetSatelliteAlert(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, "Formas libres Word Excel The Pen FacturaNet")
                        If Alerta Is Nothing Then
                            Dim BAL As New CLS_ComprobanteBAL
                            Dim ComprobanteInfo As CLS_ComprobanteInfo = Nothing
                            Dim GuardataId As Integer = New CLS_Book().GetBookId("Guardata")
                            If BookId > 0 Then
                                Dim receivedBal = New CLS_ReceivedComprobanteBAL
                                ComprobanteInfo = BAL.GetComprobante2(UUID, BookId)
                            Else
                                ComprobanteInfo = BAL.GetComprobanteByUUID(UUID)
                            End If
                            If ComprobanteInfo IsNot Nothing Then
                                If ComprobanteInfo IsNot Nothing Then
                                    If ComprobanteInfo.Version <> "3.2" Then
                                        Dim fileFieldAttachmentBal As New CLS_FileFieldAttachmentBAL
                                        If String.IsNullOrWhiteSpace(fileFieldAttachmentBal.GetFileName(ComprobanteInfo.OperationBookId, "Factura", ComprobanteInfo.OperationId, "Archivo").Trim) Then
                                            CLS_FacturaPreview.ShowPreviewSelector(ComprobanteInfo, 0)
                                        Else
                                            CLS_FacturaPreview.ShowPreviewPDF(ComprobanteInfo, False)
                                        End If
                                    Else
                                        CLS_FacturaPreview.ShowPreviewCBB(ComprobanteInfo)
                                    End If
                                    VerFormato = True
                                    Exit For
                                End If
                            End If
                        Else
                            Continue For
                        End If
                    Else
                        ' Any module value without a branch is passed over.
                        Continue For
                    End If
                Catch ex As Exception
                    ' An error in one module is written to the console and the search goes on with
                    ' the next, so the user sees only the final not-found message.
                    Console.WriteLine(String.Format("{0} - {1}", modulo, ex.Message))
                End Try
            Next
            ' Shown when no module produced a format; the result is then False.
            If Not VerFormato Then
                MessageBox.Show("No se encontro el formato.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return VerFormato
        Catch ex As Exception
            MessageBox.Show(String.Format("Error ver Formato. - {0}", ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Module codes used by VerFormato; their declared order is the order in which the remaining
    ''' modules are searched after the requested one.
    ''' </summary>
    Public Enum eCFDModules As Integer
        Guardata = 0
        AuditaNet = 1
        ValidaNet = 2
        Facturak = 3
    End Enum
End Class
