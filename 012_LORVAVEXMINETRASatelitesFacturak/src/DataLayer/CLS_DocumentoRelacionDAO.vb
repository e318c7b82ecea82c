Imports System.Globalization
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Namespace DataLayer
''' <summary>
''' Keeps document-relation records in the book named by m_BookNamePrefix and reads them back,
''' resolving that book's physical header table through CLS_MAESTRA on every call. Insert and Update
''' pass lists of name/value/type triples to the book functions, while deletes and queries build SQL
''' text against the resolved table and run it through SqlHelper with the inherited
''' ConnectionString. Every list-returning read maps each DataRow through GetDocumentoRelacion, so
''' Id always comes from NUM_DOC, and that Id is the key later used by Update, Delete(Folio) and
''' UpdateIsGenerated. Insert also writes the folio series and number back onto the linked
''' operation's own header row. SetEstatusRelacion first marks an operation's relation rows as
''' generated, then recomputes a status flag on each linked comprobante header.
''' </summary>
Public Class CLS_DocumentoRelacionDAO
    Inherits CLS_BaseDataObject
    ''' <summary>
    ''' Serves two roles: it is the book name handed to InsertinBook and UpdateinBook, and it is the
    ''' key passed to GetHeaderTableName to find the table that deletes and selects run against.
    ''' </summary>
    Public Const m_BookNamePrefix As String = "eFact_DocumentoRelacion"
    ''' <summary>
    ''' Returns the same constant, so callers outside the class see the name the DAO itself uses.
    ''' </summary>
    Public Shared ReadOnly Property BookName() As String
        Get
            Return m_BookNamePrefix
        End Get
    End Property

