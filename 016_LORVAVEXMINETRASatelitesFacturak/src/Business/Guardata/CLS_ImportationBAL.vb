Imports System.Xml.Linq
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity

Namespace Business.Guardata

    ''' <summary>Importa a la base de Guardata dada un comprobante desde su archivo XML (índice maestro, comprobante, impuestos, impuestos por producto y bitácora).</summary>
    Public Class CLS_ImportationBAL

        ''' <summary>
        ''' The Guardata database that every read and save in Start uses; it is set only through the
        ''' constructor.
        ''' </summary>
        Public ReadOnly Property ConnectionString As String

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Importa el XML del archivo. Devuelve vacío cuando lo importó; si no, el motivo. Un comprobante que el SAT da por
        ''' cancelado se importa marcado cancelado.
        ''' </summary>
        Public Function Start(ByVal Path As String) As String
            ' Any exception from reading, parsing or saving is caught below, and its message is
            ' returned as the reason instead of being thrown to the caller.
            Try
                ' The CLS_IoXMLBAL readers take a DataRow with a PATH column, so a one-row table
                ' is built to pass them the file path.
                Dim paths As New DataTable
                paths.Columns.Add("PATH")
                Dim row As DataRow = paths.Rows.Add(Path)
                Dim comprobante As CLS_gComprobanteInfo = CLS_IoXMLBAL.CreategComprobanteObject(row, 0, Nothing, Path)
                ' The UUID comes from the TimbreFiscalDigital node; when it is empty, the
                ' duplicate check and the gMaestra record have no key.
                If String.IsNullOrEmpty(comprobante.UUID) Then Return "El comprobante no tiene timbre fiscal"
                Dim maestraBAL As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
                ' Importing the same file twice returns this message instead of creating a second
                ' gMaestra record with the same UUID.
                If maestraBAL.GetEntityObjectsByUUID(comprobante.UUID) IsNot Nothing Then Return "El comprobante ya existe en Guardata"
                Dim cancelado As Boolean = False
                ' If the status lookup throws, cancelado stays False and the comprobante is
                ' imported as not cancelled.
                Try
                    cancelado = String.Equals(BusinessLayer.CLS_ComprobanteBAL.GetCfdiStatus(comprobante.RFCEmisor, comprobante.RFCReceptor, comprobante.Total, comprobante.UUID).Estado, "Cancelado", StringComparison.OrdinalIgnoreCase)
                Catch
                End Try
                Dim maestra As New CLS_gMaestraInfo With {
                    .UUID = comprobante.UUID, .Serie = comprobante.Serie, .Folio = comprobante.Folio, .TipoComprobante = comprobante.TipoDeComprobante, .Origen = "Importación",
                    .RFCEmisor = comprobante.RFCEmisor, .RazonSocialEmisor = comprobante.NombreEmisor, .RFCReceptor = comprobante.RFCReceptor, .RazonSocialReceptor = comprobante.NombreReceptor,
                    .FechaFacturacion = comprobante.Fecha, .FechaTimbrado = comprobante.FechaTimbrado, .FechaCambioEstatus = Now, .Subtotal = comprobante.SubTotal, .Total = comprobante.Total,
                    .FormaDePago = comprobante.FormaDePago, .MetodoDePago = comprobante.MetodoDePago, .Cancelado = cancelado, .XML = IO.File.ReadAllText(Path)}
                ' The traslados are read with IdgMaestra 0 because the gMaestra Id does not exist
                ' yet; the loop below sets it.
                Dim traslados As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(row, 0, comprobante.Version)
                ' Both the "002" code and the "IVA" name are counted. For example, a 002 traslado
                ' of 160.00 plus a traslado with another code of 30.00 gives an Iva of 160.00.
                maestra.Iva = traslados.Where(Function(t) t.Impuesto = "002" OrElse t.Impuesto = "IVA").Sum(Function(t) t.Importe)
                ' gMaestra is saved first because its Id links the comprobante, traslados,
                ' retenciones and bitácora saved after it.
                maestra.Id = maestraBAL.Save(maestra)
                comprobante.IdgMaestra = maestra.Id
                Call New BusinessLayer.CLS_ComprobanteBAL With {.ConnectionString = ConnectionString}.Save(comprobante, Nothing)
                Dim impuestosProducto As New CLS_ImpuestoProducto_BAL With {.ConnectionString = ConnectionString}
                impuestosProducto.SaveList(impuestosProducto.GetImpuestos(comprobante.Id, maestra.XML, ConnectionString))
                For Each traslado As CLS_gTrasladosInfo In traslados
                    traslado.IdgMaestra = maestra.Id
                    Call New CLS_gTrasladosBAL().Save(traslado, ConnectionString)
                Next
                ' The retenciones are read with maestra.Id already known, so no reassignment is
                ' needed.
                For Each retencion As CLS_gRetencionesInfo In CLS_IoXMLBAL.ImpuestosRetencionesComprobante(row, maestra.Id, comprobante.Version)
                    Call New CLS_gRetencionesBAL().Save(retencion, ConnectionString)
                Next
                Call New CLS_BitacoraBAL With {.ConnectionString = ConnectionString}.Save(New CLS_BitacoraInfo With {
                    .Evento = "Importación", .FileName = IO.Path.GetFileName(Path), .IdgMaestra = maestra.Id, .Origen = maestra.Origen,
                    .Modulo = My.Application.Info.AssemblyName, .XML = maestra.UUID, .FechaImportacion = Now.Date})
                ' An empty string is how callers tell success from a returned reason.
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
