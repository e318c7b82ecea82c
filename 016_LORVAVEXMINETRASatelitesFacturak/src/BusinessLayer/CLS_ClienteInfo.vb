Namespace BusinessLayer

    ''' <summary>Cliente (receptor) de una operación.</summary>
    Public Class CLS_ClienteInfo

        ''' <summary>
        ''' Book document Id; Save sets it and UpdateClientEmail looks clients up by it.
        ''' </summary>
        Public Property Id As Integer
        Public Property Rfc As String
        Public Property RazonSocial As String
        Public Property NombreComercial As String
        ''' <summary>
        ''' Created with the object, so CLS_ClienteBAL.ToClient can read the address members without
        ''' a null check.
        ''' </summary>
        Public Property DomicilioFical As New CLS_DomicilioInfo
        ''' <summary>
        ''' When saving through CLS_ClienteBAL, a non-empty value here wins over
        ''' DomicilioFical.CodigoPostal.
        ''' </summary>
        Public Property CodigoPostal As String
        Public Property Email As String
        Public Property RegimenFiscalReceptor As String
        Public Property UsoCFDI As String
        Public Property CveCtaContable As String
        Public Property ClaveProveedor As String
        Public Property ClaveCliente As String
        Public Property CopiasFactura As Integer
        Public Property ResidenciaFiscal As String

    End Class

    ''' <summary>Domicilio fiscal de un cliente.</summary>
    Public Class CLS_DomicilioInfo
        Public Property Calle As String
        Public Property noExterior As String
        Public Property noInterior As String
        Public Property Referencia As String
        Public Property Colonia As String
        Public Property Localidad As String
        Public Property Municipio As String
        Public Property Estado As String
        Public Property Pais As String
        Public Property CodigoPostal As String
    End Class

    ''' <summary>Impuesto trasladado de una operación.</summary>
    Public Class CLS_ImpuestoInfo
        ''' <summary>
        ''' New taxes default to "IVA".
        ''' </summary>
        Public Property Impuesto As String = "IVA"
        Public Property Tasa As Decimal
        Public Property Importe As Decimal
    End Class

    ''' <summary>Addenda que se agrega al CFD de un RFC y tipo de comprobante.</summary>
    Public Class CLS_AddendaInfo
        ''' <summary>
        ''' CLS_AddendaBAL.FindBy compares this trimmed and ignoring case; Nothing counts as empty.
        ''' </summary>
        Public Property Rfc As String
        ''' <summary>
        ''' 0 or below in search criteria, or 0 in a stored addenda, matches any comprobante type.
        ''' </summary>
        Public Property TipoComprobante As Integer
        Public Property AddendaBookId As Integer
        Public Property AdddendaViewId As Integer
        Public Property AddendaType As String
        ''' <summary>
        ''' True means the addenda applies to every RFC; GetAddenda picks a specific one before a
        ''' general one.
        ''' </summary>
        Public Property IsAddendaGeneral As Boolean
    End Class

    ''' <summary>Regla de impresión: plantilla, impresora y copias.</summary>
    Public Class CLS_RuleInfo
        ''' <summary>
        ''' One name and value pair that a print rule is matched on.
        ''' </summary>
        Public Class CLS_RuleFieldsInfo
            Public Property RuleFieldName As String
            Public Property RuleFieldValue As String
        End Class
        Public Property Nombre As String
        Public Property TemplateId As Integer
        Public Property TemplateName As String
        Public Property PrinterName As String
        Public Property Copias As Integer
        ''' <summary>
        ''' Starts as an empty list, so callers can add fields without creating one.
        ''' </summary>
        Public Property Rules As New List(Of CLS_RuleFieldsInfo)
    End Class

End Namespace
