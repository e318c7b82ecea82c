' Maps an operation record (issuer address, receiver data, payment terms, totals, tax breakdowns,
' delivery target and line items) to and from the CoreFoundation.eBOOK storage of one series book.
' Insert and Update flatten a CLS_OperacionInfo into a header list of named field values, plus one
' field list per Detalle item. Each then hands both lists to the book's insert or update function,
' keyed by SerieInfo.BookId. GetOperacionBySerieFolio works the other way: it resolves the book's
' header table, selects the row whose observaciones column equals the operation's first
' observation text, and rebuilds a partial CLS_OperacionInfo from it. The methods keep no state
' between calls; the ConnectionString and ExecuteDatatable members are all they share.
Namespace DataLayer.Soldenia
    ''' <summary>
    ''' Overrides CLS_OperacionDAO's Insert and Update with a fixed column layout. The field names
    ''' written here must match the header and detail columns of the target book, because the read
    ''' method looks up many of the same names.
    ''' </summary>
    Public Class CLS_SoldeniaOperacionDAO
        Inherits CLS_OperacionDAO

        ''' <summary>
        ''' Does no setup; each method gets what it needs from its arguments or from the
        ''' ConnectionString and ExecuteDatatable members.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns InsertinBook's result unchanged. All lists are built before that single call, so
        ''' if building fails this method writes nothing. For example, a Nothing ExpedidoEn,
        ''' Receptor or EntregarA raises an error while the header is read.
        ''' </summary>
        Public Overrides Function Insert(SerieInfo As CLS_SerieInfo, OperacionInfo As CLS_OperacionInfo) As Integer
            ' The header is a flat list of name/value pairs. Text fields use the two-argument
            ' CLS_FieldValues form; amounts and rates are tagged decimal_data, and the agent key
            ' is tagged string_data.
            Dim lstheader As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
            With OperacionInfo
                ' Issuer block: each column with the Exp prefix takes one field of ExpedidoEn, and
                ' the plain ExpedidoEn column takes its Nombre.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpedidoEn", .ExpedidoEn.Nombre))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpCalle", .ExpedidoEn.Calle))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpNoExterior", .ExpedidoEn.NoExterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpNoInterior", .ExpedidoEn.NoInterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpReferencia", .ExpedidoEn.Referencia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpColonia", .ExpedidoEn.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpLocalidad", .ExpedidoEn.Localidad))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpMunicipio", .ExpedidoEn.Municipio))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpEstado", .ExpedidoEn.Estado))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpPais", .ExpedidoEn.Pais))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpCodigoPostal", .ExpedidoEn.CodigoPostal))

                ' Receiver block: columns without a prefix belong to the receiver. The Referencia
                ' column takes ClaveCliente rather than an address field, and
                ' GetOperacionBySerieFolio later reads that column into DomicilioFical.Referencia.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("RFC", .Receptor.Rfc))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NombreComercial", .Receptor.NombreComercial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("RazonSocial", .Receptor.RazonSocial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Calle", .Receptor.DomicilioFical.Calle))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NoExterior", .Receptor.DomicilioFical.NoExterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NoInterior", .Receptor.DomicilioFical.NoInterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Referencia", .Receptor.ClaveCliente))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Colonia", .Receptor.DomicilioFical.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Localidad", .Receptor.DomicilioFical.Localidad))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Municipio", .Receptor.DomicilioFical.Municipio))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Estado", .Receptor.DomicilioFical.Estado))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Pais", .Receptor.DomicilioFical.Pais))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CodigoPostal", .Receptor.DomicilioFical.CodigoPostal))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Email", .Receptor.Email))

                ' Payment terms are stored exactly as the caller set them; they are not checked
                ' against any list here.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CondicionesPago", .CondicionesPago))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MetododePago", .MetodoPago))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FormadePago", .FormaPago))

                ' Currency is fixed to MXN for every operation; no CLS_OperacionInfo property is
                ' read for it.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Moneda", "MXN"))

                ' NumeroOrden is stored under the NodeOrden column name.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NodeOrden", .NumeroOrden))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MotivoDescuento", .MotivoDescuento))
                ' Discount percent and amount are stored side by side with no calculation between
                ' them. With Subtotal 1000 and DescuentoPorciento 5, Descuento receives whatever
                ' DescuentoImporte holds, not a derived 50, so the caller must keep the two
                ' consistent.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("deDescuento", .DescuentoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Descuento", .DescuentoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("numIVA", .TasaIva, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                ' The totals go in as computed by the caller: Subtotal into TOT_Importe,
                ' TotalImporte into TotalaPagar and TotalIva into IVACalculado.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TOT_Importe", .Subtotal, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TotalaPagar", .TotalImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVACalculado", .TotalIva, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                ' Observaciones1 goes to the plain Observaciones column. That is the value
                ' GetOperacionBySerieFolio searches on, so changing it changes how the stored
                ' record is found again.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones", .Observaciones1))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones2", .Observaciones2))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones3", .Observaciones3))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones4", .Observaciones4))

                ' Offer and sheet sums pass through as decimals with no check against the detail
                ' lines.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SumaOfertas", .SumaOfertas, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SumaHoja", .SumaHoja, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                ' Only the agent key carries an explicit string_data tag; the agent name and route
                ' use the default form.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveAgente", .AgenteClave, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.string_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NombreAgente", .AgenteNombre))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Ruta", .Ruta))

                ' Taxable bases at rates 0, 10 and 15 and the tax on the last two are stored as
                ' given. Nothing here checks that Iva10 relates to Gravable10 or that they add up
                ' to IVACalculado.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable0", .TotalGravado0, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable10", .TotalGravado10, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable15", .TotalGravado15, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Iva10", .TotalIva10, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Iva15", .TotalIva15, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                ' Special discount, penalty and handling amounts are each stored with their own
                ' percentage. As with the regular discount, amount and percent are not derived
                ' from one another.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("DescEspecial", .DescuentoEspecialImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("DescEspPorc", .DescuentoEspecialPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Castigo", .CastigoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CastigoPorc", .CastigoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FManejo", .FalsoManejoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FManejoPorc", .FalsoManejoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                ' Only four delivery fields are written: trade name, legal name, neighbourhood and
                ' state of EntregarA. Its other address fields are not stored by this method.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarANombre", .EntregarA.NombreComercial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarARazonSocial", .EntregarA.RazonSocial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarAColonia", .EntregarA.DomicilioFical.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarAEstado", .EntregarA.DomicilioFical.Estado))

            End With

            ' dat holds one field list per detail item, in the order OperacionInfo.Detalle
            ' enumerates them.
            Dim dat As New Generic.List(Of List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues))
            Dim f As Generic.List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

            ' An empty Detalle leaves dat empty, so only the header list reaches InsertinBook.
            For Each i In OperacionInfo.Detalle
                ' A fresh list is needed for every item because dat stores the reference. Reusing
                ' a single list would make every entry of dat the same object holding the last
                ' item's fields.
                f = New Generic.List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
                With i
                    ' The item's Identificacion is stored as the product key, explicitly as string
                    ' data.
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveProducto", .Identificacion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.string_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Cantidad", .Cantidad, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    ' The unit of measure is fixed to Pieza for every line, whatever the item
                    ' describes.
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Medida", "Pieza"))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Descripcion", .Descripcion))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ValorUnitario", .ValorUnitario, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Importe", .Importe, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Grupo", .ClaveGrupo))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Laboratorio", .Laboratorio))
                    ' IvaPorciento is the line's tax rate, stored separately from the header's
                    ' TasaIva. No check ties the two together.
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVA", .IvaPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Obsequio", .Obsequio))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Ubicacion", .Ubicacion))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MargenFarmacia", .MargenFarmacia, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Codigo", .Codigo))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("PrecioPublico", .PrecioPublico, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                End With
                ' The list is added only after all of the item's fields are in, so each row of dat
                ' holds the same column set.
                dat.Add(f)
            Next
            ' Whatever InsertinBook returns for this book is the caller's result; no success check
            ' happens here.
            Return CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(SerieInfo.BookId, lstheader, dat)
        End Function

        ''' <summary>
        ''' Builds the same header and detail lists as Insert and calls UpdateinBook with
        ''' OperacionInfo.Id as the record to replace. The field names match; only the position of
        ''' numIVA in the header differs. A change to the layout has to be made in both methods, or
        ''' inserts and updates will store different columns.
        ''' </summary>
        Public Overrides Function Update(SerieInfo As CLS_SerieInfo, OperacionInfo As CLS_OperacionInfo) As Integer
            ' This header list carries the same names and sources as the one in Insert, including
            ' the fixed MXN currency and the ClaveCliente-to-Referencia mapping.
            Dim lstheader As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
            With OperacionInfo
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpedidoEn", .ExpedidoEn.Nombre))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpCalle", .ExpedidoEn.Calle))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpNoExterior", .ExpedidoEn.NoExterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpNoInterior", .ExpedidoEn.NoInterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpReferencia", .ExpedidoEn.Referencia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpColonia", .ExpedidoEn.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpLocalidad", .ExpedidoEn.Localidad))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpMunicipio", .ExpedidoEn.Municipio))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpEstado", .ExpedidoEn.Estado))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpPais", .ExpedidoEn.Pais))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpCodigoPostal", .ExpedidoEn.CodigoPostal))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("RFC", .Receptor.Rfc))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NombreComercial", .Receptor.NombreComercial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("RazonSocial", .Receptor.RazonSocial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Calle", .Receptor.DomicilioFical.Calle))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NoExterior", .Receptor.DomicilioFical.NoExterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NoInterior", .Receptor.DomicilioFical.NoInterior))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Referencia", .Receptor.ClaveCliente))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Colonia", .Receptor.DomicilioFical.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Localidad", .Receptor.DomicilioFical.Localidad))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Municipio", .Receptor.DomicilioFical.Municipio))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Estado", .Receptor.DomicilioFical.Estado))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Pais", .Receptor.DomicilioFical.Pais))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CodigoPostal", .Receptor.DomicilioFical.CodigoPostal))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Email", .Receptor.Email))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CondicionesPago", .CondicionesPago))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MetododePago", .MetodoPago))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FormadePago", .FormaPago))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Moneda", "MXN"))

                ' numIVA comes earlier here than in Insert; every entry carries its column name
                ' alongside its value.
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("numIVA", .TasaIva, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NodeOrden", .NumeroOrden))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MotivoDescuento", .MotivoDescuento))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("deDescuento", .DescuentoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Descuento", .DescuentoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TOT_Importe", .Subtotal, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("TotalaPagar", .TotalImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVACalculado", .TotalIva, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones", .Observaciones1))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones2", .Observaciones2))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones3", .Observaciones3))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones4", .Observaciones4))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SumaOfertas", .SumaOfertas, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("SumaHoja", .SumaHoja, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveAgente", .AgenteClave, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.string_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("NombreAgente", .AgenteNombre))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Ruta", .Ruta))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable0", .TotalGravado0, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable10", .TotalGravado10, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Gravable15", .TotalGravado15, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Iva10", .TotalIva10, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Iva15", .TotalIva15, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("DescEspecial", .DescuentoEspecialImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("DescEspPorc", .DescuentoEspecialPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Castigo", .CastigoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("CastigoPorc", .CastigoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FManejo", .FalsoManejoImporte, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("FManejoPorc", .FalsoManejoPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))

                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarANombre", .EntregarA.NombreComercial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarARazonSocial", .EntregarA.RazonSocial))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarAColonia", .EntregarA.DomicilioFical.Colonia))
                lstheader.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("EntregarAEstado", .EntregarA.DomicilioFical.Estado))
            End With


            ' Detail rows are rebuilt in full from Detalle, with the same fixed Pieza unit as on
            ' insert.
            Dim dat As New Generic.List(Of List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues))
            Dim f As Generic.List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

            For Each i In OperacionInfo.Detalle
                ' A new list per item is needed here too, for the same reason as in Insert.
                f = New Generic.List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)
                With i
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ClaveProducto", .Identificacion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.string_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Cantidad", .Cantidad, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Medida", "Pieza"))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Descripcion", .Descripcion))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("ValorUnitario", .ValorUnitario, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Importe", .Importe, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Grupo", .ClaveGrupo))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Laboratorio", .Laboratorio))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("IVA", .IvaPorciento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Obsequio", .Obsequio))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Ubicacion", .Ubicacion))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("MargenFarmacia", .MargenFarmacia, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Codigo", .Codigo))
                    f.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("PrecioPublico", .PrecioPublico, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data))
                End With
                dat.Add(f)
            Next
            ' Only whether UpdateinBook's result is above zero matters; its value is not passed
            ' back.
            Dim id As Integer = CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(SerieInfo.BookId, lstheader, dat, OperacionInfo.Id)
            ' Maps the outcome to the operation's own Id. If UpdateinBook returns 3 and
            ' OperacionInfo.Id is 42, the method returns 42; if it returns 0 or a negative number,
            ' the method returns 0.
            Return IIf(id > 0, OperacionInfo.Id, 0)
        End Function

        ''' <summary>
        ''' Despite its name, the lookup uses neither serie nor folio. It matches the header row
        ''' whose observaciones equals OperacionInfo.Observaciones1 and whose num_doc is above zero.
        ''' SerieInfo supplies the BookId that picks the table and the Serie copied into FolioSerie.
        ''' It returns Nothing when no row matches; when several match, only the first row returned
        ''' is used.
        ''' </summary>
        Public Function GetOperacionBySerieFolio(SerieInfo As CLS_SerieInfo, OperacionInfo As CLS_OperacionInfo) As CLS_OperacionInfo
            ' op stays Nothing unless a matching row is found, and that Nothing is what the caller
            ' receives for no match.
            Dim op As CLS_OperacionInfo = Nothing
            Try

                ' A CLS_MAESTRA instance built on this DAO's ConnectionString resolves which
                ' header table belongs to the book.
                Dim maestra As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}
                ' The header table name differs per book, so the query text is built at run time
                ' rather than fixed.
                Dim headertable As String = maestra.GetHeaderTableName(SerieInfo.BookId)

                ' Single quotes in the observation text are doubled, so a value such as a'b
                ' becomes a''b inside the quoted literal. The table name is placed into the query
                ' unquoted.
                Dim pms() As String = {headertable, Replace(OperacionInfo.Observaciones1, "'", "''")}
                ' num_doc>0 leaves out rows whose document number is zero or negative, so only
                ' those with a positive number can match.
                Dim str As String = String.Format("select * from {0} where (num_doc>0)and(observaciones='{1}')", pms)
                ' The two Nothing arguments leave ExecuteDatatable's remaining parameters unset
                ' for this plain text query.
                Dim dat As DataTable = ExecuteDatatable(str, Nothing, Nothing)
                ' A Nothing result and an empty table are treated alike: the method returns
                ' Nothing.
                If dat IsNot Nothing AndAlso dat.Rows.Count > 0 Then
                    ' With no ORDER BY in the query, which row comes first among several matches
                    ' depends on the database.
                    Dim dr As DataRow = dat.Rows(0)
                    op = New CLS_OperacionInfo
                    ' Id and FechaFactura are assigned without a DBNull test, so these two columns
                    ' must hold values for the row to load. A NULL in either fails the conversion,
                    ' and the error reaches the caller.
                    op.Id = dr("num_doc")
                    op.FechaFactura = dr("fha_alta")
                    ' ToString on a DBNull value yields an empty string, so a NULL text column
                    ' becomes "" rather than Nothing.
                    op.FormaPago = dr("FormaDePago").ToString
                    op.CondicionesPago = dr("CondicionesPago").ToString
                    op.MotivoDescuento = dr("MotivoDescuento").ToString
                    op.MetodoPago = dr("MetodoDePago").ToString

                    ' The issuer and receiver fields are set on objects exposed by the new
                    ' CLS_OperacionInfo, so this code needs its ExpedidoEn and Receptor to be
                    ' non-null.
                    op.ExpedidoEn.Nombre = dr.Item("ExpedidoEn").ToString
                    op.ExpedidoEn.Calle = dr.Item("ExpCalle").ToString
                    op.ExpedidoEn.NoExterior = dr.Item("ExpNoExterior").ToString
                    op.ExpedidoEn.NoInterior = dr.Item("ExpNoInterior").ToString
                    op.ExpedidoEn.Referencia = dr.Item("ExpReferencia").ToString
                    op.ExpedidoEn.Colonia = dr.Item("ExpColonia").ToString
                    op.ExpedidoEn.Localidad = dr.Item("ExpLocalidad").ToString
                    op.ExpedidoEn.Municipio = dr.Item("ExpMunicipio").ToString
                    op.ExpedidoEn.Estado = dr.Item("ExpEstado").ToString
                    op.ExpedidoEn.Pais = dr.Item("ExpPais").ToString
                    op.ExpedidoEn.CodigoPostal = dr.Item("ExpCodigoPostal").ToString

                    op.Receptor.Rfc = dr.Item("RFC").ToString
                    op.Receptor.NombreComercial = dr.Item("NombreComercial").ToString
                    op.Receptor.RazonSocial = dr.Item("RazonSocial").ToString
                    op.Receptor.DomicilioFical.Calle = dr.Item("Calle").ToString
                    ' These names differ in case from the NoExterior and NoInterior columns
                    ' written on insert. A DataTable column lookup falls back to a
                    ' case-insensitive match, so both reach the same columns.
                    op.Receptor.DomicilioFical.noExterior = dr.Item("noExterior").ToString
                    op.Receptor.DomicilioFical.noInterior = dr.Item("noInterior").ToString
                    ' The Referencia column is filled with ClaveCliente by Insert and Update, so
                    ' here that client key lands in DomicilioFical.Referencia.
                    op.Receptor.DomicilioFical.Referencia = dr.Item("Referencia").ToString
                    op.Receptor.DomicilioFical.Colonia = dr.Item("Colonia").ToString
                    op.Receptor.DomicilioFical.Localidad = dr.Item("Localidad").ToString
                    op.Receptor.DomicilioFical.Municipio = dr.Item("Municipio").ToString
                    op.Receptor.DomicilioFical.Estado = dr.Item("Estado").ToString
                    op.Receptor.DomicilioFical.Pais = dr.Item("Pais").ToString
                    op.Receptor.DomicilioFical.CodigoPostal = dr.Item("CodigoPostal").ToString
                    op.Receptor.Email = dr("Email").ToString
                    ' Each numeric total falls back to 0 when its column is NULL; for example, a
                    ' NULL TOT_importe gives Subtotal 0. IIf evaluates both branches, but reading
                    ' a DBNull item only returns DBNull, so the fallback applies without an error.
                    op.Subtotal = IIf(Not IsDBNull(dr.Item("TOT_importe")), dr.Item("TOT_importe"), 0)
                    op.DescuentoImporte = IIf(Not IsDBNull(dr.Item("Descuento")), dr.Item("Descuento"), 0)
                    op.TasaIva = IIf(Not IsDBNull(dr.Item("numIVA")), dr.Item("numIVA"), 0)
                    op.TotalIva = IIf(Not IsDBNull(dr.Item("IvaCalculado")), dr.Item("IvaCalculado"), 0)
                    op.TotalImporte = IIf(Not IsDBNull(dr.Item("TotalAPagar")), dr.Item("TotalAPagar"), 0)
                    ' IsGenerated is read here although neither Insert nor Update writes it; a
                    ' NULL value becomes False.
                    op.IsGenerated = IIf(Not IsDBNull(dr.Item("IsGenerated")), dr.Item("IsGenerated"), False)
                    ' FolioSerie comes from the SerieInfo argument, not from the row.
                    op.FolioSerie = SerieInfo.Serie
                End If
                ' Only part of the record is restored. The discount percentage and reason-free
                ' fields, Observaciones2 to 4, agent, route, tax breakdown, delivery data and
                ' Detalle items keep whatever a new CLS_OperacionInfo holds.
                Return op
            Catch ex As Exception
                ' Any failure in resolving the table, running the query or converting a column is
                ' passed on to the caller; nothing is handled here.
                Throw ex
            End Try

        End Function

    End Class

End Namespace
