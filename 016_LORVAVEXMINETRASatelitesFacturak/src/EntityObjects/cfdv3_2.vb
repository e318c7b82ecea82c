Imports System.Xml.Serialization

Namespace EntityObjects.cfdv3_2

    ''' <summary>Un CFD 3.2 leído de su XML (esquema http://www.sat.gob.mx/cfd/3), con los nodos que leen las interfaces.</summary>
    <XmlRoot("Comprobante", [Namespace]:="http://www.sat.gob.mx/cfd/3")>
    Public Class Comprobante
        ''' <summary>
        ''' These are the same attributes as in the CFD 2.2 class, matched by exact lower-case name
        ''' with no namespace. Missing ones stay Nothing or 0.
        ''' </summary>
        <XmlAttribute()> Public Property version As String
        <XmlAttribute()> Public Property serie As String
        <XmlAttribute()> Public Property folio As String
        <XmlAttribute()> Public Property fecha As Date
        <XmlAttribute()> Public Property formaDePago As String
        <XmlAttribute()> Public Property metodoDePago As String
        <XmlAttribute()> Public Property subTotal As Decimal
        <XmlAttribute()> Public Property descuento As Decimal
        <XmlAttribute()> Public Property total As Decimal
        ''' <summary>
        ''' Kept as text, so an empty or non-numeric value does not make the read fail.
        ''' </summary>
        <XmlAttribute()> Public Property TipoCambio As String
        <XmlAttribute()> Public Property Moneda As String
        <XmlAttribute()> Public Property NumCtaPago As String
        <XmlAttribute()> Public Property tipoDeComprobante As ComprobanteTipoDeComprobante
        Public Property Emisor As ComprobanteEmisor
        Public Property Receptor As ComprobanteReceptor
        <XmlArrayItem("Concepto")> Public Property Conceptos As New List(Of ComprobanteConcepto)
        ''' <summary>
        ''' Because it is initialized, this is not Nothing even when the XML has no Impuestos
        ''' element, unlike in the CFD 2.2 class.
        ''' </summary>
        Public Property Impuestos As New ComprobanteImpuestos
        ''' <summary>
        ''' Uses the CFDI 3.3 complement holder, so 3.2, 4.0 and 3.3 comprobantes expose their
        ''' timbre and other complements the same way, as raw elements.
        ''' </summary>
        Public Property Complemento As New cfdv3_3.ComprobanteComplemento

        ''' <summary>
        ''' Built once and reused, because constructing an XmlSerializer generates serialization
        ''' code.
        ''' </summary>
        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(Comprobante))

        ''' <summary>El comprobante del XML; un CFDI 4.0 (esquema http://www.sat.gob.mx/cfd/4), que el envío a Guardata lee con este modelo, se lee con los mismos nodos.</summary>
        Public Shared Function Deserialize(ByVal Xml As String) As Comprobante
            ' The text is parsed into an XElement first so that element names can be changed
            ' before deserializing. Malformed or empty text throws XmlException here.
            Dim Root As Global.System.Xml.Linq.XElement = Global.System.Xml.Linq.XElement.Parse(Xml)
            For Each Node In Root.DescendantsAndSelf().Where(Function(e) e.Name.NamespaceName = "http://www.sat.gob.mx/cfd/4")
                ' Only element names change; attributes carry no namespace and keep their names as
                ' written in the file. A CFD 3.2 document has no cfd/4 nodes and passes through
                ' unchanged.
                Node.Name = Global.System.Xml.Linq.XName.Get(Node.Name.LocalName, "http://www.sat.gob.mx/cfd/3")
            Next
            ' The serializer reads from the modified tree, not the original string. A root other
            ' than Comprobante in the cfd/3 namespace makes it throw InvalidOperationException.
            Return CType(Serializer.Deserialize(Root.CreateReader()), Comprobante)
        End Function

        Public Shared Function LoadFromFile(ByVal FileName As String) As Comprobante
            ' Reads the file as text, with the encoding taken from its byte-order mark or UTF-8
            ' otherwise. The result then goes through the same namespace rewrite as Deserialize.
            Return Deserialize(IO.File.ReadAllText(FileName))
        End Function
    End Class

    Public Enum ComprobanteTipoDeComprobante
        ingreso
        egreso
        traslado
    End Enum

    Public Class ComprobanteEmisor
        <XmlAttribute()> Public Property rfc As String
        <XmlAttribute()> Public Property nombre As String
    End Class

    Public Class ComprobanteReceptor
        <XmlAttribute()> Public Property rfc As String
        <XmlAttribute()> Public Property nombre As String
        Public Property Domicilio As ComprobanteReceptorDomicilio
    End Class

    Public Class ComprobanteReceptorDomicilio
        <XmlAttribute()> Public Property calle As String
        <XmlAttribute()> Public Property noExterior As String
        <XmlAttribute()> Public Property noInterior As String
        <XmlAttribute()> Public Property colonia As String
        <XmlAttribute()> Public Property localidad As String
        <XmlAttribute()> Public Property municipio As String
        <XmlAttribute()> Public Property estado As String
        <XmlAttribute()> Public Property pais As String
        <XmlAttribute()> Public Property codigoPostal As String
    End Class

    Public Class ComprobanteConcepto
        <XmlAttribute()> Public Property cantidad As Decimal
        <XmlAttribute()> Public Property unidad As String
        <XmlAttribute()> Public Property noIdentificacion As String
        <XmlAttribute()> Public Property descripcion As String
        <XmlAttribute()> Public Property valorUnitario As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    Public Class ComprobanteImpuestos
        <XmlArrayItem("Retencion")> Public Property Retenciones As New List(Of ComprobanteImpuestosRetencion)
        <XmlArrayItem("Traslado")> Public Property Traslados As New List(Of ComprobanteImpuestosTraslado)
    End Class

    Public Class ComprobanteImpuestosRetencion
        <XmlAttribute()> Public Property impuesto As String
        <XmlAttribute()> Public Property importe As Decimal
    End Class

    Public Class ComprobanteImpuestosTraslado
        <XmlAttribute()> Public Property impuesto As String
        <XmlAttribute()> Public Property tasa As Decimal
        <XmlAttribute()> Public Property importe As Decimal
    End Class

End Namespace
