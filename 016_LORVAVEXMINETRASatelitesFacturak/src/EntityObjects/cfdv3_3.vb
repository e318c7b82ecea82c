Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_3

    ''' <summary>Un CFDI 3.3 leído de su XML (esquema http://www.sat.gob.mx/cfd/3), con los nodos que se leen al guardarlo en Guardata.</summary>
    <XmlRoot("Comprobante", [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class Comprobante
        ''' <summary>
        ''' Attribute names are capitalized as in the CFDI 3.3 schema, and matching is
        ''' case-sensitive. A document with the lower-case 3.2 names fills none of these properties.
        ''' </summary>
        <XmlAttribute()> Public Property Version As String
        <XmlAttribute()> Public Property Serie As String
        <XmlAttribute()> Public Property Folio As String
        <XmlAttribute()> Public Property Fecha As Date
        <XmlAttribute()> Public Property FormaPago As String
        <XmlAttribute()> Public Property MetodoPago As String
        <XmlAttribute()> Public Property SubTotal As Decimal
        <XmlAttribute()> Public Property Descuento As Decimal
        <XmlAttribute()> Public Property Moneda As String
        ''' <summary>
        ''' This is a Decimal here, unlike in the 3.2 class, so TipoCambio="19.5" gives 19.5. An
        ''' empty or non-numeric value makes Deserialize throw, and an absent one stays 0.
        ''' </summary>
        <XmlAttribute()> Public Property TipoCambio As Decimal
        <XmlAttribute()> Public Property Total As Decimal
        ''' <summary>
        ''' Kept as the code letter from the XML, such as "I" or "E", rather than as an enum, so any
        ''' value is accepted.
        ''' </summary>
        <XmlAttribute()> Public Property TipoDeComprobante As String
        Public Property Emisor As ComprobanteEmisor
        Public Property Receptor As ComprobanteReceptor
        <XmlArrayItem("Concepto")> Public Property Conceptos As New List(Of ComprobanteConcepto)
        Public Property Impuestos As New ComprobanteImpuestos
        ''' <summary>
        ''' Initialized, so it is not Nothing when the XML has no Complemento element.
        ''' </summary>
        Public Property Complemento As New ComprobanteComplemento

        ''' <summary>
        ''' Built once and reused, because constructing an XmlSerializer generates serialization
        ''' code.
        ''' </summary>
        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(Comprobante))

        Public Shared Function Deserialize(ByVal Xml As String) As Comprobante
            Using reader As New IO.StringReader(Xml)
                Return CType(Serializer.Deserialize(reader), Comprobante)
            End Using
        End Function

        Public Shared Function LoadFromFile(ByVal FileName As String) As Comprobante
            Return Deserialize(IO.File.ReadAllText(FileName))
        End Function
    End Class

    Public Class ComprobanteEmisor
        <XmlAttribute()> Public Property Rfc As String
        <XmlAttribute()> Public Property Nombre As String
    End Class

    Public Class ComprobanteReceptor
        <XmlAttribute()> Public Property Rfc As String
        <XmlAttribute()> Public Property Nombre As String
    End Class

    Public Class ComprobanteConcepto
        <XmlAttribute()> Public Property ClaveProdServ As String
        <XmlAttribute()> Public Property NoIdentificacion As String
        <XmlAttribute()> Public Property Cantidad As Decimal
        <XmlAttribute()> Public Property ClaveUnidad As String
        <XmlAttribute()> Public Property Descripcion As String
        <XmlAttribute()> Public Property ValorUnitario As Decimal
        <XmlAttribute()> Public Property Importe As Decimal
        ''' <summary>
        ''' Each concept carries its own taxes, using the same ComprobanteImpuestos type as the
        ''' whole comprobante. Its lists start empty when a concept declares none.
        ''' </summary>
        Public Property Impuestos As New ComprobanteImpuestos
    End Class

    Public Class ComprobanteImpuestos
        <XmlArrayItem("Retencion")> Public Property Retenciones As New List(Of ComprobanteImpuestosRetencion)
        <XmlArrayItem("Traslado")> Public Property Traslados As New List(Of ComprobanteImpuestosTraslado)
    End Class

    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute()> Public Property Base As Decimal
        <XmlAttribute()> Public Property Impuesto As String
        <XmlAttribute()> Public Property TipoFactor As String
        <XmlAttribute()> Public Property TasaOCuota As Decimal
        <XmlAttribute()> Public Property Importe As Decimal
    End Class

    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute()> Public Property Base As Decimal
        <XmlAttribute()> Public Property Impuesto As String
        <XmlAttribute()> Public Property TipoFactor As String
        ''' <summary>
        ''' Read as a decimal, so TasaOCuota="0.160000" gives 0.16. When the attribute is absent, as
        ''' in an Exento transfer, it stays 0, and so does Importe.
        ''' </summary>
        <XmlAttribute()> Public Property TasaOCuota As Decimal
        <XmlAttribute()> Public Property Importe As Decimal
    End Class

    ''' <summary>Los complementos del comprobante (timbre, impuestos locales, pagos…), tal como vienen.</summary>
    Public Class ComprobanteComplemento
        ''' <summary>
        ''' XmlAnyElement collects every child element of Complemento, such as the timbre, as a raw
        ''' XmlElement in document order. The property starts as an empty array rather than Nothing.
        ''' </summary>
        <XmlAnyElement()> Public Property Any As Xml.XmlElement() = {}
    End Class

End Namespace
