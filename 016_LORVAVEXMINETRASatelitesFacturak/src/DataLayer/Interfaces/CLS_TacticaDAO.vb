' Copies invoices from the source database reached through TacticaConnectionString into the
' FacturaEncabezado and FacturaDetalle tables of the database reached through InterfaseConnString.
' ImportDocuments drives the whole run. It resolves the source connection string if needed, reads
' the highest control number already imported, and passes it to QueryEncabezado to fetch only
' newer headers. For each header it inserts a row, captures the new identity, fetches that
' invoice's lines with QueryDetalle and inserts them under that identity. InterfaseConnString must
' be set before ImportDocuments is called.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer.Interfaces
''' <summary>
''' An instance keeps only its two connection strings, so one instance can run ImportDocuments
''' repeatedly and reuses the source string it resolved the first time.
''' </summary>
Public Class CLS_TacticaDAO
    ''' <summary>
    ''' Destination connection, used for the watermark query and for every header and detail insert.
    ''' </summary>
    Public Property InterfaseConnString As String = ""
    ''' <summary>
    ''' Source connection for the header and detail queries. When it is left null or empty,
    ''' VerifyTacticaConnectionString fills it on the next import; a value set beforehand is used as
    ''' is.
    ''' </summary>
    Public Property TacticaConnectionString As String

    ''' <summary>
    ''' With this constructor, InterfaseConnString has to be assigned through the property before
    ''' ImportDocuments runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal InterfaseConnectionString As String)
        MyBase.New()

        Me.InterfaseConnString = InterfaseConnectionString
    End Sub

    ''' <summary>
    ''' Repeats the lookup on each call only while the property is still null or empty, so a
    ''' caller-supplied string is never replaced.
    ''' </summary>
    Private Sub VerifyTacticaConnectionString()
        If String.IsNullOrEmpty(Me.TacticaConnectionString) Then
            Dim DatabaseConnectionBL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DatabaseConnection
            Dim DatabaseConnectionInfo As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo

            ' The stored connection entry is selected by the pair "Tactica" and "ImportInvoices".
            DatabaseConnectionInfo = DatabaseConnectionBL.GetEntityObject("Tactica", "ImportInvoices")

            Me.TacticaConnectionString = DatabaseConnectionBL.GetConnectionString(DatabaseConnectionInfo)
        End If
    End Sub

    Public Function SQLTactica() As Integer
    End Function
    ''' <summary>
    ''' Builds, but does not run, the header query. Each alias it produces is read by name in
    ''' ImportDocuments, so renaming an alias here without changing the matching RowHeader lookup
    ''' makes that lookup fail for every invoice. LastFolio is written straight into the filter, so
    ''' with LastFolio 120 the query returns invoices with ID 121 and up, in ascending ID order.
    ''' </summary>
    Public Function QueryEncabezado(LastFolio As Integer) As String
        Dim sql As New System.Text.StringBuilder
        ' Tipo 0, 1 and 2 become F, CR and CA, the same codes the watermark query filters on. Any
        ' other Tipo gives NULL, which ToString turns into an empty TipoDocumento, and such rows
        ' are then ignored by the watermark.
        sql.AppendFormat("select facturas.RECID, case facturas.Tipo when 0 then 'F' ")
        sql.AppendFormat("when 1 then 'CR' when 2 then 'CA' end as TipoDocumento, -- TipoDocumento {0}", vbCrLf)
        ' Maps branch numbers to one-letter series. A number that passes the 1001–1020 filter but
        ' is not listed here, such as 1004, gives NULL and is stored as an empty Serie.
        sql.AppendFormat("case Talonarios.NroSucursal when 1001 then 'B' when 1002 then 'H' when 1003 then 'O' ")
        sql.AppendFormat("when 1005 then 'L' when 1008 then 'P' when 1009 then 'J' when 1010 then 'M' when 1011 then 'T' end as Serie, -- Serie {0}", vbCrLf)
        sql.AppendFormat("1 as Sucursal, -- Sucursal {0}", vbCrLf)
        ' Fecha is the server time when the query runs, not a stored invoice date. ImportDocuments
        ' later formats it as MM/dd/yyyy, which drops the time part.
        sql.AppendFormat("getdate() as Fecha, -- Fecha {0}", vbCrLf)
        sql.AppendFormat("'Pago en una sola Exhibicion' as FormaDePago, {0}", vbCrLf)
        ' CondicionPago and MetodoPago both come from the same column.
        sql.AppendFormat("comercial.CondicionesPago as CondicionPago, {0}", vbCrLf)
        sql.AppendFormat("comercial.CondicionesPago as MetodoPago, {0}", vbCrLf)
        sql.AppendFormat("'' as MotivoDeDescuento, {0}", vbCrLf)
        sql.AppendFormat("moneda.Moneda as Moneda, {0}", vbCrLf)
        sql.AppendFormat("1 as TipoCambio, {0}", vbCrLf)
        ' facturas.ID leaves here as NoControl and is stored in NoDeControl, which is the column
        ' the watermark reads back. That link is what makes each run start after the last imported
        ' ID.
        sql.AppendFormat("facturas.ID as NoControl, {0}", vbCrLf)
        sql.AppendFormat("facturas.NroOrden as NoDeOrden, {0}", vbCrLf)
        sql.AppendFormat("0 as NoRemision, {0}", vbCrLf)
        sql.AppendFormat("fiscalCliente.NroCliente as ClaveCliente, {0}", vbCrLf)
        sql.AppendFormat("fiscalCliente.NroImpuesto1 as RFC, {0}", vbCrLf)
        sql.AppendFormat("empresas.Empresa as NombreComercial, {0}", vbCrLf)
        sql.AppendFormat("fiscalCliente.RazonSocial as RazonSocial, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Calle as Calle, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Numero as NoExterior, {0}", vbCrLf)
        sql.AppendFormat("'' as NoInterior, {0}", vbCrLf)
        sql.AppendFormat("'' as Referencia, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Localidad as Colonia, {0}", vbCrLf)
        sql.AppendFormat("'' as Localidad, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Ciudad as Municipio, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Provincia as Estado, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Pais as Pais, {0}", vbCrLf)
        sql.AppendFormat("direcciones.CP as CodigoPostal, {0}", vbCrLf)
        sql.AppendFormat("direccionescorreo.Direccion as Email, {0}", vbCrLf)
        sql.AppendFormat("contactos.Nombre + ' ' + contactos.Apellido as EntregarANombre, {0}", vbCrLf)
        sql.AppendFormat("fiscalCliente.RazonSocial as EntregarARazonSocial, {0}", vbCrLf)
        sql.AppendFormat("comercial.DireccionEntrega as EntregarADireccion, {0}", vbCrLf)
        sql.AppendFormat("direcciones.Provincia as EntregarAEstado, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturas.Subtotal,0) as Subtotal, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturas.Descuento,0) as DescuentoPorcentaje, {0}", vbCrLf)
        ' The discount amount is derived from the stored percentage. For example, a subtotal of
        ' 1000 with Descuento 5 gives 1000 * 5 / 100 = 50.
        sql.AppendFormat("isnull(facturas.subtotal,0) * isnull(facturas.descuento,0) / 100 as DescuentoImporte, {0}", vbCrLf)
        sql.AppendFormat("0 as IVARetenido, {0}", vbCrLf)
        sql.AppendFormat("0 as ISRRetenido, {0}", vbCrLf)
        sql.AppendFormat("0 as ISHPorcentaje, {0}", vbCrLf)
        sql.AppendFormat("0 as ISHImporte, {0}", vbCrLf)
        ' The percentage is a fixed 16, while the amount is the stored Impuesto value, so the two
        ' are not checked against each other.
        sql.AppendFormat("16 as IVAPorcentaje, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturas.Impuesto,0) as IVAImporte, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturas.Total,0) as TotalFactura, {0}", vbCrLf)
        ' Estado 6 yields 'C'; every other state yields an empty Estatus.
        sql.AppendFormat("case facturas.Estado when 6 then 'C' else '' end as Estatus, {0}", vbCrLf)
        ' Comes from the salesperson's contact, reached through usuarios and contactos2. Under SQL
        ' Server's default null handling, a missing first or last name makes the whole value NULL,
        ' which is then stored as empty.
        sql.AppendFormat("contactos2.nombre + ' ' + contactos2.apellido as Observaciones1, {0}", vbCrLf)
        sql.AppendFormat("'' as Observaciones2, {0}", vbCrLf)
        sql.AppendFormat("'' as Observaciones3, {0}", vbCrLf)
        sql.AppendFormat("'' as Observaciones4, {0}", vbCrLf)
        sql.AppendFormat("'' as Observaciones5,{0}", vbCrLf)
        sql.AppendFormat("0 as ExtraNumerico1, {0}", vbCrLf)
        sql.AppendFormat("0 as ExtraNumerico2, {0}", vbCrLf)
        sql.AppendFormat("0 as ExtraNumerico3, {0}", vbCrLf)
        sql.AppendFormat("0 as ExtraNumerico4, {0}", vbCrLf)
        sql.AppendFormat("0 as ExtraNumerico5, {0}", vbCrLf)
        ' EsEditable is 1 only when the RFC equals one of the three literal spellings listed,
        ' written without separators, with dashes or with spaces. Any other RFC, or none, gives 0.
        sql.AppendFormat("case fiscalCliente.NroImpuesto1 when 'ABC010101AB1' then 1 ")
        sql.AppendFormat("when 'ABC-010101-AB1' then 1 when 'ABC 010101 AB1' then 1 else 0 end as EsEditable from facturas Facturas {0}", vbCrLf)
        ' Left joins keep an invoice even when related rows are missing. However, the WHERE test
        ' on Talonarios.NroSucursal removes invoices without a talonario, because NULL fails the
        ' BETWEEN test.
        sql.AppendFormat("left outer join talonarios Talonarios on (Facturas.IDTalonario = Talonarios.RecID){0}", vbCrLf)
        sql.AppendFormat("left outer join moneda on (Facturas.NroMoneda = moneda.Numero){0}", vbCrLf)
        ' An invoice with more than one matching comercial row appears once per match, and each of
        ' those rows is inserted as a separate header.
        sql.AppendFormat("left outer join comercial on (Facturas.RecID = comercial.IDRef){0}", vbCrLf)
        sql.AppendFormat("left outer join fiscal fiscalCliente on (Facturas.IDFiscal = fiscalCliente.RecID){0}", vbCrLf)
        sql.AppendFormat("left outer join contactos on (facturas.IDRef = contactos.IDContacto){0}", vbCrLf)
        sql.AppendFormat("left outer join direcciones on (fiscalCliente.IDDireccion = direcciones.RecID){0}", vbCrLf)
        sql.AppendFormat("left outer join direccionescorreo on (fiscalCliente.IDCorreo = direccionescorreo.RecID){0}", vbCrLf)
        sql.AppendFormat("left outer join pedidos on (facturas.IDPedido = pedidos.RecID){0}", vbCrLf)
        ' empresas is reached through contactos, so NombreComercial is NULL whenever
        ' facturas.IDRef matches no contact.
        sql.AppendFormat("left outer join empresas on (contactos.IDEmpresa = empresas.idempresa){0}", vbCrLf)
        sql.AppendFormat("left outer join usuarios on (facturas.idusuariovendedor = usuarios.recid){0}", vbCrLf)
        sql.AppendFormat("left outer join contactos as contactos2 on (usuarios.idcontacto = contactos2.idcontacto){0}", vbCrLf)
        ' The strict greater-than means the invoice at the watermark itself is not read again.
        sql.AppendFormat("where Talonarios.NroSucursal between 1001 and 1020 and facturas.id > {0} {1}", LastFolio, vbCrLf)
        sql.AppendFormat("order by facturas.ID {0}", vbCrLf)
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Builds the line-item query for one source invoice. RECID is passed through sqlEscape and
    ''' compared as a quoted string against IDFactura, and rows come back in NroItem order.
    ''' </summary>
    Public Function QueryDetalle(RECID As String) As String
        Dim sql As New System.Text.StringBuilder
        sql.AppendFormat("select facturasitems.NroItem as NoPartida, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturasitems.Cantidad,0) as Cantidad, {0}", vbCrLf)
        sql.AppendFormat("facturasitems.Unidad as Unidad, {0}", vbCrLf)
        sql.AppendFormat("facturasitems.Codigo as NoIdentificacion, {0}", vbCrLf)
        sql.AppendFormat("'' as Codigo, {0}", vbCrLf)
        sql.AppendFormat("facturasitems.Descripcion as Descripcion, {0}", vbCrLf)
        ' The unit price is taken from one of six price columns chosen by NroMoneda. A NULL
        ' NroMoneda (treated as 0), or any value outside 1–6, leaves ValorUnitario,
        ' DescuentoImporte, IVAImporte and Importe all NULL.
        sql.AppendFormat("case isnull(facturasitems.NroMoneda,0) when 1 then isnull(facturasitems.ImporteUnitario1,0) when 2 then isnull(facturasitems.ImporteUnitario2,0) ")
        sql.AppendFormat("when 3 then isnull(facturasitems.ImporteUnitario3,0) when 4 then isnull(facturasitems.ImporteUnitario4,0) ")
        sql.AppendFormat("when 5 then isnull(facturasitems.ImporteUnitario5,0) when 6 then isnull(facturasitems.ImporteUnitario6,0) end as ValorUnitario, {0}", vbCrLf)
        sql.AppendFormat("isnull(facturasitems.Descuento,0) as DescuentoPorcentaje, {0}", vbCrLf)
        ' For example, with NroMoneda 2, ImporteUnitario2 50, Cantidad 3 and Descuento 10, the
        ' result is (50 * 3) * 10 / 100 = 15.
        sql.AppendFormat("case isnull(facturasitems.NroMoneda,0) when 1 then (isnull(facturasitems.ImporteUnitario1,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 ")
        sql.AppendFormat("when 2 then (isnull(facturasitems.ImporteUnitario2,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 ")
        sql.AppendFormat("when 3 then (isnull(facturasitems.ImporteUnitario3,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 ")
        sql.AppendFormat("when 4 then (isnull(facturasitems.ImporteUnitario4,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 ")
        sql.AppendFormat("when 5 then (isnull(facturasitems.ImporteUnitario5,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 ")
        sql.AppendFormat("when 6 then (isnull(facturasitems.ImporteUnitario6,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Descuento,0) / 100 end as DescuentoImporte, {0} ", vbCrLf)
        ' Unlike the header's fixed 16, the line percentage comes from each item's own Impuesto.
        sql.AppendFormat("isnull(facturasitems.Impuesto,0) as IVAPorcentaje, {0} ", vbCrLf)
        ' Tax is charged on the gross amount before discount. With the same example and Impuesto
        ' 16, the result is 150 * 16 / 100 = 24, not 135 * 16 / 100.
        sql.AppendFormat("case isnull(facturasitems.NroMoneda,0) when 1 then (isnull(facturasitems.ImporteUnitario1,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 ")
        sql.AppendFormat("when 2 then (isnull(facturasitems.ImporteUnitario2,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 ")
        sql.AppendFormat("when 3 then (isnull(facturasitems.ImporteUnitario3,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 ")
        sql.AppendFormat("when 4 then (isnull(facturasitems.ImporteUnitario4,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 ")
        sql.AppendFormat("when 5 then (isnull(facturasitems.ImporteUnitario5,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 ")
        sql.AppendFormat("when 6 then (isnull(facturasitems.ImporteUnitario6,0) * isnull(facturasitems.Cantidad,0)) * isnull(facturasitems.Impuesto,0) / 100 end as IVAImporte, {0}", vbCrLf)
        ' Importe is the gross quantity times price, with no discount subtracted; in the same
        ' example it is 150.
        sql.AppendFormat("case isnull(facturasitems.NroMoneda,0) when 1 then (isnull(facturasitems.ImporteUnitario1,0) * isnull(facturasitems.Cantidad,0)) ")
        sql.AppendFormat("when 2 then (isnull(facturasitems.ImporteUnitario2,0) * isnull(facturasitems.Cantidad,0)) ")
        sql.AppendFormat("when 3 then (isnull(facturasitems.ImporteUnitario3,0) * isnull(facturasitems.Cantidad,0)) ")
        sql.AppendFormat("when 4 then (isnull(facturasitems.ImporteUnitario4,0) * isnull(facturasitems.Cantidad,0)) ")
        sql.AppendFormat("when 5 then (isnull(facturasitems.ImporteUnitario5,0) * isnull(facturasitems.Cantidad,0)) ")
        sql.AppendFormat("when 6 then (isnull(facturasitems.ImporteUnitario6,0) * isnull(facturasitems.Cantidad,0)) end as Importe,{0}", vbCrLf)
        sql.AppendFormat("'' as NoSerie, {0}", vbCrLf)
        sql.AppendFormat("'' as Pedimento, {0}", vbCrLf)
        sql.AppendFormat("'' as FhaPedimento, {0}", vbCrLf)
        sql.AppendFormat("'' as Aduana, {0}", vbCrLf)
        sql.AppendFormat("facturasitems.Notas as Observacion {0}", vbCrLf)
        sql.AppendFormat("from facturasitems {0}", vbCrLf)
        sql.AppendFormat("where facturasitems.IDFactura = '{0}' {1}", PROCNASA.Funciones.sqlEscape(RECID), vbCrLf)
        sql.AppendFormat("order by facturasitems.IDFactura, facturasitems.NroItem {0}", vbCrLf)
        Return sql.ToString
    End Function
    Public Function ImportDocuments() As Integer
        Try
            ' Must run before either source query; otherwise TacticaConnectionString could still
            ' be empty.
            VerifyTacticaConnectionString()
            ' The watermark is the highest NoDeControl among 'F', 'CR' and 'CA' rows already in the
            ' interface database. Every such value must convert to int or the whole import stops here. With
            ' none imported yet it is 0, so every invoice is read.
            Dim sql As String = "Select isnull(max(convert(int, NoDeControl)),0) from FacturaEncabezado where TipoDocumento in ('F', 'CR', 'CA');"
            ' Reads from the interface database. The value is converted to Integer when it is
            ' passed to QueryEncabezado.
            Dim LastFolio = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, InterfaseConnString)
            sql = QueryEncabezado(LastFolio)
            ' All new headers are loaded into memory at once before any insert begins.
            Dim DTHeader As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, Me.TacticaConnectionString)
            ' Nothing or an empty table means there is nothing new, and the method finishes
            ' without writing.
            If DTHeader IsNot Nothing AndAlso DTHeader.Rows.Count > 0 Then
                For Each RowHeader As DataRow In DTHeader.Rows
                    ' Each invoice has its own handler, so a failure is reported and the loop
                    ' moves on to the next invoice. A header already inserted before a detail
                    ' failure stays in place.
                    Try
                        Dim strSQL As New Text.StringBuilder
                        Dim strCommand As String
                        ' Lists 59 columns, and the appends below produce exactly 59 quoted values
                        ' in the same order. Adding or moving a column means changing both in
                        ' step.
                        strCommand = "INSERT INTO [FacturaEncabezado] ([TipoDocumento],[NoFacturaFolio],[Serie],[ClaveSucursal],[Fecha],[FormaDePago],[CondicionesDePago],[MetodoDePago],[MotivoDeDescuento],[Moneda],[TipoDeCambio],[NoDeControl],[NoDeOrden],[NoDeRemision],[ReceptorClave],[ReceptorRFC],[ReceptorNombreComercial], [ReceptorRazonSocial],[ReceptorCalle],[ReceptorNoExterior],[ReceptorNoInterior],[ReceptorReferencia],[ReceptorColonia],[ReceptorLocalidad],[ReceptorMunicipio],[ReceptorEstado],[ReceptorPais],[ReceptorCodigoPostal],[ReceptorEmail],[ReceptorEntregarANombre],[ReceptorEntregarARazonSocial],[ReceptorEntregarADireccion],[ReceptorEntregarAEstado],[Subtotal],[DescuentoPorcentaje],[DescuentoImporte],[IvaRetenido],[IsrRetenido],[IvaPorcentaje],[IvaImporte],[TotalFactura],[Estatus],[Observaciones1],[Observaciones2],[Observaciones3],[Observaciones4],[Observaciones5],[ExtraNumerico1],[ExtraNumerico2],[ExtraNumerico3],[ExtraNumerico4],[ExtraNumerico5], [EsEditable],[FacturakProcesado],[FacturakFolio],[FacturakSerie],[FacturakSerieFolio],[FacturakXml],[ERPProcesado]) "
                        With strSQL
                            .AppendLine(strCommand)
                            .AppendLine(" VALUES (")
                            ' NoFacturaFolio is always stored as 0.
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("TipoDocumento").ToString.Trim), 0, PROCNASA.Funciones.sqlEscape(RowHeader("Serie").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", RowHeader("Sucursal"), Format(RowHeader("Fecha"), "MM/dd/yyyy"), PROCNASA.Funciones.sqlEscape(RowHeader("FormaDePago").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("CondicionPago").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("MetodoPago").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("MotivoDeDescuento").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Moneda").ToString.Trim), RowHeader("TipoCambio"), PROCNASA.Funciones.sqlEscape(RowHeader("NoControl").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("NoDeOrden").ToString), RowHeader("NoRemision"), PROCNASA.Funciones.sqlEscape(RowHeader("ClaveCliente").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("RFC").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("NombreComercial").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("RazonSocial").ToString.Trim)))
                            .Append(String.Format("'{0}',", PROCNASA.Funciones.sqlEscape(RowHeader("Calle").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("NoExterior").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("NoInterior").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Referencia").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Colonia").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Localidad").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Municipio").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Estado").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Pais").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("CodigoPostal").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Email").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("EntregarANombre").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("EntregarARazonSocial").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("EntregarADireccion").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("EntregarAEstado").ToString.Trim), RowHeader("Subtotal")))
                            .Append(String.Format("'{0}','{1}','{2}',", RowHeader("DescuentoPorcentaje"), RowHeader("DescuentoImporte"), RowHeader("IVARetenido")))
                            .Append(String.Format("'{0}','{1}','{2}',", RowHeader("ISRRetenido"), RowHeader("IVAPorcentaje"), RowHeader("IVAImporte")))
                            .Append(String.Format("'{0}','{1}','{2}',", RowHeader("TotalFactura"), RowHeader("Estatus").ToString.Trim, PROCNASA.Funciones.sqlEscape(RowHeader("Observaciones1").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Observaciones2").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Observaciones3").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowHeader("Observaciones4").ToString.Trim)))
                            .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowHeader("Observaciones5").ToString.Trim), RowHeader("ExtraNumerico1"), RowHeader("ExtraNumerico2")))
                            .Append(String.Format("'{0}','{1}','{2}',", RowHeader("ExtraNumerico3"), RowHeader("ExtraNumerico4"), RowHeader("ExtraNumerico5")))
                            .Append(String.Format("'{0}',", RowHeader("EsEditable")))
                            ' The last six columns, FacturakProcesado through ERPProcesado, start
                            ' as 0, 0, '', '', '' and 0 for every imported header.
                            .Append(String.Format("'{0}','{1}','{2}',", 0, 0, ""))
                            .Append(String.Format("'{0}','{1}','{2}'", "", "", 0))
                            .Append(");")
                            ' Sent in the same batch as the insert, so the scalar that
                            ' ExecuteScalar returns is the identity value just generated for the
                            ' new header row in this session.
                            .AppendLine("SELECT @@identity as Id;")
                        End With

                        ' This key becomes IDEncabezado for every detail row of the invoice.
                        Dim IDFactura As Integer = SqlHelper.ExecuteScalar(strSQL.ToString, Me.InterfaseConnString)
                        ' Details are matched on the source RECID, not on the control number.
                        sql = QueryDetalle(RowHeader("RECID").ToString)
                        Dim DTDetails As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql, Me.TacticaConnectionString)
                        ' An invoice with no items keeps its header with no detail rows.
                        If DTDetails IsNot Nothing AndAlso DTDetails.Rows.Count > 0 Then
                            strSQL = New Text.StringBuilder()
                            strCommand = "INSERT INTO [FacturaDetalle] ([IDEncabezado],[NoPartida],[Cantidad],[Unidad],[NoIdentificacion],[Codigo],[Descripcion],[ValorUnitario],[DescuentoPorcentaje],[DescuentoImporte],[IvaPorcentaje],[IvaImporte],[Importe],[Observacion])"

                            ' All detail INSERT statements are concatenated into one batch, each
                            ' repeating the column list, and are sent together in a single call.
                            For Each RowDetail As DataRow In DTDetails.Rows
                                With strSQL
                                    .AppendLine(strCommand)
                                    .AppendLine(" VALUES (")
                                    ' Fourteen values, matching the fourteen columns of the detail
                                    ' INSERT in the same order.
                                    .Append(String.Format("'{0}','{1}','{2}',", IDFactura, RowDetail("NoPartida"), RowDetail("Cantidad")))
                                    .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowDetail("Unidad").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowDetail("NoIdentificacion").ToString.Trim), PROCNASA.Funciones.sqlEscape(RowDetail("Codigo").ToString.Trim)))
                                    .Append(String.Format("'{0}','{1}','{2}',", PROCNASA.Funciones.sqlEscape(RowDetail("Descripcion").ToString.Trim), RowDetail("ValorUnitario"), RowDetail("DescuentoPorcentaje")))
                                    .Append(String.Format("'{0}','{1}','{2}',", RowDetail("DescuentoImporte"), RowDetail("IVAPorcentaje"), RowDetail("IVAImporte")))
                                    .Append(String.Format("'{0}','{1}'", RowDetail("Importe"), PROCNASA.Funciones.sqlEscape(RowDetail("Observacion").ToString.Trim)))
                                    .Append(")")
                                End With
                            Next

                            ' Used only to execute the batch; its return value is ignored.
                            SqlHelper.ExecuteScalar(strSQL.ToString, Me.InterfaseConnString)
                        End If
                    Catch ex As Exception
                        ' Reports the failed invoice through the shared message sink and continues
                        ' with the next row.
                        MOD_Interfase.SetNewMensaje($"Error en importación: {ex.Message}")
                    End Try
                Next
            End If
        Catch ex As Exception
            ' Failures outside the per-invoice loop stop the whole import. These include the
            ' connection lookup, the watermark read and the header query. The message is written
            ' to the console and rethrown inside a new exception that carries only the message
            ' text.
            Dim ErrorMessage As String = $"CLS_SAPB1DAO.ImportCreditNotes: {ex.Message}"
            Console.WriteLine(ErrorMessage)
            Throw New Exception(ErrorMessage)
        End Try
    End Function
End Class
End Namespace
