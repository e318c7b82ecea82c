Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Los comprobantes relacionados con las operaciones (anticipos, contrarrecibos, notas): libro eFact_DocumentoRelacion.</summary>
    Public Class CLS_DocumentoRelacionBAL

        Private ReadOnly m_DAO As New CLS_DocumentoRelacionDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        ''' <summary>Graba la relación: la actualiza si ya tiene Id, si no la inserta.</summary>
        Public Function Save(ByVal Info As CLS_DocumentoRelacionInfo) As Integer
            Return If(Info.Id > 0, m_DAO.Update(Info), m_DAO.Insert(Info))
        End Function

        Public Function Delete(ByVal Folio As Integer) As Integer
            Return m_DAO.Delete(Folio)
        End Function

        ''' <summary>Borra las relaciones de la operación dada.</summary>
        Public Function Delete(ByVal OperationBookId As Integer, ByVal OperationId As Integer) As Integer
            Return m_DAO.Delete(OperationBookId, OperationId)
        End Function

        ''' <summary>Los comprobantes relacionados con la operación dada.</summary>
        Public Function GetDocumentoRelacionTable(ByVal OperationBookId As Integer, ByVal OperationId As Integer) As List(Of CLS_DocumentoRelacionInfo)
            Return m_DAO.GetDocumentosRelacionTable(OperationBookId, OperationId)
        End Function

        ''' <summary>Las relaciones (anticipos aplicados) que apuntan al comprobante de la serie y folio dados, con su monto aplicado (A Capitalizar) y si se generaron (Estatus).</summary>
        Public Function GetDocumentoRelacionTableAnticipos(ByVal FolioSeries As String, ByVal FolioNumber As String) As DataTable
            Dim header As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(CLS_DocumentoRelacionDAO.m_BookNamePrefix)
            Return DataLayer.QueryTable(ConnectionString, String.Format("select *, Monto as [A Capitalizar], IsGenerated as Estatus from {0} where NUM_DOC > 0 and FolioSeries = @p0 and FolioNumber = @p1", header), FolioSeries, FolioNumber)
        End Function

        ''' <summary>Marca generadas las relaciones de la operación del comprobante y recalcula si sus comprobantes quedan cubiertos.</summary>
        Public Sub SetEstatusRelacion(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Estatus As Boolean)
            m_DAO.SetEstatusRelacion(ComprobanteInfo, Estatus)
        End Sub

        ''' <summary>
        ''' Recalcula el estatus de relación del comprobante del renglón dado (de una consulta de comprobantes emitidos): 1
        ''' cuando los montos generados que se le aplican suman su total.
        ''' </summary>
        Public Sub CheckEstatusRelacion(ByVal Row As DataRow)
            Dim bookId As Integer = CInt(Row("CVE_BLOQ"))
            Dim comprobanteId As Integer = CInt(Row("NUM_DOC"))
            Dim aplicado As Decimal = m_DAO.GetDocumentosRelacionTableAnticipos(bookId, comprobanteId, "and IsGenerated = 1").Rows.Cast(Of DataRow)().Sum(Function(r) CDec(r("Monto")))
            Dim header As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(bookId)
            DataLayer.Execute(ConnectionString, String.Format("update {0} set EstatusRelacion = @p0 where NUM_DOC = @p1", header), If(CDec(Row("Total")) = aplicado, 1, 0), comprobanteId)
        End Sub

        ''' <summary>
        ''' La nota de crédito por el comprobante dado: su operación, con el mismo receptor y conceptos, como operación nueva de la
        ''' primera serie activa de egreso, relacionada (tipo 01) con el UUID del comprobante y grabada en el libro de esa serie.
        ''' Nothing cuando no hay serie de egreso o no se encuentra la operación del comprobante.
        ''' </summary>
        Public Function CreateNotaByComprobante(ByVal ComprobanteInfo As CLS_ComprobanteInfo) As CLS_OperacionInfo
            Dim series As New CLS_SerieBAL With {.ConnectionString = ConnectionString}
            Dim tipos As New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}
            Dim serie As CLS_SerieInfo = series.GetSeriesComprobantes().FirstOrDefault(Function(s) s.Active AndAlso If(tipos.GetTipoComprobante(s.OperationType)?.TipoCfd = TypeCFD.Egreso, False))
            If serie Is Nothing Then Return Nothing
            Dim operaciones As New CLS_OperacionBAL With {.ConnectionString = ConnectionString}
            Dim nota As CLS_OperacionInfo = operaciones.GetOperacionByComprobante(series.GetSeriesBySerie(ComprobanteInfo.FolioSeries), ComprobanteInfo.OperationBookId, ComprobanteInfo.OperationId)
            If nota Is Nothing Then Return Nothing
            nota.Id = 0
            nota.Serie = serie
            nota.FolioSerie = serie.Serie
            nota.FolioNumber = String.Empty
            nota.IsGenerated = False
            nota.TipoComprobante = tipos.GetTipoComprobante(serie.OperationType)
            nota.TipoRelacionCFDIRelacionado = "01"
            nota.UUIDCFDIRelacionado = ComprobanteInfo.UUID
            operaciones.Save(nota)
            Return nota
        End Function

    End Class

End Namespace
