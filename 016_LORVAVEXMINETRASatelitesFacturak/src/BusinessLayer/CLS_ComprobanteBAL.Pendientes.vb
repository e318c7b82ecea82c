Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer

    ''' <summary>Los números de permiso de la pantalla de comprobantes pendientes de envío; siguen a los de CLS_PERMISOS_SAT.</summary>
    Public Enum PercentKOn
        Reporte = 13
        Enviar = 14
        EnviosVarios = 15
        Consultar = 16
        Imprimir = 17
    End Enum

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>Los comprobantes timbrados aún no enviados al cliente, con las columnas de la pantalla de pendientes de envío.</summary>
        Public Function GetComprobantesPendientesEnvioTableSS() As DataTable
            Return PendientesEnvio(DAO().GetComprobantesPendientesEnvioTableSS())
        End Function

        ''' <summary>Los recibos de nómina aún no enviados, con las columnas de la pantalla de pendientes de envío.</summary>
        Public Function GetRecibosPendientesEnvioTableSS() As DataTable
            Return PendientesEnvio(DAO().GetRecibosPendientesEnvioTable())
        End Function

        ''' <summary>
        ''' Envía por correo el recibo de nómina: con el reporte dado, su PDF de ese reporte; sin él, el del formato o el
        ''' publicado de su tipo. Sin configuración de correo toma la del cliente. 1 cuando se envió, 0 si no.
        ''' </summary>
        Public Function SendReciboNomina(ByVal Info As CLS_ComprobanteInfo, ByVal Config As CLS_EstuderConfigurationInfo, ByVal Template As CLS_PrintTemplateInfo, ByVal Report As DevExpress.XtraReports.UI.XtraReport) As Integer
            If Report IsNot Nothing Then Return SendByMailEx(Info, Report, Template)
            Return SendByMail(Info, If(Config, New CLS_ClientConfiguration().GetConfig()), Template)
        End Function

        ''' <summary>Los renglones del libro de comprobantes bajo los nombres de columna que lee la pantalla de pendientes de envío.</summary>
        Private Shared Function PendientesEnvio(ByVal Source As DataTable) As DataTable
            Dim table As New DataTable("PendientesEnvio")
            Dim columnas As String(,) = {{"MyId", ""}, {"Habilitado", ""}, {"Comprobante_Id", "NUM_DOC"}, {"CB_Comprobante_Id", "NUM_DOC"}, {"Conador_Id", "BookId"},
                {"Serie", "FolioSeries"}, {"Folio", "FolioNumber"}, {"Nombre_Impreso", "Email"}, {"_razonSocial", "ReceptorName"}, {"Fecha_Emision", "InvoiceDate"},
                {"Fecha_Certificacion", "FechaTimbrado"}, {"Simbolo", "Moneda"}, {"Sub_Total", "SubTotal"}, {"Descuento", "Descuento"}, {"Impuesto", "IVA"},
                {"Total", "Total"}, {"Cliente_Recibio", "isSent"}, {"UUID", "UUID"}}
            For i As Integer = 0 To columnas.GetUpperBound(0)
                table.Columns.Add(columnas(i, 0), If(i < 5, GetType(Integer), GetType(Object)))
            Next
            If Source Is Nothing Then Return table
            For Each row As DataRow In Source.Rows
                Dim nuevo As DataRow = table.NewRow()
                nuevo("MyId") = table.Rows.Count + 1
                nuevo("Habilitado") = 1
                For i As Integer = 2 To columnas.GetUpperBound(0)
                    If Source.Columns.Contains(columnas(i, 1)) Then nuevo(i) = If(IsDBNull(row(columnas(i, 1))), DBNull.Value, row(columnas(i, 1)))
                Next
                table.Rows.Add(nuevo)
            Next
            Return table
        End Function

    End Class

End Namespace
