Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' The issuing company (book eFact_CompanyInfo): its address is DomicilioFical.
    ''' </summary>
    Public Class CLS_CompaniaInfo
        Public Property Id As Integer
        Public Property Rfc As String = String.Empty
        Public Property RazonSocial As String = String.Empty
        Public Property NombreComercial As String = String.Empty
        Public Property RegimenFiscal As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property Telefono As String = String.Empty
        Public Property Calle As String = String.Empty
        Public Property NoExterior As String = String.Empty
        Public Property NoInterior As String = String.Empty
        Public Property Colonia As String = String.Empty
        Public Property Localidad As String = String.Empty
        Public Property Referencia As String = String.Empty
        Public Property Municipio As String = String.Empty
        Public Property Estado As String = String.Empty
        Public Property Pais As String = String.Empty
        Public Property CodigoPostal As String = String.Empty

        Public ReadOnly Property DomicilioFical As CLS_DomicilioInfo
            Get
                Return New CLS_DomicilioInfo(Me)
            End Get
        End Property

        ''' <summary>
        ''' The address fields of the company.
        ''' </summary>
        Public Class CLS_DomicilioInfo
            Private ReadOnly Owner As CLS_CompaniaInfo
            Friend Sub New(ByVal Owner As CLS_CompaniaInfo)
                Me.Owner = Owner
            End Sub
            Public Property Calle As String
                Get
                    Return Owner.Calle
                End Get
                Set(ByVal value As String)
                    Owner.Calle = value
                End Set
            End Property
            Public Property noExterior As String
                Get
                    Return Owner.NoExterior
                End Get
                Set(ByVal value As String)
                    Owner.NoExterior = value
                End Set
            End Property
            Public Property noInterior As String
                Get
                    Return Owner.NoInterior
                End Get
                Set(ByVal value As String)
                    Owner.NoInterior = value
                End Set
            End Property
            Public Property Colonia As String
                Get
                    Return Owner.Colonia
                End Get
                Set(ByVal value As String)
                    Owner.Colonia = value
                End Set
            End Property
            Public Property Localidad As String
                Get
                    Return Owner.Localidad
                End Get
                Set(ByVal value As String)
                    Owner.Localidad = value
                End Set
            End Property
            Public Property Referencia As String
                Get
                    Return Owner.Referencia
                End Get
                Set(ByVal value As String)
                    Owner.Referencia = value
                End Set
            End Property
            Public Property Municipio As String
                Get
                    Return Owner.Municipio
                End Get
                Set(ByVal value As String)
                    Owner.Municipio = value
                End Set
            End Property
            Public Property Estado As String
                Get
                    Return Owner.Estado
                End Get
                Set(ByVal value As String)
                    Owner.Estado = value
                End Set
            End Property
            Public Property Pais As String
                Get
                    Return Owner.Pais
                End Get
                Set(ByVal value As String)
                    Owner.Pais = value
                End Set
            End Property
            Public Property CodigoPostal As String
                Get
                    Return Owner.CodigoPostal
                End Get
                Set(ByVal value As String)
                    Owner.CodigoPostal = value
                End Set
            End Property
        End Class
    End Class

    ''' <summary>
    ''' A supplier (book eSupplier).
    ''' </summary>
    Public Class CLS_SupplierInfo
        Public Enum eRFCType
            Nacional = 0
            Extranjero = 1
            Generico = 2
        End Enum
        Public Property Id As Integer
        Public Property RFC As String = String.Empty
        Public Property RazonSocial As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property ValInterna As String = String.Empty
    End Class

    ''' <summary>
    ''' An account of the chart of accounts (book eCuentaContable).
    ''' </summary>
    Public Class CLS_CuentaContableInfo
        Public Property Id As Integer
        Public Property CveCtaContable As String = String.Empty
        Public Property Descripcion As String = String.Empty
        Public Property NivelSum As Integer
        Public Property TipoCuenta As String = String.Empty
        Public Property CveCtaEquivalencia As String = String.Empty
        Public Property CategoriaCuenta As String = String.Empty
    End Class

    ''' <summary>
    ''' A movement of an accounting policy (book ePoliza).
    ''' </summary>
    Public Class CLS_PolizaInfo
        Public Property Id As Integer
        Public Property IdCapturaContable As Integer
        Public Property FolioPoliza As String = String.Empty
        Public Property NumPoliza As String = String.Empty
        Public Property ReferPoliza As String = String.Empty
        Public Property FechaPoliza As Date = Today
        Public Property AnioProceso As Integer
        Public Property MesProceso As Integer
        Public Property Estatus As String = String.Empty
        Public Property EstatusDet As String = String.Empty
        Public Property NumMovimiento As Integer
        Public Property FechaMovto As Date = Today
        Public Property CveCtaContable As String = String.Empty
        Public Property DescripCuenta As String = String.Empty
        Public Property CveDepartamento As String = String.Empty
        Public Property Cargo As Decimal
        Public Property Credito As Decimal
        Public Property CveBusqueda1 As String = String.Empty
        Public Property CveBusqueda2 As String = String.Empty
        Public Property NumReferencia As String = String.Empty
        Public Property SerieReferencia As String = String.Empty
        Public Property ReferenciaMovto As String = String.Empty
        Public Property CopaConceptoServicio As String = String.Empty
    End Class

    ''' <summary>
    ''' The data of a customer who changed to CFDI 3.3, under the name of the default books.
    ''' </summary>
    Public Class CLS_CapturaCambioV33INFO
        Inherits CoreFoundation.CLS_CapturaCambioV33INFO
    End Class

    Public Class CLS_ContactUserInfo
        Public Property UserName As String = String.Empty
        Public Property Password As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation

    ''' <summary>
    ''' The data of a customer who changed to CFDI 3.3 (sent to the licence service).
    ''' </summary>
    Public Class CLS_CapturaCambioV33INFO
        Public Property RFC As String = String.Empty
        Public Property Nombre As String = String.Empty
        Public Property NombreContacto As String = String.Empty
        Public Property Telefono As String = String.Empty
        Public Property Correo As String = String.Empty
        Public Property Distribuidor As String = String.Empty
        Public Property IdLicencia As String = String.Empty
        Public Property Licencia As String = String.Empty
        Public Property IdProyecto As Integer
        Public Property Usuario As String = String.Empty
        Public Property Mensaje As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks

    ''' <summary>
    ''' A customer (book eClient).
    ''' </summary>
    Public Class CLS_ClientInfo
        Public Property Id As Integer
        Public Property RFC As String = String.Empty
        Public Property RazonSocial As String = String.Empty
        Public Property NombreComercial As String = String.Empty
        Public Property RegimenFiscalReceptor As String = String.Empty
        Public Property UsoCFDI As String = String.Empty
        Public Property CveCtaContable As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property Calle As String = String.Empty
        Public Property NoExterior As String = String.Empty
        Public Property NoInterior As String = String.Empty
        Public Property Colonia As String = String.Empty
        Public Property Localidad As String = String.Empty
        Public Property Referencia As String = String.Empty
        Public Property Municipio As String = String.Empty
        Public Property Estado As String = String.Empty
        Public Property Pais As String = String.Empty
        Public Property CodigoPostal As String = String.Empty
        Public Property NroImpuesto1 As String = String.Empty
        Public Property ClaveCliente As String = String.Empty
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

    ''' <summary>
    ''' The issuing company of the project (book eFact_CompanyInfo, one document).
    ''' </summary>
    Public Class CLS_CompaniaBAL

        Public Const BookName As String = "eFact_CompanyInfo"
        Private ReadOnly Book As New CLS_BookEntity(Of CLS_CompaniaInfo)(BookName, "Datos de la empresa")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' The company, Nothing when it hasn't been captured.
        ''' </summary>
        Public Function GetCompaniaInfo() As CLS_CompaniaInfo
            Return Book.FindFirst()
        End Function

        Public Function GetCompaniaInfoAsTable() As DataTable
            Return Book.GetTable()
        End Function

        ''' <summary>
        ''' The document of the company (created empty when there is none yet), to open it in the book's editor.
        ''' </summary>
        Public Function GetDocumentNumber() As Integer
            Dim Company = GetCompaniaInfo()
            Return If(Company IsNot Nothing, Company.Id, Book.Save(New CLS_CompaniaInfo()))
        End Function

        Public Function Save(ByVal Company As CLS_CompaniaInfo) As Integer
            Return Book.Save(Company)
        End Function

        Public Function GetCompanyInfoBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The suppliers (book eSupplier).
    ''' </summary>
    Public Class CLS_SupplierBAL

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_SupplierInfo)("eSupplier", "Proveedores")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        Public Function GetEntityObjectByRfc(ByVal Rfc As String) As CLS_SupplierInfo
            Return Book.FindFirst("RFC = @p0", Rfc)
        End Function

        Public Function Save(ByVal Supplier As CLS_SupplierInfo) As Integer
            Return Book.Save(Supplier)
        End Function

        Public Function GetSupplierBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The accounting policies (book ePoliza).
    ''' </summary>
    Public Class CLS_PolizaBAL

        Private ReadOnly Book As CLS_BookEntity(Of CLS_PolizaInfo)
        Private ReadOnly Captures As New CLS_BookEntity(Of eBook.EntityObjects.CLS_PolicyConfigInfo)("ePolicyConfig", "Capturas de pólizas")

        Public Sub New()
            Me.New("ePoliza")
        End Sub

        ''' <summary>
        ''' The policies of the book given.
        ''' </summary>
        Public Sub New(ByVal BookName As String)
            Book = New CLS_BookEntity(Of CLS_PolizaInfo)(BookName, "Pólizas")
        End Sub

        ''' <summary>
        ''' The policies (ePoliza) that the operations of the book given are posted to, read for the series of that operation
        ''' book (the series book efact_Folios: Series, BookId).
        ''' </summary>
        Public Sub New(ByVal OperationBookId As Integer)
            Me.New()
            Serie = New CLS_BookEntity(Of Object)("efact_Folios", "Series").GetTable("BookId = @p0", OperationBookId).Rows.Cast(Of DataRow)().Select(Function(r) r("Series").ToString().Trim()).FirstOrDefault()
        End Sub

        Private ReadOnly Serie As String

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Saves the movements of a policy; the id of the last one.
        ''' </summary>
        Public Function Save(ByVal Movements As IEnumerable(Of CLS_PolizaInfo), Optional ByVal Unused As Object = Nothing) As Integer
            Dim Id As Integer = 0
            For Each Movement In Movements
                Id = Book.Save(Movement)
            Next
            Return Id
        End Function

        ''' <summary>
        ''' The capture of policies of that name (PolizaCxC, PolizaCxP), registered the first time with the current month as
        ''' its process period; its Id is the capture id of the movements.
        ''' </summary>
        Public Function GetCapturaPolizaCxC_CxP(ByVal Captura As String) As eBook.EntityObjects.CLS_PolicyConfigInfo
            Dim Config = Captures.FindFirst("Captura = @p0", Captura)
            If Config IsNot Nothing Then Return Config
            Config = New eBook.EntityObjects.CLS_PolicyConfigInfo With {.Captura = Captura, .AnioProceso = Today.Year, .MesProceso = Today.Month}
            Captures.Save(Config)
            Return Config
        End Function

        ''' <summary>
        ''' Charges less credits of the account's movements that refer to the invoice's folio number (NumReferencia), given
        ''' alone or after its series (then those of that series, SerieReferencia, and those with no or an empty series); given
        ''' alone to the policies of an operation book, read in that book's series.
        ''' </summary>
        Public Function GetSaldoFactura(ByVal CveCtaContable As String, ByVal Folio As String, Optional ByVal FolioNumber As String = Nothing) As Decimal
            If FolioNumber Is Nothing AndAlso Serie IsNot Nothing Then Return GetSaldoFactura(CveCtaContable, Serie, Folio)
            Dim Movements = If(FolioNumber Is Nothing, Book.FindAll("CveCtaContable = @p0 AND NumReferencia = @p1", CveCtaContable, Folio),
                               Book.FindAll("CveCtaContable = @p0 AND NumReferencia = @p1 AND (SerieReferencia IS NULL OR SerieReferencia = '' OR SerieReferencia = @p2)", CveCtaContable, FolioNumber, Folio))
            Return Movements.Sum(Function(m) m.Cargo - m.Credito)
        End Function

    End Class

    Public Module CLS_Currency
        ''' <summary>
        ''' The currencies of the SAT catalogue (c_Moneda) that the invoices use, with the catalogue's decimals.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            Dim Table As New DataTable("Monedas")
            Table.Columns.Add("Clave")
            Table.Columns.Add("Descripcion")
            Table.Columns.Add("Decimales", GetType(Integer))
            For Each Currency In {({"MXN", "Peso Mexicano", "2"}), ({"USD", "Dolar americano", "2"}), ({"EUR", "Euro", "2"}), ({"XXX", "Sin moneda", "0"})}
                Table.Rows.Add(Currency(0), Currency(1), CInt(Currency(2)))
            Next
            Return Table
        End Function
    End Module

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks

    ''' <summary>
    ''' The customers (book eClient).
    ''' </summary>
    Public Class Client

        Private ReadOnly Book As New CLS_BookEntity(Of EntityObjects.DefaultBooks.CLS_ClientInfo)("eClient", "Clientes")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' The customer of the RFC; with a number, the customer of that document, with a text, the one of that trade name
        ''' (or the first of the RFC when none has it).
        ''' </summary>
        Public Function GetClient(ByVal Rfc As String, Optional ByVal Key As Object = Nothing) As EntityObjects.DefaultBooks.CLS_ClientInfo
            Dim Clients = Book.FindAll("RFC = @p0", Rfc)
            If Key IsNot Nothing AndAlso Not TypeOf Key Is String AndAlso Convert.ToInt32(Key) > 0 Then
                Return If(Clients.FirstOrDefault(Function(c) c.Id = Convert.ToInt32(Key)), Clients.FirstOrDefault())
            ElseIf TypeOf Key Is String AndAlso CStr(Key) <> "" Then
                Return If(Clients.FirstOrDefault(Function(c) c.NombreComercial = CStr(Key)), Clients.FirstOrDefault())
            End If
            Return Clients.FirstOrDefault()
        End Function

        Public Function FindBy(ByVal Example As EntityObjects.DefaultBooks.CLS_ClientInfo) As List(Of EntityObjects.DefaultBooks.CLS_ClientInfo)
            Return Book.FindBy(Example)
        End Function

        Public Function Save(ByVal Customer As EntityObjects.DefaultBooks.CLS_ClientInfo) As Integer
            Return Book.Save(Customer)
        End Function

        ''' <summary>
        ''' The customers for a help: NUM_DOC (also as Numero, the customer's number that xFEC810010 reads), RFC, RazonSocial, NombreComercial.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            Dim Table = Book.GetTable()
            For Each Column In {"NUM_DOC", "RFC", "RazonSocial", "NombreComercial"}
                If Not Table.Columns.Contains(Column) Then Table.Columns.Add(Column)
            Next
            Dim Help = Table.DefaultView.ToTable(False, "NUM_DOC", "RFC", "RazonSocial", "NombreComercial")
            Help.Columns.Add("Numero", Help.Columns("NUM_DOC").DataType, "[NUM_DOC]")
            Return Help
        End Function

        ''' <summary>
        ''' The id of the help of the customers' RFC (created the first time).
        ''' </summary>
        Public Shared Function GetOrCreateRFCHelp() As Integer
            Return New eBook.BusinessLayer.CLS_HELP().GetOrCreateHelp("AYUDA-RFC-Clientes-", "eClient", "RFC", "RFC", "RazonSocial", "Razón social")
        End Function

    End Class

    ''' <summary>
    ''' The chart of accounts (book eCuentaContable).
    ''' </summary>
    Public Class CLS_CuentaContableBAL

        Public ReadOnly Property Book_Name As String = "eCuentaContable"
        Private ReadOnly Book As New CLS_BookEntity(Of eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo)("eCuentaContable", "Catálogo de cuentas")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        Public Function GetCuentaInfo(ByVal CveCtaContable As String) As eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo
            Return Book.FindFirst("CveCtaContable = @p0", CveCtaContable)
        End Function

        Public Function GetAccountByNo(ByVal CveCtaContable As String) As eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo
            Return GetCuentaInfo(CveCtaContable)
        End Function

        Public Function Save(ByVal Account As eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo, Optional ByVal Unused As Object = Nothing) As Integer
            Return Book.Save(Account)
        End Function

        ''' <summary>
        ''' Registers the account of an invoice's customer or supplier when the chart doesn't have it; its id.
        ''' </summary>
        Public Function AltaCuentaBySCR(ByVal CveCtaContable As String, ByVal Descripcion As String) As Integer
            Dim Account = GetCuentaInfo(CveCtaContable)
            If Account IsNot Nothing Then Return Account.Id
            Return Book.Save(New eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo With {.CveCtaContable = CveCtaContable, .Descripcion = Descripcion, .NivelSum = 8})
        End Function

        Public Function GetSimpleHelpTable() As DataTable
            Dim Table = Book.GetTable()
            For Each Column In {"CveCtaContable", "Descripcion"}
                If Not Table.Columns.Contains(Column) Then Table.Columns.Add(Column)
            Next
            Return Table.DefaultView.ToTable(False, "CveCtaContable", "Descripcion")
        End Function

        ''' <summary>
        ''' The id of the help of the accounts of level 8 of the book (created the first time).
        ''' </summary>
        Public Function GetHelp_CuentaNivel8(ByVal BookName As String) As Integer
            Return New eBook.BusinessLayer.CLS_HELP() With {.ConnectionString = ConnectionString}.GetOrCreateHelp("AYUDA-Cuentas-Nivel8-", BookName, "CveCtaContable", "Cuenta", "Descripcion", "Descripción", "NivelSum = 8")
        End Function

    End Class

End Namespace
