Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer.Procesos

    ''' <summary>
    ''' Los folios consumidos en consultas y cancelaciones ante el PAC (libro eFact_FoliosConsumidos); cada uno suma al
    ''' control de folios.
    ''' </summary>
    Public Class CLS_FoliosConsumidos_BAL

        Public Const BookName As String = "eFact_FoliosConsumidos"

        Friend Class CLS_FolioConsumidoRow
            Public Property Id As Integer
            Public Property Rfc As String
            Public Property RazonSocial As String
            Public Property Tipo As String
            Public Property Concepto As String
            Public Property Fecha As Date
            Public Property PAC As String
            Public Property UUID As String
        End Class

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_FolioConsumidoRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>Registra un folio consumido y lo suma al control de folios.</summary>
        Public Function CreateNewObject(ByVal Rfc As String, ByVal RazonSocial As String, ByVal Tipo As String, ByVal Concepto As String) As EntityObjects.CLS_FoliosConsumidos_Info
            Dim id As Integer = m_Book.SaveCreatingBook(New CLS_FolioConsumidoRow With {.Rfc = Rfc, .RazonSocial = RazonSocial, .Tipo = Tipo, .Concepto = Concepto, .Fecha = Now}, 0, "Folios consumidos")
            Dim control As String = DataLayer.HeaderTableName(ConnectionString, CLS_FoliosControlBAL.BookName)
            If Not String.IsNullOrEmpty(control) Then Execute(ConnectionString, String.Format("update {0} set FolioConsumidos = isnull(FolioConsumidos, 0) + 1 where NUM_DOC > 0", control))
            Return New EntityObjects.CLS_FoliosConsumidos_Info With {.Id = id}
        End Function

        ''' <summary>Anota en el folio consumido el PAC que lo usó y el UUID del comprobante.</summary>
        Public Function UpdateObject(ByVal Id As Integer, ByVal Pac As Object, ByVal UUID As String) As Integer
            Return Execute(ConnectionString, String.Format("update {0} set PAC = @p0, UUID = @p1 where NUM_DOC = @p2", m_Book.TableName()), If(Pac, "").ToString(), UUID, Id)
        End Function

    End Class

End Namespace