#Region "Constructor"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Metodos"
    ''' <summary>
    ''' Sends every info property except Id and IsGenerated. IsGenerated is only sent by Update.
    ''' Before the insert, it tries to stamp the folio onto the operation's header row.
    ''' </summary>
    Public Function Insert(ByVal TipoInfo As CLS_DocumentoRelacionInfo) As Integer
        Try
            Dim _CamposLlave As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ComprobanteBookId", TipoInfo.ComprobanteBookId, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ComprobanteId", TipoInfo.ComprobanteId, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FolioSeries", TipoInfo.FolioSeries, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FolioNumber", TipoInfo.FolioNumber, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("InvoiceDate", TipoInfo.InvoiceDate, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.DateTime))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ReceptorRFC", TipoInfo.ReceptorRFC, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ReceptorName", TipoInfo.ReceptorName, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SubTotal", TipoInfo.SubTotal, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVA", TipoInfo.IVA, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Total", TipoInfo.Total, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUID", TipoInfo.UUID, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FechaTimbrado", TipoInfo.FechaTimbrado, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.DateTime))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Moneda", TipoInfo.Moneda, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Paridad", TipoInfo.Paridad, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            ' OperationBookId and OperationId go through CStr even though they are tagged Number,
            ' so a Double 5 is sent as the text "5".
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("OperationBookId", CStr(TipoInfo.OperationBookId), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("OperationId", CStr(TipoInfo.OperationId), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TipoRelacion", TipoInfo.TipoRelacion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Monto", TipoInfo.Monto, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            Try
                Dim _NumeroFactura As Decimal
                ' The write-back only runs for a linked operation (OperationId > 0) with a
                ' FolioNumber that parses under NumberStyles.Float and the invariant culture.
                ' "00123" parses to 123, " 45 " parses to 45, and "1.2E3" parses to 1200. "1,234"
                ' fails because thousands separators are not allowed, and "A12" fails too, so in
                ' both cases the update is skipped.
                If TipoInfo.OperationId > 0 AndAlso Decimal.TryParse(TipoInfo.FolioNumber, NumberStyles.Float, CultureInfo.InvariantCulture, _NumeroFactura) Then
                    Dim _HeaderTabla As String = ""
                    Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
                    Dim _Sql As String = ""
                    ' Looks up the header of the operation's own book by its numeric id, not this
                    ' DAO's book. Convert.ToInt32 rounds a fractional Double to the nearest even
                    ' integer.
                    _HeaderTabla = _BuscarMaestra.GetHeaderTableName(Convert.ToInt32(TipoInfo.OperationBookId))
                    ' Single quotes in the series are doubled, so O'X becomes 'O''X' inside the
                    ' literal. The parsed number is written with the invariant culture, so its
                    ' decimal separator is always a period whatever the thread culture.
                    _Sql = String.Format("Update {0} set seriefactura = '{1}', numerofactura = {2} where num_doc = {3}", _HeaderTabla, Replace(TipoInfo.FolioSeries, "'", "''"), _NumeroFactura.ToString(CultureInfo.InvariantCulture), TipoInfo.OperationId)
                    SqlHelper.ExecuteNonQuery(_Sql, Me.ConnectionString)
                End If
            Catch ex As Exception
            End Try
            ' Runs after the write-back block, whose exceptions are caught and discarded there. A
            ' failed header update therefore never stops the book insert, and its result is
            ' returned as is.
            Return Functions.InsertinBook(CLS_DocumentoRelacionDAO.m_BookNamePrefix, _CamposLlave, Nothing, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the same fields as Insert plus IsGenerated, and addresses the row by TipoInfo.Id.
    ''' Unlike Insert, it makes no write-back to the operation header.
    ''' </summary>
    Public Function Update(ByVal TipoInfo As CLS_DocumentoRelacionInfo) As Integer
        Try
            Dim _CamposLlave As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ComprobanteBookId", TipoInfo.ComprobanteBookId, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ComprobanteId", TipoInfo.ComprobanteId, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FolioSeries", TipoInfo.FolioSeries, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FolioNumber", TipoInfo.FolioNumber, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("InvoiceDate", TipoInfo.InvoiceDate, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.DateTime))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ReceptorRFC", TipoInfo.ReceptorRFC, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ReceptorName", TipoInfo.ReceptorName, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SubTotal", TipoInfo.SubTotal, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVA", TipoInfo.IVA, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Total", TipoInfo.Total, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("UUID", TipoInfo.UUID, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FechaTimbrado", TipoInfo.FechaTimbrado, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.DateTime))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Moneda", TipoInfo.Moneda, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Paridad", TipoInfo.Paridad, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("OperationBookId", CStr(TipoInfo.OperationBookId), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("OperationId", CStr(TipoInfo.OperationId), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TipoRelacion", TipoInfo.TipoRelacion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Char))
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Monto", TipoInfo.Monto, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            ' IsGenerated is sent as a Number. UpdateIsGenerated and the "IsGenerated = 1" filter
            ' in SetEstatusRelacion treat 1 as generated.
            _CamposLlave.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IsGenerated", TipoInfo.IsGenerated, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Number))
            ' TipoInfo.Id is the NUM_DOC value that GetDocumentoRelacion copied into Id, so
            ' records read through this class can be passed straight back here.
            Return Functions.UpdateinBook(CLS_DocumentoRelacionDAO.m_BookNamePrefix, _CamposLlave, Nothing, TipoInfo.Id, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Removes the relation row whose num_doc equals Folio, which is the Id of a record read by
    ''' GetDocumentoRelacion. It returns whatever SqlHelper.ExecuteNonQuery reports.
    ''' </summary>
    Public Function Delete(ByVal Folio As Integer) As Integer
        Dim _Sql As String
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String

        Try
            ' Resolves the table through the string overload with this DAO's book name, whereas
            ' Insert and SetEstatusRelacion use the numeric-id overload for other books.
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            _Sql = String.Format("Delete from {0} where (num_doc = {1})", _HeaderTabla, Folio.ToString)
            Return SqlHelper.ExecuteNonQuery(_Sql, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Removes every relation row linked to one operation. The pair is the same one Insert records
    ''' in the OperationBookId and OperationId fields.
    ''' </summary>
    Public Function Delete(ByVal OperationBookId As Integer, ByVal OperationId As Integer) As Integer
        Dim _Sql As String
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String

        Try
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            _Sql = String.Format("Delete from {0} where (OperationBookId = {1} and OperationId = {2})", _HeaderTabla, OperationBookId.ToString, OperationId.ToString)
            Return SqlHelper.ExecuteNonQuery(_Sql, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Every select in this class adds num_doc&gt;0, so rows with a zero or negative num_doc are
    ''' never returned by any of them.
    ''' </summary>
    Public Function GetDocumentosRelacionTable() As DataTable
        Dim _Sql As String
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String

        Try
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            _Sql = String.Format("select * from {0} where (num_doc>0)", _HeaderTabla)
            Return SqlHelper.ExecuteDatatable(_Sql, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies each column only when it is not DBNull, so a null column leaves the new info's
    ''' default in place. Any failure, such as a missing column or an impossible conversion, is
    ''' printed to the console. It is then raised again as a new Exception whose message is prefixed
    ''' with this method's name; only the original message is kept, not its type.
    ''' </summary>
    Public Function GetDocumentoRelacion(ByVal Row As DataRow) As CLS_DocumentoRelacionInfo
        Dim _Info As CLS_DocumentoRelacionInfo = Nothing
        Try
            Dim _Detalle As New CLS_DocumentoRelacionInfo
            With _Detalle
                ' NUM_DOC becomes Id, the key that Update, Delete(Folio) and UpdateIsGenerated
                ' rely on.
                If Not IsDBNull(Row("NUM_DOC")) Then .Id = CType(Row("NUM_DOC"), Integer)
                ' Numeric columns are read into Double through CType, which converts boxed Decimal
                ' or Integer database values as well as Double ones.
                If Not IsDBNull(Row("ComprobanteBookId")) Then .ComprobanteBookId = CType(Row("ComprobanteBookId"), Double)
                If Not IsDBNull(Row("ComprobanteId")) Then .ComprobanteId = CType(Row("ComprobanteId"), Double)
                If Not IsDBNull(Row("FolioSeries")) Then .FolioSeries = CType(Row("FolioSeries"), String)
                If Not IsDBNull(Row("FolioNumber")) Then .FolioNumber = CType(Row("FolioNumber"), String)
                If Not IsDBNull(Row("InvoiceDate")) Then .InvoiceDate = CType(Row("InvoiceDate"), Date)
                If Not IsDBNull(Row("ReceptorRFC")) Then .ReceptorRFC = CType(Row("ReceptorRFC"), String)
                If Not IsDBNull(Row("ReceptorName")) Then .ReceptorName = CType(Row("ReceptorName"), String)
                If Not IsDBNull(Row("SubTotal")) Then .SubTotal = CType(Row("SubTotal"), Double)
                If Not IsDBNull(Row("IVA")) Then .IVA = CType(Row("IVA"), Double)
                If Not IsDBNull(Row("Total")) Then .Total = CType(Row("Total"), Double)
                If Not IsDBNull(Row("UUID")) Then .UUID = CType(Row("UUID"), String)
                If Not IsDBNull(Row("FechaTimbrado")) Then .FechaTimbrado = CType(Row("FechaTimbrado"), Date)
                If Not IsDBNull(Row("Moneda")) Then .Moneda = CType(Row("Moneda"), String)
                If Not IsDBNull(Row("Paridad")) Then .Paridad = CType(Row("Paridad"), Double)
                If Not IsDBNull(Row("OperationBookId")) Then .OperationBookId = CType(Row("OperationBookId"), Double)
                If Not IsDBNull(Row("OperationId")) Then .OperationId = CType(Row("OperationId"), Double)
                If Not IsDBNull(Row("TipoRelacion")) Then .TipoRelacion = CType(Row("TipoRelacion"), String)
                If Not IsDBNull(Row("Monto")) Then .Monto = CType(Row("Monto"), Double)
                ' Read back as a Double. A value of 1 is what UpdateIsGenerated writes and what
                ' SetEstatusRelacion filters on.
                If Not IsDBNull(Row("IsGenerated")) Then .IsGenerated = CType(Row("IsGenerated"), Double)
            End With
            _Info = _Detalle
        Catch ex As Exception
            Dim _Message As String = String.Format("CLS_DocumentoRelacionDAO.GetDocumentoRelacion: {0}", ex.Message)
            System.Console.WriteLine(_Message)
            Throw New Exception(_Message)
        End Try
        ' Reached only when the mapping succeeded, because the catch always throws; the result is
        ' therefore never Nothing.
        Return _Info
    End Function

    ''' <summary>
    ''' Combines the unfiltered table query with GetDocumentoRelacion. A Nothing or empty table
    ''' yields an empty list, never Nothing.
    ''' </summary>
    Public Function GetDocumentosRelacion() As List(Of CLS_DocumentoRelacionInfo)
        Try
            Dim _Detalles As New List(Of CLS_DocumentoRelacionInfo)
            Dim _Detalle As CLS_DocumentoRelacionInfo
            Dim _Lista As DataTable = GetDocumentosRelacionTable()
            If Not _Lista Is Nothing AndAlso _Lista.Rows.Count > 0 Then
                For Each Fila As DataRow In _Lista.Rows
                    _Detalle = GetDocumentoRelacion(Fila)
                    _Detalles.Add(_Detalle)
                Next
            End If
            Return _Detalles
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Shares its name with the DataTable-returning query but returns mapped infos, filtered to one
    ''' operation. It iterates the table without a Nothing check.
    ''' </summary>
    Public Function GetDocumentosRelacionTable(ByVal OperationBookId As Integer, ByVal OperationId As Integer) As List(Of CLS_DocumentoRelacionInfo)
        Dim _Sql As String
        Dim _Detalles As New List(Of CLS_DocumentoRelacionInfo)
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String
        Dim _Tabla As DataTable
        Try
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            ' The Integer parameters are formatted directly into the SQL, so only whole numbers
            ' can reach the where clause.
            _Sql = String.Format("select * from {0} where (num_doc>0) and OperationBookId = {1} and OperationId = {2}", _HeaderTabla, OperationBookId.ToString, OperationId.ToString)
            _Tabla = SqlHelper.ExecuteDatatable(_Sql, Me.ConnectionString)
            For Each Fila As DataRow In _Tabla.Rows
                _Detalles.Add(GetDocumentoRelacion(Fila))
            Next
            Return _Detalles
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Matches rows on exact series and folio text, with quotes doubled the same way Insert doubles
    ''' them. Filtro is appended verbatim after the where clause, so it must begin with a connector
    ''' such as "and IsGenerated = 1"; the empty default adds nothing. A Nothing Serie or Folio
    ''' fails at ToString.
    ''' </summary>
    Public Function GetDocumentosRelacionTableBySerieAndFolio(ByVal Serie As String, ByVal Folio As String, Optional Filtro As String = "") As List(Of CLS_DocumentoRelacionInfo)
        Dim _Sql As String
        Dim _Detalles As New List(Of CLS_DocumentoRelacionInfo)
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String
        Dim _Tabla As DataTable
        Try
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            _Sql = String.Format("select * from {0} where (num_doc>0) and FolioSeries = '{1}' and FolioNumber = '{2}' {3}", _HeaderTabla, Replace(Serie.ToString, "'", "''"), Replace(Folio.ToString, "'", "''"), Filtro)
            _Tabla = SqlHelper.ExecuteDatatable(_Sql, Me.ConnectionString)
            For Each Fila As DataRow In _Tabla.Rows
                _Detalles.Add(GetDocumentoRelacion(Fila))
            Next
            Return _Detalles
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw rows recorded against one comprobante. SetEstatusRelacion passes "and
    ''' IsGenerated = 1" as Filtro and sums the Monto column of the result.
    ''' </summary>
    Public Function GetDocumentosRelacionTableAnticipos(ByVal ComprobanteBookId As Integer, ByVal ComprobanteId As Integer, Optional Filtro As String = "") As DataTable
        Dim _Sql As String
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String
        Try
            _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            _Sql = String.Format("select * from {0} where ComprobanteBookId = {1} and ComprobanteId = {2} and num_doc>0 {3}", _HeaderTabla, ComprobanteBookId, ComprobanteId, Filtro)
            Return SqlHelper.ExecuteDatatable(_Sql, Me.ConnectionString)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Walks the relation rows of the comprobante's operation. Each one is marked generated, then
    ''' the Monto of every generated row pointing at the same comprobante is summed. The sum is
    ''' compared with that relation row's Total, and 1 or 0 is written into EstatusRelacion on the
    ''' comprobante header. For example, a Total of 1000 with generated Montos of 400 and 600 writes
    ''' 1, while only the 400 writes 0.
    ''' </summary>
    Public Sub SetEstatusRelacion(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Estatus As Boolean)
        Dim _Sql As String
        Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
        Dim _HeaderTabla As String
        Try
            _Sql = ""
            _HeaderTabla = ""
            Dim _Filtro As String = "and IsGenerated = 1"
            Dim _DocumentosRelacionados As List(Of CLS_DocumentoRelacionInfo) = GetDocumentosRelacionTable(ComprobanteInfo.OperationBookId, ComprobanteInfo.OperationId)
            For Each _Documento In _DocumentosRelacionados
                ' Must run before the sum, so that the current row already has IsGenerated = 1 and
                ' its own Monto is counted.
                UpdateIsGenerated(_Documento)

                ' The Double ids are narrowed with CInt, which rounds half to even, to match the
                ' Integer parameters.
                Dim _Anticipos As DataTable = GetDocumentosRelacionTableAnticipos(CInt(_Documento.ComprobanteBookId), CInt(_Documento.ComprobanteId), _Filtro)
                Dim _TotalAnticipos As Decimal = 0
                For Each _Anticipo As DataRow In _Anticipos.Rows
                    ' Each Monto is converted with CDec. A DBNull Monto raises
                    ' InvalidCastException, which stops the whole loop.
                    _TotalAnticipos += CDec(_Anticipo("Monto"))
                Next
                ' Targets the header table of the comprobante's book, looked up by its numeric id.
                _HeaderTabla = _BuscarMaestra.GetHeaderTableName(CInt(_Documento.ComprobanteBookId))
                ' Uses exact Decimal equality with no tolerance. A Total that converts to 999.99
                ' against anticipos summing to 1000 writes 0. The where clause uses the
                ' comprobante's id taken from the relation row, not its own Id.
                _Sql = String.Format("Update {0} set {1} = {2} where num_doc = {3}", _HeaderTabla, "EstatusRelacion", If(CDec(_Documento.Total) = _TotalAnticipos, 1, 0), _Documento.ComprobanteId.ToString)
                SqlHelper.ExecuteNonQuery(_Sql, Me.ConnectionString, 99)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets IsGenerated to 1 on the row whose NUM_DOC equals Documento.Id. Running it again leaves
    ''' the value at 1, so repeated SetEstatusRelacion calls do not change the flag.
    ''' </summary>
    Public Sub UpdateIsGenerated(ByVal Documento As CLS_DocumentoRelacionInfo)
        Try
            Dim _BuscarMaestra As New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}
            Dim _Sql As String = ""
            Dim _HeaderTabla As String = _BuscarMaestra.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            ' Documento.Id must be the NUM_DOC read by GetDocumentoRelacion. An info with the
            ' default Id of 0 matches no selectable row, since every query requires num_doc>0.
            _Sql = String.Format("Update {0} set IsGenerated = 1 where NUM_DOC = {1};", _HeaderTabla, Documento.Id)
            SqlHelper.ExecuteNonQuery(_Sql, Me.ConnectionString, 99)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
End Namespace
