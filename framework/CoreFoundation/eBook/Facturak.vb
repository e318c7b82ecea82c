Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

    ''' <summary>
    ''' The general configuration of Facturak (book eFact_GralConfig, read by CLS_GeneralConfigBAL).
    ''' </summary>
    Public Class CLS_GeneralConfigInfo

        ''' <summary>
        ''' Versions of the CFD: 0 none, 1 CFDI 3.0 and 3.2, 2 CFD 2.x, 3 CFDI 3.3, 4 CFDI 4.0, 5 version 5.0, as the screens
        ''' compare the configured version; the names that the screens use for the same version share its value.
        ''' </summary>
        Public Enum eCFDVersion
            ''' <summary>
            ''' The duplicate names carry no distinct data: a setting holding 3 compares equal to
            ''' CFDI33, v33 and ThirdThreeVersion alike. Converting a value back to text yields one
            ''' of its names, and .NET does not say which.
            ''' </summary>
            NoAplica = 0
            ''' <summary>
            ''' Value 2 is declared before value 1, but every member has an explicit value, so the
            ''' order of the lines changes nothing.
            ''' </summary>
            CFDI22 = 2 : CFDVersion22 = 2 : ver20 = 2 : Version_2 = 2 : OFv2 = 2
            cfdv30 = 1 : v3_0 = 1 : Version3 = 1
            ''' <summary>
            ''' CFDI 3.2 and its aliases share value 1 with CFDI 3.0, so a stored 1 cannot tell the
            ''' two apart.
            ''' </summary>
            CFDI32 = 1 : Ver_32 = 1 : _3_2 = 1 : v3_2 = 1 : Ver_312 = 1 : Ver_314 = 1
            CFDI33 = 3 : CFDI_33 = 3 : CFDI_Generacion_33 = 3 : CFD_33 = 3 : CFDv33 = 3 : Cfd33 = 3 : xCFD33 = 3 : ThirdThreeVersion = 3
            Ver3_3 = 3 : Version33 = 3 : _3_3 = 3 : v33 = 3 : v3_3 = 3 : ver33 = 3
            CFDI40 = 4 : CFD_40 = 4 : CFDI_Generacion_40 = 4 : CFDv40 = 4 : Cfd40 = 4 : V40 = 4 : v4 = 4 : Version4 = 4 : CUATRO = 4
            Version40 = 4 : Version_4 = 4 : Version401 = 4 : CFDI = 4
            Version5 = 5 : CINCO = 5
            ''' <summary>
            ''' Todas lies outside the 0 to 5 range of the versions, so a range test such as
            ''' CFDVersion &gt;= CFDI33 also holds for it.
            ''' </summary>
            Todas = 99
        End Enum

        ''' <summary>
        ''' Values 0, 1 and 2 match NORMAL, GENERICO and OASIS in efPagosPorCliente, so casting
        ''' between the two enums keeps their meaning; 3 and 4 exist only here.
        ''' </summary>
        Public Enum eTipoClientePago
            Normal = 0 : ClienteNormal = 0 : Estandar = 0 : Siempre = 0 : CLIENTE_A = 0
            GENERICO = 1 : eGENERIC = 1
            OASIS = 2 : eOASIS = 2
            HOTELGENERICO = 3 : Hotel_Gen = 3
            eVALRIZA = 4
        End Enum

        Public Enum efPagosPorCliente
            NORMAL = 0
            GENERICO = 1
            OASIS = 2
        End Enum

        ''' <summary>
        ''' Both PSECFDI and PSECFDIconsultas use this enum, and both start at 0,
        ''' MinetraServiciosTimbrado, until set.
        ''' </summary>
        Public Enum ePSECFDI
            MinetraServiciosTimbrado = 0
            ComercioDigital = 1
            DIGIBOX = 2
            EDICOM = 3
            EDICOM_TEST = 4
            FinkOK = 5
            InvoiceOne = 6
            SW = 7
        End Enum

        Public Enum eImportProcessPrefacturas
            Manual = 0
            Automatico = 1
            AutomaticoConGeneracion = 2
        End Enum

        Public Enum eImportProcessSortBy
            Nombre = 0
            Fecha = 1
        End Enum

        Public Enum eFeedBackProcessValNet
            Ninguno = 0
            Archivo = 1
            BaseDeDatos = 2
        End Enum

        ''' <summary>
        ''' Ninguno and Default share 0; Default sits in brackets because it is a Visual Basic
        ''' keyword.
        ''' </summary>
        Public Enum eProcesoDeContabilizar
            Ninguno = 0
            [Default] = 0
            ALDEVIA = 1
            SORDO_PRIVIRIO = 2
        End Enum

        Public Property Id As Integer
        ''' <summary>
        ''' A new instance starts at CFDI40 (4), not at the enum's zero, so a record that never sets
        ''' this reads as version 4.0.
        ''' </summary>
        Public Property CFDVersion As eCFDVersion = eCFDVersion.CFDI40
        Public Property CFDIEnProduccion As Boolean
        Public Property PSECFDI As ePSECFDI
        Public Property PSECFDIconsultas As ePSECFDI
        Public Property RegimenFiscal As String = String.Empty
        Public Property FieldsOperation As String = String.Empty
        Public Property SeEnviaAlGenerar As Boolean
        Public Property SeImprimeAlGenerar As Boolean
        Public Property SeEnviaCC As Boolean
        Public Property MostrarFhaGenerarCFD As Boolean
        Public Property IsAutoSendAcuse As Boolean
        Public Property IsAutomaticSending2Guardata As Boolean
        Public Property IsDigitalizadorFacturak As Boolean
        Public Property IsPDFRequired As Boolean
        Public Property SavePDFInDB As Boolean
        ''' <summary>
        ''' Unlike the other string properties it has no initializer, so it is Nothing until
        ''' assigned.
        ''' </summary>
        Public Property ValInterna As String
        Public Property ValidarSoloEnSAT As Boolean
        Public Property ValidateXMLforWebService As Boolean
        Public Property AppendTaxAlways As Boolean
        Public Property CierreDiarioActivo As Boolean
        Public Property ConservaNombreOriginal As Boolean
        Public Property CxCContabilizaAutomatica As Boolean
        ''' <summary>
        ''' A plain Integer, so any number is accepted and nothing limits it to the values of
        ''' eProcesoDeContabilizar.
        ''' </summary>
        Public Property idCxCProcesoDeContabilizacion As Integer
        Public Property IdGuardataProject As Integer
        Public Property IdSINFProject As Integer
        Public Property IdProjectHistorial As Integer
        Public Property IdVistaFacturasFijas As Integer
        ''' <summary>
        ''' These four settings are stored as plain Integers; a caller casts them to the matching
        ''' enum, and no range check runs here.
        ''' </summary>
        Public Property ImportProcessPrefacturas As Integer
        Public Property ImportProcessSortBy As Integer
        Public Property FeedBackProcess As Integer
        Public Property TipoPagoClientes As Integer
        Public Property ImportInputDirectory As String = String.Empty
        Public Property ImportedDirectory As String = String.Empty
        Public Property FormatOutputName As String = String.Empty
        Public Property SeriePAGDefault As String = String.Empty
        Public Property CuentaPagoDefault As String = String.Empty
        Public Property CuentasPropinas As String = String.Empty
        Public Property CorreosPago As String = String.Empty
        Public Property AutoImportClient As Boolean
        Public Property AutoImportProducts As Boolean
        Public Property AutoImportSupplier As Boolean
        Public Property AutoImportSupplierProducts As Boolean
        Public Property AutoImportTrabajador As Boolean
        Public Property AutoImportTrabajadorProducts As Boolean

    End Class

    ''' <summary>
    ''' The configuration of an import/export interface of Facturak.
    ''' </summary>
    Public Class CLS_ConfiguracionInfo
        Public Enum eInterfaseType
            CarpetaPersonal = 0
            Cliente = 1
            CPanel = 2
            DireccionIP = 3
            GenericaSQL = 4
            Mixta = 5
            MultiEmpresa = 6
            SQL_AdminPaq = 7
            Brarara = 8
        End Enum
        ''' <summary>
        ''' Facturak_To_Terra is the only value besides 0, so any nonzero setting other than 1 has
        ''' no name.
        ''' </summary>
        Public Enum eFeedBackProcess
            Ninguno = 0
            Facturak_To_Terra = 1
        End Enum
        Public Enum eImportProcess
            Manual = 0
            Automatico = 1
        End Enum
        ''' <summary>
        ''' Same values in the same order as eEncodingType, so a cast between the two keeps the
        ''' encoding; the Encoding property starts at UTF8Encoding (0).
        ''' </summary>
        Public Enum eEncoding
            UTF8Encoding = 0
            AnsiEncoding = 1
            ASCIIEncoding = 2
            UTF7Encoding = 3
        End Enum
        ''' <summary>The encodings by the names the configuration screen lists.</summary>
        Public Enum eEncodingType
            UTF8 = 0
            ANSI = 1
            ASCII = 2
            UTF7 = 3
        End Enum
        Public Property Id As Integer
        Public Property InterfaseType As eInterfaseType
        ''' <summary>
        ''' ImportProcess is an Integer, though eImportProcess covers only 0 and 1.
        ''' </summary>
        Public Property ImportProcess As Integer
        Public Property FeedBackProcess As eFeedBackProcess
        Public Property Encoding As eEncoding
        Public Property InputDirectory As String = String.Empty
        Public Property OutputDirectory As String = String.Empty
        Public Property RfcCompany As String = String.Empty
    End Class

    ''' <summary>
    ''' A signing certificate (CSD) of the company.
    ''' </summary>
    Public Class CLS_CertificadoInfo
        Public Property Id As Integer
        Public Property SerialNumber As String = String.Empty
        ''' <summary>
        ''' Until set, both dates hold Date.MinValue.
        ''' </summary>
        Public Property ValidFrom As Date
        Public Property ValidTo As Date
        Public Property Active As Boolean
        ''' <summary>
        ''' The three byte arrays start as Nothing, unlike the string properties, which start empty.
        ''' </summary>
        Public Property Data As Byte()
        Public Property PfxFile As Byte()
        Public Property Password As String = String.Empty
        Public Property ResultKeyFile As Byte()
    End Class

    ''' <summary>
    ''' The folios bought and used of the project.
    ''' </summary>
    Public Class CLS_FoliosControlInfo
        ''' <summary>
        ''' The three counters are independent; nothing here keeps Folios in step with bought minus
        ''' consumed.
        ''' </summary>
        Public Property Folios As Integer
        Public Property FoliosComprados As Integer
        Public Property FolioConsumidos As Integer
    End Class

    Public Class CLS_ProductoInfo
        Public Property Id As Integer
    End Class

    Public Class CLS_EntidadFiscalInfo
        Public Property Id As Integer
    End Class

    ''' <summary>
    ''' Systems that receive the documents of Facturak.
    ''' </summary>
    Public Enum eEntity
        Facturak = 0
        Guardata = 1
    End Enum

    ''' <summary>
    ''' The choice of the import process of pre-invoices on the configuration screen.
    ''' </summary>
    Public Module CLS_imporPrefacturas
        ''' <summary>
        ''' A property of a Module is shared, so there is one SelectedIndex for the whole process,
        ''' and every screen that reads it sees the last value set.
        ''' </summary>
        Public Property SelectedIndex As Integer
    End Module

End Namespace
