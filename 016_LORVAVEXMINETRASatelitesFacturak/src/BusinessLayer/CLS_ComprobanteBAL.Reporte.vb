Imports System.IO

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Los datos que se imprimen del comprobante: las tablas de su XML (Comprobante, Emisor, Receptor, Concepto…) y el
        ''' encabezado y detalle de su operación en el libro de la serie (tablas Encabezado y Detalle).
        ''' </summary>
        Public Function GetReportDataSource(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal SerieInfo As CLS_SerieInfo) As DataSet
            Dim info As CLS_ComprobanteInfo = ComprobanteInfo
            If String.IsNullOrEmpty(info.CFDXML) AndAlso info.Id > 0 Then info = If(GetComprobante(info), info)
            Dim ds As New DataSet("Comprobante")
            If Not String.IsNullOrEmpty(info.CFDXML) Then
                Using reader As New StringReader(info.CFDXML)
                    ds.ReadXml(reader, XmlReadMode.InferSchema)
                End Using
            End If
            Dim bookId As Integer = If(SerieInfo IsNot Nothing AndAlso SerieInfo.BookId > 0, SerieInfo.BookId, info.OperationBookId)
            If bookId > 0 AndAlso info.OperationId > 0 Then
                Dim book = New CLS_Book With {.ConnectionString = ConnectionString}.GetBook(bookId)
                If book IsNot Nothing Then
                    Dim documento As New CLS_Book_Document(book) With {.ConnectionString = ConnectionString}
                    documento.SetNumDocto(info.OperationId)
                    For Each pair In {Tuple.Create("Encabezado", documento.dtEnc), Tuple.Create("Detalle", documento.dtDet)}
                        If pair.Item2 Is Nothing OrElse ds.Tables.Contains(pair.Item1) Then Continue For
                        Dim table As DataTable = pair.Item2.Copy()
                        table.TableName = pair.Item1
                        ds.Tables.Add(table)
                    Next
                End If
            End If
            Return ds
        End Function

    End Class

End Namespace
