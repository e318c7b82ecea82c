' Defines the fields of the interface's configuration book and turns hotel CSV exports or XML
' folio files into pre-invoices (CLS_OperacionInfo) saved through CLS_OperacionBAL. Each import
' entry point loads the "eProduct" catalog into dtCatalagoProductos and reads the configuration
' through the DAO. It then builds the header from the first row or the header table and passes
' every charge to a detail builder. That builder classifies the charge by the catalog key "clave"
' and splits out taxes. Once the pre-invoice is saved, the source file moves to a processed or
' output folder.
Imports LORVAVEX.PROCNASA

Namespace BusinessLayer.Interfaces
    ''' <summary>
    ''' Business layer of the Galbedex OnQ interface. It defines the fields of its configuration book
    ''' and turns front-desk CSV files and XML folios into saved pre-invoices.
    ''' </summary>
    Public Class CLS_GalbedexOnQBAL
        ''' <summary>
        ''' Assigned by LoadGeneralConfiguracion to the DAO it creates for each configuration read.
        ''' </summary>
        Dim m_ConfigurationGalbedexOnQDAO As DataLayer.Interfaces.CLS_GalbedexOnQDAO
        ''' <summary>
        ''' Header table of the "eProduct" book. Every import entry point assigns it before any
        ''' detail line is built, and SeparaConceptos and the catalog-prefix lookups read it.
        ''' Calling those on a fresh instance before an entry point would leave it as Nothing.
        ''' </summary>
        Dim dtCatalagoProductos As DataTable
        ''' <summary>
        ''' Serves both as the book name in GetBookStructure and as the template description.
        ''' </summary>
        Public Const BookName As String = "GalbedexOnQCfg"
        ''' <summary>
        ''' Declared without a type, so it holds an Object. SavePrefactura's parameter of the same
        ''' name hides it inside that method. ImportXML and the database lookup in AddInvoiceDetail
        ''' use this property.
        ''' </summary>
        Public Property ConnectionString

        ''' <summary>
        ''' Cached configuration, loaded on first need by GetDataXLS and SavePrefactura and then
        ''' reused for the life of the instance. ImportXML has a parameter with this exact name that
        ''' hides the field, so ImportXML never fills or reads it.
        ''' </summary>
        Dim HamptomOnQConfigInfo As EntityObjects.Interfaces.CLS_GalbedexOnQInfo

        Public Sub New()
            ' The property stays Nothing when the global configuration is missing or has an empty
            ' system connection string.
            If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Builds the field layout of the configuration book. Fields with SectionType "E" sit on
        ''' the form at Coord_X 5 or 300, ordered by TabIndex. Fields with SectionType "D" are grid
        ''' columns. The collection keeps insertion order.
        ''' </summary>
        Public Shared Function GetFieldCollectionStructure() As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
            Try
                Dim Fields As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
                Dim Field As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields

                ' True when the companion executable is absent from the startup folder. Every
                ' field given .Hide = LookupHide, from TipoBusqueda onward, is therefore shown
                ' only when that file exists.
                Dim LookupHide As Boolean = Not IO.File.Exists($"{Funciones.mod_path_(Application.StartupPath)}InterfaseHilton.EXE")
                ' TAB : 0
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 5,
                        .Description = "Directorio de Entrada :",
                        .Documentation = "Carpeta de Windows en donde se depositan los archivos de Excel.(Extensión CSV)",
                        .FieldName = "DirectorioDeEntrada",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 500,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 0,
                        .Width = 500
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 25,
                        .Description = "Directorio de Salida :",
                        .Documentation = "Carpeta de Windows en donde se guardan los archivos de XML y PDF que hacen válida la factura.",
                        .FieldName = "DirectorioDeSalida",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 500,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 5,
                        .Width = 500
                    }
                Fields.Add(Field)

                ' Whole-percentage value (default 16). The detail builders divide the invoice rate
                ' by 100 before applying it.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 45,
                        .DefaultValue = "16",
                        .Description = "Porcentaje IVA :",
                        .Documentation = "Porcentaje del impuesto IVA que tendrán las facturas.",
                        .FieldName = "IVAPorcentaje",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "A",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 10,
                        .Width = 100
                    }
                Fields.Add(Field)

                ' Also a whole percentage (default 2.5). The shown code copies the configured ISH
                ' rate onto the pre-invoice but adds ISH only from catalog rows keyed "ISH".
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 65,
                        .DefaultValue = "2.5",
                        .Description = "Porcentaje ISH :",
                        .Documentation = "Porcentaje del impuesto ISH que tendrán las facturas.",
                        .FieldName = "ISHPorcentaje",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "B",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 15,
                        .Width = 100
                    }
                Fields.Add(Field)


                ' TAB : 20
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 85,
                        .DefaultValue = 1,
                        .Description = "Pre-Facturas por Usuario? :",
                        .Documentation = "Especifica si el Usuario ve solo sus prefacturas o las de Todos.",
                        .FieldName = "PreFactPorUser",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "B",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 20,
                        .Width = 20
                    }
                Fields.Add(Field)


                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 105,
                        .Description = "Serie",
                        .Documentation = "Nombre de la serie a procesar en la interfaz OnQ.",
                        .FieldName = "Serie",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 112,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 25,
                        .Width = 112
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 125,
                        .Description = "Tipo de Interfaz",
                        .DefaultValue = "0",
                        .Documentation = "0 = Configuración de Hamptom Inn, 1 = Configuración de Galbedex Inn Tampico",
                        .FieldName = "TipoInterfaz",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 112,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 30,
                        .Width = 112
                    }
                Fields.Add(Field)

                ' When the loaded configuration reports this option, GetDataXLS splits the CSV
                ' with SeparaConceptos and writes to the stored database connections instead of
                ' only the system connection.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 145,
                        .Description = "Facturar mas de 1 Razon Social",
                        .DefaultValue = "0",
                        .Documentation = "0 = Usar la informacion de la conexion actual, 1 = Utilizar la configuracion de las conexiones a las bases de datos grabadas en la configuracion avanzada",
                        .FieldName = "FacturaMasDeUnaRazon",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 35
                    }
                Fields.Add(Field)

                ' AddInvoiceDetail compares this value to "0". With "0" it matches the first six
                ' allowed characters against the in-memory catalog. Any other value makes it query
                ' the product table by the whole description. ImportXML also fills Observaciones1
                ' only when this is 0.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 165,
                        .Description = "Tipo de Busqueda",
                        .DefaultValue = "0",
                        .Documentation = "0 = Buscar por parte de la descripcion 6 caracteres sin Caracteres especiales, 1 = Busca por las descripcion completa",
                        .FieldName = "TipoBusqueda",
                        .FieldType = "NUMERO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 40,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                ' ImportXML tests whether this text contains the receiver RFC, ignoring case.
                ' Several RFCs can therefore be listed in one value.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 185,
                        .Description = "RFC Publico General",
                        .DefaultValue = "",
                        .Documentation = "RFC para indicar que documentos se toman para factura Global de Publico General",
                        .FieldName = "RFCPublicoGral",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 45,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 205,
                        .Description = "Serie Publico General",
                        .DefaultValue = "",
                        .Documentation = "Serie Para Generar Facturas de Publico General",
                        .FieldName = "SeriePublicoGral",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 50,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 225,
                        .Description = "Serie para CXC",
                        .DefaultValue = "",
                        .Documentation = "Serie Para Generar Facturas de CXC",
                        .FieldName = "SerieCXC",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 55,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 245,
                        .Description = "Serie para Estacionamiento",
                        .DefaultValue = "",
                        .Documentation = "Serie Para Generar Facturas de Estacionamiento",
                        .FieldName = "SerieBoletos",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 60,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 265,
                        .Description = "Serie Consumos AYB",
                        .DefaultValue = "",
                        .Documentation = "Serie Para Generar Facturas de Consumos de AYB (Ejemplo mas de una Serie 01-S,10-Q",
                        .FieldName = "SerieConsumos",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 65,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 105,
                        .Description = "Imrimir Factura",
                        .DefaultValue = "0",
                        .Documentation = "0 = Manda a imprimir, 1 = Pregunta si imprime la factura, 2 = no imprime factura",
                        .FieldName = "ImprimirFactura",
                        .FieldType = "NUMERO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 66,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 125,
                        .Description = "Editar Detalle",
                        .DefaultValue = "1",
                        .Documentation = "Indica a la edicion de facturas si se edita el detalle",
                        .FieldName = "EditarDetalle",
                        .FieldType = "NUMERO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 67,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                ' ImportXML merges invoice lines with equal Descripcion when the configuration
                ' reports 1 here.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 145,
                        .Description = "Agrupar Detalle",
                        .DefaultValue = "0",
                        .Documentation = "Indica a la interfase si agrupa el detalle por descripcion",
                        .FieldName = "AgruparDetalle",
                        .FieldType = "NUMERO",
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 68,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                ' A FECHA field flagged as HourType, so the form treats it as a time of day.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 165,
                        .Description = "Hora Factura Global",
                        .DefaultValue = "",
                        .Documentation = "Hora para generar Factura Global",
                        .FieldName = "HoraGeneraFG",
                        .FieldType = "FECHA",
                        .HourType = True,
                        .isMandatory = False,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 70,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 185,
                        .Description = "Correo Factura Global",
                        .DefaultValue = "",
                        .Documentation = "Correo para enviar la Factura Global",
                        .FieldName = "CorreoFG",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 500,
                        .Width = 300,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 75,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 205,
                        .Description = "Entrada INNSIST",
                        .DefaultValue = "",
                        .Documentation = "Servidro TCA Para consultar cheques cerrados",
                        .FieldName = "ServidorTCA",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 500,
                        .Width = 200,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 80,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 225,
                        .Description = "Entrada Parking",
                        .DefaultValue = "",
                        .Documentation = "Usuario TCA Para consultar cheques cerrados",
                        .FieldName = "UsuarioTCA",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 500,
                        .Width = 200,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 85,
                        .Hide = LookupHide
                    }
                Fields.Add(Field)

                ' Hidden unconditionally, unlike its neighbours that follow LookupHide. The same
                ' holds for dbTCA below.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 245,
                        .Description = "Password TCA",
                        .DefaultValue = "",
                        .Documentation = "Password TCA Para consultar cheques cerrados",
                        .FieldName = "PassTCA",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 500,
                        .Width = 200,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 90,
                        .Hide = True
                    }
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 300,
                        .Coord_Y = 265,
                        .Description = "Base de Datos TCA",
                        .DefaultValue = "",
                        .Documentation = "Base de Datos TCA Para consultar cheques cerrados",
                        .FieldName = "dbTCA",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 500,
                        .Width = 200,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E",
                        .TabIndex = 95,
                        .Hide = True
                    }
                Fields.Add(Field)

                ' *******************************************************
                ' Entradas del Grid
                ' *******************************************************

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 145,
                        .Description = "Clave Producto",
                        .Documentation = "Clave de los conceptos que NO considera la facturación.",
                        .FieldName = "ClaveProducto",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "D",
                        .TabIndex = 35,
                        .Width = 300
                    }
                ' IsRefoundCashConcept and the CSV reader with the column-36 layout read rows of
                ' GetDetailsTable by the column name ClaveProducto. A product key entered here
                ' keeps matching lines out of the pre-invoice.
                Fields.Add(Field)

                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 165,
                        .Description = "Descripción",
                        .Documentation = "Información del producto a desconsiderar.",
                        .FieldName = "Descripcion",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 500,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "D",
                        .TabIndex = 40,
                        .Width = 300
                    }
                Fields.Add(Field)

                ' The detail builders read their TipoCuenta from the catalog row, not from this
                ' grid column.
                Field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {
                        .Coord_X = 5,
                        .Coord_Y = 185,
                        .Description = "Tipo de Cuenta",
                        .Documentation = "Información del tipo de producto (0 o Null = Cargo Normal, 1 = Cargo con Impuesto Incluido, 2 = Cargo con Impuesto y Propina Incluida).",
                        .FieldName = "TipoCuenta",
                        .FieldType = "NUMERO",
                        .isMandatory = False,
                        .Length = 500,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "D",
                        .TabIndex = 45,
                        .Width = 300
                    }
                Fields.Add(Field)

                ' Reached only after every field has been added in the order above, which is the
                ' order the book receives them.
                Return Fields
            Catch ex As Exception
                ' The caught exception is replaced by a new Exception that carries only this
                ' prefixed message.
                Dim ExceptionMessage As String = $"CLS_GalbedexOnQBAL.GetFieldCollection: {ex.Message}"
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try
        End Function

        ''' <summary>
        ''' Combines a BookInfo, whose folios start at 1 and which is marked active, with a template
        ''' built from GetFieldCollectionStructure into the structure that registers the book under
        ''' AssemblyName.
        ''' </summary>
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure
            Try
                Dim Description As String = "Book para almacenar la configuración de la interfaz con OnQ de Galbedex"
                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                Dim Template As CoreFoundation.eBook.BusinessLayer.CLS_Template

                BookInfo = New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                With BookInfo
                    .ActualFolio = 1
                    .InitialFolio = 1
                    ' Reads the logged-in user, so [GLOBAL].gUsuario must be set before this is
                    ' called.
                    .LastUser = [GLOBAL].gUsuario.Login
                    .Name = BookName
                    .Description = "Interfaz Galbedex OnQ"
                    .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Activo
                End With

                Template = New CoreFoundation.eBook.BusinessLayer.CLS_Template
                With Template
                    .Description = BookName
                    .Fields = GetFieldCollectionStructure()
                    ' 325 leaves room for the second column of fields, which LookupHide shows only
                    ' when the executable exists. Otherwise the visible fields end near Coord_Y
                    ' 145 and 200 fits them.
                    .PnlHeight = IIf(IO.File.Exists($"{Funciones.mod_path_(Application.StartupPath)}InterfaseHilton.EXE"), 325, 200)
                End With

                Return New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(AssemblyName, BookInfo, Description, Template)
            Catch ex As Exception
                Dim ExceptionMessage As String = $"CLS_GalbedexOnQBAL.GetBookStructure: {ex.Message}"
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try

        End Function

        ''' <summary>
        ''' Creates a new DAO on every call and returns its document id unchanged.
        ''' </summary>
        Public Function GetDocumentId() As Integer
            Dim lobjDocDAO As New DataLayer.Interfaces.CLS_GalbedexOnQDAO

            Return lobjDocDAO.GetDocumentId()
        End Function

        ''' <summary>
        ''' Creates a new DAO on every call. Callers inside loops, such as IsRefoundCashConcept for
        ''' each detail line, therefore build one per iteration.
        ''' </summary>
        Public Function GetDetailsTable() As DataTable
            Dim lobjDocDAO As New DataLayer.Interfaces.CLS_GalbedexOnQDAO
            Return lobjDocDAO.GalbedexOnQConfigurationDetailsTable
        End Function

        ''' <summary>
        ''' Also keeps the DAO in m_ConfigurationGalbedexOnQDAO. Each call reads the configuration
        ''' again.
        ''' </summary>
        Public Function LoadGeneralConfiguracion() As EntityObjects.Interfaces.CLS_GalbedexOnQInfo
            m_ConfigurationGalbedexOnQDAO = New DataLayer.Interfaces.CLS_GalbedexOnQDAO
            ' The entry points that create a separate CLS_GalbedexOnQBAL to call this receive
            ' their own copy of the configuration, and this instance's cached field is left
            ' untouched.
            Return m_ConfigurationGalbedexOnQDAO.GalbedexOnQConfiguration()
        End Function

        ''' <summary>
        ''' Entry point for a CSV file. It reads the file, loads the product catalog and the cached
        ''' configuration, saves the pre-invoice or invoices, then moves the file into a
        ''' "Procesados" subfolder. It returns Nothing in every case.
        ''' </summary>
        Public Function GetDataXLS(ByVal fileInfo As IO.FileInfo) As CLS_OperacionInfo

            ' Every later step reads columns of this table by position, so the CSV layout must
            ' match the indexes used in SeparaConceptos and SavePrefactura.
            Dim ldtXLS As DataTable = PROCNASA.BusinessLayer.CLS_Excel.GetCSVFileData(fileInfo.FullName)
            Dim BookEProducto As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eProduct")

            ' Must be loaded before SeparaConceptos and SavePrefactura run, because both match
            ' descriptions against this table.
            dtCatalagoProductos = BookEProducto.HeaderTable

            If HamptomOnQConfigInfo Is Nothing Then
                HamptomOnQConfigInfo = LoadGeneralConfiguracion()
            End If

            ' With several company names, the rows are split by SeparaConceptos and each part is
            ' saved to its own connection. Otherwise the whole table goes to the system database.
            If HamptomOnQConfigInfo.FacturaMasDeUnaRazonSocial Then
                Dim ldsPre As DataSet = SeparaConceptos(ldtXLS)
                SavePrefactura(ldsPre, fileInfo.Name)
            Else
                SavePrefactura(ldtXLS, fileInfo.Name, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            ' Built from the raw configured path without mod_path_. The configured input directory
            ' therefore needs its own trailing separator for "Procesados" to become a subfolder: a
            ' value ending in "In\" gives "In\Procesados\".
            Dim DirProcess As String = HamptomOnQConfigInfo.DirectorioDeEntrada & "Procesados" & IO.Path.DirectorySeparatorChar
            If Not IO.Directory.Exists(DirProcess) Then IO.Directory.CreateDirectory(DirProcess)
            Dim FileToMove As String = IO.Path.Combine(DirProcess, fileInfo.Name)
            ' Deleting an existing file of the same name first lets File.Move succeed, since it
            ' does not overwrite.
            If IO.File.Exists(FileToMove) Then
                IO.File.Delete(FileToMove)
            End If
            ' The move happens whether or not SavePrefactura saved anything. A file with no
            ' billable lines still leaves the input folder.
            IO.File.Move(fileInfo.FullName, FileToMove)
            Return Nothing

        End Function

        ''' <summary>
        ''' Splits CSV rows into room-related rows ("HAB") and all others ("Otros"). It marks each
        ''' row in a new IsProcessed column so that no row is copied twice. The returned DataSet
        ''' holds HAB, Otros and the original table, in that position order.
        ''' </summary>
        Function SeparaConceptos(ByVal dtArchivoCSV As DataTable) As DataSet

            ' Adds the marker column to the caller's table. A second call on the same table would
            ' throw because the column already exists. New cells start as DBNull, which the check
            ' below treats as unprocessed.
            dtArchivoCSV.Columns.Add("IsProcessed", GetType(Boolean))
            ' Clone copies the schema, including IsProcessed, but no rows. Both output tables can
            ' therefore receive imported rows unchanged.
            Dim dtCSV_H As DataTable = dtArchivoCSV.Clone
            dtCSV_H.TableName = "HAB"
            Dim dtCSV_O As DataTable = dtArchivoCSV.Clone
            dtCSV_O.TableName = "Otros"

            For Each dr As DataRow In dtArchivoCSV.Rows
                Dim DescripcioOriginal As String = ""
                Dim auxDocNum As Object = ""

                ' Columns 55 and 54 hold the description and document number when transaction info
                ' is present. Otherwise the pair at 43 and 42 is used.
                If Not String.IsNullOrEmpty(dr(55).ToString.Trim) Then 'Info de la transacion
                    DescripcioOriginal = dr(55).ToString.Trim
                    auxDocNum = dr(54).ToString.Trim
                Else
                    DescripcioOriginal = dr(43).ToString.Trim
                    auxDocNum = dr(42).ToString.Trim
                End If

                ' Rows already pulled in as related to an earlier HAB row are skipped here, so
                ' each row reaches exactly one output table.
                If IsDBNull(dr("IsProcessed")) OrElse Not dr("IsProcessed") Then
                    Dim DescripcionSinEspeciales = CoreFoundation.eBook.ModFunciones.CaracteresPermitidos(DescripcioOriginal)
                    ' Mid is 1-based, so a cleaned description "HABITACION DOBLE" yields "HABITA"
                    ' and the filter "CodigoProducto LIKE 'HABITA%'". An empty description yields
                    ' LIKE '%', which matches every catalog row.
                    Dim DescripcionConPorciento = Funciones.sqlEscape(Mid(DescripcionSinEspeciales, 1, 6))
                    Dim drr3() As DataRow = dtCatalagoProductos.Select($"CodigoProducto LIKE '{DescripcionConPorciento}%'", "", DataViewRowState.CurrentRows)

                    ' Only the first catalog match counts, in the catalog table's row order.
                    If drr3 IsNot Nothing AndAlso drr3.Length > 0 Then
                        Dim ConceptoFacturable As String = drr3(0).Item("clave").ToString
                        Dim TipoCuenta As Int16 = IIf(IsDBNull(drr3(0).Item("TipoCuenta").ToString), "0", drr3(0).Item("TipoCuenta").ToString)

                        ' --------------------- SE MANDA A FACTURAR
                        If ConceptoFacturable = "HAB" Then
                            ' The row is marked before ImportRow, so the copy in HAB also carries
                            ' True.
                            dr("IsProcessed") = True
                            dtCSV_H.ImportRow(dr)
                            ' Finds the not-yet-processed rows whose F43 value equals this row's
                            ' document number. They join the same HAB table, which keeps the
                            ' charges of one document together.
                            Dim sBuscaDocRelacionado As String = $"F43 = '{auxDocNum}' and (IsProcessed is null or IsProcessed = 0)"
                            Dim drbuscados() As DataRow = dtArchivoCSV.Select(sBuscaDocRelacionado, "", DataViewRowState.CurrentRows)
                            If drbuscados IsNot Nothing AndAlso drbuscados.Length > 0 Then
                                For IK As Int32 = 0 To drbuscados.Length - CInt(1)
                                    Dim DrToAddInHotel As DataRow = drbuscados(IK)
                                    DrToAddInHotel("IsProcessed") = True
                                    dtCSV_H.ImportRow(DrToAddInHotel)
                                Next
                            End If
                        Else
                            dr("IsProcessed") = True
                            dtCSV_O.ImportRow(dr)
                        End If
                        ' --------------------- SE MANDA A FACTURAR
                    Else
                        ' Descriptions with no catalog match go to Otros, as do products whose
                        ' clave is not "HAB".
                        dr("IsProcessed") = True
                        dtCSV_O.ImportRow(dr)
                    End If
                End If
            Next
            ' SavePrefactura(DataSet) reads the tables by position (0 HAB, 1 Otros, 2 original),
            ' so this order of adds must be kept.
            Dim ds1 As New DataSet("DosRazones")
            ds1.Tables.Add(dtCSV_H)
            ds1.Tables.Add(dtCSV_O)
            ' The original table is added as the third table. A DataTable can belong to only one
            ' DataSet, so this throws if the table already belongs to another.
            ds1.Tables.Add(dtArchivoCSV)

            Return ds1
        End Function

        ''' <summary>
        ''' Saves the split tables. The original full table goes to the system connection, HAB to
        ''' the first stored connection and Otros to the second. No Return statement sets its
        ''' result, so callers get False unless it throws.
        ''' </summary>
        Function SavePrefactura(ByVal dsArchivoCSV As DataSet, ByVal FileName As String) As Boolean

            If dsArchivoCSV IsNot Nothing AndAlso dsArchivoCSV.Tables.Count > 0 Then
                Dim BDcnn As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_DatabaseConnection
                ' Looks up the database connections stored for this program and section. Their
                ' order in the returned list decides which company receives which table.
                Dim listDBcnn = BDcnn.FindBy(New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo With {.ProgramName = "Facturak", .ProgramSectionName = "OnQ"})

                ' At least two entries are needed, because index 1 is read below.
                If listDBcnn IsNot Nothing AndAlso listDBcnn.Count > 0 Then
                    ' Table 2 is the original table with every row marked, so the system database
                    ' receives a pre-invoice for the whole file.
                    Dim dtCSV_H As DataTable = dsArchivoCSV.Tables(2)
                    SavePrefactura(dtCSV_H, FileName, [GLOBAL].CONFIG.SystemConnectionString)

                    Dim dtCSV As DataTable = dsArchivoCSV.Tables(0)
                    ' An empty HAB or Otros table is not skipped here. The inner overload shows
                    ' its no-records message for it and saves nothing to that connection.
                    SavePrefactura(dtCSV, FileName, BDcnn.GetConnectionString(listDBcnn(0)))

                    Dim dtCSV_O As DataTable = dsArchivoCSV.Tables(1)
                    SavePrefactura(dtCSV_O, FileName, BDcnn.GetConnectionString(listDBcnn(1)))

                Else
                    Throw New Exception("No ha confgurado las conexiones a las bases de datos de las versiones.")
                End If
            Else
                Throw New Exception("No hay datos para realizar la facturación.")
            End If

        End Function

        ''' <summary>
        ''' Builds one pre-invoice from a CSV table and saves it through the given connection. The
        ''' header comes from the first row and the lines from every row. It returns True only after
        ''' a save; a missing input directory, an empty table or no resulting lines all end without
        ''' saving.
        ''' </summary>
        Function SavePrefactura(ByVal dtArchivoCSV As DataTable, ByVal FileName As String, ByVal ConnectionString As String) As Boolean

            If dtArchivoCSV IsNot Nothing AndAlso dtArchivoCSV.Rows.Count > 0 Then
                ' The lazy load lets this overload run even when called without GetDataXLS having
                ' loaded the configuration.
                If HamptomOnQConfigInfo Is Nothing Then
                    HamptomOnQConfigInfo = LoadGeneralConfiguracion()
                End If

                Dim Directorio = HamptomOnQConfigInfo.DirectorioDeEntrada
                ' Sets the global input directory to the untrimmed configured value, before
                ' mod_path_ normalises the local copy.
                gSystemConfig.InputDirectory = Directorio
                Directorio = Funciones.mod_path_(Directorio.Trim)

                ' A missing directory stops the import after a message box, which requires a UI
                ' context.
                If Not IO.Directory.Exists(Directorio) Then
                    MessageBox.Show("No existe el Directorio de Entrada para los Archivos CSV: " & Directorio)
                    Exit Function
                Else
                    ' Payment defaults are fixed text here. The CSV does not supply them.
                    Dim dtPrefactura As New CLS_OperacionInfo With {
                        .FechaFactura = Now(),
                        .FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN",
                        .CondicionesPago = "UNA SOLA EXHIBICION",
                        .MetodoPago = "EFECTIVO",
                        .Moneda = "MXN",
                        .Paridad = 1
                    }
                    Dim _fecInicial As Date
                    ' Column 7 holds the arrival date. comprobarFechaInicial already returns Today
                    ' when the text cannot be turned into a date.
                    If Not IsDBNull(dtArchivoCSV.Rows(0).Item(7)) Then
                        If IsDate(comprobarFechaInicial(Split(dtArchivoCSV.Rows(0).Item(7).ToString.Trim, "/"))) Then
                            _fecInicial = comprobarFechaInicial(Split(dtArchivoCSV.Rows(0).Item(7).ToString.Trim, "/"))
                        Else
                            _fecInicial = Today()
                        End If
                    Else
                        _fecInicial = Today()
                    End If

                    Dim _fecFinal As Date
                    ' Column 11 holds the departure date and goes through the same reordering as
                    ' the arrival date.
                    If Not IsDBNull(dtArchivoCSV.Rows(0).Item(11)) Then
                        If IsDate(comprobarFechaFinal(Split(dtArchivoCSV.Rows(0).Item(11).ToString.Trim, "/"))) Then
                            _fecFinal = comprobarFechaFinal(Split(dtArchivoCSV.Rows(0).Item(11).ToString.Trim, "/"))
                        Else
                            _fecFinal = Today()
                        End If
                    Else
                        _fecFinal = Today()
                    End If

                    'TasaIva 16.00%
                    'ISHPorciento 2.50%
                    dtPrefactura.TasaIva = HamptomOnQConfigInfo.IVA
                    dtPrefactura.ISHPorciento = HamptomOnQConfigInfo.ISH
                    ' ExtraNumerico2 carries the configured TipoCuenta value. AddInvoiceDetail
                    ' uses it as the tip percentage when splitting TipoCuenta 2 charges.
                    dtPrefactura.ExtraNumerico2 = HamptomOnQConfigInfo.TipoCuenta

                    ' Built from day numbers and MonthName, whose language follows the current
                    ' culture. Arrival day 3 and departure day 5 of the same month give "HOSPEDAJE
                    ' DEL 3 <MONTH> AL 5 <MONTH>".
                    dtPrefactura.Observaciones1 = $"HOSPEDAJE DEL {_fecInicial.Day} {UCase(MonthName(_fecInicial.Month))} AL {_fecFinal.Day} {UCase(MonthName(_fecFinal.Month))}"
                    dtPrefactura.Observaciones2 = dtArchivoCSV.Rows(0).Item(5).ToString.Trim
                    dtPrefactura.Observaciones3 = dtArchivoCSV.Rows(0).Item(6).ToString.Trim
                    dtPrefactura.Observaciones4 = dtArchivoCSV.Rows(0).Item(7).ToString.Trim
                    dtPrefactura.Observaciones5 = dtArchivoCSV.Rows(0).Item(11).ToString.Trim

                    ' The first row must have at least 72 columns, because column 71 is read next.
                    ' A shorter row throws here.
                    dtPrefactura.NumeroControl = dtArchivoCSV.Rows(0).Item(33).ToString.Trim
                    dtPrefactura.NumeroOrden = dtArchivoCSV.Rows(0).Item(71).ToString.Trim

                    ' Each row becomes at most one call. Columns 55, 56 and 53 are used when 55 is
                    ' filled, otherwise 43, 44 and 41, in the order concept, amount, date.
                    For Each dr As DataRow In dtArchivoCSV.Rows
                        If Not String.IsNullOrEmpty(dr(55).ToString.Trim) Then 'Info de la transacion
                            ' Passing TipoBusqueda other than "0" makes AddInvoiceDetail query the
                            ' database through the system connection, not through this method's
                            ' ConnectionString parameter.
                            AddInvoiceDetail(dr(55).ToString.Trim, dr(56).ToString.Trim, dr(53).ToString.Trim, dtPrefactura, HamptomOnQConfigInfo.TipoBusqueda)
                        Else  'CXC
                            AddInvoiceDetail(dr(43).ToString.Trim, dr(44).ToString.Trim, dr(41).ToString.Trim, dtPrefactura, HamptomOnQConfigInfo.TipoBusqueda)
                        End If
                    Next

                    ' Rows that resolve only to ISH, IVA, EXE or TOTAL entries, or to excluded
                    ' keys, leave Detalle empty, and nothing is saved.
                    If dtPrefactura.Detalle.Count > 0 Then

                        ' EXE amounts and tips accumulated in ExtraNumerico1 and ExtraNumerico3
                        ' are not part of the total. Subtotal 1000, ISHImporte 25 and TotalIva 160
                        ' give TotalImporte 1185.
                        dtPrefactura.TotalImporte = dtPrefactura.Subtotal + dtPrefactura.ISHImporte + dtPrefactura.TotalIva

                        Dim Serie As New CLS_SerieInfo
                        ' These BAL objects use the connection passed in, so the series and branch
                        ' come from the same database that receives the pre-invoice.
                        Dim serieBAL As New CLS_SerieBAL With {.ConnectionString = ConnectionString}
                        ' IIf evaluates all of its arguments, so serieBAL.GetSerie(1) also runs on
                        ' every call.
                        Serie = serieBAL.GetSeriesBySerie(IIf(Not IsDBNull(HamptomOnQConfigInfo.Serie.ToString), HamptomOnQConfigInfo.Serie.ToString, serieBAL.GetSerie(1)))
                        Dim Sucursal As New CLS_SurcursalInfo
                        Dim SucursalBAL As New CLS_SucursalBAL With {.ConnectionString = ConnectionString}
                        ' Always uses branch 1 of the target database.
                        Sucursal = SucursalBAL.GetSucursal(1)
                        ' The pre-invoice is stored in the book that the chosen series belongs to.
                        dtPrefactura.BookId = Serie.BookId
                        dtPrefactura.Sucursal = Sucursal
                        Dim Prefactura As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}
                        Prefactura.Save(Serie, dtPrefactura)
                        Return True
                    Else
                        Exit Function
                    End If
                End If
            Else
                MessageBox.Show($"El archivo: {FileName} no se pudo abrir o no tiene registros")
            End If
        End Function

        ''' <summary>
        ''' Second CSV entry point. It rejects empty files and loads a fresh configuration through
        ''' another instance. It matches 20-character prefixes through AddInvoiceDetailHilton and
        ''' saves only when the configuration does not report more than one company name. The file
        ''' is moved only when detail lines exist, and the method returns Nothing.
        ''' </summary>
        Public Function GetDataXLSHilton(ByVal fileInfo As IO.FileInfo) As CLS_OperacionInfo

            Dim ldtXLS As DataTable = PROCNASA.BusinessLayer.CLS_Excel.GetCSVFileData(fileInfo.FullName)
            Dim BookEProducto As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eProduct")

            ' Loaded into this instance because the detail builder below reads dtCatalagoProductos
            ' from it.
            dtCatalagoProductos = BookEProducto.HeaderTable

            If ldtXLS Is Nothing OrElse ldtXLS.Rows.Count = 0 Then
                MessageBox.Show($"El archivo: {fileInfo.Name} no se pudo abrir o no tiene registros")
                Exit Function
            End If

            ' The configuration comes from a separate instance, so this instance's cached
            ' HamptomOnQConfigInfo is neither used nor filled.
            Dim cfgOnQ As New CLS_GalbedexOnQBAL
            Dim HotelOnQ As EntityObjects.Interfaces.CLS_GalbedexOnQInfo = cfgOnQ.LoadGeneralConfiguracion()

            Dim Directorio = HotelOnQ.DirectorioDeEntrada
            gSystemConfig.InputDirectory = Directorio
            ' Unlike GetDataXLS, the processed folder below is built from this normalised path.
            Directorio = Funciones.mod_path_(Directorio.Trim)

            If Not IO.Directory.Exists(Directorio) Then
                MessageBox.Show("No existe el Directorio de Entrada para los Archivos CSV: " & Directorio)
                Exit Function
            Else
                Dim dtPrefactura As New CLS_OperacionInfo With {
                        .FechaFactura = Now(),
                        .FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN",
                        .CondicionesPago = "UNA SOLA EXHIBICION",
                        .MetodoPago = "EFECTIVO",
                        .Moneda = "MXN",
                        .Paridad = 1
                    }
                Dim _fecInicial As Date
                ' Same column positions (7 and 11) and the same Today fallback as SavePrefactura.
                If Not IsDBNull(ldtXLS.Rows(0).Item(7)) Then
                    If IsDate(comprobarFechaInicial(Split(ldtXLS.Rows(0).Item(7).ToString.Trim, "/"))) Then
                        _fecInicial = comprobarFechaInicial(Split(ldtXLS.Rows(0).Item(7).ToString.Trim, "/"))
                    Else
                        _fecInicial = Today()
                    End If
                Else
                    _fecInicial = Today()
                End If

                Dim _fecFinal As Date
                If Not IsDBNull(ldtXLS.Rows(0).Item(11)) Then
                    If IsDate(comprobarFechaFinal(Split(ldtXLS.Rows(0).Item(11).ToString.Trim, "/"))) Then
                        _fecFinal = comprobarFechaFinal(Split(ldtXLS.Rows(0).Item(11).ToString.Trim, "/"))
                    Else
                        _fecFinal = Today()
                    End If
                Else
                    _fecFinal = Today()
                End If

                'TasaIva 16.00%
                'ISHPorciento 2.50%
                dtPrefactura.TasaIva = HotelOnQ.IVA
                dtPrefactura.ISHPorciento = HotelOnQ.ISH
                dtPrefactura.ExtraNumerico2 = HotelOnQ.TipoCuenta

                dtPrefactura.Observaciones1 = $"HOSPEDAJE DEL {_fecInicial.Day} {UCase(MonthName(_fecInicial.Month))} AL {_fecFinal.Day} {UCase(MonthName(_fecFinal.Month))}"
                dtPrefactura.Observaciones2 = ldtXLS.Rows(0).Item(5).ToString.Trim
                dtPrefactura.Observaciones3 = ldtXLS.Rows(0).Item(6).ToString.Trim
                dtPrefactura.Observaciones4 = ldtXLS.Rows(0).Item(7).ToString.Trim
                dtPrefactura.Observaciones5 = ldtXLS.Rows(0).Item(11).ToString.Trim

                ' This path fills NumeroOrden from column 71 but leaves NumeroControl unset.
                dtPrefactura.NumeroOrden = ldtXLS.Rows(0).Item(71).ToString.Trim

                ' Same column choice per row as SavePrefactura: 55, 56 and 53 when 55 is filled,
                ' otherwise 43, 44 and 41.
                For Each dr As DataRow In ldtXLS.Rows
                    If Not String.IsNullOrEmpty(dr(55).ToString.Trim) Then 'Info de la transacion
                        AddInvoiceDetailHilton(dr(55).ToString.Trim, dr(56).ToString.Trim, dr(53).ToString.Trim, dtPrefactura)
                    Else  'CXC
                        AddInvoiceDetailHilton(dr(43).ToString.Trim, dr(44).ToString.Trim, dr(41).ToString.Trim, dtPrefactura)
                    End If
                Next

                ' With no lines, nothing is saved and the file stays in the input folder.
                If dtPrefactura.Detalle.Count > 0 Then
                    dtPrefactura.TotalImporte = dtPrefactura.Subtotal + dtPrefactura.ISHImporte + dtPrefactura.TotalIva

                    ' With several company names configured, nothing is saved here, yet the file
                    ' is still moved to Procesados below.
                    If Not HotelOnQ.FacturaMasDeUnaRazonSocial Then
                        ' These BAL objects get no ConnectionString assigned here.
                        Dim Serie As New CLS_SerieInfo
                        Dim serieBAL As New CLS_SerieBAL
                        Serie = serieBAL.GetSeriesBySerie(IIf(Not IsDBNull(HotelOnQ.Serie.ToString), HotelOnQ.Serie.ToString, serieBAL.GetSerie(1)))
                        Dim Sucursal As New CLS_SurcursalInfo
                        Dim SucursalBAL As New CLS_SucursalBAL
                        Sucursal = SucursalBAL.GetSucursal(1)
                        dtPrefactura.BookId = Serie.BookId
                        dtPrefactura.Sucursal = Sucursal
                        Dim Prefactura As New CLS_OperacionBAL
                        Prefactura.Save(Serie, dtPrefactura)
                    End If

                    'SE TERMINO DE PROCESAR Y SE MUEVE EL ARCHIVO
                    Dim DirProcess As String = Directorio & "Procesados" & IO.Path.DirectorySeparatorChar
                    ' Creating the folder on demand lets the first processed file set it up.
                    If Not IO.Directory.Exists(DirProcess) Then IO.Directory.CreateDirectory(DirProcess)
                    Dim FileToMove As String = IO.Path.Combine(DirProcess, fileInfo.Name)
                    If IO.File.Exists(FileToMove) Then
                        IO.File.Delete(FileToMove)
                    End If
                    IO.File.Move(fileInfo.FullName, FileToMove)

                End If
            End If
        End Function

        ''' <summary>
        ''' Adds one charge to the pre-invoice. Catalog keys ISH, EXE/EXES and EXE1/EXES1 feed
        ''' header accumulators. IVA and TOTAL rows add nothing. Every other matched key becomes a
        ''' line whose tax is split by the catalog TipoCuenta, and unmatched descriptions become
        ''' untaxed lines. Any failure is rethrown as a prefixed Exception.
        ''' </summary>
        Private Sub AddInvoiceDetail(ByVal sConcepto As String, ByVal sImporte As String, ByVal Fecha As String, ByVal Prefactura As CLS_OperacionInfo, Optional ByVal TipoBusqueda As String = "0")
            Try
                Dim DobleChek As Double = 0
                ' An empty or non-numeric amount is not stopped here. The CDec and numeric
                ' additions below then throw, and the failure surfaces as the wrapped exception.
                If Not String.IsNullOrEmpty(sImporte.Trim) AndAlso IsNumeric(sImporte.Trim) Then
                    DobleChek = sImporte
                End If

                Dim DescripcionSinEspeciales As String
                Dim DescripcionConPorciento As String
                Dim drr3() As DataRow
                Dim prdInfo As CLS_OperacionDetalleInfo

                ' TipoBusqueda arrives as a string, so only the exact text "0" selects the
                ' in-memory prefix search.
                If TipoBusqueda = "0" Then

                    DescripcionSinEspeciales = CoreFoundation.eBook.ModFunciones.CaracteresPermitidos(sConcepto)
                    ' Same six-character prefix rule as SeparaConceptos: cleaned text
                    ' "RESTAURANTE" searches "RESTAU%".
                    DescripcionConPorciento = Funciones.sqlEscape(Mid(DescripcionSinEspeciales, 1, 6))
                    drr3 = dtCatalagoProductos.Select($"CodigoProducto LIKE '{DescripcionConPorciento}%'")

                Else
                    DescripcionSinEspeciales = sConcepto

                    ' IndexOf > 0 strips only a marker that follows some text. "ROOM CHARGE [XFR
                    ' 1203]" becomes "ROOM CHARGE", while a description starting with "[XFR" is
                    ' kept whole.
                    If DescripcionSinEspeciales.IndexOf("[XFR") > 0 Then
                        DescripcionSinEspeciales = DescripcionSinEspeciales.Substring(0, (DescripcionSinEspeciales.IndexOf("[XFR"))).Trim
                    End If

                    If DescripcionSinEspeciales.IndexOf("[RTD") > 0 Then
                        DescripcionSinEspeciales = DescripcionSinEspeciales.Substring(0, (DescripcionSinEspeciales.IndexOf("[RTD"))).Trim
                    End If

                    ' The table name is resolved through an object holding this class's
                    ' ConnectionString property.
                    Dim eProductos As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA()

                    eProductos.ConnectionString = ConnectionString

                    ' Matches the whole cleaned description as a prefix, and the ORDER BY makes
                    ' the first row the lowest CodigoProducto.
                    Dim sCommand As String = $"select * from {eProductos.GetHeaderTableName("eProduct")} where codigoproducto like '{Funciones.sqlEscape(DescripcionSinEspeciales)}%' order by codigoproducto"

                    ' The query runs on the system connection whatever ConnectionString the caller
                    ' passed elsewhere.
                    Dim dtProducts As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sCommand, [GLOBAL].CONFIG.SystemConnectionString)

                    drr3 = dtProducts.Select()

                End If

                ' Only the first matching product is used. An empty result falls through to the
                ' unmatched-line branch at the end.
                If drr3 IsNot Nothing AndAlso drr3.Length > 0 Then
                    Dim ConceptoFacturable As String = drr3(0).Item("clave").ToString
                    ' An empty TipoCuenta cell is read as 0. Non-numeric text would fail the Int16
                    ' conversion.
                    Dim TipoCuenta As Int16 = IIf(IsDBNull(drr3(0).Item("TipoCuenta").ToString), "0", IIf(String.IsNullOrEmpty(drr3(0).Item("TipoCuenta").ToString), "0", drr3(0).Item("TipoCuenta").ToString))


                    ' ISH amounts are summed into the header, negatives included, without creating
                    ' a line.
                    If ConceptoFacturable = "ISH" Then

                        Prefactura.ISHImporte = Prefactura.ISHImporte + sImporte

                    ElseIf ConceptoFacturable = "IVA" Then

                        ' IVA rows are dropped. In this builder TotalIva grows only from the
                        ' splits of TipoCuenta 1, 2 and 3 lines below.
                        Exit Sub

                    ElseIf ConceptoFacturable = "EXE" Or ConceptoFacturable = "EXES" Then

                        ' EXE and EXES go to ExtraNumerico1, the same accumulator that receives
                        ' tips from TipoCuenta 2 lines.
                        Prefactura.ExtraNumerico1 = Prefactura.ExtraNumerico1 + sImporte

                    ElseIf ConceptoFacturable = "EXE1" Or ConceptoFacturable = "EXES1" Then

                        ' EXE1 and EXES1 are kept apart in ExtraNumerico3.
                        Prefactura.ExtraNumerico3 = Prefactura.ExtraNumerico3 + sImporte

                    ElseIf Not ConceptoFacturable = "ISH" And Not ConceptoFacturable = "IVA" And Not ConceptoFacturable = "EXE" And Not ConceptoFacturable = "EXES" And Not ConceptoFacturable = "TOTAL" Then

                        ' Reached for every matched key except ISH, IVA, EXE, EXES, EXE1, EXES1
                        ' and TOTAL. TOTAL rows add nothing at all.
                        prdInfo = New CLS_OperacionDetalleInfo
                        prdInfo.Cantidad = 1
                        prdInfo.Identificacion = drr3(0).Item("clave").ToString
                        prdInfo.ValorUnitario = CDec(sImporte)
                        prdInfo.Descripcion = drr3(0).Item("descripcion").ToString
                        prdInfo.Observaciones = Fecha
                        ' GeneraISH from the catalog is stored per line, with an empty cell read
                        ' as 0.
                        prdInfo.ExtraNumerico1 = CDec(IIf(IsDBNull(drr3(0).Item("GeneraISH").ToString), "0", IIf(String.IsNullOrEmpty(drr3(0).Item("GeneraISH").ToString), "0", drr3(0).Item("GeneraISH").ToString)))

                        ' Loaded lazily here. ImportXML reads gGeneralConfig later and relies on
                        ' it having been set by this point or earlier.
                        If IsNothing(gGeneralConfig) Then gGeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion

                        If gGeneralConfig.CFDVersion = CoreFoundation.eBook.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Cfd33 Then
                            ' Only for Cfd33 are the SAT product and unit keys filled, from the
                            ' catalog or from fixed default codes when the cell is DBNull.
                            prdInfo.ClaveProdServ = IIf(Not IsDBNull(drr3(0).Item("ClaveProdServ")), drr3(0).Item("ClaveProdServ").ToString.Trim, "90111801")
                            prdInfo.ClaveUnidad = IIf(Not IsDBNull(drr3(0).Item("ClaveUnidad")), drr3(0).Item("ClaveUnidad").ToString.Trim, "E48")

                        End If

                        ' TipoCuenta 0 and any value not handled below take the amount as an
                        ' untaxed line.
                        If TipoCuenta = 0 Then
                            prdInfo.Importe = CDec(sImporte)
                            prdInfo.IvaPorciento = 0.0
                            prdInfo.IvaImporte = 0.0
                        ElseIf TipoCuenta = 1 Then  'El cargo incluye impuestos
                            ' Charge includes VAT. With TasaIva 16, 232 gives Importe 200 and
                            ' IvaImporte 32.
                            prdInfo.Importe = CDec(sImporte) / (1 + (Prefactura.TasaIva / 100))
                            prdInfo.ValorUnitario = prdInfo.Importe
                            prdInfo.IvaPorciento = Prefactura.TasaIva
                            prdInfo.IvaImporte = prdInfo.Importe * (Prefactura.TasaIva / 100)
                            Prefactura.TotalIva += prdInfo.IvaImporte
                        ElseIf TipoCuenta = 2 Then 'El cargo incluye impuestos y propinas 
                            ' Charge includes VAT and tip, with ExtraNumerico2 as the tip
                            ' percentage. With TasaIva 16 and ExtraNumerico2 10, 126 gives Importe
                            ' 100, 16 added to TotalIva and 10 added to ExtraNumerico1.
                            prdInfo.Importe = CDec(sImporte) / (1 + (Prefactura.TasaIva / 100) + (Prefactura.ExtraNumerico2 / 100))
                            prdInfo.ValorUnitario = prdInfo.Importe
                            Prefactura.TotalIva += prdInfo.Importe * (Prefactura.TasaIva / 100)
                            Prefactura.ExtraNumerico1 += prdInfo.Importe * (Prefactura.ExtraNumerico2 / 100)
                            prdInfo.IvaPorciento = Prefactura.TasaIva
                            prdInfo.IvaImporte = prdInfo.Importe * (Prefactura.TasaIva / 100)
                        ElseIf TipoCuenta = 3 Then 'El precio incluye IVA mas
                            ' TipoCuenta 3 treats the amount as the base and adds VAT on top: 100
                            ' gives Importe 100 and IvaImporte 16.
                            prdInfo.Importe = CDec(sImporte)
                            prdInfo.ValorUnitario = prdInfo.Importe
                            prdInfo.IvaPorciento = Prefactura.TasaIva
                            prdInfo.IvaImporte = prdInfo.Importe * (Prefactura.TasaIva / 100)
                            Prefactura.TotalIva += prdInfo.IvaImporte
                        Else
                            prdInfo.Importe = CDec(sImporte)
                            prdInfo.IvaPorciento = 0.0
                            prdInfo.IvaImporte = 0.0
                        End If

                        Dim NombreUnidad As String
                        Dim ClaveUnidad As Business.CLS_CFDIClaveUnidadBAL = New Business.CLS_CFDIClaveUnidadBAL()
                        ' The unit name comes from the unit-key catalog, looked up by whatever
                        ' ClaveUnidad holds at this point.
                        NombreUnidad = ClaveUnidad.GetNombre(prdInfo.ClaveUnidad)

                        prdInfo.Unidades = IIf(Not String.IsNullOrEmpty(NombreUnidad), NombreUnidad, "NO APLICA")

                        ' Keys listed in the configuration grid are left out, and so are zero or
                        ' negative lines such as reversals. Subtotal therefore sums only the kept
                        ' line bases.
                        If Not IsRefoundCashConcept(prdInfo.Identificacion) AndAlso prdInfo.Importe > 0.0 Then
                            Prefactura.Detalle.Add(prdInfo)
                            Prefactura.Subtotal += prdInfo.Importe
                        End If

                    End If

                Else

                    ' A description with no catalog match still becomes an untaxed line with an
                    ' empty Identificacion and the raw text as description.
                    prdInfo = New CLS_OperacionDetalleInfo
                    prdInfo.Cantidad = 1
                    prdInfo.Identificacion = ""
                    prdInfo.ValorUnitario = CDec(sImporte)
                    prdInfo.Descripcion = sConcepto
                    prdInfo.Importe = CDec(sImporte)
                    prdInfo.Observaciones = Fecha
                    prdInfo.ExtraNumerico1 = 0.0
                    prdInfo.Unidades = "NO APLICA"
                    prdInfo.IvaPorciento = 0.0
                    prdInfo.IvaImporte = 0.0

                    ' An empty key is excluded only if the grid holds a row whose ClaveProducto is
                    ' empty.
                    If Not IsRefoundCashConcept(prdInfo.Identificacion) AndAlso prdInfo.Importe > 0.0 Then
                        Prefactura.Detalle.Add(prdInfo)
                        ' Adds the amount text, which is converted to a number implicitly.
                        Prefactura.Subtotal += sImporte
                    End If

                End If
            Catch ex As Exception
                Dim ExceptionMessage As String
                ExceptionMessage = $"CLS_GalbedexOnQBAL.AddInvoiceDetail: {ex.Message}"
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try

        End Sub

        ''' <summary>
        ''' Adds one charge for the CSV path that matches 20-character prefixes. Unlike
        ''' AddInvoiceDetail, it ignores charges that are not positive and adds IVA rows straight to
        ''' TotalIva. It has no EXE1 branch and takes the unit from the catalog's Medida column.
        ''' Lines get no per-line IVA fields and no SAT keys.
        ''' </summary>
        Private Sub AddInvoiceDetailHilton(ByVal sConcepto As String, ByVal sImporte As String, ByVal Fecha As String, ByVal Prefactura As CLS_OperacionInfo)
            Try
                Dim DobleChek As Double = 0
                If Not String.IsNullOrEmpty(sImporte.Trim) AndAlso IsNumeric(sImporte.Trim) Then
                    DobleChek = sImporte
                End If

                ' Mid's length argument equals the zero-based index, so it keeps exactly the text
                ' before the first "[": "ROOM [123]" becomes "ROOM".
                If sConcepto.IndexOf("[") > 0 Then
                    sConcepto = Mid(sConcepto, 1, sConcepto.IndexOf("[")).Trim
                End If

                ' Then keeps the text before the first comma: "SPA, MASSAGE" becomes "SPA".
                If sConcepto.IndexOf(",") > 0 Then
                    sConcepto = Mid(sConcepto, 1, sConcepto.IndexOf(",")).Trim
                End If

                ' Only amounts that parse to more than zero are used. Zero, negative and
                ' non-numeric amounts add nothing, not even to ISH or IVA.
                If DobleChek > 0 Then

                    Dim DescripcionSinEspeciales = CoreFoundation.eBook.ModFunciones.CaracteresPermitidos(sConcepto)
                    ' The longer 20-character prefix tells apart products whose first six
                    ' characters are the same.
                    Dim drr3() As DataRow = dtCatalagoProductos.Select("CodigoProducto LIKE '" & Funciones.sqlEscape(Mid(DescripcionSinEspeciales, 1, 20)) & "%'")

                    If drr3 IsNot Nothing AndAlso drr3.Length > 0 Then

                        Dim ConceptoFacturable As String = drr3(0).Item("clave").ToString
                        Dim TipoCuenta As Int16 = IIf(IsDBNull(drr3(0).Item("TipoCuenta").ToString), "0", drr3(0).Item("TipoCuenta").ToString)

                        If ConceptoFacturable = "ISH" Then

                            Prefactura.ISHImporte = Prefactura.ISHImporte + sImporte

                        ElseIf ConceptoFacturable = "IVA" Then

                            ' Here IVA rows from the CSV are added to TotalIva, on top of any VAT
                            ' split from TipoCuenta 1 and 2 lines.
                            Prefactura.TotalIva = Prefactura.TotalIva + sImporte

                        ElseIf ConceptoFacturable = "EXE" Or ConceptoFacturable = "EXES" Then

                            Prefactura.ExtraNumerico1 = Prefactura.ExtraNumerico1 + sImporte

                        ElseIf Not ConceptoFacturable = "ISH" And Not ConceptoFacturable = "IVA" And Not ConceptoFacturable = "EXE" And Not ConceptoFacturable = "EXES" And Not ConceptoFacturable = "TOTAL" Then

                            Dim NewDetalle As New CLS_OperacionDetalleInfo
                            NewDetalle.Cantidad = 1
                            NewDetalle.Identificacion = drr3(0).Item("clave").ToString
                            NewDetalle.ValorUnitario = CDec(sImporte)
                            NewDetalle.Descripcion = drr3(0).Item("descripcion").ToString
                            NewDetalle.Observaciones = Fecha
                            ' GeneraISH is assigned as text and converted implicitly to the
                            ' numeric field.
                            NewDetalle.ExtraNumerico1 = drr3(0).Item("GeneraISH").ToString
                            NewDetalle.Unidades = IIf(Not String.IsNullOrEmpty(drr3(0).Item("Medida").ToString.Trim), drr3(0).Item("Medida").ToString.Trim, "No Aplica")

                            ' Only TipoCuenta 1 and 2 split out taxes here. There is no case for
                            ' 3, so such a line is treated like 0.
                            If TipoCuenta = 0 Then
                                NewDetalle.Importe = sImporte
                            ElseIf TipoCuenta = 1 Then  'El cargo incluye impuestos
                                NewDetalle.Importe = sImporte / (1 + (Prefactura.TasaIva / 100))
                                NewDetalle.ValorUnitario = NewDetalle.Importe
                                Prefactura.TotalIva += NewDetalle.Importe * (Prefactura.TasaIva / 100)
                            ElseIf TipoCuenta = 2 Then 'El cargo incluye impuestos y propinas 
                                ' Same split as AddInvoiceDetail: base = amount / (1 + TasaIva/100
                                ' + ExtraNumerico2/100), with the tip added to ExtraNumerico1.
                                NewDetalle.Importe = sImporte / (1 + (Prefactura.TasaIva / 100) + (Prefactura.ExtraNumerico2 / 100))
                                NewDetalle.ValorUnitario = NewDetalle.Importe
                                Prefactura.TotalIva += NewDetalle.Importe * (Prefactura.TasaIva / 100)
                                Prefactura.ExtraNumerico1 += NewDetalle.Importe * (Prefactura.ExtraNumerico2 / 100)
                            Else
                                NewDetalle.Importe = sImporte
                            End If

                            ' Without the Importe > 0 test of AddInvoiceDetail. The
                            ' positive-amount gate above already rules out non-positive charges.
                            If Not IsRefoundCashConcept(NewDetalle.Identificacion) Then
                                Prefactura.Detalle.Add(NewDetalle)
                                Prefactura.Subtotal += NewDetalle.Importe
                            End If

                        End If

                    Else

                        ' Unmatched positive charges become untaxed lines with the cleaned concept
                        ' as description.
                        Dim NewDetalle As New CLS_OperacionDetalleInfo
                        NewDetalle.Cantidad = 1
                        NewDetalle.Identificacion = ""
                        NewDetalle.ValorUnitario = CDec(sImporte)
                        NewDetalle.Descripcion = sConcepto
                        NewDetalle.Importe = sImporte
                        NewDetalle.Observaciones = Fecha
                        NewDetalle.ExtraNumerico1 = 0.0
                        NewDetalle.Unidades = "No Aplica"

                        If Not IsRefoundCashConcept(NewDetalle.Identificacion) Then
                            Prefactura.Detalle.Add(NewDetalle)
                            Prefactura.Subtotal += sImporte
                        End If

                    End If

                End If

            Catch ex As Exception
                Dim ExceptionMessage As String
                ExceptionMessage = $"CLS_GalbedexOnQBAL.AddInvoiceDetail: {ex.Message}"
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try

        End Sub

        ''' <summary>
        ''' Returns True when ClaveProducto appears in the configuration grid. An empty grid, a
        ''' missing key or a Nothing table all end without a Return, which yields False.
        ''' </summary>
        Private Function IsRefoundCashConcept(ByVal ClaveProducto As String) As Boolean
            Try
                ' Fetches the grid through a new DAO on every call, once per candidate line.
                Dim dtConcepto As DataTable = GetDetailsTable()
                If dtConcepto IsNot Nothing AndAlso dtConcepto.Rows.Count > 0 Then
                    ' Equality match, so only the exact key is found, with no prefix or case
                    ' folding beyond the DataTable's own settings.
                    Dim drFound() As DataRow = dtConcepto.Select($"ClaveProducto = '{Funciones.sqlEscape(ClaveProducto)}'", "", DataViewRowState.CurrentRows)
                    If Not drFound Is Nothing AndAlso drFound.Length > 0 Then
                        Return True
                    End If
                End If
            Catch ex As Exception
                Dim ExceptionMessage As String
                ExceptionMessage = $"CLS_GalbedexOnQBAL.IsRefoundCashConcept: {ex.Message}"
                Console.WriteLine(ExceptionMessage)
                Throw New Exception(ExceptionMessage)
            End Try

        End Function

        ''' <summary>
        ''' CSV entry point for a layout whose dates, guest data and charges sit in other columns.
        ''' Description is in column 36 and amount in 37, and the order number is taken from 39 or
        ''' 41 depending on column 38. It applies the grid exclusion inline and saves even when no
        ''' lines resulted, then moves the file to Procesados.
        ''' </summary>
        Public Function GetDataXLSTampico(ByVal fileInfo As IO.FileInfo) As CLS_OperacionInfo

            Dim ldtXLS As DataTable = PROCNASA.BusinessLayer.CLS_Excel.GetCSVFileData(fileInfo.FullName)
            Dim BookEProducto As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eProduct")

            ' Loaded before the loop, because every row's description is matched against it.
            dtCatalagoProductos = BookEProducto.HeaderTable

            If ldtXLS Is Nothing OrElse ldtXLS.Rows.Count = 0 Then
                MessageBox.Show($"El archivo: {fileInfo.Name} no se pudo abrir o no tiene registros")
                Exit Function
            End If

            ' The configuration is read from new instances here and again below, so one import
            ' reads it several times.
            Dim cfgOnQ As New CLS_GalbedexOnQBAL
            Dim HotelOnQ As EntityObjects.Interfaces.CLS_GalbedexOnQInfo = cfgOnQ.LoadGeneralConfiguracion()

            Dim Directorio = New CLS_GalbedexOnQBAL().LoadGeneralConfiguracion().DirectorioDeEntrada
            gSystemConfig.InputDirectory = Directorio
            Directorio = Funciones.mod_path_(Directorio.Trim)

            If Not IO.Directory.Exists(Directorio) Then
                MessageBox.Show("No existe el Directorio de Entrada para los Archivos CSV: " & Directorio)
                Exit Function
            Else
                Dim dtPrefactura As New CLS_OperacionInfo With {
                        .FechaFactura = Now(),
                        .FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN",
                        .CondicionesPago = "UNA SOLA EXHIBICION",
                        .MetodoPago = "EFECTIVO",
                        .Moneda = "MXN",
                        .Paridad = 1
                    }
                Dim _fecInicial As Date
                ' Arrival is in column 5 and departure in column 9, in this layout.
                If Not IsDBNull(ldtXLS.Rows(0).Item(5)) Then
                    If IsDate(comprobarFechaInicial(Split(ldtXLS.Rows(0).Item(5).ToString.Trim, "/"))) Then
                        _fecInicial = comprobarFechaInicial(Split(ldtXLS.Rows(0).Item(5).ToString.Trim, "/"))
                    Else
                        _fecInicial = Today()
                    End If
                Else
                    _fecInicial = Today()
                End If

                Dim _fecFinal As Date
                If Not IsDBNull(ldtXLS.Rows(0).Item(9)) Then
                    If IsDate(comprobarFechaFinal(Split(ldtXLS.Rows(0).Item(9).ToString.Trim, "/"))) Then
                        _fecFinal = comprobarFechaFinal(Split(ldtXLS.Rows(0).Item(9).ToString.Trim, "/"))
                    Else
                        _fecFinal = Today()
                    End If
                Else
                    _fecFinal = Today()
                End If

                'TasaIva 16.00%
                'ISHPorciento 2.50%
                dtPrefactura.TasaIva = HotelOnQ.IVA
                dtPrefactura.ISHPorciento = HotelOnQ.ISH
                ' Same configured value as in the other paths, later used as the tip percentage
                ' for TipoCuenta 2 charges.
                dtPrefactura.ExtraNumerico2 = HotelOnQ.TipoCuenta

                Dim TipoNota As String = ""
                dtPrefactura.Observaciones1 = "HOSPEDAJE DEL " & _fecInicial.Day & " " & UCase(MonthName(_fecInicial.Month)) & " AL " & _fecFinal.Day & " " & UCase(MonthName(_fecFinal.Month))
                ' Columns 0 and 2 fill the guest and room observations in this layout.
                dtPrefactura.Observaciones2 = ldtXLS.Rows(0).Item(0).ToString.Trim
                dtPrefactura.Observaciones3 = ldtXLS.Rows(0).Item(2).ToString.Trim
                dtPrefactura.Observaciones4 = ldtXLS.Rows(0).Item(5).ToString.Trim
                dtPrefactura.Observaciones5 = ldtXLS.Rows(0).Item(9).ToString.Trim

                TipoNota = ldtXLS.Rows(0).Item(38).ToString.Trim
                ' Only the exact text "FACTURA" in column 38 selects column 39. Any other value,
                ' empty included, takes column 41.
                If TipoNota = "FACTURA" Then
                    dtPrefactura.NumeroOrden = ldtXLS.Rows(0).Item(39).ToString.Trim
                Else
                    dtPrefactura.NumeroOrden = ldtXLS.Rows(0).Item(41).ToString.Trim
                End If

                Dim Value As Boolean = True

                For Each dr As DataRow In ldtXLS.Rows
                    ' Rows with an empty description in column 36 are skipped.
                    If Not String.IsNullOrEmpty(dr(36).ToString.Trim) Then

                        Dim DobleChek As Double = 0
                        If Not String.IsNullOrEmpty(dr(37).ToString.Trim) AndAlso IsNumeric(dr(37).ToString.Trim) Then
                            DobleChek = dr(37)
                        End If

                        ' As in the 20-character path, only positive amounts are considered, and
                        ' taxes and EXE amounts are summed straight from the CSV.
                        If DobleChek > 0 Then
                            Dim DescripcionSinEspeciales = CoreFoundation.eBook.ModFunciones.CaracteresPermitidos(dr(36).ToString.Trim)
                            ' Six-character prefix match against the catalog, as in
                            ' SeparaConceptos.
                            Dim drr3() As DataRow = dtCatalagoProductos.Select("CodigoProducto LIKE '" & Funciones.sqlEscape(Mid(DescripcionSinEspeciales, 1, 6)) & "%'")

                            If drr3 IsNot Nothing AndAlso drr3.Length > 0 Then
                                Dim ConceptoFacturable As String = drr3(0).Item("clave").ToString
                                Dim TipoCuenta As Int16 = IIf(IsDBNull(drr3(0).Item("TipoCuenta").ToString), "0", drr3(0).Item("TipoCuenta").ToString)

                                ' --------------------- SE MANDA A FACTURAR
                                If ConceptoFacturable = "ISH" Then
                                    ' dr(37) is an Object and is converted implicitly when added.
                                    dtPrefactura.ISHImporte += dr(37)
                                ElseIf ConceptoFacturable = "IVA" Then
                                    dtPrefactura.TotalIva += dr(37)
                                ElseIf ConceptoFacturable = "EXE" Or ConceptoFacturable = "EXES" Then
                                    dtPrefactura.ExtraNumerico1 += dr(37)
                                ElseIf Not ConceptoFacturable = "ISH" And Not ConceptoFacturable = "IVA" And Not ConceptoFacturable = "EXE" And Not ConceptoFacturable = "EXES" And Not ConceptoFacturable = "TOTAL" Then

                                    Dim NewDetalle As New CLS_OperacionDetalleInfo
                                    NewDetalle.Cantidad = 1
                                    NewDetalle.Identificacion = drr3(0).Item("clave").ToString
                                    NewDetalle.ValorUnitario = dr(37)
                                    NewDetalle.Descripcion = drr3(0).Item("descripcion").ToString
                                    NewDetalle.ExtraNumerico1 = drr3(0).Item("GeneraISH").ToString
                                    ' The unit is always "No Aplica" in this layout; the catalog's
                                    ' Medida is not read.
                                    NewDetalle.Unidades = "No Aplica"

                                    ' Same TipoCuenta handling as the 20-character path. Values
                                    ' other than 1 and 2 leave the amount untaxed.
                                    If TipoCuenta = 0 Then
                                        NewDetalle.Importe = dr(37)
                                    ElseIf TipoCuenta = 1 Then  'El cargo incluye impuestos
                                        ' The rates are whole percentages: with TasaIva 16, a charge of 116 gives
                                        ' Importe 100 and 16 of VAT.
                                        NewDetalle.Importe = dr(37) / (1 + (dtPrefactura.TasaIva / 100))
                                        NewDetalle.ValorUnitario = NewDetalle.Importe
                                        dtPrefactura.TotalIva += NewDetalle.Importe * (dtPrefactura.TasaIva / 100)
                                    ElseIf TipoCuenta = 2 Then 'El cargo incluye impuestos y propinas 
                                        ' TipoCuenta 2 uses ExtraNumerico2 as the tip percentage,
                                        ' which comes from the configuration's TipoCuenta value.
                                        NewDetalle.Importe = dr(37) / (1 + (dtPrefactura.TasaIva / 100) + (dtPrefactura.ExtraNumerico2 / 100))
                                        NewDetalle.ValorUnitario = NewDetalle.Importe
                                        dtPrefactura.TotalIva += NewDetalle.Importe * (dtPrefactura.TasaIva / 100)
                                        dtPrefactura.ExtraNumerico1 += NewDetalle.Importe * (dtPrefactura.ExtraNumerico2 / 100)
                                    Else
                                        NewDetalle.Importe = dr(37)
                                    End If

                                    ' A line is added only when every row of the detail grid has a
                                    ' key different from its Identificacion, because the counter
                                    ' must reach the grid's row count. An empty grid excludes no
                                    ' key, so the line is added after the loop.
                                    Dim IbDetailExist As Integer = 0

                                    ' Each For Each and each Count check calls GetDetailsTable
                                    ' again, creating a new DAO each time.
                                    For Each dotDetalle As DataRow In cfgOnQ.GetDetailsTable.Rows
                                        If dotDetalle("ClaveProducto") <> NewDetalle.Identificacion And NewDetalle.Cantidad > 0 Then
                                            IbDetailExist += 1
                                            If dotDetalle.Table.Rows.Count = IbDetailExist Then
                                                dtPrefactura.Detalle.Add(NewDetalle)
                                                dtPrefactura.Subtotal += NewDetalle.Importe
                                            End If
                                        End If
                                    Next
                                    If cfgOnQ.GetDetailsTable.Rows.Count = 0 Then
                                        dtPrefactura.Detalle.Add(NewDetalle)
                                        dtPrefactura.Subtotal += NewDetalle.Importe
                                    End If
                                    IbDetailExist = 0

                                End If
                                ' --------------------- SE MANDA A FACTURAR
                            Else

                                ' An unmatched description becomes an untaxed line with an empty
                                ' key, kept unless the grid lists an empty key.
                                Dim NewDetalle As New CLS_OperacionDetalleInfo
                                NewDetalle.Cantidad = 1
                                NewDetalle.Identificacion = ""
                                NewDetalle.ValorUnitario = dr(37)
                                NewDetalle.Descripcion = dr(36).ToString.Trim
                                NewDetalle.Importe = dr(37)
                                NewDetalle.ExtraNumerico1 = 0.0
                                NewDetalle.Unidades = "No Aplica"

                                ' Same rule as above: a key that appears in the grid keeps the
                                ' line out; an empty grid keeps none out.
                                Dim IbDetailExist As Integer = 0

                                For Each dotDetalle As DataRow In cfgOnQ.GetDetailsTable.Rows
                                    If dotDetalle("ClaveProducto") <> NewDetalle.Identificacion And NewDetalle.Cantidad > 0 Then
                                        IbDetailExist += 1
                                        If dotDetalle.Table.Rows.Count = IbDetailExist Then
                                            dtPrefactura.Detalle.Add(NewDetalle)
                                            dtPrefactura.Subtotal += dr(37)
                                        End If
                                    End If
                                Next
                                If cfgOnQ.GetDetailsTable.Rows.Count = 0 Then
                                    dtPrefactura.Detalle.Add(NewDetalle)
                                    dtPrefactura.Subtotal += NewDetalle.Importe
                                End If
                                IbDetailExist = 0

                            End If

                        End If
                    End If
                Next
                ' Value is set to True above and not changed, so saving and moving here do not
                ' depend on Detalle having lines.
                If Value Then
                    ' As in the other paths, ExtraNumerico1 and ExtraNumerico3 stay out of the
                    ' total.
                    dtPrefactura.TotalImporte = dtPrefactura.Subtotal + dtPrefactura.ISHImporte + dtPrefactura.TotalIva

                    Dim Serie As New CLS_SerieInfo
                    Dim serieBAL As New CLS_SerieBAL
                    ' Two more configuration reads, plus serieBAL.GetSerie(1), because IIf
                    ' evaluates every argument.
                    Serie = serieBAL.GetSeriesBySerie(IIf(Not IsDBNull(New CLS_GalbedexOnQBAL().LoadGeneralConfiguracion().Serie.ToString), New CLS_GalbedexOnQBAL().LoadGeneralConfiguracion().Serie.ToString, serieBAL.GetSerie(1)))
                    Dim Sucursal As New CLS_SurcursalInfo
                    Dim SucursalBAL As New CLS_SucursalBAL
                    ' Always branch 1.
                    Sucursal = SucursalBAL.GetSucursal(1)
                    dtPrefactura.BookId = Serie.BookId
                    dtPrefactura.Sucursal = Sucursal
                    Dim Prefactura As New CLS_OperacionBAL
                    Prefactura.Save(Serie, dtPrefactura)

                    'SE TERMINO DE PROCESAR Y SE MUEVE EL ARCHIVO
                    Dim DirProcess As String = Directorio & "Procesados" & IO.Path.DirectorySeparatorChar
                    ' The processed folder sits under the normalised input directory, as in the
                    ' 20-character path.
                    If Not IO.Directory.Exists(DirProcess) Then IO.Directory.CreateDirectory(DirProcess)
                    Dim FileToMove As String = IO.Path.Combine(DirProcess, fileInfo.Name)
                    If IO.File.Exists(FileToMove) Then
                        IO.File.Delete(FileToMove)
                    End If
                    IO.File.Move(fileInfo.FullName, FileToMove)

                End If
            End If
        End Function

        ''' <summary>
        ''' Rebuilds a date from the pieces of a "/"-split string and returns it as a Date. The
        ''' implicit String-to-Date conversion in the Return stays inside the Try, so a missing
        ''' piece or text that cannot be converted yields Today.
        ''' </summary>
        Function comprobarFechaInicial(ByVal FechaInicialArray As Array) As Date
            Dim FechaString As String = ""
            Try
                ' A third piece longer than four characters (a year followed by a time) keeps the
                ' first two pieces in their order. Otherwise the first two pieces are swapped.
                If FechaInicialArray(2).ToString.Length > 4 Then
                    ' One-digit pieces are zero-padded: pieces "3", "7" and a four-character year
                    ' give "07/03/" plus the year, by the swap branch.
                    If FechaInicialArray(0).ToString.Length < 2 Then
                        FechaString += "0" & FechaInicialArray(0).ToString & "/"
                    Else
                        FechaString += FechaInicialArray(0).ToString & "/"
                    End If


                    If FechaInicialArray(1).ToString.Length < 2 Then
                        FechaString += "0" & FechaInicialArray(1).ToString & "/"
                    Else
                        FechaString += FechaInicialArray(1).ToString & "/"
                    End If

                    ' Mid keeps only the first four characters of the third piece, dropping any
                    ' time that follows the year.
                    FechaString += Mid(FechaInicialArray(2).ToString, 1, 4)
                Else

                    If FechaInicialArray(1).ToString.Length < 2 Then
                        FechaString += "0" & FechaInicialArray(1).ToString & "/"
                    Else
                        FechaString += FechaInicialArray(1).ToString & "/"
                    End If

                    If FechaInicialArray(0).ToString.Length < 2 Then
                        FechaString += "0" & FechaInicialArray(0).ToString & "/"
                    Else
                        FechaString += FechaInicialArray(0).ToString & "/"
                    End If

                    FechaString += Mid(FechaInicialArray(2).ToString, 1, 4)
                End If

                ' The day-month order of the result depends on the current culture's date parsing.
                Return FechaString
            Catch ex As Exception
                Return Today()
            End Try
        End Function

        ''' <summary>
        ''' Same reordering, padding and Today fallback as comprobarFechaInicial, applied to the
        ''' departure date.
        ''' </summary>
        Function comprobarFechaFinal(ByVal FechaFinalArray As Array) As Date
            Dim FechaString As String = ""
            Try
                ' A third piece longer than four characters keeps the first two pieces in order; a
                ' four-character one swaps them.
                If FechaFinalArray(2).ToString.Length > 4 Then
                    If FechaFinalArray(0).ToString.Length < 2 Then
                        FechaString += "0" & FechaFinalArray(0).ToString & "/"
                    Else
                        FechaString += FechaFinalArray(0).ToString & "/"
                    End If


                    If FechaFinalArray(1).ToString.Length < 2 Then
                        FechaString += "0" & FechaFinalArray(1).ToString & "/"
                    Else
                        FechaString += FechaFinalArray(1).ToString & "/"
                    End If

                    FechaString += Mid(FechaFinalArray(2).ToString, 1, 4)
                Else

                    If FechaFinalArray(1).ToString.Length < 2 Then
                        FechaString += "0" & FechaFinalArray(1).ToString & "/"
                    Else
                        FechaString += FechaFinalArray(1).ToString & "/"
                    End If

                    If FechaFinalArray(0).ToString.Length < 2 Then
                        FechaString += "0" & FechaFinalArray(0).ToString & "/"
                    Else
                        FechaString += FechaFinalArray(0).ToString & "/"
                    End If

                    FechaString += Mid(FechaFinalArray(2).ToString, 1, 4)
                End If


                ' Converted to Date on return. Failures here are caught and give Today.
                Return FechaString
            Catch ex As Exception
                Return Today()
            End Try

        End Function

        ''' <summary>
        ''' Imports an XML folio. It reads the EFACTURA_HEADER and TRANS tables, fills the receiver
        ''' from the client book by RFC and adds every non-payment transaction that has no later
        ''' reversal. It derives the payment method, picks the series and saves, then moves the file
        ''' to a monthly per-series output folder. It returns True, or False after the error path
        ''' moves the file to an "error" folder and logs it.
        ''' </summary>
        Public Function ImportXML(ByVal fileInfo As IO.FileInfo, ByVal HamptomOnQConfigInfo As EntityObjects.Interfaces.CLS_GalbedexOnQInfo)
            Dim dtHeaderXML As DataTable = Nothing  'EFACTURA_HEADER
            Dim dtTran As DataTable = Nothing 'TRANS
            ' Set when any transaction is "DIRECT BILL". It picks the CXC series and, under Cfd33,
            ' the PPD payment method.
            Dim bDirectBill As Boolean = False

            Try
                ' Fills only the parameter, because it hides the field of the same name.
                If HamptomOnQConfigInfo Is Nothing Then
                    HamptomOnQConfigInfo = LoadGeneralConfiguracion()
                End If

                ' Loaded into this instance because AddInvoiceDetail matches descriptions against
                ' it.
                Dim BookEProducto As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eProduct")

                dtCatalagoProductos = BookEProducto.HeaderTable

                ' With an empty file dtHeaderXML stays Nothing. The first header access below then
                ' throws and the error path moves the file away.
                If fileInfo IsNot Nothing AndAlso fileInfo.Length > 0 Then
                    Dim fileInfoX As IO.FileInfo = New IO.FileInfo(fileInfo.FullName)

                    Dim ds As DataSet = New DataSet()
                    ' InferTypedSchema gives columns inferred types, so the amounts in TRANS can
                    ' be compared and negated numerically below.
                    ds.ReadXml(fileInfoX.FullName, XmlReadMode.InferTypedSchema)

                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                        dtHeaderXML = ds.Tables("EFACTURA_HEADER") 'HEADER
                        dtTran = ds.Tables("TRANS")  'DETALLE

                        ' A folio without TRANS is rejected through the error path rather than
                        ' saved with no lines.
                        If dtTran Is Nothing Then
                            Throw New Exception("El archivo especificado no contiene detalle de transacciones (Tabla TRANS)")
                        End If
                    End If

                End If

                ' The file name must have at least seven "_"-separated parts. Part 5 is the series
                ' code and part 6, without its extension, goes to Observaciones9. Fewer parts
                ' throw and route to the error path.
                Dim aryFileName As String() = fileInfo.Name.Split("_")
                Dim SerieOuNQ As String = aryFileName(5)

                ' MetodoPago starts as "99" here and is recomputed after the transaction loop.
                Dim dtPrefactura As New CLS_OperacionInfo With {
                        .FechaFactura = Now(),
                        .FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN",
                        .CondicionesPago = "UNA SOLA EXHIBICION",
                        .MetodoPago = "99"
                        }

                ' The currency is set only when the header has Currency_Code.
                If dtHeaderXML.Columns.Contains("Currency_Code") Then dtPrefactura.Moneda = dtHeaderXML.Rows(0)("Currency_Code").ToString.Trim

                dtPrefactura.Paridad = 1

                'Recuperar el RFC
                If dtHeaderXML.Columns.Contains("rfc") Then
                    dtPrefactura.Receptor.Rfc = dtHeaderXML.Rows(0)("rfc").ToString.Trim
                End If

                dtPrefactura.Observaciones9 = aryFileName(6).Split(".")(0)
                If dtHeaderXML.Columns.Contains("guest_email") Then dtPrefactura.Receptor.Email = dtHeaderXML.Rows(0)("guest_email").ToString.Trim

                ' A receiver RFC triggers the client lookup. Without one, the receiver keeps only
                ' what the header supplied.
                If dtPrefactura.Receptor.Rfc.Trim <> "" Then

                    Dim ClienteBO As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client

                    Dim ClientInfo2 As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {
                        .RFC = dtPrefactura.Receptor.Rfc.ToString
                    }

                    ' The first client found with this RFC supplies the name, fiscal address and
                    ' client key.
                    Dim listFound As List(Of CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo) = ClienteBO.FindBy(ClientInfo2)

                    If listFound IsNot Nothing AndAlso listFound.Count > 0 Then

                        dtPrefactura.Receptor.RazonSocial = listFound(0).RazonSocial
                        dtPrefactura.Receptor.NombreComercial = listFound(0).NombreComercial

                        dtPrefactura.Receptor.DomicilioFical.Calle = listFound(0).Calle
                        dtPrefactura.Receptor.DomicilioFical.Colonia = listFound(0).Colonia
                        dtPrefactura.Receptor.DomicilioFical.noExterior = listFound(0).NoExterior
                        dtPrefactura.Receptor.DomicilioFical.Municipio = listFound(0).Municipio
                        dtPrefactura.Receptor.DomicilioFical.Estado = listFound(0).Estado
                        dtPrefactura.Receptor.DomicilioFical.Pais = listFound(0).Pais
                        dtPrefactura.Receptor.DomicilioFical.CodigoPostal = listFound(0).CodigoPostal
                        dtPrefactura.Receptor.ClaveCliente = listFound(0).ClaveCliente
                    Else
                        ' With no client match, only NombreComercial gets this placeholder text.
                        dtPrefactura.Receptor.NombreComercial = "No existe cliente."
                    End If

                End If

                Dim _fecInicial As Date
                ' Each missing column, DBNull value or unparseable text falls back to Today.
                If dtHeaderXML.Columns.Contains("arrival_date") Then
                    If Not IsDBNull(dtHeaderXML.Rows(0)("arrival_date")) Then
                        If IsDate(comprobarFechaInicial(Split(dtHeaderXML.Rows(0)("arrival_date").ToString.Trim, "/"))) Then
                            _fecInicial = comprobarFechaInicial(Split(dtHeaderXML.Rows(0)("arrival_date").ToString.Trim, "/"))
                        Else
                            _fecInicial = Today()
                        End If
                    Else
                        _fecInicial = Today()
                    End If
                Else
                    _fecInicial = Today()
                End If

                Dim _fecFinal As Date
                If dtHeaderXML.Columns.Contains("departure_date") Then
                    If Not IsDBNull(dtHeaderXML.Rows(0)("departure_date")) Then
                        If IsDate(comprobarFechaFinal(Split(dtHeaderXML.Rows(0)("departure_date").ToString.Trim, "/"))) Then
                            _fecFinal = comprobarFechaFinal(Split(dtHeaderXML.Rows(0)("departure_date").ToString.Trim, "/"))
                        Else
                            _fecFinal = Today()
                        End If
                    Else
                        _fecFinal = Today()
                    End If
                Else
                    _fecFinal = Today()
                End If

                'TasaIva 16.00%
                'ISHPorciento 2.50%
                dtPrefactura.TasaIva = HamptomOnQConfigInfo.IVA
                dtPrefactura.ISHPorciento = HamptomOnQConfigInfo.ISH
                dtPrefactura.ExtraNumerico2 = HamptomOnQConfigInfo.TipoCuenta

                ' The stay text is written only when TipoBusqueda is 0; otherwise Observaciones1
                ' is left empty.
                If HamptomOnQConfigInfo.TipoBusqueda = 0 Then
                    dtPrefactura.Observaciones1 = $"HOSPEDAJE DEL {_fecInicial.Day} {UCase(MonthName(_fecInicial.Month))} AL {_fecFinal.Day} {UCase(MonthName(_fecFinal.Month))}"
                Else
                    dtPrefactura.Observaciones1 = ""
                End If

                Dim apellidos As String = ""
                Dim nombres As String = ""

                If dtHeaderXML.Columns.Contains("guest_lastname") Then
                    apellidos = dtHeaderXML.Rows(0)("guest_lastname").ToString.Trim
                End If
                If dtHeaderXML.Columns.Contains("guest_firstname") Then
                    nombres = dtHeaderXML.Rows(0)("guest_firstname").ToString.Trim
                End If

                ' With both names missing the result is a single space.
                dtPrefactura.Observaciones2 = $"{apellidos} {nombres}"
                If dtHeaderXML.Columns.Contains("room_id") Then dtPrefactura.Observaciones3 = dtHeaderXML.Rows(0)("room_id").ToString.Trim

                ' Without arrival_date this stores today's date as MM/dd/yyyy with the slashes
                ' removed, giving eight digits.
                dtPrefactura.Observaciones4 = If(dtHeaderXML.Columns.Contains("arrival_date"), dtHeaderXML.Rows(0)("arrival_date").ToString.Trim, Today().ToString("MM/dd/yyyy").Replace("/", ""))
                dtPrefactura.Observaciones5 = If(dtHeaderXML.Columns.Contains("departure_date"), dtHeaderXML.Rows(0)("departure_date").ToString.Trim, Today().ToString("MM/dd/yyyy").Replace("/", ""))


                ' Series code, confirmation number, "0" and room id are joined: series "A1",
                ' confirmation "12345" and room "207" give "A1123450207". The header must also
                ' have room_id whenever confirmation_num is present.
                If dtHeaderXML.Columns.Contains("confirmation_num") Then dtPrefactura.NumeroControl = SerieOuNQ & dtHeaderXML.Rows(0)("confirmation_num").ToString.Trim & "0" & dtHeaderXML.Rows(0)("room_id").ToString.Trim
                If dtHeaderXML.Columns.Contains("confirmation_num") Then dtPrefactura.NumeroOrden = SerieOuNQ & dtHeaderXML.Rows(0)("confirmation_num").ToString.Trim & "0" & dtHeaderXML.Rows(0)("room_id").ToString.Trim

                ' House-account folios with no confirmation number get a control number of series
                ' code, account and a yyyyMMddHHmmss timestamp, and the account replaces
                ' Observaciones3.
                If Not dtHeaderXML.Columns.Contains("confirmation_num") And dtHeaderXML.Columns.Contains("house_acct") Then
                    dtPrefactura.NumeroControl = SerieOuNQ & dtHeaderXML.Rows(0)("house_acct").ToString.Trim & Now.Year.ToString("0000") & Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00")
                    dtPrefactura.NumeroOrden = dtPrefactura.NumeroControl
                    dtPrefactura.Observaciones3 = dtHeaderXML.Rows(0)("house_acct").ToString.Trim
                End If


                dtPrefactura.Observaciones10 = SerieOuNQ

                ' Every transaction row is checked for a later reversal before it can become an
                ' invoice line.
                For Each dr As DataRow In dtTran.Rows

                    ' A positive amount looks for a later entry (higher entry_id) with the same
                    ' trans_id, accounting_id_desc and the negated amount. A negative amount looks
                    ' for a later entry with the same negative amount.
                    Dim drFilters As String = $"trans_id = {dr("trans_id").ToString.Trim}  and accounting_id_desc = '{dr("accounting_id_desc").ToString.Trim}' and ledger_entry_amount={If(dr("ledger_entry_amount") < 0, dr("ledger_entry_amount").ToString.Trim, (dr("ledger_entry_amount") * (-1)).ToString.Trim)} AND entry_id>{dr("entry_id").ToString.Trim}"

                    ' A charge of 500 at entry 10 is skipped when entry 11 holds -500 for the same
                    ' trans_id and description. Entry 11 finds no later match and is passed on,
                    ' but AddInvoiceDetail drops negative product lines.
                    Dim drEquals() As DataRow = dtTran.Select(drFilters)
                    If drEquals IsNot Nothing AndAlso drEquals.Length > 0 Then
                    Else

                        ' Payment rows never become invoice lines; they are read only for the
                        ' payment method below.
                        If Not dr("entry_type").ToString.Trim.ToUpper = "PAYMNT" Then
                            AddInvoiceDetail(dr("trans_desc").ToString.Trim, dr("ledger_entry_amount").ToString.Trim, dr("bus_date").ToString.Trim, dtPrefactura, HamptomOnQConfigInfo.TipoBusqueda)
                        End If

                    End If

                    ' Exact match, case-sensitive, on the trimmed description.
                    If dr("trans_desc").ToString.Trim = "DIRECT BILL" Then
                        bDirectBill = True
                    End If

                    If dr("trans_desc").ToString.ToUpper.Trim = "CREDIT CARD" Then
                        ' The format 0000 pads a numeric card id to four digits, so 42 becomes
                        ' "0042".
                        dtPrefactura.NumCtaPago = $"{dr("credit_card_id"):0000}"
                        dtPrefactura.MetodoPago = "04"
                    End If

                Next

                ' Cleared so that the value below comes only from the payment transactions.
                dtPrefactura.MetodoPago = ""
                ' The payment method is taken from PAYMNT rows only.
                Dim sBuscaMetodoPago As String = "entry_type = 'PAYMNT'"
                Dim dr2Procesar As DataRow() = dtTran.Select(sBuscaMetodoPago)
                For Each dr As DataRow In dr2Procesar

                    ' A payment is ignored when another row with the same trans_id and description
                    ' carries the negated amount.
                    Dim drFiltersPAGOS As String = $"trans_id = {dr("trans_id").ToString.Trim}  and accounting_id_desc = '{dr("accounting_id_desc").ToString.Trim}' and ledger_entry_amount=-{dr("ledger_entry_amount").ToString.Trim}"

                    Dim drEqualsPAGOS() As DataRow = dtTran.Select(drFiltersPAGOS)

                    If drEqualsPAGOS IsNot Nothing AndAlso drEqualsPAGOS.Length > 0 Then
                    Else
                        ' The first payment without an offsetting row decides the method, mapped
                        ' from its description through GetClaveMetododePago. Exit For stops at
                        ' that one.
                        dtPrefactura.MetodoPago = $"{If(dtPrefactura.MetodoPago = "", "", ",")}{GetClaveMetododePago(dr("trans_desc").ToString.Trim)}"
                        Exit For
                    End If
                Next

                ' With no usable payment row the method falls back to "99".
                If dtPrefactura.MetodoPago = String.Empty Then dtPrefactura.MetodoPago = "99"

                ' With no lines nothing is saved, but the file is still moved below.
                If dtPrefactura.Detalle.Count > 0 Then
                    'Agrupa Detalle de la factura
                    If HamptomOnQConfigInfo.AgruparDetalle = 1 Then
                        ' Lines with equal Descripcion merge into the first occurrence. "ROOM"
                        ' lines of 100 and 150 become one line of 250 with ValorUnitario 250, and
                        ' Cantidad stays 1.
                        Dim listaAgrupada As List(Of CLS_OperacionDetalleInfo) = New List(Of CLS_OperacionDetalleInfo)

                        For Each producto As CLS_OperacionDetalleInfo In dtPrefactura.Detalle
                            Dim existe As Boolean = False
                            Dim i As Integer
                            ' i is declared outside the loop, so after Exit For it still points at
                            ' the matching grouped line.
                            For i = 0 To listaAgrupada.Count - 1
                                If producto.Descripcion = listaAgrupada(i).Descripcion Then
                                    existe = True
                                    Exit For
                                End If
                            Next
                            If existe Then
                                listaAgrupada(i).Importe += producto.Importe
                                listaAgrupada(i).IvaImporte += producto.IvaImporte
                                listaAgrupada(i).ValorUnitario = listaAgrupada(i).Importe
                            Else
                                listaAgrupada.Add(producto)
                            End If
                        Next

                        ' Subtotal needs no change, since the grouped lines hold the same total
                        ' Importe.
                        dtPrefactura.Detalle.Clear()
                        For Each det As CLS_OperacionDetalleInfo In listaAgrupada
                            dtPrefactura.Detalle.Add(det)
                        Next
                    End If
                    ' Totals after grouping, with ExtraNumerico1 and ExtraNumerico3 left out as in
                    ' the CSV paths.
                    dtPrefactura.TotalImporte = dtPrefactura.Subtotal + dtPrefactura.ISHImporte + dtPrefactura.TotalIva

                    Dim Serie As New CLS_SerieInfo

                    ' Uses this instance's ConnectionString property, set by the constructor from
                    ' the system configuration.
                    Dim myBAL As New CLS_SerieBAL With {.ConnectionString = ConnectionString}

                    ' A relative path, resolved against the process's current directory rather
                    ' than Application.StartupPath as in GetFieldCollectionStructure.
                    If System.IO.File.Exists("InterfaseHilton.exe") Then
                        If bDirectBill Then
                            ' Direct-bill folios take SerieCXC, and all others take the main
                            ' Serie.
                            Serie = myBAL.GetSeriesBySerie(IIf(Not IsDBNull(HamptomOnQConfigInfo.SerieCXC.ToString), HamptomOnQConfigInfo.SerieCXC.ToString, IIf(Not IsDBNull(HamptomOnQConfigInfo.Serie.ToString), HamptomOnQConfigInfo.Serie.ToString, myBAL.GetSerie(1))))
                        Else
                            Serie = myBAL.GetSeriesBySerie(IIf(Not IsDBNull(HamptomOnQConfigInfo.Serie.ToString), HamptomOnQConfigInfo.Serie.ToString, myBAL.GetSerie(1)))
                        End If
                    Else
                        ' Without the executable, only the configured Serie is used.
                        Serie = myBAL.GetSeriesBySerie(HamptomOnQConfigInfo.Serie.ToString)
                    End If
                    ' dtPrefactura.Serie names the output subfolder the file moves to.
                    dtPrefactura.Serie = Serie
                    Dim Sucursal As New CLS_SurcursalInfo
                    Dim SucursalBAL As New CLS_SucursalBAL With {.ConnectionString = ConnectionString}
                    Sucursal = SucursalBAL.GetSucursal(1)
                    dtPrefactura.BookId = Serie.BookId
                    dtPrefactura.Sucursal = Sucursal

                    If System.IO.File.Exists("InterfaseHilton.exe") Then

                        ' Contains on an empty receiver RFC returns True, so a folio without RFC
                        ' that is not direct-bill also takes the public-general series.
                        If Not bDirectBill And HamptomOnQConfigInfo.RFCPublicoGral.ToString.ToUpper.Contains(dtPrefactura.Receptor.Rfc.ToString.ToUpper) Then

                            Serie = myBAL.GetSeriesBySerie(IIf(Not IsDBNull(HamptomOnQConfigInfo.SeriePublicoGral.ToString), HamptomOnQConfigInfo.SeriePublicoGral.ToString, IIf(Not IsDBNull(HamptomOnQConfigInfo.Serie.ToString), HamptomOnQConfigInfo.Serie.ToString, myBAL.GetSerie(1))))
                            dtPrefactura.Serie = Serie

                            ' The pre-invoice is redirected to the concentrator book only when a
                            ' positive book id is found; otherwise the series book stays.
                            Dim Sserv As Integer = GetBookIdConcentrador("Hilton_FGRecepcion", [GLOBAL].CONFIG.SystemConnectionString)
                            If Sserv > 0 Then
                                dtPrefactura.BookId = Sserv
                                Serie.BookId = Sserv
                            End If

                        End If
                    End If

                    Dim Prefactura As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}

                    ' Reads gGeneralConfig without loading it, relying on AddInvoiceDetail or
                    ' earlier code having set it.
                    If gGeneralConfig.CFDVersion = CoreFoundation.eBook.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Cfd33 Then
                        Dim FormaPago As String = dtPrefactura.FormaPago
                        Dim MetodoPago As String = dtPrefactura.MetodoPago
                        ' Under Cfd33 the payment-method key taken from the transactions moves
                        ' into FormaPago.
                        dtPrefactura.FormaPago = MetodoPago

                        ' Then MetodoPago becomes PPD for direct-bill folios and PUE for the rest.
                        If bDirectBill Then
                            dtPrefactura.MetodoPago = "PPD"
                        Else
                            dtPrefactura.MetodoPago = "PUE"
                        End If
                    End If

                    ' Every imported folio gets the same fixed UsoCFDI value.
                    dtPrefactura.UsoCFDI = "G03"
                    Prefactura.Save(Serie, dtPrefactura)

                End If

                Dim DirProcess As String = ""
                ' The target is the output directory, then "_" with the year and month, then the
                ' series name. Each month and series gets its own folder.
                DirProcess = $"{Funciones.mod_path_(HamptomOnQConfigInfo.DirectorioDeSalida)}{Format(Now(), "_yyyyMM")}{IO.Path.DirectorySeparatorChar}{dtPrefactura.Serie.Serie + IO.Path.DirectorySeparatorChar}"
                If Not IO.Directory.Exists(DirProcess) Then IO.Directory.CreateDirectory(DirProcess)
                Dim FileToMove As String = IO.Path.Combine(DirProcess, fileInfo.Name)

                ' Removes a same-named file so the move below can succeed.
                If IO.File.Exists(FileToMove) Then
                    IO.File.Delete(FileToMove)
                End If

                IO.File.Move(fileInfo.FullName, $"{Funciones.mod_path_(DirProcess)}{fileInfo.Name}")

                ' True means the folio was processed and moved, including when it produced no
                ' lines and nothing was saved.
                Return True
            Catch ex As Exception
                ' The message names the file, so the log entries below identify which import
                ' failed.
                Dim sErrorMessage As String = $"ErrorImportacion: {fileInfo.Name}: {ex.Message}"
                Dim myexception = New CoreException(ex.Message, sErrorMessage)

                ' The failed file moves to an "error" folder under the output directory, which
                ' takes it out of the input folder.
                CoreException.CoreException_MoverArchivosImportacion_AError(fileInfo.Name, $"{Funciones.mod_path_(HamptomOnQConfigInfo.DirectorioDeSalida)}error")

                Dim BitacoraBO As New CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora

                ' The failure is recorded in the bitácora under the current user's ID with the
                ' Inserto type.
                BitacoraBO.PushBitacora([GLOBAL].gUsuario.ID, CoreFoundation.Estuder.EntityObjects.CLS_BitacoraInfo.eType.Inserto, sErrorMessage)

                ' Written to the Application event log under source "InterfazXMLOnQ", at
                ' Information level.
                PROCNASA.BusinessLayer.CLS_EventLog.WriteToEventLog(sErrorMessage, "InterfazXMLOnQ", EventLogEntryType.Information, "Application")

                ' False tells the caller the folio failed. The file has already been moved to the
                ' error folder.
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Maps a payment description to its key through a new DAO; ImportXML calls it once per
        ''' folio.
        ''' </summary>
        Public Function GetClaveMetododePago(ByVal DescMetodoPago As String) As String
            Dim lobjDocDAO As New DataLayer.Interfaces.CLS_GalbedexOnQDAO

            Return lobjDocDAO.GetClaveMetododePago(DescMetodoPago)
        End Function

    End Class
End Namespace
