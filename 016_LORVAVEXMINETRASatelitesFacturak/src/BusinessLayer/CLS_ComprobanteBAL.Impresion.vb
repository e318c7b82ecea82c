Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Imprime el comprobante en las impresoras de facturas de la configuración y lo envía por correo al receptor de la
        ''' operación que lo generó, según se pida. Devuelve el Id del comprobante (0 sin comprobante).
        ''' </summary>
        Public Function PrintAndSendByMail(ByVal Info As CLS_ComprobanteInfo, ByVal Print As Boolean, ByVal SendMail As Boolean) As Integer
            If Info Is Nothing Then Return 0
            Dim operacion As CLS_OperacionInfo = Nothing
            If SendMail AndAlso Info.OperationBookId > 0 Then operacion = New CLS_OperacionBAL With {.ConnectionString = ConnectionString}.GetOperacionByComprobante(Nothing, Info.OperationBookId, Info.OperationId)
            SendByMail3(Info, operacion, SendMail, Print, gSystemConfig.PrinterNameFacturas, gSystemConfig.PrinterNameFacturasAux, String.Empty, String.Empty)
            Return Info.Id
        End Function

        ''' <summary>
        ''' Genera, imprime (si se pide) y envía la nota de crédito del documento de origen de la operación (ExtraNumerico8: el
        ''' número de la operación de origen en la misma serie, negativo cuando se tomó completo). Devuelve el comprobante de la
        ''' nota, o Nothing cuando la operación no tiene documento de origen o éste no tiene comprobante.
        ''' </summary>
        Public Function GeneraNotaCredito(ByVal OperacionInfo As CLS_OperacionInfo, ByVal Imprimir As Boolean, ByVal Config As EntityObjects.Interfaces.CLS_GalbedexOnQInfo) As CLS_ComprobanteInfo
            If OperacionInfo Is Nothing OrElse OperacionInfo.ExtraNumerico8 = 0 Then Return Nothing
            Dim serie As CLS_SerieInfo = If(OperacionInfo.Serie, New CLS_SerieBAL With {.ConnectionString = ConnectionString}.GetSeriesBySerie(OperacionInfo.FolioSerie))
            Dim operaciones As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}
            Dim origen As CLS_OperacionInfo = operaciones.GetOperacion(serie, CInt(Math.Abs(OperacionInfo.ExtraNumerico8)))
            If origen Is Nothing Then Return Nothing
            Dim comprobante As CLS_ComprobanteInfo = GetComprobanteBySerieFolio(origen.FolioSerie, origen.FolioNumber)
            If comprobante Is Nothing Then Return Nothing
            Dim nota As CLS_OperacionInfo = New CLS_DocumentoRelacionBAL With {.ConnectionString = ConnectionString}.CreateNotaByComprobante(comprobante)
            If nota Is Nothing Then Return Nothing
            Dim cfd As CLS_ComprobanteInfo = operaciones.CreateCfdWithLorvavexLibrary2(nota)
            If cfd IsNot Nothing Then PrintAndSendByMail(cfd, Imprimir, True)
            Return cfd
        End Function

        ''' <summary>
        ''' Vuelve a timbrar con el PAC el XML sellado del comprobante y graba en su libro el XML timbrado, su UUID y su fecha
        ''' de timbrado.
        ''' </summary>
        Public Sub ResignComprobante(ByVal Info As CLS_ComprobanteInfo)
            If Info Is Nothing OrElse String.IsNullOrWhiteSpace(Info.CFDXML) Then Throw New Exception("El comprobante no tiene XML que timbrar.")
            Dim credenciales As EntityObjects.CLS_Credentials_Info = CLS_PAC_BAL.GetPacCredentials(CLS_GeneralConfigInfo.ePSECFDI.SW)
            Dim handler As New CFDLib.Bussines.FacturaHandler()
            Dim timbrado As String = handler.InvoiceOneTimbraCFDI(gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion, credenciales.Username, credenciales.Password, Info.CFDXML)
            Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = handler.GetTimbreFiscalDigital(timbrado)
            Info.CFDXML = timbrado
            Info.UUID = timbre.UUID
            Info.FechaTimbrado = timbre.FechaTimbrado
            Save(Info, Date.MinValue)
        End Sub

        ''' <summary>El comprobante recibido del folio dado.</summary>
        Public Function GetComprobanteRecibido(ByVal FolioNumber As String) As CLS_ComprobanteInfo
            Return DAO().GetComprobanteRecibido(FolioNumber)
        End Function

        ''' <summary>El comprobante recibido de Id dado.</summary>
        Public Function GetComprobanteRecibido(ByVal ComprobanteId As Integer) As CLS_ComprobanteInfo
            Return DAO().GetComprobanteRecibido(ComprobanteId)
        End Function

        ''' <summary>El comprobante del UUID dado en el libro del mes de la fecha dada.</summary>
        Public Function GetComprobanteByUuidFecha(ByVal UUID As String, ByVal Fecha As Date) As CLS_ComprobanteInfo
            Return DAO().GetComprobanteByUuidFecha(UUID, Fecha)
        End Function

        ''' <summary>Marca cancelado en su libro el comprobante importado (no se cancela ante el SAT); los renglones cambiados.</summary>
        Public Function CancelaComprobanteImportado(ByVal Info As CLS_ComprobanteInfo) As Integer
            If Info Is Nothing OrElse Info.Id <= 0 Then Return 0
            Info.IsCancelled = True
            Info.CancelledOn = Now
            Return DAO().UpdateStatusComprobante(Info)
        End Function

    End Class

    Partial Public Class CLS_TipoComprobanteBAL

        ''' <summary>Los tipos de comprobante con su diseño de reporte: Id, Name, ReportType, ReportFileBinary (el diseño) y File.</summary>
        Public Function GetTiposComprobanteWithReportTable() As DataTable
            m_DAO.AddReportColumn()
            Dim result As New DataTable("TiposComprobante")
            result.Columns.Add("Id", GetType(Integer))
            result.Columns.Add("Name", GetType(String))
            result.Columns.Add("ReportType", GetType(String))
            result.Columns.Add("ReportFileBinary", GetType(String))
            result.Columns.Add("File", GetType(String))
            For Each row As DataRow In m_DAO.Book.GetTable(String.Empty).Rows
                result.Rows.Add(CInt(row("NUM_DOC")), DataLayer.Column(row, "TypeDescription"), DataLayer.Column(row, "ReportType"),
                                DataLayer.Column(row, "Report"), DataLayer.Column(row, "ReportName"))
            Next
            Return result
        End Function

    End Class

    Partial Public Class CLS_SerieBAL

        ''' <summary>La serie de nombre dado, con el folio dado como siguiente (activa o no).</summary>
        Public Function GetSeriesBySerieFolio(ByVal Serie As String, ByVal Folio As String) As CLS_SerieInfo
            Return GetSerieFolio(Serie, CLng(Val(Folio)), False)
        End Function

    End Class

End Namespace
