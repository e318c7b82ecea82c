Imports System.Data.Common

Namespace LORVAVEX.PROCNASA.DataAccess

    ''' <summary>
    ''' A connection with an open transaction on which a unit of work runs its statements until it commits or rolls
    ''' back; disposing it without a commit rolls the work back.
    ''' </summary>
    Public Class CLS_SqlCommandWithTransaction
        Implements IDisposable

        ''' <summary>
        ''' This class owns the connection and its transaction; Dispose closes the connection.
        ''' </summary>
        Private ReadOnly Connection As DbConnection
        Private ReadOnly Transaction As DbTransaction
        ''' <summary>
        ''' After a commit or rollback, later calls to either one do nothing.
        ''' </summary>
        Private m_Ended As Boolean

        ''' <summary>The database of the unit of work.</summary>
        Public ReadOnly Property ConnectionString As String

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
            Connection = SqlHelper.CreateConnection(ConnectionString)
            Connection.Open()
            Transaction = Connection.BeginTransaction()
        End Sub

        ''' <summary>
        ''' The reader is read fully and closed before returning, which leaves the connection free
        ''' for the next statement.
        ''' </summary>
        Public Function ExecuteDatable(ByVal CommandText As String) As DataTable
            Return Execute(CommandText, Function(Command)
                                            Dim Table As New DataTable()
                                            Using Reader As DbDataReader = Command.ExecuteReader()
                                                Table.Load(Reader)
                                            End Using
                                            Return Table
                                        End Function)
        End Function

        Public Function ExecuteNonQuery(ByVal CommandText As String) As Integer
            Return Execute(CommandText, Function(Command) Command.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar(ByVal CommandText As String) As Object
            Return Execute(CommandText, Function(Command) Command.ExecuteScalar())
        End Function

        Private Function Execute(Of T)(ByVal CommandText As String, ByVal Action As Func(Of DbCommand, T)) As T
            ' Every statement runs as plain text on this one connection inside its transaction.
            Return SqlHelper.Execute(Connection, Transaction, CommandText, 0, CommandType.Text, Nothing, Nothing, Action)
        End Function

        Public Sub CommitTransaction()
            If m_Ended Then Return
            m_Ended = True
            ' m_Ended is set before Commit runs, so Dispose won't try a rollback even if Commit
            ' throws.
            Transaction.Commit()
        End Sub

        Public Sub RollBackTransaction()
            If m_Ended Then Return
            m_Ended = True
            Transaction.Rollback()
        End Sub

        ''' <summary>
        ''' A unit that hasn't committed is rolled back here. Finally closes the connection even
        ''' when the rollback throws, and a commit earlier makes the rollback a no-op.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                RollBackTransaction()
            Finally
                Connection.Dispose()
            End Try
        End Sub

    End Class

End Namespace
