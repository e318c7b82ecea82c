Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos

Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>Los libros del complemento de recepción de pagos con los campos de encabezado que su capa de datos graba y lee.</summary>
        Private Shared ReadOnly LibrosDePago As New Dictionary(Of String, String()) From {
            {CLS_RecepcionPagosDAO.BookName, {"Version", "#OperacionId", "#OperacionBookId", "#OperacionGenericId"}},
            {CLS_RecepcionPagosDAO.BookName2, {"CuentaPago", "@FechaPago", "FormaDePagoP", "MonedaP", "TipoCambioP", "Monto", "NumOperacion", "RfcEmisorCtaOrd",
                                               "NomBancoOrdExt", "CtaOrdenante", "RfcEmisorCtaBen", "CtaBeneficiario", "TipoCadPago", "CertPago", "CadPago", "SelloPago",
                                               "#OperacionId", "#OperacionBookId", "RFC", "TotalPropina", "GranTotalPago", "NoDeControl", "IsGenerated", "ComprobanteId", "ComprobanteBookId"}},
            {CLS_RecepcionPagosDAO.BookName3, {"IdDocumento", "Serie", "Folio", "MonedaDR", "TipoCambioDR", "TipoCambioFactura", "MetodoDePagoDR", "NumParcialidad", "ImpSaldoAnt",
                                               "ImpPagado", "ImpSaldoInsoluto", "#OperacionId", "PropinaAnt", "PropinaPagada", "PropinaInsoluto", "GranTotal"}},
            {CLS_RecepcionPagosDAO.BookName4, {"TotalImpuestosRetenidos", "TotalImpuestosTrasladados", "#OperacionId"}},
            {CLS_RecepcionPagosDAO.BookName5, {"Impuesto", "Importe", "#OperacionId"}},
            {CLS_RecepcionPagosDAO.BookName6, {"Impuesto", "TipoFactor", "TasaOCuota", "Importe", "#OperacionId"}}}

        ''' <summary>
        ''' Holds the connection string last verified. Only one is remembered, so alternating
        ''' between two databases verifies the books again on every switch.
        ''' </summary>
        Private Shared m_LibrosVerificados As String

        ''' <summary>Crea los libros de pago que aún no existen en la base de la conexión (una vez por base); # es un número, @ una fecha.</summary>
        Public Shared Sub VerificaLibrosDePago()
            Dim conexion As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            ' Skips the work when this database was already verified during this process.
            If m_LibrosVerificados = conexion Then Return
            For Each libro In LibrosDePago
                Dim campos As New CLS_Template_Field_Collection
                For Each campo As String In libro.Value
                    ' The prefix selects the field type and is then trimmed from the name.
                    ' "#OperacionId" becomes NUMERO "OperacionId", "@FechaPago" becomes FECHA
                    ' "FechaPago", and a name with no prefix is TEXTO.
                    Dim tipo As String = If(campo.StartsWith("#"), "NUMERO", If(campo.StartsWith("@"), "FECHA", "TEXTO"))
                    ' Fields are stacked 21 units apart starting at 5, with TabIndex in steps of
                    ' 4. The third field gets Y = 47 and TabIndex = 8.
                    campos.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = tipo, .FieldName = campo.TrimStart("#"c, "@"c), .Description = campo.TrimStart("#"c, "@"c),
                                                           .Coord_X = 5, .Coord_Y = 5 + campos.Count * 21, .Width = 112, .TabIndex = campos.Count * 4})
                Next
                ' The book key serves as the book name, its description and the template
                ' description, under template version 1.0.0.0.
                Dim estructura As New CLS_BookStructure(My.Application.Info.AssemblyName, New CLS_BookInfo With {.Name = libro.Key, .Description = libro.Key, .Status = 0}, libro.Key,
                                                        New CLS_Template With {.Version = "1.0.0.0", .Description = libro.Key, .Fields = campos})
                ' Each book is checked against its structure on the current connection.
                Call New CLS_Book With {.ConnectionString = conexion}.VerifyBookStruct(estructura, False)
            Next
            ' The cache is set only after every book has been processed, so an exception partway
            ' through leaves it unset and the next call checks all books again.
            m_LibrosVerificados = conexion
        End Sub

    End Class

End Namespace
