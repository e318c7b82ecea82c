Imports Clientes = LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
Imports ClientInfo = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo

Namespace BusinessLayer

    ''' <summary>Los clientes de Facturak: los del libro de clientes (eClient) de la compañía, como receptores de las operaciones.</summary>
    Public Class CLS_ClienteBAL

        ''' <summary>
        ''' Every read and write of clients goes through this client book object. The
        ''' ConnectionString property below only forwards to it.
        ''' </summary>
        Private ReadOnly m_Clientes As New Clientes

        Public Property ConnectionString As String
            Get
                Return m_Clientes.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Clientes.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Turns Nothing into Nothing. The client's flat address fields fill the nested
        ''' DomicilioFical, and CodigoPostal is copied both to the top level and to the domicile.
        ''' </summary>
        Private Shared Function ToInfo(ByVal Client As ClientInfo) As CLS_ClienteInfo
            If Client Is Nothing Then Return Nothing
            Dim info As New CLS_ClienteInfo With {.Id = Client.Id, .Rfc = Client.RFC, .RazonSocial = Client.RazonSocial, .NombreComercial = Client.NombreComercial,
                .RegimenFiscalReceptor = Client.RegimenFiscalReceptor, .UsoCFDI = Client.UsoCFDI, .CveCtaContable = Client.CveCtaContable, .Email = Client.Email,
                .ClaveCliente = Client.ClaveCliente, .CodigoPostal = Client.CodigoPostal}
            With info.DomicilioFical
                .Calle = Client.Calle : .noExterior = Client.NoExterior : .noInterior = Client.NoInterior : .Colonia = Client.Colonia : .Localidad = Client.Localidad
                .Referencia = Client.Referencia : .Municipio = Client.Municipio : .Estado = Client.Estado : .Pais = Client.Pais : .CodigoPostal = Client.CodigoPostal
            End With
            Return info
        End Function

        ''' <summary>
        ''' The reverse mapping. The postal code comes from the top-level CodigoPostal, and falls
        ''' back to the domicile's when that is empty. Example: "" with domicile "01000" saves
        ''' "01000". DomicilioFical must not be Nothing.
        ''' </summary>
        Private Shared Function ToClient(ByVal Info As CLS_ClienteInfo) As ClientInfo
            Return New ClientInfo With {.Id = Info.Id, .RFC = Info.Rfc, .RazonSocial = Info.RazonSocial, .NombreComercial = Info.NombreComercial,
                .RegimenFiscalReceptor = Info.RegimenFiscalReceptor, .UsoCFDI = Info.UsoCFDI, .CveCtaContable = Info.CveCtaContable, .Email = Info.Email,
                .ClaveCliente = Info.ClaveCliente, .Calle = Info.DomicilioFical.Calle, .NoExterior = Info.DomicilioFical.noExterior, .NoInterior = Info.DomicilioFical.noInterior,
                .Colonia = Info.DomicilioFical.Colonia, .Localidad = Info.DomicilioFical.Localidad, .Referencia = Info.DomicilioFical.Referencia,
                .Municipio = Info.DomicilioFical.Municipio, .Estado = Info.DomicilioFical.Estado, .Pais = Info.DomicilioFical.Pais,
                .CodigoPostal = If(String.IsNullOrEmpty(Info.CodigoPostal), Info.DomicilioFical.CodigoPostal, Info.CodigoPostal)}
        End Function

        ''' <summary>El cliente del RFC (con número de documento, el de ese documento).</summary>
        Public Function GetClienteByRfc(ByVal Rfc As String, Optional ByVal NumDoc As Object = Nothing) As CLS_ClienteInfo
            ' NumDoc stays an Object and is passed as is. When it is omitted, GetClient gets
            ' Nothing.
            Return ToInfo(m_Clientes.GetClient(Rfc, NumDoc))
        End Function

        Public Function GetClienteByRfcNum_Doc(ByVal Rfc As String, ByVal NumDoc As Integer) As CLS_ClienteInfo
            Return ToInfo(m_Clientes.GetClient(Rfc, NumDoc))
        End Function

        ''' <summary>Los clientes del RFC (el del documento dado cuando se da uno).</summary>
        Public Function GetClient(ByVal Rfc As String, Optional ByVal NumDoc As Object = Nothing) As List(Of ClientInfo)
            ' Wraps the single lookup result in a list of zero or one items, with the book's own
            ' ClientInfo type, not CLS_ClienteInfo.
            Dim client As ClientInfo = m_Clientes.GetClient(Rfc, NumDoc)
            Return If(client Is Nothing, New List(Of ClientInfo), New List(Of ClientInfo) From {client})
        End Function

        Public Function GetClienteByClave(ByVal ClaveCliente As String) As CLS_ClienteInfo
            ' The criteria carry only ClaveCliente. The first match is returned, or Nothing when
            ' there is none.
            Return ToInfo(m_Clientes.FindBy(New ClientInfo With {.ClaveCliente = ClaveCliente}).FirstOrDefault())
        End Function

        Public Function FindBy(ByVal Criteria As CLS_ClienteInfo) As List(Of CLS_ClienteInfo)
            ' The criteria go through ToClient, so the postal code fallback applies to searches
            ' too.
            Return m_Clientes.FindBy(ToClient(Criteria)).Select(AddressOf ToInfo).ToList()
        End Function

        Public Function GetCatalogoDeClientes() As DataTable
            Return m_Clientes.GetSimpleHelpTable()
        End Function

        Public Function Save(ByVal Info As CLS_ClienteInfo) As Integer
            ' The Id returned by the book is written back onto Info, so the caller's object
            ' carries it after a save.
            Info.Id = m_Clientes.Save(ToClient(Info))
            Return Info.Id
        End Function

        ''' <summary>Cambia el correo del cliente del documento dado.</summary>
        Public Function UpdateClientEmail(ByVal Id As Integer, ByVal Email As String) As Integer
            ' Of the search results, only the client whose Id equals the given one is kept.
            ' Returns 0 when there is none; otherwise it returns what the book's Save returns.
            Dim client As ClientInfo = m_Clientes.FindBy(New ClientInfo With {.Id = Id}).FirstOrDefault(Function(c) c.Id = Id)
            If client Is Nothing Then Return 0
            client.Email = Email
            Return m_Clientes.Save(client)
        End Function

        ''' <summary>Da de alta en el catálogo al receptor de una operación cuando su clave de cliente aún no está.</summary>
        Public Function SaveToFillCatalogByClave(ByVal Receptor As CLS_ClienteInfo) As Integer
            ' Without a receptor or a non-blank ClaveCliente, nothing is looked up or saved and 0
            ' is returned.
            If Receptor Is Nothing OrElse String.IsNullOrWhiteSpace(Receptor.ClaveCliente) Then Return 0
            Dim existing As CLS_ClienteInfo = GetClienteByClave(Receptor.ClaveCliente)
            ' An existing client is returned by Id as it is. The receptor's other data does not
            ' update it.
            If existing IsNot Nothing Then Return existing.Id
            ' Save also writes the new Id onto Receptor.
            Return Save(Receptor)
        End Function

    End Class

End Namespace
