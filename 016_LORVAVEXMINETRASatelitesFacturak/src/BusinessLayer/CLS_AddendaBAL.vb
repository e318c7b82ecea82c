Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Addendas configuradas (libro eFact_Addenda): para un RFC y tipo de comprobante, el libro y la vista de donde se
    ''' toman los datos de la addenda; una addenda general aplica a todos los RFC.
    ''' </summary>
    Public Class CLS_AddendaBAL

        ''' <summary>
        ''' Name of the book that the entity book below is bound to, and so the source of every row
        ''' FindBy reads.
        ''' </summary>
        Public Const BookName As String = "eFact_Addenda"

        ''' <summary>
        ''' One stored addenda row as the entity book maps it. IsAddendaGeneral is kept as an
        ''' Integer here; FindBy turns any nonzero value into True.
        ''' </summary>
        Friend Class CLS_AddendaRow
            Public Property Id As Integer
            Public Property Rfc As String
            Public Property TipoComprobante As Integer
            Public Property AddendaBookId As Integer
            Public Property AdddendaViewId As Integer
            Public Property AddendaType As String
            Public Property IsAddendaGeneral As Integer
        End Class

        ''' <summary>
        ''' One book per instance. ConnectionString only forwards to it, so it must be set before
        ''' FindBy or the header lookup below is called.
        ''' </summary>
        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_AddendaRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>Las addendas del RFC (o generales) y del tipo de comprobante dados (cualquiera si es 0).</summary>
        Public Function FindBy(ByVal Criteria As CLS_AddendaInfo) As List(Of CLS_AddendaInfo)
            ' Reads every row (empty filter) and filters in memory. A row passes when it is
            ' general, or when its RFC equals the criteria RFC after trimming, ignoring case, with
            ' Nothing read as empty. Its type must then fit: criteria type 0 or below accepts any
            ' row, and row type 0 fits any criteria. Example: criteria (" abc ", 2) keeps ("ABC",
            ' 0) and ("ABC", 2), but drops ("ABC", 3). Id is not copied.
            Return m_Book.GetAll("").Where(Function(r) (r.IsAddendaGeneral <> 0 OrElse String.Equals(If(r.Rfc, "").Trim(), If(Criteria.Rfc, "").Trim(), StringComparison.OrdinalIgnoreCase)) AndAlso
                                              (Criteria.TipoComprobante <= 0 OrElse r.TipoComprobante = 0 OrElse r.TipoComprobante = Criteria.TipoComprobante)).
                Select(Function(r) New CLS_AddendaInfo With {.Rfc = r.Rfc, .TipoComprobante = r.TipoComprobante, .AddendaBookId = r.AddendaBookId,
                                                             .AdddendaViewId = r.AdddendaViewId, .AddendaType = r.AddendaType, .IsAddendaGeneral = r.IsAddendaGeneral <> 0}).ToList()
        End Function

        ''' <summary>
        ''' Specific addendas sort before general ones, and the sort is stable, so ties keep book
        ''' order. Returns Nothing when no row matches.
        ''' </summary>
        Public Function GetAddenda(ByVal Criteria As CLS_AddendaInfo) As CLS_AddendaInfo
            Return FindBy(Criteria).OrderBy(Function(a) If(a.IsAddendaGeneral, 1, 0)).FirstOrDefault()
        End Function

        ''' <summary>El documento de addenda del libro AddendaBookId capturado para la operación dada (0 si no hay).</summary>
        Public Function GetAddendaDocumentId(ByVal AddendaBookId As Integer, ByVal OperationId As Integer, ByVal OperationBookId As Integer) As Integer
            ' An empty table, such as when the book has no header table, gives 0. Otherwise the
            ' first row's NUM_DOC is used. The query has no ORDER BY, so with several rows the
            ' database decides which one comes first.
            Dim table As DataTable = GetAddendaDocumentIdTable(AddendaBookId, OperationId, OperationBookId)
            Return If(table.Rows.Count > 0, CInt(table.Rows(0)("NUM_DOC")), 0)
        End Function

        Public Function GetAddendaDocumentIdTable(ByVal AddendaBookId As Integer, ByVal OperationId As Integer, ByVal OperationBookId As Integer) As DataTable
            ' Resolves the physical header table of the addenda book. An empty name means there is
            ' nothing to query, so an empty table is returned.
            Dim header As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(AddendaBookId)
            If String.IsNullOrEmpty(header) Then Return New DataTable()
            ' The table name has to be formatted into the SQL text because identifiers cannot be
            ' parameters. The operation values go in as @p0 and @p1. Documents with NUM_DOC of 0
            ' or less are excluded.
            Return QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC > 0 and OperationId = @p0 and OperationBookId = @p1", header), OperationId, OperationBookId)
        End Function

        Public Function CFDXMLAlreadyHasAddenda(ByVal CFDXML As String) As Boolean
            ' A text search, not an XML parse. It ignores case, so any element name that starts
            ' with "<cfdi:Addenda" counts. Null or empty XML gives False.
            Return Not String.IsNullOrEmpty(CFDXML) AndAlso CFDXML.IndexOf("<cfdi:Addenda", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ''' <summary>Quita del XML del comprobante su nodo Addenda.</summary>
        Public Sub RemoveAddendaNode(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
            If Not CFDXMLAlreadyHasAddenda(ComprobanteInfo.CFDXML) Then Return
            ' PreserveWhitespace keeps the rest of the XML text as it was when OuterXml is written
            ' back.
            Dim document As New Xml.XmlDocument With {.PreserveWhitespace = True}
            document.LoadXml(ComprobanteInfo.CFDXML)
            ' GetElementsByTagName returns a live list. Copying it with ToList keeps removals from
            ' shifting the list during the loop. It matches the qualified name "cfdi:Addenda"
            ' exactly.
            For Each node As Xml.XmlNode In document.GetElementsByTagName("cfdi:Addenda").Cast(Of Xml.XmlNode)().ToList()
                node.ParentNode.RemoveChild(node)
            Next
            ComprobanteInfo.CFDXML = document.OuterXml
        End Sub

    End Class

End Namespace
