Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

''' <summary>
''' Lectura y grabación de una operación en el libro de operaciones de su serie: el encabezado con los datos del
''' receptor, del lugar de expedición y los importes; una partida por renglón de detalle.
''' </summary>
Partial Public Class CLS_OperacionDAO

    Private Shared Function Text(ByVal Row As DataRow, ByVal Name As String) As String
        Return If(Column(Row, Name), "").ToString()
    End Function

    Private Shared Function Number(ByVal Row As DataRow, ByVal Name As String) As Decimal
        Dim value As Object = Column(Row, Name)
        Return If(value Is Nothing, 0D, CDec(Val(value.ToString())))
    End Function

    ''' <summary>La operación NumDoc del libro de operaciones de la serie, con su detalle y el tipo de comprobante de la serie; Nothing si no existe.</summary>
    Public Function GetOperacion(ByVal SerieInfo As CLS_SerieInfo, ByVal NumDoc As Integer) As CLS_OperacionInfo
        ' One CLS_MAESTRA bound to this object's connection string resolves both the header and
        ' the detail table names of the series' book, so both queries below run against that book.
        Dim maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
        Dim header As String = maestra.GetHeaderTableName(SerieInfo.BookId)
        ' A book whose header table name does not resolve gives Nothing, the same answer the
        ' caller gets for a document that does not exist.
        If String.IsNullOrEmpty(header) Then Return Nothing
        ' NumDoc is passed as the @p0 parameter, and only the table name is formatted into the SQL
        ' text. Only the first returned row is read below.
        Dim rows As DataTable = QueryTable(Me.ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", header), NumDoc)
        If rows.Rows.Count = 0 Then Return Nothing
        Dim info As CLS_OperacionInfo = ReadOperacion(rows.Rows(0))
        ' BookId, Serie and FolioSerie come from the series, not from the row.
        ' UpdateStatusGenerado later resolves its table through BookId and writes FolioSerie back,
        ' so an operation built by hand must carry these too.
        info.BookId = SerieInfo.BookId
        info.Serie = SerieInfo
        info.FolioSerie = SerieInfo.Serie
        ' With an OperationType of zero or below, TipoComprobante keeps whatever CLS_OperacionInfo
        ' initializes it to, and no comprobante-type lookup is made.
        If SerieInfo.OperationType > 0 Then info.TipoComprobante = New BusinessLayer.CLS_TipoComprobanteBAL().GetTipoComprobante(SerieInfo.OperationType)
        ' If the book has no detail table name, the operation is still returned, with an empty
        ' Detalle, instead of failing.
        Dim detail As String = maestra.GetDetailTableName(SerieInfo.BookId)
        If Not String.IsNullOrEmpty(detail) Then
            ' Each detail row with the same NUM_DOC becomes one entry of Detalle, in the order the
            ' query returns the rows. Every column goes through Text or Number, so a column for
            ' which Column gives Nothing arrives as "" or 0.
            For Each row As DataRow In QueryTable(Me.ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", detail), NumDoc).Rows
                info.Detalle.Add(New EntityObjects.CLS_OperacionDetalleInfo With {
                    .Identificacion = Text(row, "ClaveProducto"), .Cantidad = Number(row, "Cantidad"), .Unidades = Text(row, "Medida"),
                    .Descripcion = Text(row, "Descripcion"), .ValorUnitario = Number(row, "ValorUnitario"), .Importe = Number(row, "Importe"),
                    .IvaPorciento = Number(row, "IVA"), .DescuentoImporte = Number(row, "Descuento"), .ClaveProdServ = Text(row, "ClaveProdServ"),
                    .ClaveUnidad = Text(row, "ClaveUnidad"), .ObjetoImp = Text(row, "ObjetoImp"), .Codigo = Text(row, "Codigo")})
            Next
        End If
        Return info
    End Function

    ''' <summary>La primera operación de la serie cuyo campo de encabezado tiene el valor dado; Nothing si no hay.</summary>
    Public Function GetOperacionByField(ByVal SerieInfo As CLS_SerieInfo, ByVal Field As String, ByVal Value As Object) As CLS_OperacionInfo
        ' Resolves the header table in the same way as GetOperacion. An unresolved name returns
        ' Nothing before any query runs.
        Dim header As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(SerieInfo.BookId)
        If String.IsNullOrEmpty(header) Then Return Nothing
        ' Field is formatted into the SQL text as a column name, so it must be a real header
        ' column; only Value is a parameter. The NUM_DOC > 0 filter skips documents that Delete
        ' has made negative. With no match, min returns SQL NULL, which arrives here as DBNull.
        Dim id As Object = Scalar(Me.ConnectionString, String.Format("select min(NUM_DOC) from {0} where NUM_DOC > 0 and {1} = @p0", header, Field), Value)
        If id Is Nothing OrElse IsDBNull(id) Then Return Nothing
        ' The match is reloaded through GetOperacion, so the result carries the series data and
        ' the detail lines. For example, if documents 12 and 40 both match, operation 12 is
        ' returned.
        Return GetOperacion(SerieInfo, CInt(id))
    End Function

    ''' <summary>
    ''' Maps one header row onto a new CLS_OperacionInfo by column name, so the order of the row's
    ''' columns does not matter.
    ''' </summary>
    Private Shared Function ReadOperacion(ByVal Row As DataRow) As CLS_OperacionInfo
        Dim info As New CLS_OperacionInfo
        With info
            ' NUM_DOC is read directly, not through Number, so the row must have it and it must
            ' convert to Integer.
            .Id = CInt(Row("NUM_DOC"))
            ' FHA_ALTA is read only when Column gives a value. Otherwise FechaFactura keeps its
            ' default from CLS_OperacionInfo.
            If Column(Row, "FHA_ALTA") IsNot Nothing Then .FechaFactura = CDate(Row("FHA_ALTA"))
            ' InvoiceDate starts equal to the creation date. UpdateStatusGenerado writes it to the
            ' InvoiceDate column whenever it is not Date.MinValue.
            .InvoiceDate = .FechaFactura
            .FormaPago = Text(Row, "FormaDePago") : .CondicionesPago = Text(Row, "CondicionesPago") : .MetodoPago = Text(Row, "MetodoDePago")
            .MotivoDescuento = Text(Row, "MotivoDescuento") : .Moneda = Text(Row, "Moneda") : .Paridad = Number(Row, "Paridad")
            .NumeroControl = Text(Row, "NoControl") : .NumeroOrden = Text(Row, "NodeOrden") : .UsoCFDI = Text(Row, "UsoCFDI")
            .ExpedidoEn.Nombre = Text(Row, "ExpedidoEn") : .ExpedidoEn.Calle = Text(Row, "ExpCalle") : .ExpedidoEn.NoExterior = Text(Row, "ExpNoExterior")
            .ExpedidoEn.NoInterior = Text(Row, "ExpNoInterior") : .ExpedidoEn.Referencia = Text(Row, "ExpReferencia") : .ExpedidoEn.Colonia = Text(Row, "ExpColonia")
            .ExpedidoEn.Localidad = Text(Row, "ExpLocalidad") : .ExpedidoEn.Municipio = Text(Row, "ExpMunicipio") : .ExpedidoEn.Estado = Text(Row, "ExpEstado")
            .ExpedidoEn.Pais = Text(Row, "ExpPais") : .ExpedidoEn.CodigoPostal = Text(Row, "ExpCodigoPostal")
            .Receptor.ClaveCliente = Text(Row, "ClaveCliente") : .Receptor.Rfc = Text(Row, "RFC") : .Receptor.NombreComercial = Text(Row, "NombreComercial")
            ' The e-mail is trimmed. The other text fields keep their spacing as stored.
            .Receptor.RazonSocial = Text(Row, "RazonSocial") : .Receptor.Email = Text(Row, "Email").Trim()
            .Receptor.DomicilioFical.Calle = Text(Row, "Calle") : .Receptor.DomicilioFical.noExterior = Text(Row, "noExterior")
            .Receptor.DomicilioFical.noInterior = Text(Row, "noInterior") : .Receptor.DomicilioFical.Referencia = Text(Row, "Referencia")
            .Receptor.DomicilioFical.Colonia = Text(Row, "Colonia") : .Receptor.DomicilioFical.Localidad = Text(Row, "Localidad")
            .Receptor.DomicilioFical.Municipio = Text(Row, "Municipio") : .Receptor.DomicilioFical.Estado = Text(Row, "Estado")
            .Receptor.DomicilioFical.Pais = Text(Row, "Pais") : .Receptor.DomicilioFical.CodigoPostal = Text(Row, "CodigoPostal")
            ' Receptor.CodigoPostal mirrors the fiscal-address postal code. HeaderValues writes
            ' Receptor.CodigoPostal back to the CodigoPostal column and falls back to the address
            ' code only when it is empty.
            .Receptor.CodigoPostal = .Receptor.DomicilioFical.CodigoPostal
            .Receptor.RegimenFiscalReceptor = Text(Row, "RegimenFiscalReceptor")
            ' Amounts go through Number, so a NULL amount reads as 0 instead of throwing. The same
            ' applies to any amount for which Column gives Nothing.
            .Subtotal = Number(Row, "TOT_Importe") : .DescuentoImporte = Number(Row, "Descuento") : .TasaIva = Number(Row, "numIVA")
            .TotalIva = Number(Row, "IVACalculado") : .TotalImporte = Number(Row, "TotalaPagar")
            .Observaciones1 = Text(Row, "Observaciones") : .Observaciones2 = Text(Row, "Observaciones2") : .Observaciones3 = Text(Row, "Observaciones3")
            .Observaciones4 = Text(Row, "Observaciones4") : .Observaciones5 = Text(Row, "Observaciones5") : .NumCtaPago = Text(Row, "NumCtaPago")
            .ISHImporte = Number(Row, "ISHimporte") : .ExtraNumerico1 = Number(Row, "ExtraNumerico1") : .ExtraNumerico2 = Number(Row, "ExtraNumerico2")
            .ExtraNumerico3 = Number(Row, "ExtraNumerico3") : .PeriodicidadSAT = Text(Row, "PeriodicidadSAT") : .MesesSAT = Text(Row, "MesesSAT")
            .AnioSAT = Text(Row, "AnioSAT") : .ExportacionSAT = Text(Row, "ExportacionSAT")
            .UUIDCFDIRelacionado = Text(Row, "UUIDCFDIRelacionado") : .TipoRelacionCFDIRelacionado = Text(Row, "TipoRelacionCFDIRelacionado")
            ' Accepts two forms of the flag. A numeric value such as 1 passes the first test. A
            ' bit value, whose text is "True", gives 0 through Val and passes only the second
            ' test.
            .IsGenerated = Number(Row, "IsGenerated") <> 0 OrElse String.Equals(Text(Row, "IsGenerated"), "True", StringComparison.OrdinalIgnoreCase)
            ' FolioNumber uses ?.ToString() instead of Text, so it stays Nothing, not "", when
            ' Column gives Nothing. UpdateStatusGenerado skips an empty or Nothing folio either
            ' way.
            .UUID = Text(Row, "UUID") : .FolioNumber = Column(Row, "FolioNumber")?.ToString()
            .cxcFolioPoliza = Text(Row, "cxcFolioPoliza") : .cxcFolioPolizaCanc = Text(Row, "cxcFolioPolizaCanc")
            .ExtraNumerico7 = Number(Row, "ExtraNumerico7") : .ExtraNumerico8 = Number(Row, "ExtraNumerico8") : .ExtraNumerico9 = Number(Row, "ExtraNumerico9")
        End With
        Return info
    End Function

    ''' <summary>
    ''' Builds the header column and value list that Insert and Update pass to InsertinBook and
    ''' UpdateinBook. Amounts are tagged decimal_data through n. IsGenerated, UUID and FolioNumber
    ''' are not in this list; the UpdateStatus methods write them.
    ''' </summary>
    Private Shared Function HeaderValues(ByVal OperacionInfo As CLS_OperacionInfo) As List(Of CLS_FieldValues)
        Dim n As FieldType = FieldType.decimal_data
        With OperacionInfo
            ' Two defaults are applied on write: an empty Moneda is stored as "MXN", and a Paridad
            ' of 0 is stored as 1. For example, Paridad 0 is saved as 1, while 17.25 is saved
            ' unchanged.
            Return New List(Of CLS_FieldValues) From {
                New CLS_FieldValues("ExpedidoEn", .ExpedidoEn.Nombre), New CLS_FieldValues("ExpCalle", .ExpedidoEn.Calle), New CLS_FieldValues("ExpNoExterior", .ExpedidoEn.NoExterior),
                New CLS_FieldValues("ExpNoInterior", .ExpedidoEn.NoInterior), New CLS_FieldValues("ExpReferencia", .ExpedidoEn.Referencia), New CLS_FieldValues("ExpColonia", .ExpedidoEn.Colonia),
                New CLS_FieldValues("ExpLocalidad", .ExpedidoEn.Localidad), New CLS_FieldValues("ExpMunicipio", .ExpedidoEn.Municipio), New CLS_FieldValues("ExpEstado", .ExpedidoEn.Estado),
                New CLS_FieldValues("ExpPais", .ExpedidoEn.Pais), New CLS_FieldValues("ExpCodigoPostal", .ExpedidoEn.CodigoPostal),
                New CLS_FieldValues("ClaveCliente", .Receptor.ClaveCliente), New CLS_FieldValues("RFC", .Receptor.Rfc), New CLS_FieldValues("NombreComercial", .Receptor.NombreComercial),
                New CLS_FieldValues("RazonSocial", .Receptor.RazonSocial), New CLS_FieldValues("Calle", .Receptor.DomicilioFical.Calle), New CLS_FieldValues("NoExterior", .Receptor.DomicilioFical.noExterior),
                New CLS_FieldValues("NoInterior", .Receptor.DomicilioFical.noInterior), New CLS_FieldValues("Referencia", .Receptor.DomicilioFical.Referencia),
                New CLS_FieldValues("Colonia", .Receptor.DomicilioFical.Colonia), New CLS_FieldValues("Localidad", .Receptor.DomicilioFical.Localidad),
                New CLS_FieldValues("Municipio", .Receptor.DomicilioFical.Municipio), New CLS_FieldValues("Estado", .Receptor.DomicilioFical.Estado),
                New CLS_FieldValues("Pais", .Receptor.DomicilioFical.Pais), New CLS_FieldValues("CodigoPostal", If(String.IsNullOrEmpty(.Receptor.CodigoPostal), .Receptor.DomicilioFical.CodigoPostal, .Receptor.CodigoPostal)),
                New CLS_FieldValues("Email", .Receptor.Email), New CLS_FieldValues("CondicionesPago", .CondicionesPago), New CLS_FieldValues("MetododePago", .MetodoPago),
                New CLS_FieldValues("FormadePago", .FormaPago), New CLS_FieldValues("Moneda", If(String.IsNullOrEmpty(.Moneda), "MXN", .Moneda)),
                New CLS_FieldValues("Paridad", If(.Paridad = 0, 1D, .Paridad), n), New CLS_FieldValues("NoControl", .NumeroControl), New CLS_FieldValues("NodeOrden", .NumeroOrden),
                New CLS_FieldValues("MotivoDescuento", .MotivoDescuento), New CLS_FieldValues("Descuento", .DescuentoImporte, n), New CLS_FieldValues("numIVA", .TasaIva, n),
                New CLS_FieldValues("TOT_Importe", .Subtotal, n), New CLS_FieldValues("TotalaPagar", .TotalImporte, n), New CLS_FieldValues("IVACalculado", .TotalIva, n),
                New CLS_FieldValues("Observaciones", .Observaciones1), New CLS_FieldValues("Observaciones2", .Observaciones2), New CLS_FieldValues("Observaciones3", .Observaciones3),
                New CLS_FieldValues("Observaciones4", .Observaciones4), New CLS_FieldValues("UUIDCFDIRelacionado", .UUIDCFDIRelacionado),
                New CLS_FieldValues("TipoRelacionCFDIRelacionado", .TipoRelacionCFDIRelacionado), New CLS_FieldValues("UsoCFDI", .UsoCFDI),
                New CLS_FieldValues("RegimenFiscalReceptor", .Receptor.RegimenFiscalReceptor), New CLS_FieldValues("NumCtaPago", .NumCtaPago),
                New CLS_FieldValues("Observaciones5", .Observaciones5), New CLS_FieldValues("ISHimporte", .ISHImporte, n), New CLS_FieldValues("ExtraNumerico1", .ExtraNumerico1, n),
                New CLS_FieldValues("ExtraNumerico2", .ExtraNumerico2, n), New CLS_FieldValues("ExtraNumerico3", .ExtraNumerico3, n), New CLS_FieldValues("PeriodicidadSAT", .PeriodicidadSAT),
                New CLS_FieldValues("MesesSAT", .MesesSAT), New CLS_FieldValues("AnioSAT", .AnioSAT), New CLS_FieldValues("ExportacionSAT", .ExportacionSAT)}
        End With
    End Function

    ''' <summary>
    ''' Builds one column and value list per entry of Detalle, in the same order; an empty Detalle
    ''' gives an empty outer list. Only these eight columns are written per line. GetOperacion also
    ''' reads other detail columns, such as ClaveProdServ and ObjetoImp.
    ''' </summary>
    Private Shared Function DetailValues(ByVal OperacionInfo As CLS_OperacionInfo) As List(Of List(Of CLS_FieldValues))
        Dim n As FieldType = FieldType.decimal_data
        Return OperacionInfo.Detalle.Select(Function(d) New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("ClaveProducto", d.Identificacion), New CLS_FieldValues("Cantidad", d.Cantidad, n), New CLS_FieldValues("Medida", d.Unidades),
            New CLS_FieldValues("Descripcion", d.Descripcion), New CLS_FieldValues("ValorUnitario", d.ValorUnitario, n), New CLS_FieldValues("Importe", d.Importe, n),
            New CLS_FieldValues("IVA", d.IvaPorciento, n), New CLS_FieldValues("Codigo", d.Codigo)}).ToList()
    End Function

    ''' <summary>Da de alta la operación en el libro de la serie; devuelve su número de documento.</summary>
    Public Overridable Function Insert(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
        ' The new document number comes from InsertinBook. Save stores it in OperacionInfo.Id.
        Return Functions.InsertinBook(SerieInfo.BookId, HeaderValues(OperacionInfo), DetailValues(OperacionInfo), Me.ConnectionString)
    End Function

    ''' <summary>Reescribe el encabezado y las partidas de la operación OperacionInfo.Id; devuelve su número (0 si no existe), como el alta.</summary>
    Public Overridable Function Update(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
        ' Converts UpdateinBook's count into a document number: any positive count gives
        ' OperacionInfo.Id, and anything else gives 0.
        Return If(Functions.UpdateinBook(SerieInfo.BookId, HeaderValues(OperacionInfo), DetailValues(OperacionInfo), OperacionInfo.Id, Me.ConnectionString) > 0, OperacionInfo.Id, 0)
    End Function

    ''' <summary>Alta si la operación no tiene número, si no actualización; devuelve su número de documento.</summary>
    Public Overridable Function Save(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As Integer
        ' An Id greater than zero means the operation already exists. Zero or a negative Id goes
        ' to Insert.
        If OperacionInfo.Id > 0 Then
            ' The result of Update is not examined, so this path returns OperacionInfo.Id even
            ' when Update returned 0.
            Update(SerieInfo, OperacionInfo)
            Return OperacionInfo.Id
        End If
        ' Storing the new number in OperacionInfo.Id makes a second Save on the same object update
        ' the operation instead of inserting it again.
        OperacionInfo.Id = Insert(SerieInfo, OperacionInfo)
        Return OperacionInfo.Id
    End Function

    ''' <summary>Marca la operación como generada (con el UUID, la serie, el folio y la fecha de su comprobante cuando se dan).</summary>
    Public Function UpdateStatusGenerado(ByVal OperacionInfo As CLS_OperacionInfo, ByVal UUID As String) As Integer
        ' The table comes from OperacionInfo.BookId, so the object must carry its book, as
        ' GetOperacion sets it. An unresolved name returns 0 without touching the database.
        Dim header As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(OperacionInfo.BookId)
        If String.IsNullOrEmpty(header) Then Return 0
        ' The method's return value is the row count of this update alone. The optional column
        ' writes below do not change it.
        Dim result As Integer = Execute(Me.ConnectionString, String.Format("update {0} set IsGenerated = 1 where NUM_DOC = @p0", header), OperacionInfo.Id)
        ' A zero-row select ("where 1 = 0") fetches only the column list. Each optional column
        ' below is written only if the book's table has it.
        Dim columns As DataColumnCollection = QueryTable(Me.ConnectionString, String.Format("select * from {0} where 1 = 0", header)).Columns
        ' Each pair holds a column name and a value. Empty or Nothing values are skipped, so a
        ' stored UUID or folio is never blanked. For example, with a UUID given and FolioNumber
        ' empty, only UUID, and FolioSerie when it is set, are updated.
        For Each field As String() In {New String() {"UUID", UUID}, New String() {"FolioSerie", OperacionInfo.FolioSerie}, New String() {"FolioNumber", OperacionInfo.FolioNumber}}
            If Not String.IsNullOrEmpty(field(1)) AndAlso columns.Contains(field(0)) Then
                Execute(Me.ConnectionString, String.Format("update {0} set {1} = @p0 where NUM_DOC = @p1", header, field(0)), field(1), OperacionInfo.Id)
            End If
        Next
        ' La fecha de su comprobante, por la que las listas del mes de la 4.0 toman las operaciones generadas.
        If OperacionInfo.InvoiceDate <> Date.MinValue AndAlso columns.Contains("InvoiceDate") Then
            ' Date.MinValue counts as "no date" and leaves the column as it was. Any other date is
            ' passed as a parameter.
            Execute(Me.ConnectionString, String.Format("update {0} set InvoiceDate = @p0 where NUM_DOC = @p1", header), OperacionInfo.InvoiceDate, OperacionInfo.Id)
        End If
        Return result
    End Function

    ''' <summary>Marca la operación cuyo comprobante se canceló: deja de estar generada y queda cancelada.</summary>
    Public Function UpdateStatusCanceladoCFDI(ByVal OperacionInfo As CLS_OperacionInfo) As Integer
        ' Resolves the table from the operation's BookId, as UpdateStatusGenerado does. An
        ' unresolved name returns 0 with no update.
        Dim header As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(OperacionInfo.BookId)
        If String.IsNullOrEmpty(header) Then Return 0
        Dim columns As DataColumnCollection = QueryTable(Me.ConnectionString, String.Format("select * from {0} where 1 = 0", header)).Columns
        ' IsGenerated = 0 is always part of the SET list. The other two assignments are added only
        ' when their columns exist. For example, a table with IsCancelled but no CancelledOn runs
        ' "update T set IsGenerated = 0, IsCancelled = 1 where NUM_DOC = @p0".
        Dim sets As New List(Of String) From {"IsGenerated = 0"}
        If columns.Contains("IsCancelled") Then sets.Add("IsCancelled = 1")
        ' getdate() takes the database server's clock, not the local machine's.
        If columns.Contains("CancelledOn") Then sets.Add("CancelledOn = getdate()")
        Return Execute(Me.ConnectionString, String.Format("update {0} set {1} where NUM_DOC = @p0", header, String.Join(", ", sets)), OperacionInfo.Id)
    End Function

    ''' <summary>Da de baja la operación como se dan de baja los documentos de un libro (CLS_Book_Document.Delete): su número queda negativo en su encabezado y sus renglones.</summary>
    Public Function Delete(ByVal BookId As Integer, ByVal NumDoc As Integer) As Integer
        ' Returns 0 without deleting when the book is not found or has no header table name.
        Dim book As CLS_BookInfo = New CLS_Book With {.ConnectionString = Me.ConnectionString}.GetBook(BookId)
        If book Is Nothing OrElse String.IsNullOrEmpty(book.HeaderTableName) Then Return 0
        ' Deletion is delegated to CLS_Book_Document. The negative number it leaves is excluded by
        ' the NUM_DOC > 0 filters in GetOperacionByField and in the pending-receipts query.
        Return New CLS_Book_Document(book) With {.ConnectionString = Me.ConnectionString, .NumDocto = NumDoc}.Delete()
    End Function

End Class

Partial Public Class CLS_OperacionDAO

    ''' <summary>Los campos de encabezado de una operación que graba este acceso a datos, con su tipo de columna.</summary>
    Private Shared ReadOnly HeaderFields As String()() = {
        New String() {"ExpedidoEn", "nvarchar(250)"}, New String() {"ExpCalle", "nvarchar(250)"}, New String() {"ExpNoExterior", "nvarchar(50)"}, New String() {"ExpNoInterior", "nvarchar(50)"},
        New String() {"ExpReferencia", "nvarchar(250)"}, New String() {"ExpColonia", "nvarchar(250)"}, New String() {"ExpLocalidad", "nvarchar(250)"}, New String() {"ExpMunicipio", "nvarchar(250)"},
        New String() {"ExpEstado", "nvarchar(250)"}, New String() {"ExpPais", "nvarchar(100)"}, New String() {"ExpCodigoPostal", "nvarchar(10)"}, New String() {"ClaveCliente", "nvarchar(50)"},
        New String() {"RFC", "nvarchar(20)"}, New String() {"NombreComercial", "nvarchar(250)"}, New String() {"RazonSocial", "nvarchar(250)"}, New String() {"Calle", "nvarchar(250)"},
        New String() {"NoExterior", "nvarchar(50)"}, New String() {"NoInterior", "nvarchar(50)"}, New String() {"Referencia", "nvarchar(250)"}, New String() {"Colonia", "nvarchar(250)"},
        New String() {"Localidad", "nvarchar(250)"}, New String() {"Municipio", "nvarchar(250)"}, New String() {"Estado", "nvarchar(250)"}, New String() {"Pais", "nvarchar(100)"},
        New String() {"CodigoPostal", "nvarchar(10)"}, New String() {"Email", "nvarchar(500)"}, New String() {"CondicionesPago", "nvarchar(250)"}, New String() {"MetododePago", "nvarchar(100)"},
        New String() {"FormadePago", "nvarchar(100)"}, New String() {"Moneda", "nvarchar(10)"}, New String() {"Paridad", "decimal(18,6)"}, New String() {"NoControl", "nvarchar(100)"},
        New String() {"NodeOrden", "nvarchar(100)"}, New String() {"MotivoDescuento", "nvarchar(250)"}, New String() {"Descuento", "decimal(18,6)"}, New String() {"numIVA", "decimal(18,6)"},
        New String() {"TOT_Importe", "decimal(18,6)"}, New String() {"TotalaPagar", "decimal(18,6)"}, New String() {"IVACalculado", "decimal(18,6)"}, New String() {"Observaciones", "nvarchar(1000)"},
        New String() {"Observaciones2", "nvarchar(1000)"}, New String() {"Observaciones3", "nvarchar(1000)"}, New String() {"Observaciones4", "nvarchar(1000)"}, New String() {"Observaciones9", "nvarchar(1000)"}, New String() {"Departamento", "nvarchar(250)"},
        New String() {"UUIDCFDIRelacionado", "nvarchar(1000)"}, New String() {"TipoRelacionCFDIRelacionado", "nvarchar(10)"},
        New String() {"IsGenerated", "int"}, New String() {"DesGenerado", "int"}, New String() {"UUID", "nvarchar(50)"}, New String() {"FolioSerie", "nvarchar(50)"}, New String() {"FolioNumber", "nvarchar(50)"},
        New String() {"ExtraNumerico7", "decimal(18,6)"}, New String() {"ExtraNumerico8", "decimal(18,6)"}, New String() {"ExtraNumerico9", "decimal(18,6)"},
        New String() {"IsCancelled", "int"}, New String() {"CancelledOn", "datetime"}, New String() {"IsCancelledonSAT", "int"}, New String() {"CancelledOnSAT", "datetime"},
        New String() {"FolioFiscalOrig", "nvarchar(50)"}, New String() {"SerieFolioFiscalOrig", "nvarchar(50)"}, New String() {"FechaFolioFiscalOrig", "datetime"},
        New String() {"MontoFolioFiscalOrig", "decimal(18,6)"}, New String() {"ComprobanteBookId", "int"}, New String() {"ComprobanteId", "int"}, New String() {"FechaTimbrado", "datetime"},
        New String() {"InvoiceDate", "datetime"}, New String() {"cxcFolioPoliza", "nvarchar(50)"}, New String() {"cxcFolioPolizaCanc", "nvarchar(50)"}, New String() {"FHAFacturaOriginalRefact", "datetime"},
        New String() {"UsoCFDI", "nvarchar(10)"}, New String() {"RegimenFiscalReceptor", "nvarchar(10)"}, New String() {"NumCtaPago", "nvarchar(50)"},
        New String() {"Observaciones5", "nvarchar(1000)"}, New String() {"ISHimporte", "decimal(18,6)"}, New String() {"ExtraNumerico1", "decimal(18,6)"},
        New String() {"ExtraNumerico2", "decimal(18,6)"}, New String() {"ExtraNumerico3", "decimal(18,6)"}, New String() {"PeriodicidadSAT", "nvarchar(10)"},
        New String() {"MesesSAT", "nvarchar(10)"}, New String() {"AnioSAT", "nvarchar(10)"}, New String() {"ExportacionSAT", "nvarchar(10)"},
        New String() {"Estatus", "nvarchar(100)"}, New String() {"Mostrar", "int"}, New String() {"fha_cambio", "datetime"},
        New String() {"Fecha", "datetime"}, New String() {"Descripcion", "nvarchar(1000)"}, New String() {"IdCliente", "int"}, New String() {"RefClienteRfc", "nvarchar(20)"}}

    ''' <summary>Los campos de encabezado de una operación como campos de plantilla (# número, @ fecha), los que lleva la del libro de la factura electrónica (HEC740007).</summary>
    Friend Shared Function CamposDePlantilla() As IEnumerable(Of String)
        ' Prefixes each header field name by its column type: "@" for datetime, "#" for int or any
        ' decimal, and nothing otherwise. For example, Paridad decimal(18,6) gives "#Paridad",
        ' InvoiceDate datetime gives "@InvoiceDate", and RFC nvarchar(20) gives "RFC".
        Return HeaderFields.Select(Function(f) If(f(1) = "datetime", "@", If(f(1) = "int" OrElse f(1).StartsWith("decimal"), "#", "")) & f(0))
    End Function

    ''' <summary>Agrega a la tabla de encabezado del libro las columnas de operación que le falten. Devuelve cuántas agregó.</summary>
    Private Function CheckFieldsHeader(ByVal BookName As String, ByVal TemplateId As Integer) As Integer
        ' Both the schema, looked up by book name, and the physical table name must resolve.
        ' Otherwise the method returns 0 and changes nothing.
        Dim schema As DataTable = CoreFoundation.eBook.EntityObjects.MOD_Funciones.GetHeaderTableSchema(BookName)
        Dim table As String = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(BookName)
        If schema Is Nothing OrElse String.IsNullOrEmpty(table) Then Return 0
        ' Fields are compared by name only. A column that exists with a different type counts as
        ' present and is left as it is.
        Dim missing As List(Of String()) = HeaderFields.Where(Function(f) Not schema.Columns.Contains(f(0))).ToList()
        If missing.Count = 0 Then Return 0
        ' Adds all missing columns in one ALTER TABLE, each as nullable, so existing rows get NULL
        ' in them. For example, with UUID and InvoiceDate missing, it runs "alter table T add
        ' [UUID] nvarchar(50) null, [InvoiceDate] datetime null".
        Execute(Me.ConnectionString, String.Format("alter table {0} add {1}", table, String.Join(", ", missing.Select(Function(f) String.Format("[{0}] {1} null", f(0), f(1))))))
        ' The count returned is the number of columns placed in that ALTER statement.
        Return missing.Count
    End Function

End Class
