Imports System.Drawing.Printing
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Envía el comprobante por correo (su XML adjunto, al correo del receptor de la operación o del comprobante, por el
        ''' servidor SMTP de la configuración) y lo imprime en la impresora dada. Lo enviado queda marcado en su libro.
        ''' </summary>
        Public Sub SendByMail3(ByVal Info As CLS_ComprobanteInfo, ByVal Operacion As CLS_OperacionInfo, ByVal SendMail As Boolean, ByVal Print As Boolean,
                               ByVal PrinterName As String, ByVal PrinterNameAux As String, ByVal CC As String, ByVal CCO As String)
            ' A missing comprobante ends the call at once, with no mail and no printing.
            If Info Is Nothing Then Return
            If SendMail Then
                ' The operation receptor's address wins. The null-conditional chain falls back to
                ' the comprobante's own Email when the operation, its receptor or that address is
                ' missing or blank.
                Dim correo As String = If(String.IsNullOrWhiteSpace(Operacion?.Receptor?.Email), Info.Email, Operacion.Receptor.Email)
                ' With no address from either source the mail step is skipped, and IsSent keeps
                ' its previous value.
                If Not String.IsNullOrWhiteSpace(correo) Then
                    Dim config As CLS_EstuderConfigurationInfo = New CLS_ClientConfiguration().GetConfig()
                    ' The attachment is named from series and number: series "A" with number 125
                    ' gives "A125.xml" in TempPath. A null XML is written as an empty file rather
                    ' than failing.
                    Dim archivo As String = IO.Path.Combine(TempPath, String.Format("{0}{1}.xml", Info.FolioSeries, Info.FolioNumber))
                    IO.File.WriteAllText(archivo, If(Info.CFDXML, ""))
                    ' The placeholders in the default body take the invoice date as day/month/year
                    ' and the total with two decimals and group separators in the current culture.
                    Dim cuerpo As String = New EntityObjects.CLS_MailTemplateInfo().GetDefaultEmailBody2012.
                        Replace("[FolioSeries]", Info.FolioSeries).Replace("[FolioNumber]", Info.FolioNumber).Replace("[InvoiceDate]", Info.InvoiceDate.ToString("dd/MM/yyyy")).Replace("[Total]", Info.Total.ToString("N2"))
                    Dim destinatarios As New List(Of String)(correo.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries))
                    ' The CC and CCO strings are split the same way and added to that same
                    ' recipient list.
                    For Each copia As String In {CC, CCO}
                        If Not String.IsNullOrWhiteSpace(copia) Then destinatarios.AddRange(copia.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries))
                    Next
                    ' The SMTP login serves as both account and sender address. Only a True result
                    ' marks the comprobante as sent and writes that status through the DAO.
                    If LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, config.SmtpLogin, "Facturak",
                                                                                    destinatarios, String.Format("Comprobante fiscal {0}-{1}", Info.FolioSeries, Info.FolioNumber),
                                                                                    cuerpo, False, True, {archivo}, config.SmtpSSL) Then
                        Info.IsSent = True
                        DAO().UpdateStatusComprobante(Info)
                    End If
                End If
            End If
            ' Printing does not depend on the mail step; it runs even when mailing was skipped or
            ' the send returned False.
            If Print Then
                ' The main and auxiliary printers each get their own copy, and blank printer names
                ' are skipped.
                For Each impresora As String In {PrinterName, PrinterNameAux}
                    If Not String.IsNullOrWhiteSpace(impresora) Then PrintLines(impresora, ComprobanteLines(Info))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Builds six text lines: emitter, folio with date and time, receptor, UUID, totals with
        ''' currency, and the digital seal.
        ''' </summary>
        Private Shared Function ComprobanteLines(ByVal Info As CLS_ComprobanteInfo) As List(Of String)
            Return New List(Of String) From {
                String.Format("{0}  {1}", Info.EmisorName, Info.EmisorRFC), String.Format("Comprobante {0}-{1}  {2:dd/MM/yyyy HH:mm}", Info.FolioSeries, Info.FolioNumber, Info.InvoiceDate),
                String.Format("Receptor: {0}  {1}", Info.ReceptorName, Info.ReceptorRfc), String.Format("UUID: {0}", Info.UUID),
                String.Format("Subtotal: {0:N2}   IVA: {1:N2}   Total: {2:N2} {3}", Info.SubTotal, Info.Iva, Info.Total, Info.Moneda),
                String.Format("Sello: {0}", Info.DigitalSeal)}
        End Function

        ''' <summary>Imprime los renglones en la impresora dada; no hace nada si la impresora no está instalada.</summary>
        Friend Shared Sub PrintLines(ByVal PrinterName As String, ByVal Lines As List(Of String))
            ' The Using block also disposes the document when the invalid-printer check returns
            ' early.
            Using document As New PrintDocument()
                document.PrinterSettings.PrinterName = PrinterName
                ' IsValid is False when the named printer is not installed, so the call ends
                ' without printing and without raising an error.
                If Not document.PrinterSettings.IsValid Then Return
                ' Every line is drawn from the top-left margin, and each row moves down by the
                ' font's height for that Graphics.
                AddHandler document.PrintPage, Sub(sender, e)
                                                   Using font As New Font("Courier New", 9)
                                                       Dim y As Single = e.MarginBounds.Top
                                                       For Each line As String In Lines
                                                           e.Graphics.DrawString(line, font, Brushes.Black, e.MarginBounds.Left, y)
                                                           y += font.GetHeight(e.Graphics)
                                                       Next
                                                   End Using
                                               End Sub
                ' Print raises PrintPage, which runs the handler attached above.
                document.Print()
            End Using
        End Sub

    End Class

    Partial Public Class CLS_OperacionBAL

        ''' <summary>Imprime la prefactura de la operación en la impresora de facturas de la configuración.</summary>
        Public Sub PrintPrefactura(ByVal OperacionInfo As CLS_OperacionInfo)
            ' Without a configured invoice printer the prefactura is not printed.
            If String.IsNullOrWhiteSpace(gSystemConfig.PrinterNameFacturas) Then Return
            Dim lines As New List(Of String) From {
                String.Format("PREFACTURA {0} {1}", OperacionInfo.FolioSerie, OperacionInfo.Id),
                String.Format("Cliente: {0}  {1}", OperacionInfo.Receptor.RazonSocial, OperacionInfo.Receptor.Rfc)}
            ' Detail rows are column-aligned: quantity right-aligned in 8 characters with two
            ' decimals (3 becomes "    3.00"), description left-aligned in 40, amount
            ' right-aligned in 12.
            lines.AddRange(OperacionInfo.Detalle.Select(Function(d) String.Format("{0,8:N2} {1,-40} {2,12:N2}", d.Cantidad, d.Descripcion, d.Importe)))
            lines.Add(String.Format("Subtotal: {0:N2}   IVA: {1:N2}   Total: {2:N2}", OperacionInfo.Subtotal, OperacionInfo.TotalIva, OperacionInfo.TotalImporte))
            ' This reuses the comprobante printing routine, so an uninstalled printer is silently
            ' ignored here as well.
            CLS_ComprobanteBAL.PrintLines(gSystemConfig.PrinterNameFacturas, lines)
        End Sub

    End Class

End Namespace
