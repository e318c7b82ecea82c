Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity

Namespace Business

    ''' <summary>Los impuestos trasladados de los comprobantes guardados en Guardata (libro gTraslados).</summary>
    Public Class CLS_gTrasladosBAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem

        ''' <summary>Graba el impuesto en la base de Guardata dada (crea el libro la primera vez); devuelve su Id.</summary>
        Public Function Save(ByVal Info As CLS_gTrasladosInfo, ByVal ConnectionString As String) As Integer
            Info.Id = New CLS_EntityBook(Of CLS_gTrasladosInfo)("gTraslados") With {.ConnectionString = ConnectionString}.SaveCreatingBook(Info, Info.Id, "Traslados de Guardata")
            Return Info.Id
        End Function
    End Class

    ''' <summary>Los impuestos retenidos de los comprobantes guardados en Guardata (libro gRetenciones).</summary>
    Public Class CLS_gRetencionesBAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem

        Public Function Save(ByVal Info As CLS_gRetencionesInfo, ByVal ConnectionString As String) As Integer
            Info.Id = New CLS_EntityBook(Of CLS_gRetencionesInfo)("gRetenciones") With {.ConnectionString = ConnectionString}.SaveCreatingBook(Info, Info.Id, "Retenciones de Guardata")
            Return Info.Id
        End Function
    End Class

    ''' <summary>Los impuestos de cada concepto de los comprobantes guardados en Guardata (libro gImpuestoProducto).</summary>
    Public Class CLS_ImpuestoProducto_BAL
        Public Enum TypeSystem
            WinForms
            Web
        End Enum
        Public Property TypeModule As TypeSystem
        Public Property ConnectionString As String

        ''' <summary>Los traslados y retenciones de cada concepto del XML, ligados al comprobante IdComprobante de Guardata.</summary>
        Public Function GetImpuestos(ByVal IdComprobante As Integer, ByVal CFDXML As String, ByVal ConnectionString As String) As List(Of CLS_ImpuestoProducto_Info)
            If String.IsNullOrEmpty(CFDXML) Then Return Nothing
            Dim list As New List(Of CLS_ImpuestoProducto_Info)
            For Each concepto As XElement In XElement.Parse(CFDXML).Descendants().Where(Function(x) x.Name.LocalName = "Concepto")
                For Each impuesto As XElement In CLS_IoXMLBAL.Child(concepto, "Impuestos")?.Descendants().Where(Function(x) x.Name.LocalName = "Traslado" OrElse x.Name.LocalName = "Retencion")
                    list.Add(New CLS_ImpuestoProducto_Info With {
                        .IdComprobante = IdComprobante, .NoIdentificacion = CLS_IoXMLBAL.Attr(concepto, "NoIdentificacion"), .ClaveProdServ = CLS_IoXMLBAL.Attr(concepto, "ClaveProdServ"),
                        .Descripcion = Left(CLS_IoXMLBAL.Attr(concepto, "Descripcion"), 255), .Tipo = impuesto.Name.LocalName, .Impuesto = CLS_IoXMLBAL.Attr(impuesto, "Impuesto"),
                        .TipoFactor = CLS_IoXMLBAL.Attr(impuesto, "TipoFactor"), .Tasa = Val(CLS_IoXMLBAL.Attr(impuesto, "TasaOCuota")),
                        .Base = Val(CLS_IoXMLBAL.Attr(impuesto, "Base")), .Importe = Val(CLS_IoXMLBAL.Attr(impuesto, "Importe"))})
                Next
            Next
            Return list
        End Function

        ''' <summary>Graba los impuestos; el libro se crea aunque no haya ninguno, porque la DIOT lo lee.</summary>
        Public Function SaveList(ByVal Impuestos As List(Of CLS_ImpuestoProducto_Info)) As Integer
            Dim book As New CLS_EntityBook(Of CLS_ImpuestoProducto_Info)("gImpuestoProducto") With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(book.TableName()) Then book.CreateBook("Impuestos por producto de Guardata")
            For Each info As CLS_ImpuestoProducto_Info In Impuestos
                info.Id = book.Save(info, info.Id)
            Next
            Return Impuestos.Count
        End Function
    End Class

    ''' <summary>
    ''' Los catálogos de Guardata que se llenan con lo que trae un comprobante importado: clientes, proveedores y trabajadores
    ''' (libro gEntidades) y sus productos (libro gProductos), según los indicadores de importación automática.
    ''' </summary>
    Public Class CLS_AdditionalComponentsBAL
        Public Property ConnectionString As String

        ''' <summary>
        ''' Agrega a los catálogos, si aún no están, las entidades y los productos del XML. Report trae, en este orden, si se
        ''' importan clientes, proveedores, trabajadores, productos, productos de proveedor y productos de trabajador; sin él
        ''' no se agrega nada.
        ''' </summary>
        Public Sub FillAdditionalBooks(ByVal Origen As String, ByVal Path As String, ByVal Report As List(Of Boolean))
            If Report Is Nothing OrElse Report.Count < 6 Then Return
            Dim xml As XElement = XDocument.Load(Path).Root
            Dim nomina As Boolean = xml.Descendants().Any(Function(x) x.Name.LocalName = "Nomina")
            Dim receptor As XElement = CLS_IoXMLBAL.Child(xml, "Receptor"), emisor As XElement = CLS_IoXMLBAL.Child(xml, "Emisor")
            Dim tipoReceptor As String = If(nomina, "Trabajador", "Cliente")
            If Report(If(nomina, 2, 0)) Then AddEntity(tipoReceptor, receptor)
            If Report(1) Then AddEntity("Proveedor", emisor)
            If Report(3) OrElse Report(4) OrElse Report(5) Then
                For Each concepto As XElement In xml.Descendants().Where(Function(x) x.Name.LocalName = "Concepto")
                    Add("gProductos", "Productos de Guardata", New CLS_gCatalogoInfo With {
                        .Tipo = "Producto", .Clave = CLS_IoXMLBAL.Attr(concepto, "NoIdentificacion") & CLS_IoXMLBAL.Attr(concepto, "ClaveProdServ"),
                        .Nombre = Left(CLS_IoXMLBAL.Attr(concepto, "Descripcion"), 255), .Unidad = CLS_IoXMLBAL.Attr(concepto, "ClaveUnidad") & CLS_IoXMLBAL.Attr(concepto, "unidad")})
                Next
            End If
        End Sub

        Private Sub AddEntity(ByVal Tipo As String, ByVal Node As XElement)
            If Node Is Nothing Then Return
            Add("gEntidades", "Clientes, proveedores y trabajadores de Guardata", New CLS_gCatalogoInfo With {
                .Tipo = Tipo, .Clave = CLS_IoXMLBAL.Attr(Node, "Rfc"), .RFC = CLS_IoXMLBAL.Attr(Node, "Rfc"), .Nombre = CLS_IoXMLBAL.Attr(Node, "Nombre")})
        End Sub

        Private Sub Add(ByVal BookName As String, ByVal Description As String, ByVal Info As CLS_gCatalogoInfo)
            Dim book As New CLS_EntityBook(Of CLS_gCatalogoInfo)(BookName) With {.ConnectionString = ConnectionString}
            If String.IsNullOrEmpty(book.TableName()) OrElse book.GetAll("Tipo = @p0 and Clave = @p1", Info.Tipo, Info.Clave).Count = 0 Then
                book.SaveCreatingBook(Info, 0, Description)
            End If
        End Sub
    End Class

    ''' <summary>Los pagos de los complementos de recepción de pagos guardados en Guardata (libro gRecibos).</summary>
    Public Class CLS_ReciboBAL

        ''' <summary>
        ''' Graba en la base de Guardata dada un renglón por documento pagado del CFDI de pago UUIDPago (leído de Facturak),
        ''' ligado al registro IdgMaestra; con Reemplazar quita antes los del mismo registro. Devuelve los renglones grabados.
        ''' </summary>
        Public Function Save3_3Pagos(ByVal UUIDPago As String, ByVal IdgMaestra As Integer, ByVal ConnectionString As String, ByVal Reemplazar As Boolean) As Integer
            Dim comprobante As CLS_ComprobanteInfo = New BusinessLayer.CLS_ComprobanteBAL().GetComprobante(UUIDPago)
            If comprobante Is Nothing OrElse String.IsNullOrEmpty(comprobante.CFDXML) Then Return 0
            Dim book As New CLS_EntityBook(Of CLS_gReciboInfo)("gRecibos") With {.ConnectionString = ConnectionString}
            If Reemplazar AndAlso Not String.IsNullOrEmpty(book.TableName()) Then
                Execute(ConnectionString, String.Format("delete from {0} where IdgMaestra = @p0", book.TableName()), IdgMaestra)
            End If
            Dim count As Integer = 0
            For Each pago As EntityObjects.Complementos.CLS_Pago In New BusinessLayer.Complementos.CLS_RecepcionPagosBAL().GetListPagosFromXML(comprobante.CFDXML)
                For Each doc As EntityObjects.Complementos.CLS_DoctoRelacionado In pago.Documentos
                    book.SaveCreatingBook(New CLS_gReciboInfo With {
                        .IdgMaestra = IdgMaestra, .UUIDPago = UUIDPago, .FechaPago = pago.FechaPago, .FormaDePagoP = pago.FormaDePagoP, .MonedaP = pago.MonedaP,
                        .Monto = pago.Monto, .IdDocumento = doc.IdDocumento, .NumParcialidad = doc.NumParcialidad, .ImpPagado = doc.ImpPagado,
                        .ImpSaldoInsoluto = doc.ImpSaldoInsoluto}, 0, "Recibos de pago de Guardata")
                    count += 1
                Next
            Next
            Return count
        End Function

    End Class

End Namespace
