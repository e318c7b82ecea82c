Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Envía al correo del comprobante su XML y el PDF hecho con el reporte publicado (Crystal) del formato, o del tipo de
        ''' comprobante cuando no hay formato. 1 cuando se envió, 0 si no.
        ''' </summary>
        Public Function SendByMail(ByVal Info As CLS_ComprobanteInfo, ByVal Config As CLS_EstuderConfigurationInfo, ByVal Template As CLS_PrintTemplateInfo) As Integer
            Dim rpt As String = If(Template Is Nothing, LookForRPTPublished(Info), New CLS_PrintTemplateBAL With {.ConnectionString = ConnectionString}.LookForRPTPublished(Template))
            Dim pdf As String = Nothing
            If Not String.IsNullOrEmpty(rpt) Then
                Using report As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
                    report.Load(IO.Path.Combine(gSystemConfig.TempDirectory, rpt))
                    report.SetDataSource(GetReportDataSource(Info, New CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeriesBySerie(Info.FolioSeries)))
                    LoadQRCodeParameters(report, Info)
                    pdf = IO.Path.Combine(TempPath, GetComprobanteOutputFileName(Info) & ".pdf")
                    report.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, pdf)
                End Using
            End If
            Return MailComprobante(Info, Config, pdf)
        End Function

        ''' <summary>
        ''' Envía al correo del comprobante su XML y el PDF del reporte dado (con el diseño guardado en el formato, si lo tiene)
        ''' sobre los datos del comprobante. 1 cuando se envió, 0 si no.
        ''' </summary>
        Public Function SendByMailEx(ByVal Info As CLS_ComprobanteInfo, ByVal Report As DevExpress.XtraReports.UI.XtraReport, ByVal Template As CLS_PrintTemplateInfo) As Integer
            If Template?.Report IsNot Nothing AndAlso Template.Report.Length > 0 Then Report.LoadLayout(New IO.MemoryStream(Text.Encoding.UTF8.GetBytes(Template.Report)))
            Report.DataSource = GetReportDataSource(Info, New CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeriesBySerie(Info.FolioSeries))
            Dim pdf As String = IO.Path.Combine(TempPath, GetComprobanteOutputFileName(Info) & ".pdf")
            Report.ExportToPdf(pdf)
            Return MailComprobante(Info, New CLS_ClientConfiguration().GetConfig(), pdf)
        End Function

        ''' <summary>
        ''' Envía el XML del comprobante (y el PDF, si se da) a su correo y lo marca enviado; con EsSolicitudCancelacion, el aviso
        ''' de que se solicitó su cancelación y espera la aceptación del receptor, sin marcarlo enviado. 1 cuando se envió.
        ''' </summary>
        Private Function MailComprobante(ByVal Info As CLS_ComprobanteInfo, ByVal Config As CLS_EstuderConfigurationInfo, ByVal Pdf As String) As Integer
            If String.IsNullOrWhiteSpace(Info.Email) Then Return 0
            Dim xml As String = IO.Path.Combine(TempPath, GetComprobanteOutputFileName(Info) & ".xml")
            IO.File.WriteAllText(xml, If(Info.CFDXML, ""))
            Dim asunto As String = String.Format(If(EsSolicitudCancelacion, "Solicitud de cancelación del comprobante fiscal {0}-{1}", "Comprobante fiscal {0}-{1}"), Info.FolioSeries, Info.FolioNumber)
            Dim cuerpo As String = If(EsSolicitudCancelacion,
                String.Format("<p>Se solicitó la cancelación del comprobante fiscal {0}-{1} (UUID {2}); queda en espera de su aceptación.</p>", Info.FolioSeries, Info.FolioNumber, Info.UUID),
                New EntityObjects.CLS_MailTemplateInfo().GetDefaultEmailBody2012.
                Replace("[FolioSeries]", Info.FolioSeries).Replace("[FolioNumber]", Info.FolioNumber).Replace("[InvoiceDate]", Info.InvoiceDate.ToString("dd/MM/yyyy")).Replace("[Total]", Info.Total.ToString("N2")))
            If Not LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(Config.SmtpServer, Config.SmtpPort, Config.SmtpLogin, Config.SmtpPass, Config.SmtpLogin, "Facturak",
                                                                             Info.Email.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries), asunto,
                                                                             cuerpo, False, True, {xml, Pdf}.Where(Function(f) Not String.IsNullOrEmpty(f)), Config.SmtpSSL) Then Return 0
            If EsSolicitudCancelacion Then Return 1
            Info.IsSent = True
            DAO().UpdateStatusComprobante(Info)
            Return 1
        End Function

    End Class

End Namespace
