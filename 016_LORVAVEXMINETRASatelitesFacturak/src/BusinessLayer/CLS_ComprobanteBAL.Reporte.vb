Imports System.IO

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Los datos que se imprimen del comprobante: las tablas de su XML (Comprobante, Emisor, Receptor, Concepto…), el
        ''' encabezado y detalle de su operación en el libro de la serie (tablas eFacturas_FacturaElectronica y
        ''' eFacturas_FacturaElectronicaPercepcionesDeduccionesConceptos, con las columnas del libro aunque no haya operación)
        ''' y su registro (DataTable1) y totales (Totales). Sin comprobante, las tablas van sin renglones: sus campos.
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
            If bookId > 0 Then
                Dim book = New CLS_Book With {.ConnectionString = ConnectionString}.GetBook(bookId)
                If book IsNot Nothing Then
                    Dim documento As New CLS_Book_Document(book) With {.ConnectionString = ConnectionString}
                    documento.SetNumDocto(info.OperationId)
                    For Each pair In {Tuple.Create("eFacturas_FacturaElectronica", documento.dtEnc), Tuple.Create("eFacturas_FacturaElectronicaPercepcionesDeduccionesConceptos", documento.dtDet)}
                        If pair.Item2 Is Nothing OrElse ds.Tables.Contains(pair.Item1) Then Continue For
                        Dim table As DataTable = pair.Item2.Copy()
                        table.TableName = pair.Item1
                        ds.Tables.Add(table)
                    Next
                End If
            End If
            AddRecordTable(ds, "DataTable1", info, "FolioSeries", "FolioNumber", "UUID", "InvoiceDate", "FechaTimbrado", "EmisorRFC", "EmisorName",
                           "ReceptorRfc", "ReceptorName", "Email", "Version", "EstatusSAT", "IsCancelled")
            AddRecordTable(ds, "Totales", info, "SubTotal", "Iva", "Total", "Moneda", "Paridad")
            Return ds
        End Function

        ''' <summary>Una tabla con las propiedades nombradas del comprobante, y su renglón cuando el comprobante existe.</summary>
        Private Shared Sub AddRecordTable(ByVal ds As DataSet, ByVal TableName As String, ByVal Info As CLS_ComprobanteInfo, ParamArray Names As String())
            If ds.Tables.Contains(TableName) Then Return
            Dim table As DataTable = ds.Tables.Add(TableName)
            Dim props = Names.Select(Function(n) GetType(CLS_ComprobanteInfo).GetProperty(n)).ToList()
            props.ForEach(Sub(p) table.Columns.Add(p.Name, p.PropertyType))
            If Info.Id > 0 OrElse Not String.IsNullOrEmpty(Info.CFDXML) Then table.Rows.Add(props.Select(Function(p) p.GetValue(Info)).ToArray())
        End Sub

    End Class

End Namespace
