Namespace EntityObjects.cfdv2

    ''' <summary>Comprobante of a CFD 2.0: the schema namespace of the CFD 2.x, read as a CFD 2.2 (cfdv2_2).</summary>
    Public Class Comprobante
        Inherits cfdv2_2.Comprobante
    End Class

End Namespace

Namespace EntityObjects.cfdv3

    ''' <summary>Comprobante of a CFDI 3.0: the schema namespace of the CFDI 3.x, read as a CFDI 3.2 (cfdv3_2).</summary>
    Public Class Comprobante
        Inherits cfdv3_2.Comprobante
    End Class

End Namespace
