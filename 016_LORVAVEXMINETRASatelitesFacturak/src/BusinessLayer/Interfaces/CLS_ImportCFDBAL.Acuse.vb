Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer.Interfaces

    Partial Public Class CLS_ImportCFDBAL

        ''' <summary>
        ''' Envía a cada proveedor (al correo de su ficha en eSupplier) el acuse de recepción de sus comprobantes seleccionados
        ''' que aún no lo tienen, y los marca como acusados; cuántos acusó.
        ''' </summary>
        Public Function EnviaAcuseAProveedores() As Integer
            LoadSupplierInfo()
            ' Only rows picked on screen and not yet acknowledged are taken, so a later call never
            ' resends a row already marked below.
            Dim rows() As DataRow = ImportCFDXMLTable.Select(String.Format("{0} = True AND AcknowledgmentSent = False", TableColumns.ImportCFDXMLColumns.bSelect))
            Dim config As CLS_EstuderConfigurationInfo = Nothing
            Dim sent As Integer = 0
            ' Rows with a blank email are skipped; grouping is by the exact email text, so rows
            ' sharing it get one message with a single combined table.
            For Each supplier In rows.Where(Function(r) Not String.IsNullOrWhiteSpace(r(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString())).
                                      GroupBy(Function(r) r(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString())
                ' Configuration is read once per call, and only when at least one group exists.
                If config Is Nothing Then config = New CLS_ClientConfiguration().GetConfig()
                ' Semicolons and commas in the email field give several recipients.
                LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(config.SmtpServer, config.SmtpPort, config.SmtpLogin, config.SmtpPass, config.SmtpLogin, "Facturak",
                                                                          supplier.Key.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries), "Acuse de recepción de CFD",
                                                                          CreateHTMLResultBody(supplier), False, True, Nothing, config.SmtpSSL)
                ' Rows are marked only after sending returns; if it throws, this and later groups
                ' stay pending.
                For Each row As DataRow In supplier
                    row("AcknowledgmentSent") = True
                    sent += 1
                Next
            Next
            ' Counts rows acknowledged, not messages sent.
            Return sent
        End Function

    End Class

End Namespace
