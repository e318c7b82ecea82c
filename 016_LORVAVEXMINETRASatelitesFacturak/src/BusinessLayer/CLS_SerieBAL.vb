Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Series de folios y su control: cada serie tiene un libro de operaciones (eFact_S&lt;serie&gt;09), un tipo de
    ''' comprobante y un rango de folios del que se toma el siguiente al generar un comprobante.
    ''' </summary>
    Partial Public Class CLS_SerieBAL

        Private ReadOnly m_DAO As New CLS_SerieDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        Public Function GetSeries() As List(Of CLS_SerieInfo)
            Return m_DAO.GetSeriesComprobantes()
        End Function

        Public Function GetSeriesComprobantes() As List(Of CLS_SerieInfo)
            Return m_DAO.GetSeriesComprobantes()
        End Function

        Public Function GetSeriesTable() As DataTable
            Return m_DAO.GetSeriesTable("")
        End Function

        Public Function GetSerie(ByVal SerieId As Integer) As CLS_SerieInfo
            Dim table As DataTable = m_DAO.GetSeriesTable("f.NUM_DOC = @p0", SerieId)
            Return If(table.Rows.Count > 0, m_DAO.GetEntityObject(table.Rows(0)), Nothing)
        End Function

        Public Function GetSeriesBySerie(ByVal Serie As String) As CLS_SerieInfo
            Dim table As DataTable = m_DAO.GetSeriesTable("f.Series = @p0", If(Serie, "").Trim())
            Return If(table.Rows.Count > 0, m_DAO.GetEntityObject(table.Rows(0)), Nothing)
        End Function

        ''' <summary>La serie con el folio dado, o con su siguiente folio cuando Folio es 0; Nothing si no existe la serie.</summary>
        Public Function GetSerieFolio(ByVal Serie As String, ByVal Folio As Long, ByVal OnlyActive As Boolean) As CLS_SerieInfo
            Dim info As CLS_SerieInfo = GetSeriesBySerie(Serie)
            If info Is Nothing OrElse (OnlyActive AndAlso Not info.Active) Then Return Nothing
            If Folio > 0 Then info.NextFolio = Folio
            Return info
        End Function

        ''' <summary>Series de los comprobantes de pago (tipo de comprobante PAGOS): Id, Serie y BookId; la serie también como SerieFacturak y Serie_Serie, los nombres que leen las listas de xFEC540111 y xFEC540110.</summary>
        Public Function GetSeriesPAG() As DataTable
            Dim operType As String = HeaderTableName(ConnectionString, CLS_TipoComprobanteBAL.BookName)
            Dim table As DataTable = If(String.IsNullOrEmpty(operType), m_DAO.GetSeriesTable("1 = 0"),
                m_DAO.GetSeriesTable(String.Format("f.OperationType in (select NUM_DOC from {0} where TypeDescription = 'PAGOS' or CFDType = @p0)", operType), CInt(TypeCFD.Pago)))
            For Each Name As String In {"SerieFacturak", "Serie_Serie"}
                If table.Columns.Contains("Serie") AndAlso Not table.Columns.Contains(Name) Then table.Columns.Add(Name, GetType(String), "Serie")
            Next
            Return table
        End Function

        ''' <summary>
        ''' La parte de una consulta dinámica que acepta las pólizas de las series de notas de crédito
        ''' (" or (ep.SerieReferencia in (...))", con las comillas dobladas); vacía si no hay series de egreso.
        ''' </summary>
        Public Function GetSeriesNotasCreditoQueryPart() As String
            Dim egresos As List(Of Integer) = New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTiposComprobante().Where(Function(t) t.TipoCfd = TypeCFD.Egreso).Select(Function(t) t.Id).ToList()
            Dim series As List(Of String) = GetSeries().Where(Function(s) egresos.Contains(s.OperationType)).Select(Function(s) "''" & s.Serie.Replace("'", "''''") & "''").ToList()
            If series.Count = 0 Then Return String.Empty
            Return String.Format(" or (ep.SerieReferencia in ({0}))", String.Join(",", series))
        End Function

        ''' <summary>La serie activa de un tipo de operación para el cliente de clave dada (su RFC o la primera sin RFC).</summary>
        Public Function GetSerieByCodeClient(ByVal ClaveCliente As String, ByVal TypeOperacion As TypeCFD, ByVal FolioNumber As Decimal) As CLS_SerieInfo
            Dim tipos As List(Of CLS_TipoComprobanteInfo) = New CLS_TipoComprobanteBAL With {.ConnectionString = ConnectionString}.GetTiposComprobante()
            Dim tiposIds As List(Of Integer) = tipos.Where(Function(t) t.TipoCfd = TypeOperacion).Select(Function(t) t.Id).ToList()
            Dim candidates As List(Of CLS_SerieInfo) = GetSeries().Where(Function(s) s.Active AndAlso tiposIds.Contains(s.OperationType)).ToList()
            Dim serie As CLS_SerieInfo = candidates.FirstOrDefault(Function(s) String.Equals(If(s.Rfc, "").Trim(), If(ClaveCliente, "").Trim(), StringComparison.OrdinalIgnoreCase))
            If serie Is Nothing Then serie = candidates.FirstOrDefault(Function(s) String.IsNullOrWhiteSpace(s.Rfc))
            If serie Is Nothing Then Throw New Exception(String.Format("No hay una serie activa para el cliente {0} y el tipo de operación {1}.", ClaveCliente, TypeOperacion))
            If FolioNumber > 0 Then serie.NextFolio = CLng(FolioNumber)
            Return serie
        End Function

        ''' <summary>
        ''' Da de alta o actualiza la serie. Con CreateBook, la serie nueva toma el libro de operaciones
        ''' eFact_S&lt;serie&gt;09, que se crea con los campos de las operaciones cuando no existe. Devuelve el Id de la serie.
        ''' </summary>
        Public Function Save(ByVal SerieInfo As CLS_SerieInfo, ByVal CreateBook As Boolean) As Integer
            If SerieInfo Is Nothing OrElse String.IsNullOrWhiteSpace(SerieInfo.Serie) Then Throw New Exception("La serie no tiene nombre.")
            If SerieInfo.LastFolio < SerieInfo.FirstFolio Then Throw New Exception(String.Format("El rango de folios de la serie {0} no es válido.", SerieInfo.Serie))
            If SerieInfo.Folios IsNot Nothing AndAlso SerieInfo.Folios.Count > 0 AndAlso String.IsNullOrEmpty(SerieInfo.XmlFolios) Then
                SerieInfo.XmlFolios = String.Join(";", SerieInfo.Folios.Select(Function(f) String.Format("{0}-{1}-{2}-{3}", f.ApprovalNumber, f.ApprovalYear, f.FirstFolio, f.LastFolio)))
            End If
            Dim existing As CLS_SerieInfo = GetSeriesBySerie(SerieInfo.Serie)
            If existing IsNot Nothing AndAlso SerieInfo.Id <= 0 Then
                SerieInfo.Id = existing.Id
                If SerieInfo.NextFolio <= 0 Then SerieInfo.NextFolio = existing.NextFolio
            End If
            If SerieInfo.BookId <= 0 AndAlso CreateBook Then
                Dim BookName As String = String.Format("eFact_S{0}09", SerieInfo.Serie)
                SerieInfo.BookId = DataLayer.BookId(ConnectionString, BookName)
                If SerieInfo.BookId <= 0 Then
                    ' Los libros de las series comparten la plantilla del libro de la factura electrónica (HEC740007), con sus campos, así el corte de
                    ' facturación y las facturas fijas copian sus documentos, con sus valores, a cualquier serie.
                    Dim Factura = New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.GetBook("HEC740007")
                    SerieInfo.BookId = If(Factura Is Nothing, MOD_Funciones.CreateBook(BookName, "Operaciones de la serie " & SerieInfo.Serie, True, False, 370, ConnectionString),
                                          MOD_Funciones.CreateBook(BookName, "Operaciones de la serie " & SerieInfo.Serie, True, New CoreFoundation.eBook.BusinessLayer.CLS_Template(Factura.TemplateId), False, ConnectionString))
                    Call New CLS_OperacionDAO With {.ConnectionString = ConnectionString}.CheckFields(BookName)
                End If
            End If
            Return m_DAO.Save(SerieInfo)
        End Function

        ''' <summary>
        ''' Consume el folio SerieInfo.NextFolio: el siguiente folio de la serie avanza uno. Falla si la serie ya no tiene
        ''' folios o si el folio ya lo tomó otro proceso. Devuelve el nuevo siguiente folio.
        ''' </summary>
        Public Function SetNextFolio(ByVal SerieInfo As CLS_SerieInfo) As Long
            Dim current As CLS_SerieInfo = GetSerie(SerieInfo.Id)
            If current Is Nothing Then Throw New Exception(String.Format("No existe la serie {0}.", SerieInfo.Serie))
            If current.NextFolio > current.LastFolio Then Throw New Exception(String.Format("La serie {0} ya no tiene folios disponibles.", current.Serie))
            If m_DAO.AdvanceFolio(current.Id, current.NextFolio) = 0 Then Throw New Exception(String.Format("El folio {0} de la serie {1} ya fue utilizado.", current.NextFolio, current.Serie))
            SerieInfo.NextFolio = current.NextFolio + 1
            Return SerieInfo.NextFolio
        End Function

    End Class

End Namespace
