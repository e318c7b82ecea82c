Imports System.Globalization
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer.Complementos

    ''' <summary>Un renglón de un catálogo del SAT del complemento de comercio exterior: su clave y su descripción.</summary>
    Public Class CLS_CatalogoSATInfo
        Public Property Clave As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Un catálogo del SAT del complemento de comercio exterior, guardado como libro (Clave, Descripcion) con su ayuda.
    ''' Los catálogos de lista fija llevan aquí sus claves (Rows); los extensos (códigos postales, colonias,
    ''' localidades, municipios, fracciones arancelarias) se capturan en su libro.
    ''' </summary>
    Public MustInherit Class cceCatalogo

        Public MustOverride ReadOnly Property BookName As String
        Protected MustOverride ReadOnly Property Description As String

        Protected Overridable Function Rows() As IEnumerable(Of String())
            Return New String()() {}
        End Function

        Friend Function Book() As CLS_EntityBook(Of CLS_CatalogoSATInfo)
            Return New CLS_EntityBook(Of CLS_CatalogoSATInfo)(BookName)
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetStructure(AssemblyName, Description)
        End Function

        Public Function BookIsCreated() As Boolean
            Return Not String.IsNullOrEmpty(Book().TableName())
        End Function

        ''' <summary>Crea el libro si falta y le agrega las claves del catálogo que aún no tiene.</summary>
        Public Sub FillHelpBook()
            If Not BookIsCreated() Then Call New CLS_Book().VerifyBookStruct(GetBookStructure(String.Empty), False)
            Dim libro = Book()
            Dim claves As New HashSet(Of String)(libro.GetAll(String.Empty).Select(Function(r) r.Clave), StringComparer.OrdinalIgnoreCase)
            For Each renglon As String() In Rows()
                If claves.Add(renglon(0)) Then libro.Save(New CLS_CatalogoSATInfo With {.Clave = renglon(0), .Descripcion = renglon(1)}, 0)
            Next
        End Sub

        ''' <summary>El id de la ayuda del catálogo (clave y descripción de su libro), creada la primera vez.</summary>
        Public Function GetorCreateHelp() As Integer
            Return New CLS_HELP().GetBindingId(BookName, "Clave", "Descripcion")
        End Function

        Protected Shared Function Lista(ByVal Texto As String) As IEnumerable(Of String())
            Return Texto.Split("|"c).Select(Function(r) r.Split("="c))
        End Function

    End Class

    Public Class cceCodigosPostales : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceCodigoPostal"
        Protected Overrides ReadOnly Property Description As String = "Códigos postales del SAT"
    End Class

    Public Class cceColonias : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceColonia"
        Protected Overrides ReadOnly Property Description As String = "Colonias del SAT"
    End Class

    Public Class cceLocalidades : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceLocalidad"
        Protected Overrides ReadOnly Property Description As String = "Localidades del SAT"
    End Class

    Public Class cceMunicipio : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceMunicipio"
        Protected Overrides ReadOnly Property Description As String = "Municipios del SAT"
    End Class

    Public Class cceFraccionArancelaria : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceFraccionArancelaria"
        Protected Overrides ReadOnly Property Description As String = "Fracciones arancelarias del SAT"
    End Class

    ''' <summary>Los estados de México (c_Estado).</summary>
    Public Class cceEstado : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceEstado"
        Protected Overrides ReadOnly Property Description As String = "Estados del SAT"
        Protected Overrides Function Rows() As IEnumerable(Of String())
            Return Lista("AGU=Aguascalientes|BCN=Baja California|BCS=Baja California Sur|CAM=Campeche|CHP=Chiapas|CHH=Chihuahua|CMX=Ciudad de México|COA=Coahuila|COL=Colima|DUR=Durango|GUA=Guanajuato|GRO=Guerrero|HID=Hidalgo|JAL=Jalisco|MEX=Estado de México|MIC=Michoacán|MOR=Morelos|NAY=Nayarit|NLE=Nuevo León|OAX=Oaxaca|PUE=Puebla|QUE=Querétaro|ROO=Quintana Roo|SLP=San Luis Potosí|SIN=Sinaloa|SON=Sonora|TAB=Tabasco|TAM=Tamaulipas|TLA=Tlaxcala|VER=Veracruz|YUC=Yucatán|ZAC=Zacatecas")
        End Function
    End Class

    ''' <summary>Los términos internacionales de comercio (c_INCOTERM).</summary>
    Public Class cceIncoterm : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceIncoterm"
        Protected Overrides ReadOnly Property Description As String = "INCOTERM del SAT"
        Protected Overrides Function Rows() As IEnumerable(Of String())
            Return Lista("CFR=Coste y flete|CIF=Coste, seguro y flete|CPT=Transporte pagado hasta|CIP=Transporte y seguro pagados hasta|DAF=Entregada en frontera|DAP=Entregada en lugar|DAT=Entregada en terminal|DDP=Entregada derechos pagados|DDU=Entregada derechos no pagados|DEQ=Entregada en muelle|DES=Entregada sobre buque|EXW=En fábrica|FAS=Franco al costado del buque|FCA=Franco transportista|FOB=Franco a bordo")
        End Function
    End Class

    ''' <summary>Las unidades de medida de aduana (c_UnidadAduana).</summary>
    Public Class cceUnidadMedida : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceUnidadMedida"
        Protected Overrides ReadOnly Property Description As String = "Unidades de medida de aduana del SAT"
        Protected Overrides Function Rows() As IEnumerable(Of String())
            Return Lista("01=Kilo|02=Gramo|03=Metro lineal|04=Metro cuadrado|05=Metro cúbico|06=Pieza|07=Cabeza|08=Litro|09=Par|10=Kilowatt|11=Millar|12=Juego|13=Kilowatt/hora|14=Tonelada|15=Barril|16=Gramo neto|17=Decenas|18=Cientos|19=Docenas|20=Caja|21=Botella|99=Servicio")
        End Function
    End Class

    ''' <summary>Los países (c_Pais, claves ISO 3166 de tres letras), de las regiones que conoce el sistema.</summary>
    Public Class ccePais : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "ccePais"
        Protected Overrides ReadOnly Property Description As String = "Países del SAT"
        Protected Overrides Function Rows() As IEnumerable(Of String())
            Return Regiones().GroupBy(Function(r) r.ThreeLetterISORegionName).Select(Function(g) New String() {g.Key, g.First().EnglishName}).OrderBy(Function(r) r(0))
        End Function
    End Class

    ''' <summary>Las monedas (c_Moneda, claves ISO 4217), de las regiones que conoce el sistema.</summary>
    Public Class cceMoneda : Inherits cceCatalogo
        Public Overrides ReadOnly Property BookName As String = "cceMoneda"
        Protected Overrides ReadOnly Property Description As String = "Monedas del SAT"
        Protected Overrides Function Rows() As IEnumerable(Of String())
            Return Regiones().GroupBy(Function(r) r.ISOCurrencySymbol).Select(Function(g) New String() {g.Key, g.First().CurrencyEnglishName}).OrderBy(Function(r) r(0))
        End Function
    End Class

    Friend Module cceRegiones
        Friend Function Regiones() As IEnumerable(Of RegionInfo)
            Dim lista As New List(Of RegionInfo)
            For Each cultura In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                Try
                    Dim region As New RegionInfo(cultura.Name)
                    If region.ThreeLetterISORegionName.Length = 3 AndAlso region.ISOCurrencySymbol.Length = 3 Then lista.Add(region)
                Catch ex As ArgumentException
                End Try
            Next
            Return lista
        End Function
    End Module

    ''' <summary>Une los campos de los libros con las ayudas de los catálogos.</summary>
    Public Class cceUtils
        ''' <summary>El campo FieldName del libro BookName toma sus valores de la ayuda HelpId; nada si el libro no existe.</summary>
        Public Sub VerifyHelpInField(ByVal BookName As String, ByVal FieldName As String, ByVal HelpId As Integer)
            Dim libro As CLS_BookInfo = New CLS_Book().GetBook(BookName)
            If libro Is Nothing Then Return
            CLS_CoreSql.Execute(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, "update dbDOC_GRL01 set HELP_ID = @p0 where CVE_DOC = @p1 and NOMBRE = @p2", HelpId, libro.TemplateId, FieldName)
        End Sub
    End Class

    ''' <summary>Las mercancías del complemento de comercio exterior de las operaciones.</summary>
    Public NotInheritable Class CLS_MercanciaBAL
        Public Const BookName As String = "ComercioExteriorMercancias"
        Public Class CLS_MercanciaInfo
            Public Property IdOperacion As Integer
            Public Property NoIdentificacion As String
            Public Property FraccionArancelaria As String
            Public Property CantidadAduana As Decimal
            Public Property UnidadAduana As String
            Public Property ValorUnitarioAduana As Decimal
            Public Property ValorDolares As Decimal
        End Class
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_EntityBook(Of CLS_MercanciaInfo)(BookName).GetStructure(AssemblyName, "Mercancías de comercio exterior")
        End Function
    End Class

    ''' <summary>Las descripciones específicas de las mercancías del complemento de comercio exterior.</summary>
    Public NotInheritable Class CLS_DescripcionEspecificaBAL
        Public Const BookName As String = "ComercioExteriorDescripciones"
        Public Class CLS_DescripcionEspecificaInfo
            Public Property IdOperacion As Integer
            Public Property NoIdentificacion As String
            Public Property Marca As String
            Public Property Modelo As String
            Public Property SubModelo As String
            Public Property NumeroSerie As String
        End Class
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_EntityBook(Of CLS_DescripcionEspecificaInfo)(BookName).GetStructure(AssemblyName, "Descripciones específicas de comercio exterior")
        End Function
    End Class

    Partial Public NotInheritable Class CLS_ComercioExteriorBAL
        Public Class CLS_ComercioExteriorInfo
            Public Property IdOperacion As Integer
            Public Property IdBookOperacion As Integer
            Public Property MotivoTraslado As String
            Public Property TipoOperacion As String
            Public Property ClaveDePedimento As String
            Public Property CertificadoOrigen As Integer
            Public Property NumCertificadoOrigen As String
            Public Property NumeroExportadorConfiable As String
            Public Property Incoterm As String
            Public Property Subdivision As Integer
            Public Property Observaciones As String
            Public Property TipoCambioUSD As Decimal
            Public Property TotalUSD As Decimal
        End Class

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_EntityBook(Of CLS_ComercioExteriorInfo)(BookName).GetStructure(AssemblyName, "Comercio exterior")
        End Function

        ''' <summary>El campo Moneda de los libros de operaciones de las series toma sus valores del catálogo de monedas del SAT.</summary>
        Public Sub ChangeHelpMoneda()
            Dim ayuda As Integer = New cceMoneda().GetorCreateHelp()
            Dim libros As New CLS_Book()
            For Each serie As CLS_SerieInfo In New CLS_SerieBAL().GetSeriesComprobantes()
                Dim libro As CLS_BookInfo = libros.GetBook(serie.BookId)
                If libro IsNot Nothing Then Call New cceUtils().VerifyHelpInField(libro.Name, "Moneda", ayuda)
            Next
        End Sub
    End Class

End Namespace

Namespace BusinessLayer.AssemblyStructures

    ''' <summary>Los libros de la facturación electrónica que un proceso de instalación declara.</summary>
    Public Class CLS_eFacturacion
        ''' <summary>Crea cada libro que falta y agrega a los existentes los campos que les faltan, avisando en la forma de espera.</summary>
        Public Sub VerifyStruct(ByVal Books As List(Of CLS_BookStructure), ByVal Splash As DevExpress.XtraSplashScreen.SplashScreenManager)
            For Each estructura As CLS_BookStructure In Books
                If Splash IsNot Nothing Then Splash.SetWaitFormDescription("Verificando el libro: " & estructura.BookInfo.Name)
                Call New CLS_Book().VerifyBookStruct(estructura, False)
            Next
        End Sub
    End Class

End Namespace

Namespace Business

    Partial Public Class CLS_CFDIMaster40
        ''' <summary>Crea los libros del complemento de comercio exterior y llena sus catálogos del SAT.</summary>
        Public Sub ComercioExterior()
            Dim libros As New List(Of CLS_BookStructure) From {
                New BusinessLayer.Complementos.CLS_ComercioExteriorBAL().GetBookStructure(String.Empty),
                New BusinessLayer.Complementos.CLS_MercanciaBAL().GetBookStructure(String.Empty),
                New BusinessLayer.Complementos.CLS_DescripcionEspecificaBAL().GetBookStructure(String.Empty)}
            Dim catalogos As BusinessLayer.Complementos.cceCatalogo() = {New BusinessLayer.Complementos.cceCodigosPostales, New BusinessLayer.Complementos.cceColonias,
                New BusinessLayer.Complementos.cceEstado, New BusinessLayer.Complementos.cceFraccionArancelaria, New BusinessLayer.Complementos.cceIncoterm,
                New BusinessLayer.Complementos.cceLocalidades, New BusinessLayer.Complementos.cceMoneda, New BusinessLayer.Complementos.cceMunicipio,
                New BusinessLayer.Complementos.ccePais, New BusinessLayer.Complementos.cceUnidadMedida}
            Call New BusinessLayer.AssemblyStructures.CLS_eFacturacion().VerifyStruct(libros, Nothing)
            For Each catalogo In catalogos
                catalogo.FillHelpBook()
            Next
        End Sub
    End Class

End Namespace

Namespace BusinessLayer.Procesos.DorlaTix

    Partial Public Class CLS_ContabilizaBAL
        ''' <summary>
        ''' Las cuentas que faltan para contabilizar un renglón del producto de esa clave: la cuenta contable del producto
        ''' y la del IVA por trasladar (CveCtaIva16 de eConfigGral); vacío cuando están las dos.
        ''' </summary>
        Public Function ValidaProductosSin2cuentas(ByVal Clave As String) As String
            Dim faltan As New List(Of String)
            Dim producto As CLS_ProductInfo = New CLS_ProductoBAL().GetProductoByClaveIdentificacion(Clave)
            If producto Is Nothing OrElse String.IsNullOrWhiteSpace(producto.CveCtaContable) Then faltan.Add("CveCtaContable")
            Dim configuracion As New CLS_Book_Document(New CLS_Book With {.ConnectionString = ConnectionString}.GetBook("eConfigGral")) With {.ConnectionString = ConnectionString}
            configuracion.SetNumDocto(1)
            If configuracion.dtEnc Is Nothing OrElse configuracion.dtEnc.Rows.Count = 0 OrElse Not configuracion.dtEnc.Columns.Contains("CveCtaIva16") OrElse
               String.IsNullOrWhiteSpace(configuracion.dtEnc.Rows(0)("CveCtaIva16").ToString()) Then faltan.Add("CveCtaIva16")
            Return String.Join(", ", faltan)
        End Function
    End Class

End Namespace
