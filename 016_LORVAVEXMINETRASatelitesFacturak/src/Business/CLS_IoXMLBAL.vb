Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace Business

    ''' <summary>
    ''' Lectura de comprobantes (XML) hacia los libros de Guardata: el registro de gComprobanteENC de un XML y sus impuestos,
    ''' y el paso de un comprobante emitido de Facturak al índice maestro (gMaestra) con su bitácora y su PDF.
    ''' </summary>
    Public Class CLS_IoXMLBAL

        ''' <summary>El atributo del nodo sin importar mayúsculas (CFD 3.2 los escribe en minúsculas, CFDI 3.3 no).</summary>
        Friend Shared Function Attr(ByVal Node As XElement, ByVal Name As String) As String
            If Node Is Nothing Then Return String.Empty
            Dim a As XAttribute = Node.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, Name, StringComparison.OrdinalIgnoreCase))
            Return If(a Is Nothing, String.Empty, a.Value)
        End Function

        Friend Shared Function Child(ByVal Node As XElement, ByVal Name As String) As XElement
            Return If(Node Is Nothing, Nothing, Node.Elements().FirstOrDefault(Function(x) x.Name.LocalName = Name))
        End Function

        Private Shared Function Number(ByVal Value As String) As Decimal
            Dim result As Decimal
            Decimal.TryParse(Value, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, result)
            Return result
        End Function

        Private Shared Function ReadXml(ByVal Row As DataRow) As XElement
            Return XDocument.Load(CStr(Row("PATH"))).Root
        End Function

        ''' <summary>El registro de gComprobanteENC del XML cuya ruta trae el renglón (columna PATH), ligado al registro IdgMaestra.</summary>
        Public Shared Function CreategComprobanteObject(ByVal Row As DataRow, ByVal IdgMaestra As Integer, ByVal Version As String, Optional ByVal Ruta As String = "") As CLS_gComprobanteInfo
            Dim xml As XElement = ReadXml(Row)
            Dim timbre As XElement = xml.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = "TimbreFiscalDigital")
            Dim fecha, fechaTimbrado As Date
            Date.TryParse(Attr(xml, "Fecha"), fecha)
            Date.TryParse(Attr(timbre, "FechaTimbrado"), fechaTimbrado)
            Return New CLS_gComprobanteInfo With {
                .IdgMaestra = IdgMaestra, .Version = If(String.IsNullOrEmpty(Version), Attr(xml, "Version"), Version), .Serie = Attr(xml, "Serie"), .Folio = Attr(xml, "Folio"),
                .Fecha = fecha, .TipoDeComprobante = Attr(xml, "TipoDeComprobante"), .FormaDePago = Attr(xml, "FormaPago") & Attr(xml, "formaDePago"),
                .MetodoDePago = Attr(xml, "MetodoPago") & Attr(xml, "metodoDePago"), .Moneda = Attr(xml, "Moneda"), .TipoCambio = Number(Attr(xml, "TipoCambio")),
                .SubTotal = Number(Attr(xml, "SubTotal")), .Descuento = Number(Attr(xml, "Descuento")), .Total = Number(Attr(xml, "Total")),
                .RFCEmisor = Attr(Child(xml, "Emisor"), "Rfc"), .NombreEmisor = Attr(Child(xml, "Emisor"), "Nombre"),
                .RFCReceptor = Attr(Child(xml, "Receptor"), "Rfc"), .NombreReceptor = Attr(Child(xml, "Receptor"), "Nombre"),
                .UUID = Attr(timbre, "UUID"), .FechaTimbrado = fechaTimbrado, .Ruta = Ruta}
        End Function

        ''' <summary>Los impuestos del comprobante (nodo Impuestos del Comprobante) de la clase dada (Traslado o Retencion).</summary>
        Private Shared Function Impuestos(ByVal Row As DataRow, ByVal Clase As String) As IEnumerable(Of XElement)
            Return Child(Child(ReadXml(Row), "Impuestos"), If(Clase = "Traslado", "Traslados", "Retenciones"))?.Elements().Where(Function(x) x.Name.LocalName = Clase)
        End Function

        ''' <summary>Los impuestos trasladados del XML del renglón, ligados al registro IdgMaestra, con la tasa que traiga (tasa en CFD 3.2, TasaOCuota en CFDI 3.3 y 4.0).</summary>
        Public Shared Function ImpuestosTrasladosComprobante(ByVal Row As DataRow, ByVal IdgMaestra As Integer, ByVal Version As String) As List(Of CLS_gTrasladosInfo)
            Return (From t In If(Impuestos(Row, "Traslado"), Enumerable.Empty(Of XElement)())
                    Select New CLS_gTrasladosInfo With {.IdgMaestra = IdgMaestra, .Impuesto = Attr(t, "Impuesto"), .TipoFactor = Attr(t, "TipoFactor"),
                        .Tasa = Number(Attr(t, "tasa") & Attr(t, "TasaOCuota")), .Importe = Number(Attr(t, "Importe"))}).ToList()
        End Function

        ''' <summary>Los impuestos retenidos del XML del renglón, ligados al registro IdgMaestra.</summary>
        Public Shared Function ImpuestosRetencionesComprobante(ByVal Row As DataRow, ByVal IdgMaestra As Integer, ByVal Version As String) As List(Of CLS_gRetencionesInfo)
            Return (From r In If(Impuestos(Row, "Retencion"), Enumerable.Empty(Of XElement)())
                    Select New CLS_gRetencionesInfo With {.IdgMaestra = IdgMaestra, .Impuesto = Attr(r, "Impuesto"), .Importe = Number(Attr(r, "Importe"))}).ToList()
        End Function

        ''' <summary>Pasa los comprobantes del origen (los libros de comprobantes de Facturak) a la base de Guardata.</summary>
        Public Class CLS_Interface2GuardataCore

            ''' <summary>El comprobante del UUID en el origen (cualquiera de los libros de comprobantes); Nothing si no está.</summary>
            Public Function GetComprobanteInfo(ByVal Origen As String, ByVal UUID As String) As CLS_ComprobanteInfo
                Dim connection As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                For Each table As String In CfdiTables(connection)
                    Dim rows As DataTable = QueryTable(connection, String.Format("select * from {0} where NUM_DOC > 0 and UUID = @p0", table), UUID)
                    If rows.Rows.Count > 0 Then Return New CLS_ComprobanteDAO With {.ConnectionString = connection}.GetComprobante(rows.Rows(0))
                Next
                Return Nothing
            End Function

            ''' <summary>Marca en su libro de Facturak que el comprobante está en Guardata (y si allá está cancelado).</summary>
            Public Function UpdateComprobanteTable(ByVal Info As CLS_ComprobanteInfo, ByVal Origen As String, Optional ByVal Access As Object = Nothing) As Integer
                Dim connection As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                Dim table As String = New CLS_MAESTRA With {.ConnectionString = connection}.GetHeaderTableName(Info.ComprobanteBookId)
                If String.IsNullOrEmpty(table) Then Return 0
                Info.IsInGuardata = True
                Return Execute(connection, String.Format("update {0} set IsInGuardata = 1, IsCancelledInGuardata = @p0 where NUM_DOC = @p1", table), If(Info.IsCancelledInGuardata, 1, 0), Info.Id)
            End Function

            ''' <summary>El registro de gMaestra del comprobante (emisor, receptor y tipo tomados de su XML cuando faltan).</summary>
            Public Function FillgMaestraObject(ByVal Info As CLS_ComprobanteInfo, ByVal Origen As String, ByVal ConnectionString As String) As CLS_gMaestraInfo
                Me.ConnectionString = ConnectionString
                Dim xml As XElement = If(String.IsNullOrEmpty(Info.CFDXML), Nothing, XElement.Parse(Info.CFDXML))
                Dim emisor As XElement = Child(xml, "Emisor"), receptor As XElement = Child(xml, "Receptor")
                Return New CLS_gMaestraInfo With {
                    .UUID = Info.UUID, .Serie = Info.FolioSeries, .Folio = Info.FolioNumber, .TipoComprobante = Attr(xml, "TipoDeComprobante"), .Origen = Origen,
                    .RFCEmisor = If(String.IsNullOrEmpty(Info.EmisorRFC), Attr(emisor, "Rfc"), Info.EmisorRFC), .RazonSocialEmisor = If(String.IsNullOrEmpty(Info.EmisorName), Attr(emisor, "Nombre"), Info.EmisorName),
                    .RFCReceptor = If(String.IsNullOrEmpty(Info.ReceptorRfc), Attr(receptor, "Rfc"), Info.ReceptorRfc), .RazonSocialReceptor = If(String.IsNullOrEmpty(Info.ReceptorName), Attr(receptor, "Nombre"), Info.ReceptorName),
                    .FechaFacturacion = Info.InvoiceDate, .FechaTimbrado = Info.FechaTimbrado, .FechaCancelacion = Info.CancelledOn, .FechaCambioEstatus = Now,
                    .Subtotal = Info.SubTotal, .Iva = Info.Iva, .Total = Info.Total, .Cancelado = Info.IsCancelled OrElse Info.IsCancelledInGuardata,
                    .AcuseCancelado = Info.AcuseCancelado, .XML = Info.CFDXML}
            End Function

            ''' <summary>El evento de bitácora del registro de gMaestra (importación o cancelación).</summary>
            Public Function FillBitacoraObject(ByVal gMaestra As CLS_gMaestraInfo) As CLS_BitacoraInfo
                Return New CLS_BitacoraInfo With {
                    .Evento = If(gMaestra.Cancelado, "Cancelación", "Importación"), .FechaDeEvento = Now, .FechaImportacion = Now.Date,
                    .FileName = String.Format("{0}{1}", gMaestra.Serie, gMaestra.Folio), .IdgMaestra = gMaestra.Id, .Origen = gMaestra.Origen,
                    .Modulo = My.Application.Info.AssemblyName, .Usuario = LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login, .XML = gMaestra.UUID}
            End Function

            ''' <summary>Guarda el PDF del comprobante en el libro gPDF de la base de Guardata (la del registro dado); devuelve su Id.</summary>
            Public Function SavePDFDocument(ByVal gMaestra As CLS_gMaestraInfo, ByVal Data As Byte()) As Integer
                If Data Is Nothing OrElse Data.Length = 0 Then Return 0
                Dim info As New CLS_gPDFInfo With {.IdgMaestra = gMaestra.Id, .FileName = String.Format("{0}{1}.pdf", gMaestra.Serie, gMaestra.Folio), .PDF = Convert.ToBase64String(Data)}
                Return New CLS_EntityBook(Of CLS_gPDFInfo)("gPDF") With {.ConnectionString = ConnectionString}.SaveCreatingBook(info, 0, "PDF de Guardata", "PDF")
            End Function

            ''' <summary>La base de Guardata en la que se graba el PDF: la del último FillgMaestraObject.</summary>
            Public Property ConnectionString As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

            ''' <summary>El complemento de impuestos locales de entre los complementos dados; Nothing si no lo trae.</summary>
            Public Function SetImpuestosLocales(ByVal IdgMaestra As Integer, ByVal Complementos As Xml.XmlElement()) As CLS_ImpuestosLocalesInfo
                Dim node As Xml.XmlElement = If(Complementos, {}).FirstOrDefault(Function(x) x.LocalName = "ImpuestosLocales")
                If node Is Nothing Then Return Nothing
                Dim local As XElement = XElement.Parse(node.OuterXml)
                Return New CLS_ImpuestosLocalesInfo With {
                    .IdgMaestra = IdgMaestra, .TotaldeRetenciones = Number(Attr(local, "TotaldeRetenciones")), .TotaldeTraslados = Number(Attr(local, "TotaldeTraslados")),
                    .RetencionesLocales = (From r In local.Elements() Where r.Name.LocalName = "RetencionesLocales"
                                           Select New CLS_RetencionesLocalesInfo With {.ImpLocRetenido = Attr(r, "ImpLocRetenido"), .TasadeRetencion = Number(Attr(r, "TasadeRetencion")), .Importe = Number(Attr(r, "Importe"))}).ToList(),
                    .TrasladoLocales = (From t In local.Elements() Where t.Name.LocalName = "TrasladosLocales"
                                        Select New CLS_TrasladosLocalesInfo With {.ImpLocTrasladado = Attr(t, "ImpLocTrasladado"), .TasadeTraslado = Number(Attr(t, "TasadeTraslado")), .Importe = Number(Attr(t, "Importe"))}).ToList()}
            End Function

        End Class

    End Class

End Namespace
