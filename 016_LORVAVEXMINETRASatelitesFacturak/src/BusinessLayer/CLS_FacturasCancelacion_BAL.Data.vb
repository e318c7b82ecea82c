Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Las solicitudes de cancelación guardadas en el libro eFactCancelacion, una por UUID y lado.</summary>
    Partial Public Class CLS_FacturasCancelacion_BAL

        ''' <summary>Estatus de cancelación que ya no esperan respuesta.</summary>
        Private Shared ReadOnly Finales As CLS_ComprobanteInfo.eEstatusCancelacion() = {
            CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado, CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion,
            CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion, CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoHaciaSAT,
            CLS_ComprobanteInfo.eEstatusCancelacion.AceptacionCancelacion, CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido,
            CLS_ComprobanteInfo.eEstatusCancelacion.RechazoCancelacion, CLS_ComprobanteInfo.eEstatusCancelacion.SolicitudRechazada}

        Private Function Read(ByVal Where As String, ByVal ParamArray Values As Object()) As List(Of CLS_FacturasCancelacion_Info)
            Return (From row As DataRow In FacturasCancelacionDAL.GetTable(Where, Values).Rows Select FacturasCancelacionDAL.Read(row)).ToList()
        End Function

        ''' <summary>
        ''' La solicitud del UUID dado (la más reciente), o Nothing; con los nombres de emisor y receptor de su comprobante,
        ''' como los trae la tabla de pendientes (vacíos si no se encuentra).
        ''' </summary>
        Public Function GetCancelacionInfo(ByVal UUID As String) As CLS_FacturasCancelacion_Info
            ' LastOrDefault takes the last matching row in the order the book returns them, so
            ' when several requests share the UUID, the last one returned wins.
            Dim info As CLS_FacturasCancelacion_Info = Read("UUID = @p0", UUID).LastOrDefault()
            If info IsNot Nothing Then
                ' The comprobante is searched on the request's own side. If(..., "") turns a
                ' Nothing from Column into an empty name.
                Dim comprobante As DataRow = FacturasCancelacionDAL.FindComprobante(UUID, CType(info.Tipo, CLS_FacturasCancelacion_Info.eTipoCancelacion))
                info.EmisorRazonSocial = If(Column(comprobante, "EmisorName"), "").ToString()
                info.ReceptorRazonSocial = If(Column(comprobante, "ReceptorName"), "").ToString()
            End If
            Return info
        End Function

        ''' <summary>Da de alta la solicitud, o la actualiza si ya hay una del mismo UUID y lado. Devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_FacturasCancelacion_Info) As Integer
            ' A new entity (Id 0 or less) takes the Id of an existing request with the same UUID
            ' and side, so saving the same request twice updates it instead of adding a second
            ' row.
            If Info.Id <= 0 Then
                Dim existing As CLS_FacturasCancelacion_Info = Read("UUID = @p0 and Tipo = @p1", Info.UUID, Info.Tipo).FirstOrDefault()
                If existing IsNot Nothing Then Info.Id = existing.Id
            End If
            ' FechaSolicitud is stamped only when unset, so saving again keeps the original
            ' request time, which GetEntityObjects measures age from.
            If Info.FechaSolicitud = Date.MinValue Then Info.FechaSolicitud = Now
            ' The Id returned by the data layer is written back into Info, so the caller's object
            ' carries it after the call.
            Info.Id = FacturasCancelacionDAL.Save(Info)
            Return Info.Id
        End Function

        Public Function Save(ByVal Infos As List(Of CLS_FacturasCancelacion_Info)) As Integer
            ' Saves the entities in list order and counts those whose Save returned a positive Id.
            ' An exception from one Save stops the rest.
            Return Infos.Sum(Function(i) If(Save(i) > 0, 1, 0))
        End Function

        ''' <summary>Graba el estatus de cancelación de la solicitud; la fecha de cancelación cuando quedó cancelada.</summary>
        Public Function UpdateEstatusCancelacion(ByVal Info As CLS_FacturasCancelacion_Info) As Integer
            ' The cancellation date is stamped the first time a final status is recorded and kept
            ' afterwards. A status outside Finales leaves the date as it is.
            If Finales.Contains(Info.EstatusCancelacion) AndAlso Info.FechaCancelacion = Date.MinValue Then Info.FechaCancelacion = Now
            Return FacturasCancelacionDAL.UpdateEstatus(Info)
        End Function

        ''' <summary>Las solicitudes del lado y estatus dados hechas hace Horas horas o más.</summary>
        Public Function GetEntityObjects(ByVal Tipo As CLS_FacturasCancelacion_Info.eTipoCancelacion, ByVal Estatus As CLS_ComprobanteInfo.eEstatusCancelacion, ByVal Horas As Integer) As List(Of CLS_FacturasCancelacion_Info)
            ' Example: with Horas = 24 at 10:00, only requests made at or before 10:00 the
            ' previous day are returned. With Horas = 0, every request up to now qualifies.
            Dim limite As Date = Now.AddHours(-Horas)
            ' The status column holds the enum's integer as text, so the status is passed as a
            ' string while the side is passed as an integer.
            Return ConComprobante(Read("Tipo = @p0 and EstatusCancelacion = @p1", CInt(Tipo), CStr(CInt(Estatus))).Where(Function(c) c.FechaSolicitud <= limite).ToList())
        End Function

        ''' <summary>Las solicitudes dadas con el libro y número de su comprobante y de su operación, como los lee el motor de cancelación.</summary>
        Private Function ConComprobante(ByVal Solicitudes As List(Of CLS_FacturasCancelacion_Info)) As List(Of CLS_FacturasCancelacion_Info)
            ' Changes and returns the same list. A request whose comprobante is not found keeps
            ' the book, document and operation numbers it already had.
            For Each info As CLS_FacturasCancelacion_Info In Solicitudes
                Dim comprobante As DataRow = FacturasCancelacionDAL.FindComprobante(info.UUID, CType(info.Tipo, CLS_FacturasCancelacion_Info.eTipoCancelacion))
                If comprobante Is Nothing Then Continue For
                ' Val reads the leading number of the text, so a blank or non-numeric CVE_BLOQ
                ' becomes 0 instead of throwing.
                info.ComprobanteBookId = CInt(Val(comprobante("CVE_BLOQ").ToString()))
                info.ComprobanteId = CInt(comprobante("NUM_DOC"))
                ' When Column gives Nothing, the operation book and number become 0.
                info.OperacionBookId = CInt(Val(If(Column(comprobante, "OperationBookId"), 0).ToString()))
                info.OperacionId = CInt(Val(If(Column(comprobante, "OperationId"), 0).ToString()))
            Next
            Return Solicitudes
        End Function

        Public Function GetCancelacionesInfo(ByVal UUIDs As List(Of String), ByVal Tipo As CLS_FacturasCancelacion_Info.eTipoCancelacion, ByVal Estatus As CLS_ComprobanteInfo.eEstatusCancelacion) As List(Of CLS_FacturasCancelacion_Info)
            ' A Nothing UUIDs list means every request of that side and status. Otherwise, UUIDs
            ' match without regard to case.
            Return ConComprobante(Read("Tipo = @p0 and EstatusCancelacion = @p1", CInt(Tipo), CStr(CInt(Estatus))).
                Where(Function(c) UUIDs Is Nothing OrElse UUIDs.Contains(c.UUID, StringComparer.OrdinalIgnoreCase)).ToList())
        End Function

        ''' <summary>Solicitudes de proveedores que aún no tienen los datos de su emisor.</summary>
        Public Function GetCancelacionesPorResponderSinEmisor() As List(Of CLS_FacturasCancelacion_Info)
            ' A provider request counts as lacking issuer data when its RFC or email is blank or
            ' its total is zero.
            Return Read("Tipo = @p0", CInt(CLS_FacturasCancelacion_Info.eTipoCancelacion.Proveedor)).
                Where(Function(c) String.IsNullOrWhiteSpace(c.RFCEmisor) OrElse String.IsNullOrWhiteSpace(c.EmailEmisor) OrElse c.Total = 0).ToList()
        End Function

        ''' <summary>
        ''' Las solicitudes del lado dado (sólo las que esperan respuesta cuando SoloPendientes), con los datos del comprobante
        ''' de cada una: su libro y número, los de su operación y los nombres de emisor y receptor.
        ''' </summary>
        Public Function GetCancelacionesPendientes(ByVal Tipo As CLS_FacturasCancelacion_Info.eTipoCancelacion, ByVal SoloPendientes As Boolean) As DataTable
            ' Reads every request of the side. The final-status filter is applied below in memory,
            ' against Finales.
            Dim rows As DataTable = FacturasCancelacionDAL.GetTable("Tipo = @p0", CInt(Tipo))
            ' Its readers (CLS_CancelacionCFDI.SolicitudesCanceladasVencidas) take the side as an integer, as the entity does.
            Dim result As DataTable = rows.Clone()
            ' A column's type can only be changed while the table has no rows, so this is done on
            ' the empty clone before ImportRow copies the rows in.
            result.Columns("Tipo").DataType = GetType(Integer)
            For Each row As DataRow In rows.Rows
                result.ImportRow(row)
            Next
            ' DataColumnCollection.Contains ignores case, so a column the table already has under
            ' another casing is reused rather than added twice.
            For Each name As String In {"COMPROBANTEBOOKID", "COMPROBANTEID", "OPERACIONBOOKID", "OPERACIONID"}
                If Not result.Columns.Contains(name) Then result.Columns.Add(name, GetType(Integer))
            Next
            For Each name As String In {"EMISORRAZONSOCIAL", "RECEPTORRAZONSOCIAL"}
                If Not result.Columns.Contains(name) Then result.Columns.Add(name, GetType(String))
            Next
            ' The loop runs over a copy of the rows because rows are removed from the table during
            ' it.
            For Each row As DataRow In result.Rows.Cast(Of DataRow)().ToList()
                Dim estatus As Integer = CInt(Val(row("EstatusCancelacion").ToString()))
                ' With SoloPendientes, rows whose status is final are dropped. A blank status is
                ' read as 0 by Val.
                If SoloPendientes AndAlso Finales.Contains(CType(estatus, CLS_ComprobanteInfo.eEstatusCancelacion)) Then
                    result.Rows.Remove(row)
                    Continue For
                End If
                Dim comprobante As DataRow = FacturasCancelacionDAL.FindComprobante(row("UUID").ToString(), Tipo)
                ' When no comprobante is found, all four numbers become 0.
                row("COMPROBANTEBOOKID") = If(comprobante Is Nothing, 0, CInt(Val(comprobante("CVE_BLOQ").ToString())))
                row("COMPROBANTEID") = If(comprobante Is Nothing, 0, CInt(comprobante("NUM_DOC")))
                row("OPERACIONBOOKID") = If(comprobante Is Nothing, 0, CInt(Val(If(Column(comprobante, "OperationBookId"), 0).ToString())))
                row("OPERACIONID") = If(comprobante Is Nothing, 0, CInt(Val(If(Column(comprobante, "OperationId"), 0).ToString())))
                ' If turns a Nothing from Column into an empty name, which covers a comprobante
                ' that was not found.
                row("EMISORRAZONSOCIAL") = If(Column(comprobante, "EmisorName"), "").ToString()
                row("RECEPTORRAZONSOCIAL") = If(Column(comprobante, "ReceptorName"), "").ToString()
            Next
            Return result
        End Function

    End Class

