' Bar-item click handlers for the xRALVONEX form act on invoice rows that are focused in GridView
' or checked through dXBSStamp. One handler builds a complement preview from the focused row's
' fixed invoice. Another passes the checked fixed-invoice ids to a recording dialog, and a third
' e-mails each checked row with an HTML detail table and an optional PDF. The complement and
' e-mail paths both look up the "CFDI" book and write its id into the serie's BookId before
' loading the operation through CLS_OperacionBAL. The e-mail button clears bEnableEvents as a
' re-entrancy flag, and the Finally blocks set it back to True.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Forms
Imports LORVAVEX.PROCNASA.Forms.Generic

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository

Namespace Forms


Partial Public Class xRALVONEX
    Inherits WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Check-mark selection over the grid. Each handler reads the checked rows through it, and the
    ''' posting and e-mail paths clear the checks in their Finally blocks.
    ''' </summary>
    Private dXBSStamp As GridBandedCheckMarksSelection

    ''' <summary>
    ''' Needs a focused data row and at most one checked row. The operation is built from the
    ''' focused row's IDFacturaFija, not from a checked row.
    ''' </summary>
    Private Sub ButtonGenerarComplemento_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' The panel is hidden again in Finally on every exit, including the early Exit Sub for
            ' multiple checked rows.
            HoverPanel.Visible = True
            HoverPanel.BringToFront()
            HoverPanel.Reset()
            HoverPanel.MaxValue = 1
            ' DoEvents lets the panel paint before the synchronous lookups below block the UI
            ' thread.
            Application.DoEvents()

            ' A negative index means there is no focused data row, for example on an empty grid.
            ' That case falls through to the message at the Else.
            If GridView.GetFocusedDataSourceRowIndex >= 0 Then
                ' Zero checked rows still passes; only two or more abort. Exit Sub here still runs
                ' the Finally block.
                If dXBSStamp.SelectedCount > 1 Then
                    MessageBox.Show($"Seleccione un solo registro{vbCrLf}Grabacion abortada!", "General", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim serieBAL As CLS_SerieBAL
                Dim serieInfoList As List(Of CLS_SerieInfo)
                Dim operacionBAL As New CLS_OperacionBAL
                Dim tipoComprobanteBAL As New CLS_TipoComprobanteBAL

                serieBAL = New CLS_SerieBAL()
                ' When no series come back, no selector is shown and the handler ends without a
                ' message.
                serieInfoList = serieBAL.GetSeries()
                If serieInfoList IsNot Nothing AndAlso serieInfoList.Count > 0 Then

                    Using xFrm As xFrmSimpleLookUpSelector = New xFrmSimpleLookUpSelector
                        xFrm.InstructionsLabelControl.Text = "Sugerencia: Seleccione la serie con la que se genera el complemento"
                        xFrm.LabelControl.Text = "Serie: "
                        ' The lookup displays Name and returns Id as EditValue, which is read back
                        ' below and passed to GetSerie.
                        xFrm.LookUpEdit.Properties.DataSource = serieInfoList
                        xFrm.LookUpEdit.Properties.DisplayMember = "Name"
                        xFrm.LookUpEdit.Properties.ValueMember = "Id"
                        xFrm.LookUpEdit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name"))

                        ' Mostrar formulario y verificar si el usuario hizo clic en OK
                        If xFrm.ShowDialog(Me) = DialogResult.OK AndAlso xFrm.LookUpEdit.EditValue IsNot Nothing Then
                            ' EditValue is converted to Integer on assignment; it holds the Id of
                            ' the chosen serie.
                            Dim formValue As Integer = xFrm.LookUpEdit.EditValue
                            Dim serieInfo As CLS_SerieInfo = serieBAL.GetSerie(formValue)
                            Dim book As New CLS_Book
                            ' The invoice book is looked up by the serie's BookId, while the
                            ' complement book is looked up by the code "CFDI".
                            Dim bookInfoFactura As CLS_BookInfo = book.GetBook(serieInfo.BookId)
                            Dim bookInfoComplemento As CLS_BookInfo = book.GetBook("CFDI")

                            ' The complement is built only when both books share a TemplateId;
                            ' otherwise the user gets the mismatch message and nothing is
                            ' previewed.
                            If bookInfoFactura.TemplateId = bookInfoComplemento.TemplateId Then
                                Dim CFDheaderTable = bookInfoComplemento.HeaderTableName
                                Dim bookCFDI As Integer = bookInfoComplemento.Id
                                ' IIf evaluates both arguments, so the cell is read twice. Empty
                                ' text gives 0; otherwise the trimmed text is converted to Integer
                                ' on assignment, e.g. " 42 " becomes 42. Text that is not a number
                                ' raises an exception that the Catch reports.
                                Dim idfacturaFija As Integer = IIf(GridView.GetFocusedRowCellValue("IDFacturaFija").ToString.Trim = String.Empty, 0, GridView.GetFocusedRowCellValue("IDFacturaFija").ToString.Trim)

                                ' BookId is overwritten on the fetched serie after the invoice
                                ' book was read. GetOperacion and the preview therefore receive a
                                ' serie pointing at the CFDI book.
                                serieInfo.BookId = bookCFDI
                                ' The serie's OperationType selects which tipo de comprobante is
                                ' loaded.
                                Dim tipoComprobante = tipoComprobanteBAL.GetTipoComprobante(CInt(serieInfo.OperationType))
                                Dim operacionFactura = operacionBAL.GetOperacion(serieInfo, idfacturaFija)
                                ' The stored invoice date is replaced by the current time before
                                ' the preview.
                                operacionFactura.InvoiceDate = Now
                                operacionFactura.TipoComprobante = tipoComprobante
                                operacionFactura.Serie = serieInfo

                                ' The preview receives the same serie and tipo objects that were
                                ' just attached to the operation.
                                CLS_FacturaPreview.ShowPreviewSelector(operacionFactura, serieInfo, tipoComprobante)
                            Else
                                MessageBox.Show("Las series seleccionadas no corresponden al mismo tipo de documento")
                            End If
                        End If
                    End Using
                End If
            Else
                MessageBox.Show("No hay un registro seleccionado")
            End If
        Catch ex As Exception
            ' Exceptions are reported here and not rethrown, so the Finally cleanup always runs
            ' afterwards.
            MessageBox.Show($"Error-> {ex.Message}")
        Finally
            SetProgramMessage(String.Empty)
            Cursor = Cursors.Default
            ' Sets bEnableEvents back to True even though this handler never clears it.
            bEnableEvents = True

            HoverPanel.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Joins the IDFacturaFija of every checked row into one comma-separated text, hands it to
    ''' frmGrabaCampo, then reloads the grid.
    ''' </summary>
    Private Sub PostToFatherCFDiButton_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' With nothing checked only the message is shown; Finally clears the selection in both
            ' branches.
            If dXBSStamp.SelectedCount > 0 Then
                Dim IDFacturaFija As String = String.Empty
                ' The CFDI book id is resolved by its code.
                Dim bookCFDI As Integer = New CLS_Book().GetId("CFDI")

                For i As Integer = 0 To dXBSStamp.SelectedCount - 1
                    ' The first value is appended bare and later ones are prefixed with a comma,
                    ' e.g. rows 10, 12, 15 give "10,12,15". IIf evaluates both branches, so each
                    ' row is cast twice. A row that is not a DataRowView makes TryCast return
                    ' Nothing, and the indexer then throws into the Catch.
                    IDFacturaFija = IDFacturaFija & IIf(String.IsNullOrEmpty(IDFacturaFija), TryCast(dXBSStamp.GetSelectedRow(i), DataRowView)("IDFacturaFija"), String.Format(",{0}", TryCast(dXBSStamp.GetSelectedRow(i), DataRowView)("IDFacturaFija")))
                Next i

                If Not String.IsNullOrEmpty(IDFacturaFija) Then
                    Dim frmPosteo As New WinForms.frmGrabaCampo
                    ' IdFactura receives the joined id list, and IDFacturaFija receives the CFDI
                    ' book id.
                    frmPosteo.IdFactura = IDFacturaFija
                    frmPosteo.IDFacturaFija = bookCFDI
                    ' The dialog is modal; once it returns, the form is closed and disposed here.
                    frmPosteo.ShowDialog()
                    frmPosteo.Close()
                    frmPosteo.Dispose()

                    ' The grid is reloaded and the confirmation is shown without reading the
                    ' dialog's result.
                    Call ConsultaFacturas()
                    MessageBox.Show($"Se grabó el registro en la factura fija", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            Else
                MessageBox.Show($"Seleccione algun Registro para grabar", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            MessageBox.Show($"Error -> {ex.Message}")
        Finally
            ' Checks are cleared after success, an empty selection or an error alike.
            dXBSStamp.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Clicks are ignored while bEnableEvents is False. SendEmail's Finally restores the flag, so a
    ''' second click during a send does nothing.
    ''' </summary>
    Private Sub SendEmailButton_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If bEnableEvents Then
                bEnableEvents = False

                SendEmail(False)

            End If
        Catch ex As Exception
            ' SendEmail rethrows a wrapped exception, which is shown to the user here.
            MessageBox.Show($"Error -> {ex.Message}")
        End Try
    End Sub
    ''' <summary>
    ''' Sends one message per checked row. istForClient chooses the recipient source, the questions
    ''' block and the "Email Enviado" mark. The focused-row test only gates entry. With no checked
    ''' rows, selectedCount is -1, so the loop does not run and nothing is sent or reported.
    ''' </summary>
    Public Sub SendEmail(istForClient As Boolean)
        Try

            If GridView.GetFocusedDataSourceRowIndex >= 0 Then
                If istForClient Then
                    ' Answering No leaves before anything is loaded; Finally still clears the
                    ' selection and resets the flag.
                    If MessageBox.Show($"Se enviara solamente al cliente. ¿Desea continuar?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then

                        Exit Sub
                    End If
                End If

                Dim emailTemplate As CLS_EmailTemplateInfo
                Dim config As CLS_EstuderConfigurationInfo

                SetProgramMessage("Obteniendo los datos para la combinación de correo")
                Dim operacionBAL As New CLS_OperacionBAL
                Dim tipoComprobanteBAL As New CLS_TipoComprobanteBAL
                ' The serie with Id 1 is used for every row, whatever serie the row belongs to.
                Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSerie(1)
                Dim bookBAL As CLS_Book
                Dim bookInfo As CLS_BookInfo
                Dim tipoComprobante As CLS_TipoComprobanteInfo

                bookBAL = New CLS_Book()
                bookInfo = bookBAL.GetBook("CFDI")
                Dim CFDheaderTable = bookInfo.HeaderTableName
                Dim bookCFDI As Integer = bookInfo.Id

                ' The CFDI book id replaces the serie's BookId before any operation is loaded, as
                ' in the complement path.
                serieInfo.BookId = bookCFDI
                tipoComprobante = tipoComprobanteBAL.GetTipoComprobante(CInt(serieInfo.OperationType))

                SetProgramMessage("Obteniendo la configuración del correo")
                config = New CLS_ClientConfiguration().GetConfig()

                SetProgramMessage("Obteniendo la plantilla de E-mail")
                ' The template is fetched once and reused for all rows.
                emailTemplate = New CLS_EmailTemplate().GetEmailTemplate(emailTemplateCodeNomina)
                ' Keeps the untouched body. Body is overwritten with replaced text on each row, so
                ' without this copy the second row would find no placeholders left.
                Dim plantillaBody As String = emailTemplate.Body

                Dim selectedCount As Integer = dXBSStamp.SelectedCount - 1

                For i As Integer = 0 To selectedCount Step 1
                    ' The operation id comes from the checked row, through the field name of the
                    ' IdFacturaFija column.
                    Dim idoperacion As Integer = dXBSStamp.GetSelectedRow(i)(GVIdFacturaFijaCol.FieldName)
                    Dim operacionInfo As CLS_OperacionInfo = operacionBAL.GetOperacion(serieInfo, idoperacion)
                    operacionInfo.TipoComprobante = tipoComprobante
                    operacionInfo.Serie = serieInfo
                    Cursor = Cursors.WaitCursor

                    Dim htmlFacturas As String = GeneraTextoHtmlFactura(operacionInfo)

                    Dim numericUpDownCFDI1 As String = String.Empty
                    ' The questions block is built only for client sends when both global settings
                    ' equal these literals. Otherwise its placeholder is replaced by an empty
                    ' string.
                    If (istForClient AndAlso PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "FA-1611-000-0001" AndAlso PROCNASA.[GLOBAL].CONFIG.ProjectName = "eFacturas") Then
                        numericUpDownCFDI1 = GetPreguntasHtml(operacionInfo.Id, False)
                    End If

                    emailTemplate.Body = plantillaBody.Replace(bodyKeyFacturas, htmlFacturas)
                    emailTemplate.Body = emailTemplate.Body.Replace(bodyKeyPreguntas, numericUpDownCFDI1)

                    SetProgramMessage("Genera los mensajes a enviar")
                    ' The array starts empty; ReDim Preserve with bound 0 gives it one slot
                    ' (length 1), which index 0 fills below.
                    Dim attachmentsList() As String = {}

                    ReDim Preserve attachmentsList(attachmentsList.Length)

                    ' The file name is the current time formatted with sufijoPlantillaNomina,
                    ' placed in the current directory.
                    Dim attachmentFacturasPdfFile As String = Path.Combine(Environment.CurrentDirectory, String.Format("{0}.pdf", Format(Now, sufijoPlantillaNomina)))
                    ' The existence check right after this call decides whether the mail carries
                    ' the PDF.
                    SendEmailMessageFix(attachmentFacturasPdfFile)

                    If Not File.Exists(attachmentFacturasPdfFile) Then
                        ' No aborts the whole loop, so later checked rows are not sent either. Yes
                        ' sends this row with attachmentsList set to Nothing.
                        If MessageBox.Show($"El archivo no existe. ¿Desea enviar el correo sin el?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then

                            Exit Sub
                        Else
                            attachmentsList = Nothing
                        End If
                    Else
                        ' Length - 1 is 0 here, the single slot made by the ReDim.
                        attachmentsList(attachmentsList.Length - 1) = attachmentFacturasPdfFile
                    End If
                    SetProgramMessage("Obteniendo el Receptor")
                    Dim emailTo As String = String.Empty
                    If istForClient Then
                        emailTo = operacionInfo.Receptor.Email
                    Else
                        ' The header id from the checked row keys the lookup of the stored
                        ' notification address.
                        Dim idHeader As String = dXBSStamp.GetSelectedRow(i)(GVHeaderIDCol.FieldName).ToString

                        Dim bookinfoHeader As CLS_BookInfo = bookBAL.GetBook(BookCodeNominaHeader)
                        ' Single quotes in the id are doubled before it is formatted into
                        ' MemoSelectPattern, e.g. A'1 becomes A''1. The scalar result pre-fills
                        ' the confirmation editor.
                        Dim confirmMailTable As String = SqlHelper.ExecuteScalar(String.Format(MemoSelectPattern, bookinfoHeader.HeaderTableName, idHeader.Replace("'", "''")), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)

                        Using FrmMemoEditorSQL As xFrmSimpleMemoEditor = New xFrmSimpleMemoEditor
                            FrmMemoEditorSQL.StartPosition = FormStartPosition.CenterScreen
                            FrmMemoEditorSQL.Text = $"Confirmar Email de notificación"
                            FrmMemoEditorSQL.InstructionsLabelControl.Text = String.Format("Sugerencia: Revise el o los Email ahi proporcionado(s) para la operación {0}." & vbCrLf & "Si son varios los Email debe separarlos con punto y coma ( ; )." & vbCrLf & "volver a grabar la opción." & vbCrLf & "El Email ahi proporcionado suele ser el del registro del Cliente Emisor.", idoperacion)
                            FrmMemoEditorSQL.LabelControl.Text = "Correo electrónico del Receptor:"
                            FrmMemoEditorSQL.MemoEdit1.Text = confirmMailTable

                            ' Cancel or blank text stops the loop, so remaining rows are also left
                            ' unsent.
                            If FrmMemoEditorSQL.ShowDialog(Me) = DialogResult.OK AndAlso Not String.IsNullOrEmpty(FrmMemoEditorSQL.MemoEdit1.Text.Trim) Then
                                emailTo = FrmMemoEditorSQL.MemoEdit1.Text.Trim
                            Else
                                Exit Sub
                            End If
                        End Using
                    End If

                    Dim emailsTo() As String
                    emailsTo = emailTo.Split(";")

                    SetProgramMessage("Enviando el o los mensajes")
                    ' SmtpLogin is passed both as the login and as the sender address.
                    Call CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, config.SmtpLogin, emailTemplate.DisplayName, emailsTo, emailTemplate.Subject, emailTemplate.Body, True, True, attachmentsList, config.SmtpSSL)
                    Cursor = Cursors.Default

                    If istForClient Then
                        ' Only client sends mark the row, writing "X" into the "Email Enviado"
                        ' column of its DataRowView.
                        TryCast(dXBSStamp.GetSelectedRow(i), DataRowView)("Email Enviado") = "X"
                    End If

                    ' One confirmation box appears per row sent.
                    MessageBox.Show($"El Email ha sido enviado al receptor.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Deleting after each send means a later row's existence check cannot see this
                    ' row's file, even when the formatted time gives the same name.
                    If (IO.File.Exists(attachmentFacturasPdfFile)) Then
                        IO.File.Delete(attachmentFacturasPdfFile)
                    End If
                Next
            Else
                MessageBox.Show($"Seleccione al menos un registro")
            End If

        Catch ex As Exception
            ' The message and stack trace are wrapped into a plain Exception, so callers see
            ' neither the original type nor the inner exception and must catch it themselves.
            Throw New Exception($"Error -> {ex.Message} {vbCrLf} {ex.StackTrace}")
        Finally
            ' This block also runs on every Exit Sub path inside the loop.
            dXBSStamp.ClearSelection()

            SetProgramMessage(String.Empty)
            Cursor = Cursors.Default

            bEnableEvents = True
        End Try

    End Sub
    ''' <summary>
    ''' Builds an HTML table with ten header cells, one row per Detalle item and a totals row. An
    ''' empty Detalle yields only the header and totals.
    ''' </summary>
    Private Function GeneraTextoHtmlFactura(opi As CLS_OperacionInfo) As String
        Dim sHtml As StringBuilder = Nothing
        Try

            Dim pattern As String = "    <td width='100' valign='top' style='text-align: right; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>"
            Dim importeDecimal As Decimal
            ' The builder starts with an HTML comment marking the detail block.
            sHtml = New StringBuilder("<!-- Detalle de la factura -->")

            sHtml.AppendLine()
            sHtml.AppendLine("<table border='1' width='800' style='border: solid 1px black; background-color: whitesmoke;' cellspacing='0' cellpadding='0'>")
            sHtml.AppendLine("<caption style='font-weight:bold; background-color: red; color: white; text-align: center;'>Pago y/o movimiento de transporte.</caption>")
            sHtml.AppendLine("<tr>")
            ' The header order here matches the cell order written for each detail row below.
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Cantidad</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>F.Comprobante</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Unidad</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>No.Serie-Folio</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Clave</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Descripcion</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Valor Unit</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>IVA</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Tasa</td>", pattern))
            sHtml.AppendLine(String.Format("    <td width='100' valign='top' style='text-align: center; font-weight:bold; border: solid 1px black;'>Total</td>", pattern))
            sHtml.AppendLine("</tr>")
            sHtml.AppendLine("<tbody>")

            For Each concepto As CLS_OperacionDetalleInfo In opi.Detalle
                sHtml.AppendLine("<tr>")
                ' Cantidad uses the default Decimal text, unlike the money columns, which use
                ' importeCurrencyFormart.
                importeDecimal = concepto.Cantidad
                sHtml.AppendLine(String.Format("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", importeDecimal.ToString))
                ' The F.Comprobante column is always left blank.
                sHtml.AppendLine("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>&nbsp;</td>")
                sHtml.AppendLine(String.Format("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", concepto.ClaveUnidad.ToString))
                sHtml.AppendLine(String.Format("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", concepto.Identificacion.ToString))
                sHtml.AppendLine(String.Format("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", concepto.ClaveProdServ.ToString))
                sHtml.AppendLine(String.Format("    <td valign='top' style='text-align: left; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", concepto.Descripcion.ToString))
                importeDecimal = Convert.ToDecimal(concepto.ValorUnitario)
                sHtml.AppendLine(String.Format("<td width='100' valign='top' style='text-align: right; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
                importeDecimal = Convert.ToDecimal(concepto.IvaImporte)
                sHtml.AppendLine(String.Format("<td width='100' valign='top' style='text-align: right; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
                ' The Tasa column is always left blank.
                sHtml.AppendLine("<td width='100' valign='top' style='text-align: right; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>&nbsp;</td>")
                importeDecimal = Convert.ToDecimal(concepto.Importe)
                sHtml.AppendLine(String.Format("<td width='100' valign='top' style='text-align: right; border-left: solid 1px black; border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
                sHtml.AppendLine("</tr>")
            Next

            sHtml.AppendLine("<tr>")
            ' TOTALES spans six columns. It is followed by subtotal, IVA retenido, total IVA and
            ' total importe, so the totals row fills all ten header columns.
            sHtml.AppendLine("    <td colspan='6' style='border-right: solid 1px black; border-top: solid 1px black; border-bottom: solid 1px black; background-color: #d5d5d5; font-weight:bold;'>TOTALES</td>")

            ' Totals come from operation-level fields, not from summing the detail rows.
            importeDecimal = Convert.ToDecimal(opi.Subtotal)
            sHtml.AppendLine(String.Format("    <td style='text-align: right; border: solid 1px black; background-color: #d5d5d5; font-weight:bold;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
            importeDecimal = Convert.ToDecimal(opi.IvaRetenido)
            sHtml.AppendLine(String.Format("    <td style='text-align: right; border: solid 1px black; background-color: #d5d5d5; font-weight:bold;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
            importeDecimal = Convert.ToDecimal(opi.TotalIva)
            sHtml.AppendLine(String.Format("    <td style='text-align: right; border: solid 1px black; background-color: #d5d5d5; font-weight:bold;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))
            importeDecimal = Convert.ToDecimal(opi.TotalImporte)
            sHtml.AppendLine(String.Format("    <td style='text-align: right; border: solid 1px black; background-color: #d5d5d5; font-weight:bold;'>{0}</td>", importeDecimal.ToString(importeCurrencyFormart)))

            sHtml.AppendLine("</tr>")

            sHtml.AppendLine("</table>")

        Catch ex As Exception
            ' Failures are rethrown with only the message, so the Return below is reached only on
            ' success.
            Throw New Exception($"Error -> {ex.Message}")
        End Try
        Return sHtml.ToString
    End Function

End Class

End Namespace
