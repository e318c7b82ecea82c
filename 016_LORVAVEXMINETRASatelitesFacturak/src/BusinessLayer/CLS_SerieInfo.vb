Namespace BusinessLayer

    ''' <summary>Serie de folios: un libro de operaciones (BookId) con su tipo de comprobante y su control de folios.</summary>
    Public Class CLS_SerieInfo

        Public Const RelationName As String = "eFact_Series"
        Public Const SerieProperty As String = "Serie"

        Public Property Id As Integer
        Public Property BookId As Integer
        Public Property Serie As String
        Public Property OperationType As Integer
        Public Property Rfc As String
        Public Property Active As Boolean
        Public Property ApprovalNumber As Integer
        Public Property ApprovalYear As Integer
        Public Property FirstFolio As Long
        Public Property LastFolio As Long
        Public Property NextFolio As Long
        Public Property SerialKey As String
        Public Property XmlFolios As String
        Public Property OmitirFactura As Boolean
        Public Property IsRetencion As Boolean
        Public Property TimbraFactura As String
        Public Property Folios As New List(Of EntityObjects.CLS_FoliosInfo)

        ''' <summary>El Id y la serie bajo los nombres con que los selectores de series los leen (xRALVONEX: SerieId; xFEC840011: Folio).</summary>
        Public ReadOnly Property SerieId As Integer
            Get
                Return Id
            End Get
        End Property

        Public ReadOnly Property Folio As String
            Get
                Return Serie
            End Get
        End Property

    End Class

End Namespace