End Namespace

Namespace DataLayer

    ''' <summary>Renglones del libro de solicitudes de cancelación (eFactCancelacion).</summary>
    Public Class CLS_FacturasCancelacion_DAL

        ''' <summary>Columnas del libro, como las define la plantilla de CLS_FacturasCancelacion_BAL.</summary>
        Friend Class CLS_CancelacionRow
            Public Property Id As Integer
            Public Property Tipo As Integer
            Public Property RFCEmisor As String
            Public Property RFCReceptor As String
            Public Property EmailEmisor As String
            Public Property EmailReceptor As String
            Public Property UUID As String
            Public Property FolioSerie As String
            Public Property FolioNumber As Integer
            Public Property TipoComprobante As String
            Public Property FechaEmision As Date
            Public Property Total As Double
            ''' <summary>
            ''' Holds the enum's integer as text. Read and Save convert it in each direction.
            ''' </summary>
            Public Property EstatusCancelacion As String
            Public Property FechaCancelacion As Date
            Public Property FechaSolicitud As Date
            Public Property ComprobanteId As Integer
            Public Property ComprobanteBookId As Integer
            Public Property OperacionId As Integer
            Public Property OperacionBookId As Integer
        End Class

        ''' <summary>
        ''' The book is named by the business class's BookName. ConnectionString below reads and
        ''' writes this book's connection.
        ''' </summary>
        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_CancelacionRow)(BusinessLayer.CLS_FacturasCancelacion_BAL.BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Friend Function GetTable(ByVal Where As String, ByVal ParamArray Values As Object()) As DataTable
            Return m_Book.GetTable(Where, Values)
        End Function

        Friend Function Read(ByVal Row As DataRow) As CLS_FacturasCancelacion_Info
            Dim r As CLS_CancelacionRow = m_Book.Read(Row)
            ' A missing status reads as "0", and Val takes the leading digits of the stored text,
            ' so the cast to the enum always receives a number.
            Return New CLS_FacturasCancelacion_Info With {.Id = r.Id, .Tipo = r.Tipo, .RFCEmisor = r.RFCEmisor, .RFCReceptor = r.RFCReceptor, .EmailEmisor = r.EmailEmisor,
                .EmailReceptor = r.EmailReceptor, .UUID = r.UUID, .FolioSerie = r.FolioSerie, .FolioNumber = r.FolioNumber, .TipoComprobante = r.TipoComprobante,
                .FechaEmision = r.FechaEmision, .Total = r.Total, .EstatusCancelacion = CType(CInt(Val(If(r.EstatusCancelacion, "0"))), CLS_ComprobanteInfo.eEstatusCancelacion),
                .FechaCancelacion = r.FechaCancelacion, .FechaSolicitud = r.FechaSolicitud, .ComprobanteId = r.ComprobanteId, .ComprobanteBookId = r.ComprobanteBookId,
                .OperacionId = r.OperacionId, .OperacionBookId = r.OperacionBookId}
        End Function

        Friend Function Save(ByVal Info As CLS_FacturasCancelacion_Info) As Integer
            ' Info.Id is passed separately from the row, whose own Id stays unset. The returned
            ' value is what the business layer stores as the request's Id.
            Return m_Book.Save(New CLS_CancelacionRow With {.Tipo = Info.Tipo, .RFCEmisor = Info.RFCEmisor, .RFCReceptor = Info.RFCReceptor, .EmailEmisor = Info.EmailEmisor,
                .EmailReceptor = Info.EmailReceptor, .UUID = Info.UUID, .FolioSerie = Info.FolioSerie, .FolioNumber = Info.FolioNumber, .TipoComprobante = Info.TipoComprobante,
                .FechaEmision = Info.FechaEmision, .Total = Info.Total, .EstatusCancelacion = CStr(CInt(Info.EstatusCancelacion)), .FechaCancelacion = Info.FechaCancelacion,
                .FechaSolicitud = Info.FechaSolicitud, .ComprobanteId = Info.ComprobanteId, .ComprobanteBookId = Info.ComprobanteBookId, .OperacionId = Info.OperacionId,
                .OperacionBookId = Info.OperacionBookId}, Info.Id)
        End Function

        Friend Function UpdateEstatus(ByVal Info As CLS_FacturasCancelacion_Info) As Integer
            ' Without a table name for the book, nothing is updated and 0 is returned.
            Dim table As String = m_Book.TableName()
            If String.IsNullOrEmpty(table) Then Return 0
            ' Sets the status on every live row (NUM_DOC > 0) of the UUID, whichever side it
            ' belongs to. An unset cancellation date is passed as Nothing rather than as
            ' Date.MinValue.
            Return Execute(ConnectionString, String.Format("update {0} set EstatusCancelacion = @p0, FechaCancelacion = @p1 where UUID = @p2 and NUM_DOC > 0", table),
                           CStr(CInt(Info.EstatusCancelacion)), If(Info.FechaCancelacion = Date.MinValue, Nothing, CObj(Info.FechaCancelacion)), Info.UUID)
        End Function

        ''' <summary>El renglón del comprobante del UUID: entre los emitidos para un cliente, entre los recibidos para un proveedor.</summary>
        Friend Function FindComprobante(ByVal UUID As String, ByVal Tipo As CLS_FacturasCancelacion_Info.eTipoCancelacion) As DataRow
            ' Client requests search the issued-CFDI tables given by CfdiTables. Provider requests
            ' search only the header table of eFact_ReceivedCFD.
            Dim tables As List(Of String) = If(Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, CfdiTables(ConnectionString),
                                               New List(Of String) From {HeaderTableName(ConnectionString, "eFact_ReceivedCFD")})
            ' Blank table names are skipped. The first table with a matching live row wins, and
            ' only its first row is returned.
            For Each table As String In tables.Where(Function(t) Not String.IsNullOrEmpty(t))
                Dim rows As DataTable = QueryTable(ConnectionString, String.Format("select * from {0} where UUID = @p0 and NUM_DOC > 0", table), UUID)
                If rows.Rows.Count > 0 Then Return rows.Rows(0)
            Next
            Return Nothing
        End Function

    End Class

End Namespace
