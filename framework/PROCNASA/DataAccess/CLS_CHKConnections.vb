Imports System.Data.Common

Namespace LORVAVEX.PROCNASA.DataAccess

    ''' <summary>
    ''' One transaction on the eBook (system) database and one on the Estuder database of the current project
    ''' (CONFIG), through which SqlHelper runs every statement for those databases while SqlHelper.CHKConnections
    ''' holds this object; CloseWithCommit or CloseWithRollBack ends them.
    ''' </summary>
    Public Class CLS_CHKConnections

        Private m_EbookConnectionString As String
        Private m_EstuderConnectionString As String
        Private m_Closed As Boolean

        Public Property TransactionEbook As DbTransaction
        Public Property TransactionEstuder As DbTransaction

        ''' <summary>
        ''' Opens the connections and begins the transactions; a database that can't be reached keeps its
        ''' transaction Nothing.
        ''' </summary>
        Public Sub StartConnectionsAndTransactions()
            m_EbookConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            m_EstuderConnectionString = [GLOBAL].CONFIG.EstuderConnectionString
            TransactionEbook = Begin(m_EbookConnectionString)
            TransactionEstuder = Begin(m_EstuderConnectionString)
        End Sub

        Private Shared Function Begin(ByVal ConnectionString As String) As DbTransaction
            If String.IsNullOrWhiteSpace(ConnectionString) Then Return Nothing
            Dim Connection As DbConnection = SqlHelper.CreateConnection(ConnectionString)
            Try
                Connection.Open()
                Return Connection.BeginTransaction()
            Catch
                Connection.Dispose()
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The open transaction on the database of the connection string (same server and database), or Nothing.
        ''' </summary>
        Friend Function TransactionFor(ByVal ConnectionString As String) As DbTransaction
            If m_Closed Then Return Nothing
            Dim Key As String = DatabaseKey(ConnectionString)
            If TransactionEbook IsNot Nothing AndAlso Key = DatabaseKey(m_EbookConnectionString) Then Return TransactionEbook
            If TransactionEstuder IsNot Nothing AndAlso Key = DatabaseKey(m_EstuderConnectionString) Then Return TransactionEstuder
            Return Nothing
        End Function

        Friend Shared Function DatabaseKey(ByVal ConnectionString As String) As String
            If String.IsNullOrWhiteSpace(ConnectionString) Then Return String.Empty
            Dim Builder As New DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            Dim Value As Object = Nothing
            Dim Server As String = If(Builder.TryGetValue("Data Source", Value), CStr(Value), String.Empty)
            Dim Database As String = If(Builder.TryGetValue("Initial Catalog", Value), CStr(Value), String.Empty)
            Return (Server & "|" & Database).ToLowerInvariant()
        End Function

        Public Sub CloseWithCommit()
            Close(True)
        End Sub

        Public Sub CloseWithRollBack()
            Close(False)
        End Sub

        Private Sub Close(ByVal Commit As Boolean)
            If SqlHelper.CHKConnections Is Me Then SqlHelper.CHKConnections = Nothing
            If m_Closed Then Return
            m_Closed = True
            For Each Transaction As DbTransaction In {TransactionEbook, TransactionEstuder}
                If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then Continue For
                Dim Connection As DbConnection = Transaction.Connection
                Try
                    If Commit Then Transaction.Commit() Else Transaction.Rollback()
                Finally
                    Connection.Dispose()
                End Try
            Next
        End Sub

    End Class

End Namespace
