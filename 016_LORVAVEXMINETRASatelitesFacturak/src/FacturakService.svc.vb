Imports System.ServiceModel.Activation

''' <summary>
''' Facturak's web service: validates CFDI files against the SAT, and answers for the CFDIs recorded in the books of
''' the project (those of the connection string of the program that hosts it).
''' </summary>
Public Class FacturakServiceProxy
    Implements LORVAVEX.MINETRA.Satelites.Facturak.IFacturakServiceProxy

    Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

    Public Function FacturakServiceActive() As Boolean Implements IFacturakServiceProxy.FacturakServiceActive
        Return True
    End Function

    Public Function ValidateSATRequirementsWebService(ByVal CFDDirection As Integer, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable Implements IFacturakServiceProxy.ValidateSATRequirementsWebService
        Return Validate(Path, Table, False)
    End Function

    Public Function ValidateSATRequirementsDetallado(ByVal CFDDirection As Integer, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable Implements IFacturakServiceProxy.ValidateSATRequirementsDetallado
        Return Validate(Path, Table, True)
    End Function

    ''' <summary>The column of the table whose name is one of those given (case aside), or Nothing.</summary>
    Private Shared Function FindColumn(ByVal Table As DataTable, ByVal ParamArray Names As String()) As DataColumn
        For Each name As String In Names
            For Each column As DataColumn In Table.Columns
                If String.Equals(column.ColumnName, name, StringComparison.OrdinalIgnoreCase) Then Return column
            Next
        Next
        Return Nothing
    End Function

    Private Shared Sub SetValue(ByVal Row As DataRow, ByVal Value As Object, ByVal ParamArray Names As String())
        Dim column As DataColumn = FindColumn(Row.Table, Names)
        If column Is Nothing OrElse column.ReadOnly Then Return
        Row(column) = If(Value Is Nothing, DBNull.Value, Convert.ChangeType(Value, If(column.DataType Is GetType(Object), Value.GetType(), column.DataType), CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>The CFDI file of a row: the first value that names an existing XML file, alone or under Path, or an existing file by its full path (the import screen that reads its folder file by file strips the extension).</summary>
    Private Shared Function FileOf(ByVal Row As DataRow, ByVal Path As String) As String
        For Each value As Object In Row.ItemArray
            Dim text As String = If(TypeOf value Is String, CStr(value).Trim(), "")
            If Not text.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) AndAlso Not (text.IndexOfAny(IO.Path.GetInvalidPathChars()) < 0 AndAlso IO.Path.IsPathRooted(text)) Then Continue For
            If IO.File.Exists(text) Then Return text
            If Not String.IsNullOrEmpty(Path) AndAlso IO.File.Exists(IO.Path.Combine(Path, text)) Then Return IO.Path.Combine(Path, text)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' For each row: reads its CFDI (version, series, folio, total, issuer, receiver, UUID of its stamp), asks the SAT for its
    ''' status and writes all of it in the columns of the row that carry those names. A CFDI is valid when the SAT has it
    ''' as current; a file that can't be read or a CFDI the SAT doesn't know is invalid, with the reason.
    ''' </summary>
    Private Function Validate(ByVal Path As String, ByVal Table As DataTable, ByVal Detail As Boolean) As DataTable
        If Table Is Nothing Then Return Nothing
        For Each row As DataRow In Table.Rows
            Dim valid As Boolean = False
            Dim message As String = String.Empty
            Try
                Dim file As String = FileOf(row, Path)
                If file Is Nothing Then Throw New Exception("No se encontró el archivo XML del comprobante.")
                Dim document As New XmlDocument()
                document.Load(file)
                Dim root As XmlElement = document.DocumentElement
                Dim emisor As XmlElement = CType(root.GetElementsByTagName("cfdi:Emisor").Item(0), XmlElement)
                Dim receptor As XmlElement = CType(root.GetElementsByTagName("cfdi:Receptor").Item(0), XmlElement)
                Dim timbre As CFDLib.Entities.TimbreFiscalDigitalEntity = New CFDLib.Bussines.FacturaHandler().GetTimbreFiscalDigital(document.OuterXml)
                Dim total As String = root.GetAttribute("Total")
                Dim emisorRfc As String = If(emisor Is Nothing, "", emisor.GetAttribute("Rfc"))
                Dim receptorRfc As String = If(receptor Is Nothing, "", receptor.GetAttribute("Rfc"))
                SetValue(row, root.GetAttribute("Version"), "Version")
                SetValue(row, root.GetAttribute("Serie"), "Serie", "FolioSeries", "ComprobanteSerie")
                SetValue(row, root.GetAttribute("Folio"), "Folio", "FolioNumber", "ComprobanteFolio")
                SetValue(row, Val(total), "Total", "ComprobanteTotal")
                SetValue(row, emisorRfc, "EmisorRFC", "RFCEmisor")
                SetValue(row, If(emisor Is Nothing, "", emisor.GetAttribute("Nombre")), "EmisorNombre", "NombreEmisor")
                SetValue(row, receptorRfc, "ReceptorRFC", "RFCReceptor")
                SetValue(row, If(receptor Is Nothing, "", receptor.GetAttribute("Nombre")), "ReceptorNombre", "NombreReceptor")
                If timbre Is Nothing Then Throw New Exception("El comprobante no está timbrado.")
                SetValue(row, timbre.UUID, "UUID")
                SetValue(row, timbre.FechaTimbrado, "FechaTimbrado")
                Dim status As EntityObjects.CLS_CfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(emisorRfc, receptorRfc, Val(total), timbre.UUID)
                SetValue(row, status.Estado, "Estado", "EstadoSAT", "EstatusSAT")
                If Detail Then
                    SetValue(row, status.EsCancelable, "EsCancelable")
                    SetValue(row, status.EstatusCancelacion, "EstatusCancelacion")
                End If
                SetValue(row, String.Equals(status.Estado, "Cancelado", StringComparison.OrdinalIgnoreCase), "EsCancelado", "IsCancelled")
                valid = String.Equals(status.Estado, "Vigente", StringComparison.OrdinalIgnoreCase)
                If Not valid Then message = String.Format("Estado en el SAT: {0}", status.Estado)
            Catch ex As Exception
                message = ex.Message
            End Try
            SetValue(row, valid, "IsValidated", "EsValido", "Valido")
            SetValue(row, message, "reasonError", "MessageError", "MensajeError")
        Next
        Return Table
    End Function

    ''' <summary>Marks the comprobante of the issuer with that UUID as cancelled in its book; True when there was one.</summary>
    Public Function CancelaCFDI(ByVal Rfc As String, ByVal UUID As String) As Boolean Implements IFacturakServiceProxy.CancelaCFDI
        Dim changed As Integer = 0
        For Each table As String In DataLayer.CfdiTables(ConnectionString)
            changed += DataLayer.Execute(ConnectionString, String.Format("update {0} set IsCancelled = 1, CancelledOn = getdate() where UUID = @p0 and EmisorRFC = @p1 and NUM_DOC > 0", table), UUID, Rfc)
        Next
        Return changed > 0
    End Function

    ''' <summary>
    ''' The comprobantes of the company's RFC issued between the dates, with the columns the comprobantes' search (xFEC580010)
    ''' shows and names their XML blobs by: FolioInterno (the comprobante's number in its book), FechaEmitido, Serie, Folio and
    ''' EstadoFactura (Vigente or Cancelado).
    ''' </summary>
    Public Function GetCFDIsXFechas(ByVal Rfc As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable Implements IFacturakServiceProxy.GetCFDIsXFechas
        Dim result As DataTable = Nothing
        For Each table As String In DataLayer.CfdiTables(ConnectionString)
            Dim part As DataTable = DataLayer.QueryTable(ConnectionString, String.Format("select concat(NUM_DOC, '') as FolioInterno, InvoiceDate as FechaEmitido, ReceptorRFC as ReceptorRfc, ReceptorName as ReceptorNombre, FolioSeries as Serie, FolioNumber as Folio, Version, " &
                                                                                        "case when IsCancelled = 1 then 'Cancelado' else 'Vigente' end as EstadoFactura, SubTotal as Subtotal, Descuento, Total, UUID, EmisorRFC from {0} " &
                                                                                        "where NUM_DOC > 0 and (EmisorRFC = @p0 or ReceptorRFC = @p0) and InvoiceDate >= @p1 and InvoiceDate < @p2", table), Rfc, Desde.Date, Hasta.Date.AddDays(1))
            If result Is Nothing Then result = part Else DataLayer.MergeBook(result, part)
        Next
        result = If(result, New DataTable())
        result.TableName = "CFDIs"
        Return result
    End Function

    ''' <summary>1 when the layout made for the request is attached to it, else 0.</summary>
    Public Function GetStatusForRequest(ByVal IdRequest As Integer) As Integer Implements IFacturakServiceProxy.GetStatusForRequest
        Dim layout As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = GetReportInfo(IdRequest)
        Return If(layout Is Nothing OrElse layout.fileData Is Nothing OrElse layout.fileData.Length = 0, 0, 1)
    End Function

    ''' <summary>
    ''' The layout made for the request of that number (eFact_RequestTemplate): the file attached to it, as report layouts are
    ''' (ProgramSec the book's name, IdSec the request's number); Nothing while it has none.
    ''' </summary>
    Public Function GetReportInfo(ByVal IdRequest As Integer) As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo Implements IFacturakServiceProxy.GetReportInfo
        Dim layout = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_FileAttach With {.ConnectionString = ConnectionString}.GetFileAttach(BusinessLayer.CLS_RequestTemplateBAL.BookName, IdRequest, True)
        If layout Is Nothing OrElse layout.Id = 0 Then Return Nothing
        Return New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo With {.Id = IdRequest, .Name = IO.Path.GetFileNameWithoutExtension(layout.FileName), .fileName = layout.FileName, .fileData = layout.FileData}
    End Function

End Class
