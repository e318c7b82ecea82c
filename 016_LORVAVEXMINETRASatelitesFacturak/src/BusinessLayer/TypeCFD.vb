Namespace BusinessLayer

    ''' <summary>Tipo de CFD de un tipo de comprobante (columna CFDType de eFact_OperType: 1 ingreso, 2 egreso, 5 pago).</summary>
    Public Enum TypeCFD
        Ingreso = 1
        Egreso = 2
        Traslado = 3
        Nomina = 4
        Pago = 5
        I = 1
        Factura = 1
        Invoice = 1
        CFDI = 1
        CFDI33 = 1
        CFDIVenta = 1
        _ingreso = 1
        E = 2
        NotaCredito = 2
        NotaDeCredito = 2
        Nota_de_Credito = 2
        CreditNote = 2
        T = 3
    End Enum

    ''' <summary>Clase de operación de un tipo de comprobante.</summary>
    Public Enum TipoOperacion
        Normal = 0
        Ninguna = 0
        NONE = 0
        INGRESOS = 0
        Ingreso = 1
        Factura = 1
        Egreso = 2
        NotaCredito = 2
        Nota_De_Credito = 2
        Traslado = 3
        Nomina = 4
        Percepciones = 4
        Pago = 5
        Cobro = 5
        Anticipo = 6
        ContraRecibo = 7
        Descuento = 8
        Devolucion = 9
        NotaDevolucion = 9
        NotaDebito = 10
        Cancelacion = 11
        CartaPorte = 12
        OperacionesInternas = 13
        Prefactura = 14
        Traslado_Ingreso = 15
    End Enum

End Namespace
