' Looks up one header row in a book's header table and maps it into an operation object, or checks
' whether a UUID is already recorded there. Each method first asks CLS_MAESTRA, built on this
' object's connection string, for the header table name that belongs to the book id. It then
' builds SQL text with single quotes doubled, runs it through the base class ExecuteDatatable and
' reads only the first row. The two lookups share the same column mapping and differ only in their
' WHERE filter. Both return Nothing when nothing matches. Any exception is rethrown to the caller.
Imports CFDILib.v3._3
Imports MinetraLogic
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Partial Public Class CLS_OperacionDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Finds the header whose observaciones column equals OperacionInfo.Observaciones1, considering
    ''' only rows with num_doc &gt; 0. If several rows match, the first row the query returns is
    ''' used.
    ''' </summary>
    Public Function GetOperacionBySerieFolio(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As CLS_OperacionInfo
        Dim sqlcom As String
        Dim dataTable As DataTable
        Dim dataRow As DataRow
        Dim OperacionInfoTemp As CLS_OperacionInfo = Nothing
        Try
            Dim Maestra As New CLS_MAESTRA With {.ConnectionString = MyBase.ConnectionString}
            ' The table name depends on the book id, so one method serves every book's header
            ' table; the name is placed straight into the SQL text, unquoted.
            Dim TableName = Maestra.GetHeaderTableName(SerieInfo.BookId)

            ' Doubling single quotes keeps the value inside its SQL literal, e.g. Observaciones1 =
            ' O'Brien becomes observaciones='O''Brien'.
            sqlcom = String.Format("select * from {0} where (num_doc>0)and(observaciones='{1}')", _
                                   TableName,
                                   Replace(OperacionInfo.Observaciones1, "'", "''"))
            dataTable = MyBase.ExecuteDatatable(sqlcom, Nothing, Nothing)
            If Not dataTable Is Nothing Then
                If dataTable.Rows.Count > 0 Then
                    dataRow = dataTable.Rows(0)
                    ' The nested ExpedidoEn, Receptor and Receptor.DomicilioFical objects are
                    ' assigned without being created here, so they must already exist after
                    ' construction or these lines throw NullReferenceException.
                    OperacionInfoTemp = New CLS_OperacionInfo
                    ' num_doc and fha_alta are converted without a DBNull guard, unlike the
                    ' amounts below. A NULL fha_alta makes CDate throw, and that exception goes
                    ' out through the Catch. num_doc cannot be NULL here because the filter
                    ' num_doc > 0 excludes NULLs.
                    OperacionInfoTemp.Id = CInt(dataRow("num_doc"))
                    OperacionInfoTemp.FechaFactura = CDate(dataRow("fha_alta"))
                    ' Text columns go through ToString, so a DBNull value becomes an empty string
                    ' rather than Nothing.
                    OperacionInfoTemp.FormaPago = dataRow("FormaDePago").ToString
                    OperacionInfoTemp.CondicionesPago = dataRow("CondicionesPago").ToString
                    OperacionInfoTemp.MotivoDescuento = dataRow("MotivoDescuento").ToString
                    OperacionInfoTemp.MetodoPago = dataRow("MetodoDePago").ToString
                    OperacionInfoTemp.ExpedidoEn.Nombre = dataRow("ExpedidoEn").ToString
                    OperacionInfoTemp.ExpedidoEn.Calle = dataRow("ExpCalle").ToString
                    OperacionInfoTemp.ExpedidoEn.NoExterior = dataRow("ExpNoExterior").ToString
                    OperacionInfoTemp.ExpedidoEn.NoInterior = dataRow("ExpNoInterior").ToString
                    OperacionInfoTemp.ExpedidoEn.Referencia = dataRow("ExpReferencia").ToString
                    OperacionInfoTemp.ExpedidoEn.Colonia = dataRow("ExpColonia").ToString
                    OperacionInfoTemp.ExpedidoEn.Localidad = dataRow("ExpLocalidad").ToString
                    OperacionInfoTemp.ExpedidoEn.Municipio = dataRow("ExpMunicipio").ToString
                    OperacionInfoTemp.ExpedidoEn.Estado = dataRow("ExpEstado").ToString
                    OperacionInfoTemp.ExpedidoEn.Pais = dataRow("ExpPais").ToString
                    OperacionInfoTemp.ExpedidoEn.CodigoPostal = dataRow("ExpCodigoPostal").ToString

                    OperacionInfoTemp.Receptor.ClaveCliente = dataRow("ClaveCliente").ToString
                    OperacionInfoTemp.Receptor.Rfc = dataRow("RFC").ToString
                    OperacionInfoTemp.Receptor.NombreComercial = dataRow("NombreComercial").ToString
                    OperacionInfoTemp.Receptor.RazonSocial = dataRow("RazonSocial").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Calle = dataRow("Calle").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.noExterior = dataRow("noExterior").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.noInterior = dataRow("noInterior").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Referencia = dataRow("Referencia").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Colonia = dataRow("Colonia").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Localidad = dataRow("Localidad").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Municipio = dataRow("Municipio").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Estado = dataRow("Estado").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Pais = dataRow("Pais").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.CodigoPostal = dataRow("CodigoPostal").ToString
                    ' Email is the only text field that is trimmed.
                    OperacionInfoTemp.Receptor.Email = dataRow("Email").ToString.Trim

                    ' Amounts fall back to 0 when the column is NULL. For example, TOT_importe
                    ' DBNull makes IIf yield 0, and CDec gives Subtotal = 0D. IIf evaluates both
                    ' branches, which is harmless here because each branch only reads the row.
                    OperacionInfoTemp.Subtotal = CDec(IIf(Not IsDBNull(dataRow("TOT_importe")), dataRow("TOT_importe"), 0))
                    OperacionInfoTemp.DescuentoImporte = CDec(IIf(Not IsDBNull(dataRow("Descuento")), dataRow("Descuento"), 0))
                    OperacionInfoTemp.TasaIva = CDec(IIf(Not IsDBNull(dataRow("numIVA")), dataRow("numIVA"), 0))
                    OperacionInfoTemp.TotalIva = CDec(IIf(Not IsDBNull(dataRow("IvaCalculado")), dataRow("IvaCalculado"), 0))
                    OperacionInfoTemp.TotalImporte = CDec(IIf(Not IsDBNull(dataRow("TotalAPagar")), dataRow("TotalAPagar"), 0))
                    ' A NULL IsGenerated is read as False, i.e. not generated.
                    OperacionInfoTemp.IsGenerated = CBool(IIf(Not IsDBNull(dataRow("IsGenerated")), dataRow("IsGenerated"), False))
                    ' FolioSerie comes from the SerieInfo argument, not from the row.
                    OperacionInfoTemp.FolioSerie = SerieInfo.Serie

                End If
            End If

            ' Still Nothing when ExecuteDatatable returned Nothing or no row matched, so callers
            ' must test for Nothing.
            Return OperacionInfoTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Function



    ''' <summary>
    ''' Same mapping as GetOperacionBySerieFolio, but it selects by serie and folio number. Any
    ''' change to the column mapping has to be made in both methods.
    ''' </summary>
    Public Function GetOperacionBySerieFolioOper(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As CLS_OperacionInfo
        Dim sqlcom As String
        Dim dataTable As DataTable
        Dim dataRow As DataRow
        Dim OperacionInfoTemp As CLS_OperacionInfo = Nothing
        Try
            Dim Maestra As New CLS_MAESTRA With {.ConnectionString = MyBase.ConnectionString}
            Dim TableName = Maestra.GetHeaderTableName(SerieInfo.BookId)

            ' ISNULL turns a NULL FolioSerie into '', so an empty FolioSerie from the caller also
            ' matches rows whose FolioSerie is NULL. FolioSerie.ToString requires
            ' OperacionInfo.FolioSerie to be non-Nothing. FolioNumber is compared as a quoted
            ' string literal.
            sqlcom = String.Format("select * from {0} where (num_doc>0) and (ISNULL(FolioSerie, '')='{1}') and (FolioNumber='{2}') ",
                                   TableName, Replace(OperacionInfo.FolioSerie.ToString(), "'", "''"), Replace(OperacionInfo.FolioNumber, "'", "''"))

            dataTable = MyBase.ExecuteDatatable(sqlcom, Nothing, Nothing)
            If Not dataTable Is Nothing Then
                If dataTable.Rows.Count > 0 Then
                    dataRow = dataTable.Rows(0)
                    OperacionInfoTemp = New CLS_OperacionInfo
                    ' num_doc is safe from NULL because of the num_doc > 0 filter, but a NULL
                    ' fha_alta on the next line still throws.
                    OperacionInfoTemp.Id = CInt(dataRow("num_doc"))
                    OperacionInfoTemp.FechaFactura = CDate(dataRow("fha_alta"))
                    OperacionInfoTemp.FormaPago = dataRow("FormaDePago").ToString
                    OperacionInfoTemp.CondicionesPago = dataRow("CondicionesPago").ToString
                    OperacionInfoTemp.MotivoDescuento = dataRow("MotivoDescuento").ToString
                    OperacionInfoTemp.MetodoPago = dataRow("MetodoDePago").ToString
                    OperacionInfoTemp.ExpedidoEn.Nombre = dataRow("ExpedidoEn").ToString
                    OperacionInfoTemp.ExpedidoEn.Calle = dataRow("ExpCalle").ToString
                    OperacionInfoTemp.ExpedidoEn.NoExterior = dataRow("ExpNoExterior").ToString
                    OperacionInfoTemp.ExpedidoEn.NoInterior = dataRow("ExpNoInterior").ToString
                    OperacionInfoTemp.ExpedidoEn.Referencia = dataRow("ExpReferencia").ToString
                    OperacionInfoTemp.ExpedidoEn.Colonia = dataRow("ExpColonia").ToString
                    OperacionInfoTemp.ExpedidoEn.Localidad = dataRow("ExpLocalidad").ToString
                    OperacionInfoTemp.ExpedidoEn.Municipio = dataRow("ExpMunicipio").ToString
                    OperacionInfoTemp.ExpedidoEn.Estado = dataRow("ExpEstado").ToString
                    OperacionInfoTemp.ExpedidoEn.Pais = dataRow("ExpPais").ToString
                    OperacionInfoTemp.ExpedidoEn.CodigoPostal = dataRow("ExpCodigoPostal").ToString

                    OperacionInfoTemp.Receptor.ClaveCliente = dataRow("ClaveCliente").ToString
                    OperacionInfoTemp.Receptor.Rfc = dataRow("RFC").ToString
                    OperacionInfoTemp.Receptor.NombreComercial = dataRow("NombreComercial").ToString
                    OperacionInfoTemp.Receptor.RazonSocial = dataRow("RazonSocial").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Calle = dataRow("Calle").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.noExterior = dataRow("noExterior").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.noInterior = dataRow("noInterior").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Referencia = dataRow("Referencia").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Colonia = dataRow("Colonia").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Localidad = dataRow("Localidad").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Municipio = dataRow("Municipio").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Estado = dataRow("Estado").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.Pais = dataRow("Pais").ToString
                    OperacionInfoTemp.Receptor.DomicilioFical.CodigoPostal = dataRow("CodigoPostal").ToString
                    ' Email is trimmed here too, unlike the other text fields.
                    OperacionInfoTemp.Receptor.Email = dataRow("Email").ToString.Trim

                    ' NULL amounts become 0 exactly as in GetOperacionBySerieFolio.
                    OperacionInfoTemp.Subtotal = CDec(IIf(Not IsDBNull(dataRow("TOT_importe")), dataRow("TOT_importe"), 0))
                    OperacionInfoTemp.DescuentoImporte = CDec(IIf(Not IsDBNull(dataRow("Descuento")), dataRow("Descuento"), 0))
                    OperacionInfoTemp.TasaIva = CDec(IIf(Not IsDBNull(dataRow("numIVA")), dataRow("numIVA"), 0))
                    OperacionInfoTemp.TotalIva = CDec(IIf(Not IsDBNull(dataRow("IvaCalculado")), dataRow("IvaCalculado"), 0))
                    OperacionInfoTemp.TotalImporte = CDec(IIf(Not IsDBNull(dataRow("TotalAPagar")), dataRow("TotalAPagar"), 0))
                    OperacionInfoTemp.IsGenerated = CBool(IIf(Not IsDBNull(dataRow("IsGenerated")), dataRow("IsGenerated"), False))
                    ' The returned FolioSerie is SerieInfo.Serie. It can differ from the
                    ' OperacionInfo.FolioSerie used in the filter, e.g. an empty filter value
                    ' matching a NULL column.
                    OperacionInfoTemp.FolioSerie = SerieInfo.Serie

                End If
            End If

            ' Nothing means no header row has that serie and folio number in the book's table.
            Return OperacionInfoTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns True when no header row with num_doc &gt; 0 in the book's table carries this UUID,
    ''' and False when at least one does.
    ''' </summary>
    Public Function ValidarUUIDEnTMP(ByVal uUID As String, ByVal SerieBookId As Integer) As Boolean
        ' Starts at False, so only a successful query with zero rows turns the answer to True.
        Dim Respuesta As Boolean = False
        Dim sqlCommand As New System.Text.StringBuilder
        Try
            Dim AlmacenDal As New CLS_MAESTRA With {.ConnectionString = MyBase.ConnectionString}
            Dim tabla As String = AlmacenDal.GetHeaderTableName(SerieBookId)
            ' The column name is passed as a fixed format argument, and the UUID value has its
            ' quotes doubled like the lookups do.
            sqlCommand.AppendFormat("select * from {0} where num_doc > 0 and {1} = '{2}' ", tabla, "UUID", Replace(uUID, "'", "''"))
            Dim dt As DataTable = ExecuteDatatable(sqlCommand.ToString, Nothing, Nothing)
            ' Unlike the lookups there is no Nothing check on dt, so a Nothing result raises an
            ' exception here instead of returning True or False.
            If dt.Rows.Count = 0 Then
                Respuesta = True
            End If
        Catch ex As Exception
            ' A failed lookup reaches the caller as its own error, not as an already-saved receipt.
            Throw ex
        End Try
        ' Reached only when no exception was thrown; errors never produce a False result.
        Return Respuesta
    End Function

End Class
