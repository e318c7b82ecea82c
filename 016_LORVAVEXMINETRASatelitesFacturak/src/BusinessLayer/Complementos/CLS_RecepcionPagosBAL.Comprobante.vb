Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>
        ''' Resolves the table that holds the payments book (BookName2) in the system database. The
        ''' callers below treat an empty name as having no payments book, and return 0 or an empty
        ''' DataTable.
        ''' </summary>
        Private Function TablaPagos() As String
            Return HeaderTableName(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, DataLayer.Complementos.CLS_RecepcionPagosDAO.BookName2)
        End Function

        ''' <summary>El número (en el libro de pagos) del pago que generó el comprobante NumDoc del libro ComprobanteBookId; 0 si no hay.</summary>
        Public Function GetComplementoByNumDocP(ByVal NumDoc As Integer, ByVal ComprobanteBookId As Integer) As Object
            ' The table name has to be put into the SQL text with String.Format, while the two ids
            ' are passed as the @p0 and @p1 parameters.
            Dim tabla As String = TablaPagos()
            If String.IsNullOrEmpty(tabla) Then Return 0
            ' When several payment rows point to the same comprobante, min(NUM_DOC) picks the
            ' lowest-numbered one. Rows whose NUM_DOC is 0 or negative are skipped.
            Dim id As Object = Scalar(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString,
                                      String.Format("select min(NUM_DOC) from {0} where NUM_DOC > 0 and ComprobanteId = @p0 and ComprobanteBookId = @p1", tabla), NumDoc, ComprobanteBookId)
            ' An aggregate over no rows comes back as DBNull, so both Nothing and DBNull become 0.
            ' The returned Object always holds an Integer.
            Return If(id Is Nothing OrElse IsDBNull(id), 0, CInt(id))
        End Function

        ''' <summary>Los pagos (de la misma operación) del comprobante NumDoc del libro ComprobanteBookId.</summary>
        Public Function GetComplementoByNumDocMulti(ByVal NumDoc As Integer, ByVal ComprobanteBookId As Integer) As List(Of CLS_Pago)
            ' The payment number found by GetComplementoByNumDocP is the key the DAO's multi
            ' lookup takes. A result of 0 yields an empty list without a second query.
            Dim id As Integer = CInt(GetComplementoByNumDocP(NumDoc, ComprobanteBookId))
            Return If(id > 0, m_RecepcionPagosDAO.GetComplementoByNumDocmMulti(id), New List(Of CLS_Pago))
        End Function

        ''' <summary>Suprime el pago que generó el comprobante ID (de esa fecha de alta); 1 si lo suprimió.</summary>
        Public Function SuprimirPago(ByVal ID As Integer, ByVal Pregunta As Boolean, ByVal FechaAlta As Date) As Integer
            ' ID is the comprobante's document number, looked up as text together with its
            ' creation date. The payment is then found through the comprobante's book and removed
            ' by the two-argument overload.
            Dim comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobanteByNum_DocFecha(CStr(ID), FechaAlta)
            If comprobante Is Nothing Then Return 0
            Dim pago As Integer = CInt(GetComplementoByNumDocP(ID, comprobante.ComprobanteBookId))
            Return If(pago > 0, SuprimirPago(pago, Pregunta), 0)
        End Function

        ''' <summary>
        ''' Escribe en la carpeta el XML del comprobante del pago Id, con el Nombre dado (sin él, el de salida del comprobante).
        ''' Devuelve la ruta del archivo, o vacío si el pago no tiene comprobante con XML.
        ''' </summary>
        Public Function ExportToXML(ByVal Id As Integer, ByVal Path As String, ByVal Nombre As String, ByVal Extension As String) As String
            ' The name falls back in order: the given Nombre, then the comprobante's output file
            ' name, then series plus folio (series "P" and folio "15" give "P15"). The extension
            ' is appended only when the name does not already end with it, ignoring case, so
            ' "P15.XML" stays unchanged.
            Dim pago As CLS_Pago = GetComplementoByNumDoc(Id)
            If pago Is Nothing OrElse pago.ComprobanteId <= 0 Then Return String.Empty
            Dim comprobanteBAL As New CLS_ComprobanteBAL
            Dim comprobante As CLS_ComprobanteInfo = comprobanteBAL.GetComprobante(New CLS_ComprobanteInfo With {.Id = pago.ComprobanteId, .ComprobanteBookId = pago.ComprobanteBookId})
            If comprobante Is Nothing OrElse String.IsNullOrEmpty(comprobante.CFDXML) Then Return String.Empty
            If String.IsNullOrEmpty(Nombre) Then Nombre = comprobanteBAL.GetComprobanteOutputFileName(comprobante)
            If String.IsNullOrEmpty(Nombre) Then Nombre = String.Format("{0}{1}", comprobante.FolioSeries, comprobante.FolioNumber)
            If String.IsNullOrEmpty(Extension) Then Extension = ".xml"
            If Not Nombre.EndsWith(Extension, StringComparison.OrdinalIgnoreCase) Then Nombre &= Extension
            ' CreateDirectory does nothing when the folder exists. GetFileName drops any folder
            ' part of Nombre so the file lands inside Path, and UTF8Encoding(False) writes the XML
            ' without a byte-order mark.
            IO.Directory.CreateDirectory(Path)
            Dim archivo As String = IO.Path.Combine(Path, IO.Path.GetFileName(Nombre))
            IO.File.WriteAllText(archivo, comprobante.CFDXML, New Text.UTF8Encoding(False))
            Return archivo
        End Function

        ''' <summary>
        ''' Passing an empty name and extension makes ExportToXML apply its defaults: the
        ''' comprobante's output name and ".xml".
        ''' </summary>
        Public Function ExportToXMLRECPAG(ByVal Id As Integer, ByVal Path As String) As String
            Return ExportToXML(Id, Path, String.Empty, String.Empty)
        End Function

        Public Function ExportToXMLRECPAG2(ByVal Id As Integer, ByVal Path As String) As String
            Return ExportToXML(Id, Path, String.Empty, String.Empty)
        End Function

        ''' <summary>Los documentos pagados por los pagos de ese año y mes (fecha de pago), con los datos de su pago.</summary>
        Public Function GetRepSubPagosAnt(ByVal Anio As String, ByVal Mes As String) As DataTable
            ' Each related document is joined to its payment through d.OperacionId = p.NUM_DOC. If
            ' either table cannot be resolved, the result is a DataTable with no columns.
            Dim pagos As String = TablaPagos()
            Dim documentos As String = HeaderTableName(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, DataLayer.Complementos.CLS_RecepcionPagosDAO.BookName3)
            If String.IsNullOrEmpty(pagos) OrElse String.IsNullOrEmpty(documentos) Then Return New DataTable()
            Return QueryTable(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, String.Format(
                "select p.RFC, p.FechaPago, p.FormaDePagoP, p.MonedaP, p.Monto, p.NumOperacion, d.IdDocumento, d.Serie, d.Folio, d.MonedaDR, d.NumParcialidad, " &
                "d.ImpSaldoAnt, d.ImpPagado, d.ImpSaldoInsoluto from {0} p inner join {1} d on d.OperacionId = p.NUM_DOC " &
                "where p.NUM_DOC > 0 and d.NUM_DOC > 0 and p.FechaPago like @p0 order by p.NUM_DOC, d.NUM_DOC", pagos, documentos), Periodo(Anio, Mes))
        End Function

        ''' <summary>Los pagos de ese año y mes (fecha de pago).</summary>
        Public Function GetRepSubPagosAntRECPAG(ByVal Anio As String, ByVal Mes As String) As DataTable
            Dim pagos As String = TablaPagos()
            If String.IsNullOrEmpty(pagos) Then Return New DataTable()
            Return QueryTable(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, String.Format(
                "select NUM_DOC, RFC, FechaPago, FormaDePagoP, MonedaP, TipoCambioP, Monto, NumOperacion, CuentaPago, ComprobanteId, ComprobanteBookId " &
                "from {0} where NUM_DOC > 0 and FechaPago like @p0 order by NUM_DOC", pagos), Periodo(Anio, Mes))
        End Function

        ''' <summary>
        ''' Builds a LIKE prefix from the year and the zero-padded month. Mes "3" becomes "03", so
        ''' the pattern is the year followed by "-03%" and matches FechaPago values whose text
        ''' starts that way. CInt throws when Mes is not numeric.
        ''' </summary>
        Private Shared Function Periodo(ByVal Anio As String, ByVal Mes As String) As String
            Return String.Format("{0}-{1:00}%", Anio, CInt(Mes))
        End Function

        ''' <summary>
        ''' Cancela la póliza CxC de un pago del proceso alterno (2): una póliza nueva con los movimientos de la del folio dado,
        ''' cargos y abonos invertidos. Devuelve su folio, o vacío si la póliza no existe.
        ''' </summary>
        Public Function GenerarPolizaPagoCancela_SordoPrivirio(ByVal FolioPoliza As String) As String
            ' An empty folio or a missing ePoliza table returns an empty string before any query
            ' is run.
            Dim tabla As String = HeaderTableName(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, "ePoliza")
            If String.IsNullOrEmpty(tabla) OrElse String.IsNullOrEmpty(FolioPoliza) Then Return String.Empty
            Dim renglones As DataTable = QueryTable(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString,
                                                    String.Format("select * from {0} where NUM_DOC > 0 and FolioPoliza = @p0 order by NumMovimiento", tabla), FolioPoliza)
            If renglones.Rows.Count = 0 Then Return String.Empty
            Dim polizas As New CLS_PolizaBAL("ePoliza")
            ' The capture id is taken from the first movement only; Val turns non-numeric text
            ' into 0.
            Dim captura As Integer = CInt(Val(renglones.Rows(0)("IdCapturaContable").ToString()))
            ' The new folio is drawn for the current year and month under the same capture as the
            ' original.
            Dim folio As String = New CLS_PolicyBAL().GetNextFolio_Serie_AnioMesProceso(Today.Year, Today.Month, captura)
            Dim texto = Function(r As DataRow, c As String) r(c).ToString().Trim()
            Dim movimientos As New List(Of CLS_PolizaInfo)
            For Each r As DataRow In renglones.Rows
                ' Each movement is copied with Cargo and Credito swapped, so an original Cargo 100
                ' / Credito 0 becomes Cargo 0 / Credito 100. Movements are renumbered from 1 in
                ' the original order, dated today, and marked "C" and "CAN".
                movimientos.Add(New CLS_PolizaInfo With {
                    .IdCapturaContable = captura, .FolioPoliza = folio, .NumPoliza = texto(r, "NumPoliza"), .ReferPoliza = "C", .FechaPoliza = Today,
                    .AnioProceso = Today.Year, .MesProceso = Today.Month, .Estatus = "P", .EstatusDet = "0", .NumMovimiento = movimientos.Count + 1,
                    .FechaMovto = Now, .CveCtaContable = texto(r, "CveCtaContable"), .CveDepartamento = texto(r, "CveDepartamento"),
                    .Cargo = CDec(Val(texto(r, "Credito"))), .Credito = CDec(Val(texto(r, "Cargo"))), .CveBusqueda1 = "CAN",
                    .CveBusqueda2 = texto(r, "CveBusqueda2"), .NumReferencia = texto(r, "NumReferencia"), .SerieReferencia = texto(r, "SerieReferencia"), .ReferenciaMovto = texto(r, "ReferenciaMovto")})
            Next
            ' All reversed movements are saved in a single call under the new folio, and that
            ' folio is returned.
            polizas.Save(movimientos, Nothing)
            Return folio
        End Function

    End Class

End Namespace
