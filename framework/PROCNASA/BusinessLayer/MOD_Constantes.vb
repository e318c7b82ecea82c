Namespace LORVAVEX.PROCNASA.BusinessLayer

    Public Module MOD_Constantes

        ''' <summary>
        ''' The sample data (a DataSet with its schema) on which invoice layouts are designed: one voucher with one
        ''' concept.
        ''' </summary>
        Public Function FacturaXtraXml() As String
            ' The DataSet name "Factura" becomes the root element of the XML.
            Dim Sample As New DataSet("Factura")
            Dim Comprobante As DataTable = Sample.Tables.Add("Comprobante")
            ' Rows.Add fills columns by position, so the sample row must follow this order: these
            ' 11 text columns first, then the 5 decimals below.
            For Each Column As String In {"Serie", "Folio", "Fecha", "UUID", "EmisorRfc", "EmisorNombre", "ReceptorRfc", "ReceptorNombre", "Moneda", "FormaPago", "MetodoPago"}
                Comprobante.Columns.Add(Column, GetType(String))
            Next
            For Each Column As String In {"SubTotal", "Descuento", "TotalImpuestosTrasladados", "TotalImpuestosRetenidos", "Total"}
                Comprobante.Columns.Add(Column, GetType(Decimal))
            Next
            ' The amounts agree with each other: SubTotal 100 minus Descuento 0 plus 16
            ' transferred tax minus 0 withheld gives Total 116.
            Comprobante.Rows.Add("A", "1", "2024-01-01T12:00:00", "00000000-0000-0000-0000-000000000000", "AAA010101AAA", "EMISOR DE PRUEBA", "XAXX010101000", "PUBLICO EN GENERAL", "MXN", "01", "PUE", 100D, 0D, 16D, 0D, 116D)
            Dim Conceptos As DataTable = Sample.Tables.Add("Conceptos")
            For Each Column As String In {"ClaveProdServ", "ClaveUnidad", "Descripcion"}
                Conceptos.Columns.Add(Column, GetType(String))
            Next
            For Each Column As String In {"Cantidad", "ValorUnitario", "Importe"}
                Conceptos.Columns.Add(Column, GetType(Decimal))
            Next
            ' Cantidad 1 × ValorUnitario 100 = Importe 100, the SubTotal of the voucher; the two
            ' tables share no key or relation.
            Conceptos.Rows.Add("01010101", "H87", "PRODUCTO DE PRUEBA", 1D, 100D, 100D)
            Using Writer As New IO.StringWriter()
                ' WriteSchema writes the inline XSD ahead of the data, so a reader gets Decimal
                ' columns back instead of plain text.
                Sample.WriteXml(Writer, XmlWriteMode.WriteSchema)
                Return Writer.ToString()
            End Using
        End Function

    End Module

End Namespace
