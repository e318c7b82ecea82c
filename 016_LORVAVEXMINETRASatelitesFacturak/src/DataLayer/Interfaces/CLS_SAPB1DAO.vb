' Copies sales invoices and credit notes from the SAPB1 source database into the FacturaEncabezado
' and FacturaDetalle tables of the interface database. It can also write a folio series and number
' back onto the source document. For each document, ImportInvoices and ImportCreditNotes first
' insert a header row and read back its new Id. They then insert all its lines under that Id in
' one batch, and finally store the VAT rate on the header. Each run only fetches documents whose
' docentry is above the highest NoDeControl already imported for that document type, so the
' interface table itself serves as the resume point. Both connection strings are held on the
' instance: the interface one must be set by the caller, while the source one is resolved on first
' use.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports System.Text
Imports System.Globalization


Namespace DataLayer.Interfaces
    Public Class CLS_SAPB1DAO


        ''' <summary>
        ''' Connection to the interface database. It is both the destination of the inserts and the
        ''' source of the resume point read before each import.
        ''' </summary>
        Public Property InterfaseConnString As String = ""
        ''' <summary>
        ''' Connection to the source documents. It is filled lazily by VerifySAPConnectionString
        ''' when empty, and a value assigned by the caller is kept as is.
        ''' </summary>
        Public Property SAPConnectionString As String

        ''' <summary>
        ''' Leaves InterfaseConnString as an empty string, so the property has to be assigned before
        ''' any import runs.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal InterfaseConnectionString As String)
            InterfaseConnString = InterfaseConnectionString
        End Sub

        ''' <summary>
        ''' Doubles single quotes so the text can sit inside a quoted SQL literal. Convert.ToString
        ''' turns Nothing and DBNull into an empty string rather than failing.
        ''' </summary>
        Private Shared Function SqlTexto(ByVal Valor As Object) As String
            Return Convert.ToString(Valor).Replace("'", "''")
        End Function

        ''' <summary>
        ''' Converts with the invariant culture, so only an integer's digits reach the statement
        ''' text. A non-numeric value throws before any statement is sent.
        ''' </summary>
        Private Shared Function SqlEntero(ByVal Valor As Object) As Long
            Return Convert.ToInt64(Valor, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Looks up the connection entry registered under "SAPB1" / "ImportInvoices" only while the
        ''' property is empty, so the lookup happens at most once per instance unless the property
        ''' is cleared.
        ''' </summary>
        Private Sub VerifySAPConnectionString()
            If String.IsNullOrEmpty(SAPConnectionString) Then
                Dim _DBConnDAO = New CLS_DatabaseConnection
                Dim _DBConnInfo = _DBConnDAO.GetEntityObject("SAPB1", "ImportInvoices")
                SAPConnectionString = _DBConnDAO.GetConnectionString(_DBConnInfo)
            End If
        End Sub

        ''' <summary>
        ''' Runs invoices before credit notes. An exception from ImportInvoices propagates out, so
        ''' credit notes are then not imported in that call.
        ''' </summary>
        Public Function ImportDocuments() As Integer
            ImportInvoices()
            ImportCreditNotes()
        End Function

        Public Function ImportInvoices() As Integer
            Try
                VerifySAPConnectionString()
                Dim SQL As String
                Dim _ExtraValue As Object
                ' convert(int, ...) makes the maximum numeric rather than textual, so '1000' ranks
                ' above '999'. MAX over no 'F' rows yields NULL.
                SQL = "Select max(convert(int, NoDeControl)) from FacturaEncabezado where TipoDocumento = 'F';"

                _ExtraValue = SqlHelper.ExecuteScalar(SQL, InterfaseConnString)

                ' When the resume value is missing, DBNull or non-numeric, no filter is added and
                ' every source invoice is fetched, as on a first run. With a stored maximum of
                ' 1500 the query ends in " where Enc.docentry > 1500". The left joins keep
                ' invoices that have no series, payment group or contact, leaving those columns
                ' null.
                SQL = String.Format("Select Enc.*, Serie.SeriesName, FormaPago.PymntGroup, Contactos.E_MailL " &
                                    "from oinv Enc left outer join nnm1 Serie on (Enc.Series = Serie.Series) " &
                                    "left outer join octg FormaPago on (Enc.GroupNum = FormaPago.GroupNum) " &
                                    "left outer join ocpr Contactos on (Enc.cntctcode = Contactos.cntctcode) {0}",
                                    IIf(_ExtraValue IsNot Nothing AndAlso Not IsDBNull(_ExtraValue) AndAlso IsNumeric(_ExtraValue), $" where Enc.docentry > {_ExtraValue}", ""))
                Dim _dt = SqlHelper.ExecuteDatatable(SQL, SAPConnectionString)
                If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                    ' Each document has its own Try, so a failure on one is reported and the loop
                    ' moves on to the next document.
                    For Each dr As DataRow In _dt.Rows
                        Try
                            Dim SqlComando As New StringBuilder
                            Dim SQLInsert As String =
             "INSERT INTO [FacturaEncabezado] ([TipoDocumento],[NoFacturaFolio],[Serie],[ClaveSucursal],[Fecha],[FormaDePago],[CondicionesDePago],[MetodoDePago],[MotivoDeDescuento],[Moneda],[TipoDeCambio],[NoDeControl],[NoDeOrden],[NoDeRemision],[ReceptorClave],[ReceptorRFC],[ReceptorNombreComercial], [ReceptorRazonSocial],[ReceptorCalle],[ReceptorNoExterior],[ReceptorNoInterior],[ReceptorReferencia],[ReceptorColonia],[ReceptorLocalidad],[ReceptorMunicipio],[ReceptorEstado],[ReceptorPais],[ReceptorCodigoPostal],[ReceptorEmail],[ReceptorEntregarANombre],[ReceptorEntregarARazonSocial],[ReceptorEntregarADireccion],[ReceptorEntregarAEstado],[Subtotal],[DescuentoPorcentaje],[DescuentoImporte],[IvaRetenido],[IsrRetenido],[IvaPorcentaje],[IvaImporte],[TotalFactura],[Estatus],[Observaciones1],[Observaciones2],[Observaciones3],[Observaciones4],[Observaciones5],[ExtraNumerico1],[ExtraNumerico2],[ExtraNumerico3],[ExtraNumerico4],[ExtraNumerico5],[FacturakProcesado],[FacturakFolio],[FacturakSerie],[FacturakSerieFolio],[FacturakXml],[ERPProcesado]) "
                            With SqlComando
                                .AppendLine(SQLInsert)
                                .AppendLine(" VALUES (")
                                ' Type 'F' marks an invoice. NoFacturaFolio and ClaveSucursal get
                                ' fixed values rather than source data.
                                .Append($"'{"F"}','{0}','{SqlTexto(dr("SERIESNAME"))}',") '[TipoDocumento],[NoFacturaFolio],[Serie]
                                ' The date is written as month/day/year text and left for the
                                ' database to convert into the Fecha column.
                                .Append($"'{1}','{Format(dr("DOCDATE"), "MM/dd/yyyy")}','{"PAGO EN UNA SOLA EXHIBICIÓN"}',") '[ClaveSucursal],[Fecha],[FormaDePago]
                                ' Mid keeps at most the first 50 characters of the trimmed
                                ' COMMENTS. For example, a 70-character comment is cut to
                                ' characters 1 through 50.
                                .Append($"'{SqlTexto(dr("PYMNTGROUP").ToString.Trim)}','{SqlTexto(dr("PEYMETHOD"))}','{SqlTexto(Mid(dr("COMMENTS").ToString.Trim, 1, 50))}',") '[CondicionesDePago],[MetodoDePago],[MotivoDeDescuento]
                                .Append($"'{IIf(dr("DOCCUR").ToString.Trim = "MXP", "MXN", "")}','{dr("DOCRATE")}','{dr("DOCENTRY")}',") 'Moneda,[TipoDeCambio],[NoDeControl]
                                .Append($"'{0}','{0}','{SqlTexto(dr("CARDCODE"))}',") '[NoDeOrden],[NoDeRemision],[ReceptorClave]
                                .Append($"'{SqlTexto(dr("LICTRADNUM"))}','{SqlTexto(dr("CARDNAME").ToString.Trim)}','{SqlTexto(dr("CARDNAME"))}',") '[ReceptorRFC],[ReceptorNombreComercial], [ReceptorRazonSocial]
                                .Append($"'{SqlTexto(dr("ADDRESS").ToString.Trim)}',") '[ReceptorCalle]
                                ' The address detail columns receive fixed placeholders ("0" or
                                ' "."), since only the street comes from the source row.
                                .Append($"'{"0"}','{"0"}','{"."}',") 'ReceptorNoExterior, ReceptorNoInterior, [ReceptorReferencia]
                                .Append($"'{"."}','{"."}','{"."}',") '[ReceptorColonia],[ReceptorLocalidad],[ReceptorMunicipio]
                                .Append($"'{"."}','{"."}','{"0"}',") '[ReceptorEstado],[ReceptorPais],[ReceptorCodigoPostal]
                                ' The email comes from the joined contact. An invoice without a
                                ' contact gives DBNull, and ToString turns that into an empty
                                ' string.
                                .Append($"'{SqlTexto(dr("E_MailL").ToString.Trim)}','{"."}','{"."}',") '[ReceptorEmail],[ReceptorEntregarANombre],[ReceptorEntregarARazonSocial]
                                ' Subtotal is rebuilt as total minus VAT plus document discount.
                                ' For example, DOCTOTAL 1102, VATSUM 152 and DISCSUM 50 give 1000.
                                .Append($"'{"."}','{"."}','{dr("DOCTOTAL") - dr("VATSUM") + dr("DISCSUM")}',") 'Subtotal
                                .Append($"'{dr("DISCPRCNT")}','{dr("DISCSUM")}','{0}',") '[DescuentoPorcentaje],[DescuentoImporte],[IvaRetenido]
                                ' IvaPorcentaje starts as 0 here and is only overwritten by the
                                ' update after the lines are inserted.
                                .Append($"'{0}','{0}','{dr("VATSUM")}',") '[IsrRetenido],[IvaPorcentaje],[IvaImporte],
                                .Append($"'{dr("DOCTOTAL")}','{""}','{""}',") '[TotalFactura],[Estatus],[Observaciones1]
                                .Append($"'{""}','{""}','{""}',") '[Observaciones2],[Observaciones3],[Observaciones4],
                                .Append($"'{""}','{0}','{0}',") ' [Observaciones5],[ExtraNumerico1],[ExtraNumerico2]
                                .Append($"'{0}','{0}','{0}',") ' [ExtraNumerico3],[ExtraNumerico4],[ExtraNumerico5]
                                ' The Facturak* and ERPProcesado columns start at zero or empty
                                ' for every imported header.
                                .Append($"'{0}','{0}','{""}',") ' [FacturakProcesado],[FacturakFolio],[FacturakSerie],
                                .Append($"'{""}','{""}','{0}'") ' [FacturakSerieFolio],[FacturakXml],[ERPProcesado]
                                .Append(");")
                                .AppendLine("SELECT @@identity as Id;")
                            End With

                            Dim _IdEncabezado = CInt(SqlHelper.ExecuteScalar(SqlComando.ToString, InterfaseConnString))
                            ' Lines are read by the header's DOCENTRY, the same key stored in
                            ' NoDeControl.
                            SQL = $"select * from inv1 where DOCENTRY = {dr("DOCENTRY")}"
                            Dim _dt2 = SqlHelper.ExecuteDatatable(SQL, SAPConnectionString)
                            ' If a document has no lines, its header stays in place with
                            ' IvaPorcentaje 0. Its NoDeControl still advances the resume point, so
                            ' the next run does not fetch it again.
                            If _dt2 IsNot Nothing AndAlso _dt2.Rows.Count > 0 Then
                                Dim IvaTotal As Decimal = 0
                                Dim ivaPorcentaje As Decimal = 0
                                SqlComando = New StringBuilder
                                SQLInsert =
           "INSERT INTO [FacturaDetalle] ([IDEncabezado],[NoPartida],[Cantidad],[Unidad],[NoIdentificacion],[Codigo],[Descripcion],[ValorUnitario],[DescuentoPorcentaje],[DescuentoImporte],[IvaPorcentaje],[IvaImporte],[Importe],[Observacion])"
                                For Each _dr As DataRow In _dt2.Rows
                                    With SqlComando
                                        Dim _IvaPorcentaje As Decimal = 0
                                        Dim _IvaImporte As Decimal = 0
                                        Dim _Importe As Decimal = 0
                                        ' A null VAT rate or line total counts as 0, which makes
                                        ' that line's VAT amount 0.
                                        If Not IsDBNull(_dr("VATPRCNT")) Then
                                            _IvaPorcentaje = CDec(_dr("VATPRCNT"))
                                        End If
                                        If Not IsDBNull(_dr("LINETOTAL")) Then
                                            _Importe = CDec(_dr("LINETOTAL"))
                                        End If
                                        ' Line VAT is rate times line total over 100. For example,
                                        ' 16 and 250 give 40.
                                        _IvaImporte = (_IvaPorcentaje * _Importe) / 100

                                        IvaTotal += _IvaImporte
                                        ' Each line overwrites the rate, so the value that reaches
                                        ' the header is the rate of the last line read.
                                        ivaPorcentaje = _IvaPorcentaje

                                        .AppendLine(SQLInsert)
                                        .AppendLine(" VALUES (")
                                        .Append($"'{_IdEncabezado}','{_dr("LINENUM")}','{_dr("QUANTITY")}',") '[IDEncabezado],[NoPartida],[Cantidad],
                                        .Append($"'{SqlTexto(_dr("USEBASEUN"))}','{SqlTexto(_dr("ITEMCODE"))}','{SqlTexto(_dr("ITEMCODE"))}',") '[Unidad],[NoIdentificacion],[Codigo],
                                        .Append($"'{SqlTexto(_dr("DSCRIPTION"))}','{_dr("PRICE")}','{_dr("DISCPRCNT")}',") '[Descripcion],[ValorUnitario],[DescuentoPorcentaje]
                                        .Append($"'{0}','{_IvaPorcentaje}','{_IvaImporte}',") ' [DescuentoImporte],[IvaPorcentaje],[IvaImporte]
                                        .Append($"'{_Importe}','{""}'") ' [Importe],[Observacion]
                                        .Append($")")
                                    End With
                                Next
                                SqlHelper.ExecuteScalar(SqlComando.ToString, InterfaseConnString)
                                'Actualizar el porcentaje de Iva de la Factura Encabezado.
                                SQL = $"update FacturaEncabezado set IvaPorcentaje = '{ivaPorcentaje}' where id = {_IdEncabezado};"
                                SqlHelper.ExecuteScalar(SQL, InterfaseConnString)
                            End If
                        Catch ex As Exception
                            ' The error text goes to SetNewMensaje and is not rethrown. A header
                            ' inserted before the failure remains, and its NoDeControl counts
                            ' toward the next run's starting point.
                            SetNewMensaje($"Error en importación: {ex.Message}")
                        End Try
                    Next
                End If

            Catch ex As Exception
                ' Failures outside the per-document loop, such as the resume query or the document
                ' fetch, are prefixed with the class and method name, printed, and rethrown as a
                ' new Exception.
                Dim _Mensaje As String = $"CLS_SAPB1DAO.ImportInvoices: {ex.Message}"
                Console.WriteLine(_Mensaje)
                Throw New Exception(_Mensaje)
            End Try
        End Function

        ''' <summary>
        ''' Works the same way as ImportInvoices, but reads credit-note headers and lines and tags
        ''' rows with type 'CR'. It also differs in how the receiver name, address and email are
        ''' filled.
        ''' </summary>
        Public Function ImportCreditNotes() As Integer
            Try
                VerifySAPConnectionString()
                Dim SQL As String
                Dim _ExtraValue As Object
                ' The resume point is tracked per type, so credit notes and invoices advance
                ' independently even though they share FacturaEncabezado.
                SQL = "Select max(convert(int, NoDeControl)) from FacturaEncabezado where TipoDocumento = 'CR';"

                _ExtraValue = SqlHelper.ExecuteScalar(SQL, InterfaseConnString)

                ' Unlike the invoice query, this has no contact join, so no email column is read
                ' from the source.
                SQL = String.Format("Select Enc.*, Serie.SeriesName, FormaPago.PymntGroup from orin Enc left outer join nnm1 Serie on (Enc.Series = Serie.Series) left outer join octg FormaPago on (Enc.GroupNum = FormaPago.GroupNum) {0}",
                                    IIf(_ExtraValue IsNot Nothing AndAlso Not IsDBNull(_ExtraValue) AndAlso IsNumeric(_ExtraValue), $" where Enc.docentry > {_ExtraValue}", ""))
                Dim _dt = SqlHelper.ExecuteDatatable(SQL, SAPConnectionString)
                If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                    For Each dr As DataRow In _dt.Rows
                        Try
                            Dim SqlComando As New StringBuilder
                            Dim SQLInsert As String =
             "INSERT INTO [FacturaEncabezado] ([TipoDocumento],[NoFacturaFolio],[Serie],[ClaveSucursal],[Fecha],[FormaDePago],[CondicionesDePago],[MetodoDePago],[MotivoDeDescuento],[Moneda],[TipoDeCambio],[NoDeControl],[NoDeOrden],[NoDeRemision],[ReceptorClave],[ReceptorRFC],[ReceptorNombreComercial], [ReceptorRazonSocial],[ReceptorCalle],[ReceptorNoExterior],[ReceptorNoInterior],[ReceptorReferencia],[ReceptorColonia],[ReceptorLocalidad],[ReceptorMunicipio],[ReceptorEstado],[ReceptorPais],[ReceptorCodigoPostal],[ReceptorEmail],[ReceptorEntregarANombre],[ReceptorEntregarARazonSocial],[ReceptorEntregarADireccion],[ReceptorEntregarAEstado],[Subtotal],[DescuentoPorcentaje],[DescuentoImporte],[IvaRetenido],[IsrRetenido],[IvaPorcentaje],[IvaImporte],[TotalFactura],[Estatus],[Observaciones1],[Observaciones2],[Observaciones3],[Observaciones4],[Observaciones5],[ExtraNumerico1],[ExtraNumerico2],[ExtraNumerico3],[ExtraNumerico4],[ExtraNumerico5],[FacturakProcesado],[FacturakFolio],[FacturakSerie],[FacturakSerieFolio],[FacturakXml],[ERPProcesado]) "
                            With SqlComando
                                .AppendLine(SQLInsert)
                                .AppendLine(" VALUES (")
                                .Append($"'{"CR"}','{0}','{SqlTexto(dr("SERIESNAME"))}',") '[TipoDocumento],[NoFacturaFolio],[Serie]
                                .Append($"'{1}','{Format(dr("DOCDATE"), "MM/dd/yyyy")}','{"PAGO EN UNA SOLA EXHIBICIÓN"}',") '[ClaveSucursal],[Fecha],[FormaDePago]
                                .Append($"'{SqlTexto(dr("PYMNTGROUP").ToString.Trim)}','{SqlTexto(dr("PEYMETHOD"))}','{SqlTexto(Mid(dr("COMMENTS").ToString.Trim, 1, 50))}',") '[CondicionesDePago],[MetodoDePago],[MotivoDeDescuento]
                                .Append($"'{IIf(dr("DOCCUR").ToString.Trim = "MXP", "MXN", "")}','{dr("DOCRATE")}','{dr("DOCENTRY")}',") 'Moneda,[TipoDeCambio],[NoDeControl]
                                .Append($"'{0}','{0}','{SqlTexto(dr("CARDCODE"))}',") '[NoDeOrden],[NoDeRemision],[ReceptorClave]
                                ' Here CARDNAME and, on the next line, ADDRESS are written
                                ' untrimmed, whereas the invoice import trims them.
                                .Append($"'{SqlTexto(dr("LICTRADNUM"))}','{SqlTexto(dr("CARDNAME"))}','{SqlTexto(dr("CARDNAME"))}',") '[ReceptorRFC],[ReceptorNombreComercial], [ReceptorRazonSocial]
                                .Append($"'{SqlTexto(dr("ADDRESS"))}',") '[ReceptorCalle]
                                .Append($"'{"0"}','{"0"}','{"."}',") 'ReceptorNoExterior, ReceptorNoInterior, [ReceptorReferencia]
                                .Append($"'{"."}','{"."}','{"."}',") '[ReceptorColonia],[ReceptorLocalidad],[ReceptorMunicipio]
                                .Append($"'{"."}','{"."}','{"0"}',") '[ReceptorEstado],[ReceptorPais],[ReceptorCodigoPostal]
                                ' Every credit note gets the same fixed email literal instead of a
                                ' value from the source row.
                                .Append($"'{"facturacion@correo.example"}','{"."}','{"."}',") '[ReceptorEmail],[ReceptorEntregarANombre],[ReceptorEntregarARazonSocial]
                                ' Subtotal uses the same formula as invoices: total minus VAT plus
                                ' discount.
                                .Append($"'{"."}','{"."}','{dr("DOCTOTAL") - dr("VATSUM") + dr("DISCSUM")}',") 'Subtotal
                                .Append($"'{dr("DISCPRCNT")}','{dr("DISCSUM")}','{0}',") '[DescuentoPorcentaje],[DescuentoImporte],[IvaRetenido]
                                .Append($"'{0}','{0}','{dr("VATSUM")}',") '[IsrRetenido],[IvaPorcentaje],[IvaImporte],
                                .Append($"'{dr("DOCTOTAL")}','{""}','{""}',") '[TotalFactura],[Estatus],[Observaciones1]
                                .Append($"'{""}','{""}','{""}',") '[Observaciones2],[Observaciones3],[Observaciones4],
                                .Append($"'{""}','{0}','{0}',") ' [Observaciones5],[ExtraNumerico1],[ExtraNumerico2]
                                .Append($"'{0}','{0}','{0}',") ' [ExtraNumerico3],[ExtraNumerico4],[ExtraNumerico5]
                                .Append($"'{0}','{0}','{""}',") ' [FacturakProcesado],[FacturakFolio],[FacturakSerie],
                                .Append($"'{""}','{""}','{0}'") ' [FacturakSerieFolio],[FacturakXml],[ERPProcesado]
                                .Append(");")
                                .AppendLine("SELECT @@identity as Id;")
                            End With

                            ' Reads back the new header Id, which the credit-note lines below are
                            ' inserted under.
                            Dim _IdEncabezado = CInt(SqlHelper.ExecuteScalar(SqlComando.ToString, InterfaseConnString))
                            SQL = $"select * from rin1 where DOCENTRY = {dr("DOCENTRY")}"
                            Dim _dt2 = SqlHelper.ExecuteDatatable(SQL, SAPConnectionString)
                            If _dt2 IsNot Nothing AndAlso _dt2.Rows.Count > 0 Then
                                Dim IvaTotal As Decimal = 0
                                Dim ivaPorcentaje As Decimal = 0
                                SqlComando = New StringBuilder
                                SQLInsert =
                                "INSERT INTO [FacturaDetalle] ([IDEncabezado],[NoPartida],[Cantidad],[Unidad],[NoIdentificacion],[Codigo],[Descripcion],[ValorUnitario],[DescuentoPorcentaje],[DescuentoImporte],[IvaPorcentaje],[IvaImporte],[Importe],[Observacion])"
                                For Each _dr As DataRow In _dt2.Rows
                                    With SqlComando
                                        Dim _IvaPorcentaje As Decimal = 0
                                        Dim _IvaImporte As Decimal = 0
                                        Dim _Importe As Decimal = 0
                                        If Not IsDBNull(_dr("VATPRCNT")) Then
                                            _IvaPorcentaje = CDec(_dr("VATPRCNT"))
                                        End If
                                        If Not IsDBNull(_dr("LINETOTAL")) Then
                                            _Importe = CDec(_dr("LINETOTAL"))
                                        End If
                                        ' Line VAT is computed as for invoices; for example, 16
                                        ' percent of 250 is 40.
                                        _IvaImporte = (_IvaPorcentaje * _Importe) / 100

                                        IvaTotal += _IvaImporte
                                        ivaPorcentaje = _IvaPorcentaje

                                        .AppendLine(SQLInsert)
                                        .AppendLine(" VALUES (")
                                        .Append($"'{_IdEncabezado}','{_dr("LINENUM")}','{_dr("QUANTITY")}',") '[IDEncabezado],[NoPartida],[Cantidad],
                                        .Append($"'{SqlTexto(_dr("USEBASEUN"))}','{SqlTexto(_dr("ITEMCODE"))}','{SqlTexto(_dr("ITEMCODE"))}',") '[Unidad],[NoIdentificacion],[Codigo],
                                        .Append($"'{SqlTexto(_dr("DSCRIPTION"))}','{_dr("PRICE")}','{_dr("DISCPRCNT")}',") '[Descripcion],[ValorUnitario],[DescuentoPorcentaje]
                                        .Append($"'{0}','{_IvaPorcentaje}','{_IvaImporte}',") ' [DescuentoImporte],[IvaPorcentaje],[IvaImporte]
                                        .Append($"'{_Importe}','{""}'") ' [Importe],[Observacion]
                                        .Append($")")
                                    End With
                                Next
                                ' All lines of the credit note are inserted in one call, followed
                                ' by the header rate update.
                                SqlHelper.ExecuteScalar(SqlComando.ToString, InterfaseConnString)
                                'Actualizar el porcentaje de Iva de la Factura Encabezado.
                                SQL = $"update FacturaEncabezado set IvaPorcentaje = '{ivaPorcentaje}' where id = {_IdEncabezado};"
                                SqlHelper.ExecuteScalar(SQL, InterfaseConnString)
                            End If
                        Catch ex As Exception
                            ' A failure on one credit note is reported and the loop continues with
                            ' the next one.
                            SetNewMensaje($"Error en importación: {ex.Message}")
                        End Try
                    Next
                End If

            Catch ex As Exception
                ' Prefixed with the class and method name, printed, and rethrown as a new
                ' Exception.
                Dim _Mensaje As String = $"CLS_SAPB1DAO.ImportCreditNotes: {ex.Message}"
                Console.WriteLine(_Mensaje)
                Throw New Exception(_Mensaje)
            End Try
        End Function

        ''' <summary>
        ''' Writes the folio series and number back onto the source document whose docEntry equals
        ''' the operation's NumeroControl.
        ''' </summary>
        Public Function ExecuteFeedBackProcess(ByVal GenericSQLOperation As CLS_InterfaseGenericOperationInfo, ByVal Comprobante As CLS_ComprobanteInfo) As Integer
            Try
                VerifySAPConnectionString()
                Dim _TableName = ""
                ' Only TypeCFD.Ingreso targets the invoice table; every other type updates the
                ' credit-note table.
                If GenericSQLOperation.TipoComprobante.TipoCfd = TypeCFD.Ingreso Then
                    _TableName = "oinv"
                Else
                    _TableName = "orin"
                End If
                ' The series is quote-escaped and the number forced to an integer. The invariant
                ' culture keeps the number free of locale separators.
                Dim SqlComando As New StringBuilder(String.Format(CultureInfo.InvariantCulture, "update {0} set foliopref = '{1}', folionum = {2} ", _TableName, SqlTexto(Comprobante.FolioSeries), SqlEntero(Comprobante.FolioNumber)))
                'Where
                SqlComando.Append(String.Format(CultureInfo.InvariantCulture, "where docEntry = {0}", SqlEntero(GenericSQLOperation.NumeroControl)))
                SqlHelper.ExecuteNonQuery(SqlComando.ToString, SAPConnectionString)
            Catch ex As Exception
                ' The message is prefixed with "FeedBackProcess" rather than the method's full
                ' name, printed, and rethrown as a new Exception.
                Dim _Mensaje As String = $"CLS_SAPB1DAO.FeedBackProcess: {ex.Message}"
                Console.WriteLine(_Mensaje)
                Throw New Exception(_Mensaje)
            End Try
        End Function


    End Class


End Namespace
