Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

Namespace BusinessLayer

    ''' <summary>
    ''' Los libros que leen las pantallas de Facturak y que no crea otro paso de la instalación, con los campos de encabezado
    ''' que sus lectores leen (# número, @ fecha, D: del detalle, antes de # o @); la verificación de tablas (CHK) los crea y deja los datos
    ''' que esas pantallas dan por hechos.
    ''' </summary>
    Public NotInheritable Class CLS_LibrosFacturakBAL

        Private Shared ReadOnly Libros As New Dictionary(Of String, String()) From {
            {CLS_SucursalDAO.m_BookNamePrefix, {"Nombre"}},
            {CLS_UserSerieBAL.BookName, {"AsignadoAUsuario", "Serie"}},
            {CLS_UserSucursalBAL.BookName, {"AsignadoAUsuario", "Sucursal"}},
            {DataLayer.CLS_DocumentoRelacionDAO.m_BookNamePrefix, {"#ComprobanteBookId", "#ComprobanteId", "FolioSeries", "FolioNumber", "@InvoiceDate", "ReceptorRFC", "ReceptorName", "#SubTotal",
                                                          "#IVA", "#Total", "UUID", "@FechaTimbrado", "Moneda", "#Paridad", "#OperationBookId", "#OperationId", "TipoRelacion", "#Monto", "#IsGenerated"}},
            {"HEC740007", {"#NumDocto", "@FechaAVigencia", "TipoExpedicion", "@FechaUltimaEdicion", "Folio", "FolioFactura", "@FechaFactura", "#MontoFactura", "#ImpuestoFactura",
                            "#RetencionFactura", "MonedaFactura", "TipoComprobanteFactura", "IdentificaFactura", "#CantidadPartidasFactura", "#ComprobanteCancelado",
                            "@FechaOperacionComprobante", "Status", "@Fecha", "@FecVen", "PlazoCredito", "#PedidoFolio", "@ProcDate", "Periodicidad", "@SiguienteFecha", "D:NumDeEmpleado",
                            "D:ClaveProducto", "D:#Cantidad", "D:Medida", "D:Descripcion", "D:#ValorUnitario", "D:#Importe", "D:#IVA", "D:#Descuento", "D:ClaveProdServ",
                            "D:ClaveUnidad", "D:ObjetoImp", "D:Codigo"}},
            {"eProduct", {"Code", "Clave", "Descripcion", "Medida", "#ValorUnitario", "ClaveProdServ", "ClaveUnidad", "ObjetoImpuesto", "CveCtaContable", "#Recurrente",
                          "CodigoProducto", "#TipoCuenta", "#GeneraISH"}},
            {CLS_LeyendasFiscalesBAL.BookName, {"#OperationId", "#SerieId", "Serie", "Leyenda"}},
            {"spd_Impuesto_Select", {"#tin_ImpuestoId", "TasaOCuota", "Articulo", "Nombre", "ClaveProdServ", "ClaveUnidad"}},
            {"PER040", {"Nombre"}},
            {"iProjectVariables", {"ModuleId", "Name", "TextoValue", "#NumeroValue"}},
            {"FER130", {"Nombre"}},
            {"CFDIMetodoPago", {"Clave", "Descripcion"}}, {"CFDIFormaPago", {"Clave", "Descripcion"}}, {"CFDIUsoCfdi", {"Clave", "Descripcion"}},
            {"eConfigGral", {"CveCtaIva16", "CveCtaIvaTrasladado", "CveCtaIvaTrasladado16", "AfectaIVAenPagosCxC", "AfectaIVAenChequesCxP", "FacturasAPolizasDolares",
                             "CveCtaDolaresComplem", "CveCtaUtilidadPerdidaDolares", "CveCtaUtilidadUSD", "CveCtaPerdidaUSD", "CxCContabilizaCtasOrden", "CtaDevengarOrden",
                             "CtaBancoOrden", "CtaClienteOrden"}},
            {"Seguros", {"Cve_Movto", "Forma_Pago"}}, {"xFEC540011", {"ArquitecturaSTR", "MetodoSTR"}},
            {"eClient", {"RFC", "CveCtaContable"}},
            {"ePoliza", {"CveCtaContable", "NumReferencia", "#Cargo", "#Credito", "SerieReferencia"}},
            {CLS_CatalogosDAO.m_BookNamePrefixFormaPago, {"Clave", "Descripcion"}},
            {CLS_CatalogosDAO.m_BookNamePrefixMetodoPago, {"Clave", "Descripcion"}},
            {CLS_RequestTemplateBAL.BookName, {"#TRec", "#Regimen", "#Date_DSC"}},
            {CLS_AddendaBAL.BookName, {"Rfc", "#TipoComprobante", "#AddendaBookId", "#AdddendaViewId", "AddendaType", "#IsAddendaGeneral"}},
            {"Bitácora CFDI", {"ClienteMinetra", "Cliente", "Nombre Cliente", "Tabla Cliente", "Emisor", "PDF", "XML", "TipoDocumento", "FolioInterno", "@Fecha", "Usuario", "Estatus"}}}

        ''' <summary>Las estructuras de los libros de Facturak, con el de los tipos de addenda y el de los formatos de impresión.</summary>
        Public Shared Function GetBookStructures(ByVal AssemblyName As String) As List(Of CLS_BookStructure)
            Dim result As New List(Of CLS_BookStructure)
            For Each libro In Libros
                Dim campos As New CLS_Template_Field_Collection
                ' El libro de la factura electrónica lleva también los campos de las operaciones, cuya plantilla comparten los libros de las series.
                For Each campo As String In If(libro.Key = "HEC740007", libro.Value.Concat(CLS_OperacionDAO.CamposDePlantilla()).GroupBy(Function(c) c.TrimStart("#"c, "@"c)).Select(Function(g) g.First()), libro.Value)
                    Dim tipo As String = campo.Replace("D:", "")
                    Dim nombre As String = tipo.TrimStart("#"c, "@"c)
                    campos.Add(New CLS_Template_Fields With {.SectionType = If(campo.StartsWith("D:"), "D"c, "E"c), .FieldName = nombre, .Description = nombre,
                                                           .FieldType = If(tipo.StartsWith("#"), "NUMERO", If(tipo.StartsWith("@"), "FECHA", "TEXTO")), .Length = 4001,
                                                           .Coord_X = 5, .Coord_Y = 5 + campos.Count * 21, .Width = 112, .TabIndex = campos.Count * 4})
                Next
                result.Add(New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = libro.Key, .Description = libro.Key, .Status = 0}, libro.Key,
                                                 New CLS_Template With {.Version = "1.0.0.0", .Description = libro.Key, .Fields = campos}))
            Next
            result.Add(New CLS_AddendaTypeBAL().GetBookStructure(AssemblyName))
            result.Add(New DataLayer.CLS_EntityBook(Of CLS_PrintTemplateInfo)(CLS_PrintTemplateBAL.BookName).GetStructure(AssemblyName, "Formatos de impresión"))
            Return result
        End Function

        ''' <summary>
        ''' Después de crear los libros: los campos de las sucursales, los libros de pagos, los tipos de addenda, el renglón del IVA (impuesto 2),
        ''' los componentes que lista la configuración de la ventana de recibidas (xFEC100010) y el documento 1 de la paramétrica de
        ''' contabilización de las refacturas (xFEC540011), sin paramétrica.
        ''' </summary>
        Public Shared Sub VerifyDefaultData()
            Call New CLS_SucursalDAO().CheckFields()
            If New CLS_BookDataset("xFEC540011", "NUM_DOC = 1").HeaderTable.Rows.Count = 0 Then
                Functions.InsertinBook("xFEC540011", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ArquitecturaSTR", ""), New CLS_FieldValues("MetodoSTR", "")}, Nothing)
            End If
            Complementos.CLS_RecepcionPagosBAL.VerificaLibrosDePago()
            ' Las pólizas que las contabilizaciones del registro de ventas (xFEC540112, ErrorsTable) y de los pagos del listado de
            ' comprobantes (xFEC540111, PolizaDE) revisan y graban, en la plantilla de ePoliza.
            For Each Libro In {"ErrorsTable", "PolizaDE"}
                If Not New CLS_Book().ChkifBookExists(Libro) Then
                    MOD_Funciones.CreateBook(Libro, "Pólizas de la contabilización", True, New CLS_Template(New CLS_Book().GetBook("ePoliza").TemplateId), False, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)
                End If
            Next
            CLS_AddendaTypeBAL.VerifyData()
            If New CLS_BookDataset("spd_Impuesto_Select", "tin_ImpuestoId = 2").HeaderTable.Rows.Count = 0 Then
                Functions.InsertinBook("spd_Impuesto_Select", New List(Of CLS_FieldValues) From {
                    New CLS_FieldValues("tin_ImpuestoId", 2D, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.decimal_data), New CLS_FieldValues("TasaOCuota", "0.16"),
                    New CLS_FieldValues("Articulo", "IVA"), New CLS_FieldValues("Nombre", "IVA"), New CLS_FieldValues("ClaveProdServ", "84111506"), New CLS_FieldValues("ClaveUnidad", "E48")}, Nothing)
            End If
            Dim formulario As New CLS_Configurar_Formulario_BAL
            If formulario.GetComponente("xFEC100010", "ControlInstancia").Rows.Count = 0 Then
                For Each componente As String In {"Conceptos", "Impuestos", "Clientes", "Receptores", "Complementos de Pago"}
                    formulario.Update(New CLS_Configurar_Formulario_Info With {.Formulario = "xFEC100010", .Tipo = "ControlInstancia", .GrupoClave = 1,
                                                                              .Componente = componente.Replace(" ", ""), .Descripcion = "Incluir " & componente, .Estatus = True})
                Next
            End If
        End Sub

    End Class

End Namespace
