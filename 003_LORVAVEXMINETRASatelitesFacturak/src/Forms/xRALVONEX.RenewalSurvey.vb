' Shows renewal survey results as an HTML fragment, exports a sample invoice PDF with Crystal
' Reports, and handles ribbon clicks that fetch survey answers and send email. Survey questions
' and their answers come from CLS_PreguntasRenovacionBAL and are turned into table rows, with
' question and answer text passed through ReemplazarCaracteresEspeciales. The PDF export joins the
' chosen series, the Facturas book, the focused operation row and a generated sample comprobante.
' The click handlers share the bEnableEvents flag to block re-entry and the seleccionMarcas
' checkbox selection over the grid.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.EVRERA.BusinessLayer
Imports DevExpress.XtraBars
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Classes.Common
Imports LORVAVEX.MINETRA.WinForms.Common
Imports System.Data.SqlClient

Namespace Forms
Partial Public Class xRALVONEX
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Checkbox selection over the banded grid; ObtenerRespuestas_ItemClick reads each selected row
    ''' from it and clears it when done.
    ''' </summary>
    Private seleccionMarcas As GridBandedCheckMarksSelection

    ''' <summary>
    ''' Writes a heading row for each question, then, when the question has answers, an Answers
    ''' header and one radio-and-link row per answer. Returns String.Empty when the operation has no
    ''' questions. Any failure is rethrown as a plain Exception whose message starts with the method
    ''' name.
    ''' </summary>
    Public Function GetPreguntasHtml(ByVal operationId As Integer, ByVal isTest As Boolean) As String
        Try
            Dim PreguntasBAL As New BusinessLayer.CLS_PreguntasRenovacionBAL()
            ' Base URL that each answer link starts with; the encrypted identifiers are appended
            ' to it directly.
            Dim link As String = PreguntasBAL.LinkResponse
            Dim html As String = String.Empty
            Dim Preguntas As List(Of CLS_PreguntasRenovacionDAL.CLS_PreguntasRenovacionInfo)
            Preguntas = PreguntasBAL.GetPreguntas(operationId)
            If Preguntas.Count > 0 Then
                html &= "<BR/><br/><br/>"
                html &= "<TABLE border=""0"" align=""center"" style=""width:500px"">"
                html &= "<tr align=""left""><td><b><font size=""3px"">Resultados a la Encuesta de Satisfacción</font></b></tr>"
                For Each Pregunta As CLS_PreguntasRenovacionDAL.CLS_PreguntasRenovacionInfo In Preguntas
                    html &= "<td>"
                    html &= "<font size=""3px"">"
                    html &= "<tr align=""left""><td><U> "
                    ' Question text is escaped to HTML entities before it goes into the markup.
                    html &= ReemplazarCaracteresEspeciales(Pregunta.Pregunta)
                    html &= " </U></tr></tr>"
                    html &= "<tr><td>&nbsp;</td></tr>"
                    html &= " </td>"
                    If Pregunta.Respuestas.Rows.Count > 0 Then
                        html &= "<td>"
                        html &= "<tr><th align=""left""> Respuestas "
                        html &= "</tr></th>"
                        html &= "<td>"
                        For Each dtRespuesta As DataRow In Pregunta.Respuestas.Rows
                            html &= "<tr>"
                            html &= "<td></td>"
                            html &= "<td>"
                            ' Each radio's group name comes from the row's RespuestaId, so
                            ' RespuestaId 7 gives name 'r7'. Every radio is rendered checked.
                            html &= String.Format("<input type=""radio"" id='radio' name='r{0}'  value='' checked>", dtRespuesta.Item("RespuestaId"))
                            html &= " </td>"
                            html &= "<td>"
                            ' The markup uses only the third and fourth arguments. The href is the
                            ' base link plus the encrypted FolioTicket, "&Pid=" and the encrypted
                            ' FolioPregunta, then "&Pid=" and the encrypted PreguntaRespuestaId.
                            ' The link text is the escaped PreguntaRespuestaId.
                            html &= String.Format("<a href='{2}'>{3}</a>", dtRespuesta.Item("LinkUrl"), dtRespuesta.Item("Titulo"), link & EVRERA.BusinessLayer.CLS_Encryption.Encrypt(Pregunta.FolioTicket) & "&Pid=" & EVRERA.BusinessLayer.CLS_Encryption.Encrypt(Pregunta.FolioPregunta) & "&Pid=" & EVRERA.BusinessLayer.CLS_Encryption.Encrypt(dtRespuesta("PreguntaRespuestaId").ToString), ReemplazarCaracteresEspeciales(dtRespuesta("PreguntaRespuestaId").ToString))
                            html &= " </td>"
                            html &= "</tr>"
                            html &= "<tr><td>&nbsp;</td></tr>"
                        Next
                        html &= " </td>"
                        html &= "</tr>"
                        html &= "<tr><td>&nbsp;</td></tr>"
                        html &= " </td>"
                    End If
                Next
            End If
            Return html
        Catch ex As Exception
            Throw New Exception(String.Format("GetPreguntasHtml : {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Replacements run in order, so literal Á É Í á é í ñ become named entities, and the numeric
    ''' forms &amp;#193; &amp;#201; &amp;#205; &amp;#225; &amp;#233; become named ones. For example
    ''' "An&amp;#225;lisis" and "Análisis" both become "An&amp;aacute;lisis". No later rule matches
    ''' the named entities this produces, so nothing is escaped twice. Characters such as ó or ú
    ''' pass through unchanged.
    ''' </summary>
    Public Function ReemplazarCaracteresEspeciales(Texto As String) As String
        Try
            Texto = Texto.Replace("Á", "&Aacute;")
            Texto = Texto.Replace("É", "&Eacute;")
            Texto = Texto.Replace("Í", "&Iacute;")
            Texto = Texto.Replace("á", "&aacute;")
            Texto = Texto.Replace("é", "&eacute;")
            Texto = Texto.Replace("í", "&iacute;")
            Texto = Texto.Replace("&#193;", "&Aacute;")
            Texto = Texto.Replace("&#201;", "&Eacute;")
            Texto = Texto.Replace("&#205;", "&Iacute;")
            Texto = Texto.Replace("&#225;", "&aacute;")
            Texto = Texto.Replace("&#233;", "&eacute;")
            Texto = Texto.Replace("ñ", "&ntilde;")

            Return Texto
        Catch ex As Exception
            Throw New Exception(String.Format("ReemplazarCaracteresEspeciales : {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' rutaArchivo is turned into the PDF output path with CStr. When no series exist, the method
    ''' returns without showing anything. Otherwise it asks for a series, checks it against the
    ''' Facturas book, and builds a sample comprobante for the focused operation. It then loads the
    ''' matching RPT from the temp directory, fills it and exports it to disk.
    ''' </summary>
    Private Sub ExportarVistaPreviaPdf(ByVal rutaArchivo As Object)
        Try
            Dim OperacionBAL As New CLS_OperacionBAL()
            Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL()
            Dim SerieBAL As New BusinessLayer.CLS_SerieBAL()
            Dim Series As List(Of CLS_SerieInfo) = SerieBAL.GetSeries()
            If Series IsNot Nothing Then
                If Series.Count > 0 Then
                    ' Fallback series used when the dialog is cancelled or nothing is picked.
                    Dim serieId As Integer = 1
                    Dim Selector As New EVRERA.Forms.Generic.xFrmSimpleLookUpSelector()
                    Try
                        Selector.Text = "Serie"
                        Selector.InstructionsLabelControl.Text = "Seleccione la serie para generar el ejemplo"
                        Selector.LabelControl.Text = "Serie:"
                        Selector.LookUpEdit.Properties.DataSource = Series
                        Selector.LookUpEdit.Properties.DisplayMember = "Serie"
                        Selector.LookUpEdit.Properties.ValueMember = "SerieId"
                        Selector.LookUpEdit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Serie"))
                        Selector.StartPosition = FormStartPosition.CenterScreen
                        If Selector.ShowDialog(Me) = DialogResult.OK AndAlso Selector.LookUpEdit.EditValue IsNot Nothing Then
                            serieId = CInt(Selector.LookUpEdit.EditValue)
                        End If
                    Finally
                        ' The dialog is disposed in Finally, so it is released even if setting it
                        ' up throws.
                        Selector.Dispose()
                    End Try

                    Dim Serie As CLS_SerieInfo = SerieBAL.GetSerie(serieId)
                    Dim BookBL As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book()
                    Dim BookSerie As CLS_BookInfo = BookBL.GetBook(Serie.BookId)
                    Dim BookFacturas As CLS_BookInfo = BookBL.GetBook("Facturas")
                    ' The chosen series must share the Facturas book's template, otherwise the
                    ' user is told and no file is written.
                    If BookSerie.TemplateId <> BookFacturas.TemplateId Then
                        MessageBox.Show("La plantilla de la serie seleccionada no corresponde al libro de facturas.")
                        Return
                    End If

                    Dim Operacion As CLS_OperacionInfo
                    Dim Comprobante As CLS_ComprobanteInfo
                    Dim ComprobanteBAL As BusinessLayer.CLS_ComprobanteBAL
                    Dim Reporte As ReportDocument
                    Dim Datos As DataSet
                    Dim ReglaImpresion As CLS_PrintTemplateInfo
                    Dim RutaReporte As String
                    Dim BookId As Integer = BookFacturas.Id
                    ' Blank or whitespace OperacionId in the focused row becomes 0, and " 42 "
                    ' becomes 42.
                    Dim OperacionId As Integer = CInt(IIf(GridViewOperaciones.GetFocusedRowCellValue("OperacionId").ToString().Trim() = String.Empty, 0, GridViewOperaciones.GetFocusedRowCellValue("OperacionId").ToString().Trim()))
                    ' The series is pointed at the Facturas book before GetOperacion receives it.
                    Serie.BookId = BookId
                    Dim TipoComprobante As CLS_TipoComprobanteInfo = TipoComprobanteBAL.GetTipoComprobante(CInt(Serie.OperationType))
                    Operacion = OperacionBAL.GetOperacion(Serie, OperacionId)
                    ' The current date, comprobante type and series are set on the operation
                    ' before GetFakeComprobante builds the sample from it.
                    Operacion.InvoiceDate = Now
                    Operacion.TipoComprobante = TipoComprobante
                    Operacion.Serie = Serie
                    Comprobante = OperacionBAL.GetFakeComprobante(Operacion, Nothing)
                    ComprobanteBAL = New BusinessLayer.CLS_ComprobanteBAL()
                    ReglaImpresion = ComprobanteBAL.GetComprobantePrintRule(Comprobante)
                    Datos = ComprobanteBAL.GetReportDataSource(Comprobante, Serie)
                    ' With no data tables, an information message is shown instead of exporting.
                    If Datos IsNot Nothing AndAlso Datos.Tables.Count > 0 Then
                        Dim OpcionesDestino As DiskFileDestinationOptions
                        ' When a print rule exists, its published RPT wins over the comprobante's
                        ' own lookup. Both names are prefixed with the temp directory.
                        If ReglaImpresion IsNot Nothing Then
                            Dim PrintTemplateBAL As New CLS_PrintTemplateBAL()
                            RutaReporte = MOD_General.gSystemConfig.TempDirectory & PrintTemplateBAL.LookForRPTPublished(ReglaImpresion)
                        Else
                            RutaReporte = MOD_General.gSystemConfig.TempDirectory & ComprobanteBAL.LookForRPTPublished(Comprobante)
                        End If
                        ' The temp directory is created if needed before Reporte.Load reads the
                        ' RPT from it.
                        If Not IO.Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                            IO.Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
                        End If
                        Reporte = New ReportDocument()
                        Try
                        ' Progress text is shown through the base form's status message at each
                        ' stage.
                        MyBase.SetProgramMessage("Cargando formato de impresión...")
                        Reporte.Load(RutaReporte)
                        MyBase.SetProgramMessage("Asignando información al formato...")
                        Reporte.SetDataSource(Datos)
                        MyBase.SetProgramMessage("Generando código QR...")
                        ' QR code parameters are set on the loaded report before the export runs.
                        ComprobanteBAL.LoadQRCodeParameters(Reporte, Comprobante)
                        OpcionesDestino = New DiskFileDestinationOptions() With {.DiskFileName = CStr(rutaArchivo)}
                        With Reporte
                            .ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                            .ExportOptions.FormatOptions = New PdfRtfWordFormatOptions()
                            .ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                            .ExportOptions.DestinationOptions = OpcionesDestino
                            .Export()
                        End With
                        Finally
                            ' Close and Dispose run in Finally, so the report is released even
                            ' when loading or exporting fails.
                            Reporte.Close()
                            Reporte.Dispose()
                        End Try
                    Else
                        MessageBox.Show("No hay información para generar el comprobante de ejemplo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("ExportarVistaPreviaPdf : {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when bEnableEvents is set, and clears it while working so repeated clicks are
    ''' ignored. When the grid has a focused data row, each checked row's PreguntaRenovacionId is
    ''' sent to GetRespuestaPregunta. The returned string is written into that row's
    ''' PreguntaRespuestaId column. Errors become a message box. Finally clears the checkmarks,
    ''' status text and wait cursor and turns events back on in every case.
    ''' </summary>
    Private Sub ObtenerRespuestas_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Obteniendo respuestas de la encuesta...")
                ' Lets the status message and wait cursor paint before the blocking data calls.
                Application.DoEvents()
                If GridViewOperaciones.GetFocusedDataSourceRowIndex() >= 0 Then
                    Dim PreguntasBAL As New BusinessLayer.CLS_PreguntasRenovacionBAL()
                    For i As Integer = 0 To seleccionMarcas.SelectedCount - 1
                        Dim PreguntaId As Integer = CInt(seleccionMarcas.GetSelectedRow(i)("PreguntaRenovacionId"))
                        Dim Respuesta As String = PreguntasBAL.GetRespuestaPregunta(PreguntaId)
                        ' The value is written through the DataRowView so the bound grid shows it.
                        TryCast(seleccionMarcas.GetSelectedRow(i), DataRowView)("PreguntaRespuestaId") = Respuesta
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al obtener las respuestas: {0}", ex.Message), "Encuestas", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                seleccionMarcas.ClearSelection()
                MyBase.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Guarded by bEnableEvents, which is cleared before SendEmail(True) is called. Any exception
    ''' is shown to the user as a message box.
    ''' </summary>
    Private Sub EnviarCorreo_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.SendEmail(True)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al enviar el correo: {0}", ex.Message))
            End Try
        End If
    End Sub

End Class

End Namespace
