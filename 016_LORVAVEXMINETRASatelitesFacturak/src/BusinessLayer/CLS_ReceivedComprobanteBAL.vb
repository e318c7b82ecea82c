Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer

    ''' <summary>Los comprobantes recibidos: su reporte diario por correo y la serie de los pagos.</summary>
    Public Class CLS_ReceivedComprobanteBAL

        Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

        ''' <summary>
        ''' Envía al correo de resultados de la interfase el reporte (tabla HTML) de los comprobantes recibidos del día dado;
        ''' devuelve cuántos lleva (0 sin comprobantes o sin correo, y entonces no envía nada).
        ''' </summary>
        Public Shared Function SendReceivedReport(ByVal Fecha As Date, ByVal Tipo As DataLayer.CLS_ReceivedComprobanteDAO.TipoReporteRecibidos) As Integer
            Dim rows As DataTable = New DataLayer.CLS_ReceivedComprobanteDAO().GetComprobantesDelDia(Fecha, Tipo)
            Dim correo As String = New Interfaces.CLS_InterfaseBetaConfigBAL().LoadConfiguration().EmailForResults
            If rows.Rows.Count = 0 OrElse String.IsNullOrWhiteSpace(correo) Then Return 0
            Dim html As New System.Text.StringBuilder("<table border=""1""><tr><th>Serie</th><th>Folio</th><th>UUID</th><th>Fecha</th><th>RFC emisor</th><th>Emisor</th><th>Total</th><th>Cancelado</th></tr>")
            For Each row As DataRow In rows.Rows
                html.AppendFormat("<tr><td>{0}</td><td>{1}</td><td>{2}</td><td>{3:dd/MM/yyyy}</td><td>{4}</td><td>{5}</td><td>{6:N2}</td><td>{7}</td></tr>", row("FolioSeries"), row("FolioNumber"), row("UUID"), row("InvoiceDate"),
                                  row("EmisorRFC"), Net.WebUtility.HtmlEncode(row("EmisorName").ToString()), row("Total"), If(Val(row("IsCancelled").ToString()) <> 0, "Sí", "No"))
            Next
            html.Append("</table>")
            Dim config As CLS_EstuderConfigurationInfo = New CLS_ClientConfiguration().GetConfig()
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, config.SmtpLogin, "ValidaNET",
                                                                      correo.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries), String.Format("Comprobantes recibidos del {0:dd/MM/yyyy} ({1})", Fecha, Tipo),
                                                                      html.ToString(), False, True, Nothing, config.SmtpSSL)
            Return rows.Rows.Count
        End Function

        ''' <summary>Da de alta la serie PAG de los comprobantes de pago (tipo PAGOS) cuando no hay ninguna serie de pagos.</summary>
        Public Sub VerifySeriePAG()
            Dim series As New CLS_SerieBAL With {.ConnectionString = ConnectionString}
            If series.GetSeriesPAG().Rows.Count > 0 Then Return
            Dim tipos As New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}
            tipos.VerifyDefaultCFDTypes()
            Dim pago As CLS_TipoComprobanteInfo = tipos.GetTiposComprobante().FirstOrDefault(Function(t) t.TipoCfd = TypeCFD.Pago AndAlso t.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido)
            series.Save(New CLS_SerieInfo With {.Serie = "PAG", .OperationType = pago.Id, .Active = True, .FirstFolio = 1, .LastFolio = 999999999, .NextFolio = 1}, True)
        End Sub

    End Class

End Namespace
