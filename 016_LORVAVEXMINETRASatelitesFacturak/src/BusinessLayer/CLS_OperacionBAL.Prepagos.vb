Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos

Namespace BusinessLayer

    Partial Public Class CLS_OperacionBAL

        ''' <summary>
        ''' The unstamped payment CFDI of a prepayment, for its preview: the operation's comprobante (GetFakeComprobante)
        ''' with the payments complement Pagos in its cfdi:Complemento. Consumes no folio and saves nothing.
        ''' </summary>
        Public Function GetFakeComprobantePrepago(ByVal OperacionInfo As CLS_OperacionInfo, ByVal Pagos As XElement, ByVal AddendaInfo As Object, ByVal CertificadoInfo As Object) As Object
            Dim Comprobante As CLS_ComprobanteInfo = GetFakeComprobante(OperacionInfo, AddendaInfo)
            If Pagos Is Nothing OrElse String.IsNullOrEmpty(Comprobante.CFDXML) Then Return Comprobante
            Dim Documento As XDocument = XDocument.Parse(Comprobante.CFDXML)
            Dim Cfdi As XNamespace = Documento.Root.Name.Namespace
            Dim Complemento As XElement = Documento.Root.Element(Cfdi + "Complemento")
            If Complemento Is Nothing Then
                Complemento = New XElement(Cfdi + "Complemento")
                Documento.Root.Add(Complemento)
            End If
            Complemento.Add(New XElement(Pagos))
            Comprobante.CFDXML = Documento.ToString(SaveOptions.DisableFormatting)
            Return Comprobante
        End Function

        ''' <summary>The prepayments' book (RecepcionPagos) takes the column Observaciones that holds a prepayment's previewed CFDI.</summary>
        Public Sub AlterObservacionesPagos()
            Dim Header As String = HeaderTableName(ConnectionString, CLS_RecepcionPagosDAO.BookName)
            If String.IsNullOrEmpty(Header) OrElse QueryTable(ConnectionString, String.Format("select * from {0} where 1 = 0", Header)).Columns.Contains("Observaciones") Then Exit Sub
            Execute(ConnectionString, String.Format("ALTER TABLE {0} ADD [Observaciones] NVARCHAR(MAX) NULL", Header))
        End Sub

        ''' <summary>Keeps the previewed CFDI of the prepayment of the operation Comprobante.Id of the series' book in its Observaciones.</summary>
        Public Function UpdatePrepagoTEMP(ByVal SerieInfo As CLS_SerieInfo, ByVal ComprobanteInfo As CLS_ComprobanteInfo) As Integer
            Dim Header As String = HeaderTableName(ConnectionString, CLS_RecepcionPagosDAO.BookName)
            If String.IsNullOrEmpty(Header) Then Return 0
            Return Execute(ConnectionString, String.Format("update {0} set Observaciones = @p0 where NUM_DOC > 0 and OperacionId = @p1 and OperacionBookId = @p2", Header),
                           If(ComprobanteInfo.CFDXML, String.Empty), ComprobanteInfo.Id, SerieInfo.BookId)
        End Function

    End Class

End Namespace
