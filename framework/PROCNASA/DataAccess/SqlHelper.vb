Imports System.Configuration
Imports System.Data.Common

Namespace LORVAVEX.PROCNASA.DataAccess

    ''' <summary>
    ''' Data access helper of the suite: builds SQL Server connection strings and runs statements.
    ''' Connections come from the ADO.NET provider named by the setting SqlProvider of the program's .config
    ''' (an invariant name registered in DbProviderFactories, or the assembly-qualified name of a DbProviderFactory
    ''' with a shared field Instance); without the setting, System.Data.SqlClient.
    ''' While CHKConnections is set, the statements for its databases run on its connections and transactions.
    ''' </summary>
    Public Class SqlHelper

        Private Shared m_Factory As DbProviderFactory

        ''' <summary>
        ''' Connections and transactions of an install routine or of a unit of work: while set, every statement for
        ''' one of its databases runs on its transaction until CloseWithCommit or CloseWithRollBack.
        ''' </summary>
        Public Shared Property CHKConnections As CLS_CHKConnections

        ''' <summary>
        ''' The provider factory named by the setting SqlProvider.
        ''' </summary>
        Private Shared ReadOnly Property Factory As DbProviderFactory
            Get
                If m_Factory Is Nothing Then
                    Dim ProviderName As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("SqlProvider")
                    If String.IsNullOrWhiteSpace(ProviderName) Then ProviderName = "System.Data.SqlClient"
                    Dim FactoryType As Type = If(ProviderName.Contains(","), Type.GetType(ProviderName, False), Nothing)
                    If FactoryType IsNot Nothing Then
                        m_Factory = CType(FactoryType.GetField("Instance").GetValue(Nothing), DbProviderFactory)
                    Else
                        m_Factory = DbProviderFactories.GetFactory(ProviderName)
                    End If
                End If
                Return m_Factory
            End Get
        End Property

        ''' <summary>
        ''' A new, closed connection to the connection string given.
        ''' </summary>
        Friend Shared Function CreateConnection(ByVal ConnectionString As String) As DbConnection
            Dim Connection As DbConnection = Factory.CreateConnection()
            Connection.ConnectionString = ConnectionString
            Return Connection
        End Function

        ''' <summary>
        ''' A SQL Server connection string for the server, user, password and database given.
        ''' </summary>
        Public Shared Function BuildSQLConnectionString(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String) As String
            Dim Builder As New DbConnectionStringBuilder()
            Builder("Data Source") = Server
            Builder("Initial Catalog") = Database
            Builder("User ID") = User
            Builder("Password") = Password
            Return Builder.ConnectionString
        End Function

        ''' <summary>
        ''' Opens a connection to the database given; True when it opens, the provider's error otherwise.
        ''' </summary>
        Public Shared Function VerifyDatabaseConnection(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String) As Boolean
            Return VerifyDatabaseConnection(BuildSQLConnectionString(Server, User, Password, Database))
        End Function

        Public Shared Function VerifyDatabaseConnection(ByVal ConnectionString As String) As Boolean
            Using Connection As DbConnection = CreateConnection(ConnectionString)
                Connection.Open()
            End Using
            Return True
        End Function

        ''' <summary>
        ''' The rows that the statement returns.
        ''' </summary>
        Public Shared Function ExecuteDatatable(ByVal CommandText As String, ByVal ConnectionString As String, Optional ByVal CommandTimeout As Integer = 30) As DataTable
            Return Execute(CommandText, ConnectionString, CommandTimeout, CommandType.Text, Nothing, Nothing, AddressOf FillTable)
        End Function

        ''' <summary>
        ''' The rows that the stored procedure returns for the parameters given (name, value).
        ''' </summary>
        Public Shared Function ExecuteDatatable(ByVal ProcedureName As String, ByVal Parameters As Hashtable, ByVal ConnectionString As String) As DataTable
            Return GetTableFromStoredProcedure(ProcedureName, Parameters, ConnectionString)
        End Function

        Public Shared Function GetTableFromStoredProcedure(ByVal ProcedureName As String, ByVal Parameters As Hashtable, ByVal ConnectionString As String) As DataTable
            Return Execute(ProcedureName, ConnectionString, 30, CommandType.StoredProcedure, Parameters, Nothing, AddressOf FillTable)
        End Function

        ''' <summary>
        ''' Runs the statement; the number of rows it touched.
        ''' </summary>
        Public Shared Function ExecuteNonQuery(ByVal CommandText As String, ByVal ConnectionString As String, Optional ByVal CommandTimeout As Integer = 30) As Integer
            Return Execute(CommandText, ConnectionString, CommandTimeout, CommandType.Text, Nothing, Nothing, Function(Command) Command.ExecuteNonQuery())
        End Function

        ''' <summary>
        ''' The first column of the first row that the statement returns, or Nothing.
        ''' </summary>
        Public Shared Function ExecuteScalar(ByVal CommandText As String, ByVal ConnectionString As String, Optional ByVal CommandTimeout As Integer = 30) As Object
            Return Execute(CommandText, ConnectionString, CommandTimeout, CommandType.Text, Nothing, Nothing, Function(Command) Command.ExecuteScalar())
        End Function

        ''' <summary>
        ''' Runs the stored procedure with the input parameters given (name, value); the values of the output
        ''' parameters (name, initial value) are written back into OutputParameters.
        ''' </summary>
        Public Shared Function ExecuteStoredProcedure(ByVal ProcedureName As String, ByVal InputParameters As Hashtable, ByVal OutputParameters As Hashtable, ByVal ConnectionString As String, ByVal CommandTimeout As Integer) As Integer
            Return Execute(ProcedureName, ConnectionString, CommandTimeout, CommandType.StoredProcedure, InputParameters, OutputParameters, Function(Command) Command.ExecuteNonQuery())
        End Function

        Private Shared Function FillTable(ByVal Command As DbCommand) As DataTable
            Dim Table As New DataTable()
            Using Reader As DbDataReader = Command.ExecuteReader()
                Table.Load(Reader)
            End Using
            Return Table
        End Function

        ''' <summary>
        ''' Runs Action on a command for the text given: on the transaction of CHKConnections when it holds the
        ''' database of the connection string, else on a connection of its own.
        ''' </summary>
        Friend Shared Function Execute(Of T)(ByVal CommandText As String, ByVal ConnectionString As String, ByVal CommandTimeout As Integer, ByVal Type As CommandType,
                                             ByVal InputParameters As Hashtable, ByVal OutputParameters As Hashtable, ByVal Action As Func(Of DbCommand, T)) As T
            Dim Transaction As DbTransaction = If(CHKConnections Is Nothing, Nothing, CHKConnections.TransactionFor(ConnectionString))
            If Transaction IsNot Nothing Then Return Execute(Transaction.Connection, Transaction, CommandText, CommandTimeout, Type, InputParameters, OutputParameters, Action)
            Using Connection As DbConnection = CreateConnection(ConnectionString)
                Connection.Open()
                Return Execute(Connection, Nothing, CommandText, CommandTimeout, Type, InputParameters, OutputParameters, Action)
            End Using
        End Function

        Friend Shared Function Execute(Of T)(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal CommandText As String, ByVal CommandTimeout As Integer, ByVal Type As CommandType,
                                             ByVal InputParameters As Hashtable, ByVal OutputParameters As Hashtable, ByVal Action As Func(Of DbCommand, T)) As T
            Using Command As DbCommand = Connection.CreateCommand()
                Command.Transaction = Transaction
                Command.CommandType = Type
                Command.CommandTimeout = CommandTimeout
                ' A procedure name may come as "EXECUTE name".
                Command.CommandText = If(Type = CommandType.StoredProcedure, System.Text.RegularExpressions.Regex.Replace(CommandText.Trim(), "^EXEC(UTE)?\s+", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase), CommandText)
                AddParameters(Command, InputParameters, ParameterDirection.Input)
                AddParameters(Command, OutputParameters, ParameterDirection.InputOutput)
                Dim Result As T = Action(Command)
                If OutputParameters IsNot Nothing Then
                    For Each Name As Object In New ArrayList(OutputParameters.Keys)
                        OutputParameters(Name) = Command.Parameters(CStr(Name)).Value
                    Next
                End If
                Return Result
            End Using
        End Function

        Private Shared Sub AddParameters(ByVal Command As DbCommand, ByVal Parameters As Hashtable, ByVal Direction As ParameterDirection)
            If Parameters Is Nothing Then Return
            For Each Entry As DictionaryEntry In Parameters
                Dim Parameter As DbParameter = Command.CreateParameter()
                Parameter.ParameterName = CStr(Entry.Key)
                Parameter.Value = If(Entry.Value, DBNull.Value)
                Parameter.Direction = Direction
                If Direction <> ParameterDirection.Input Then Parameter.Size = 4000
                Command.Parameters.Add(Parameter)
            Next
        End Sub

    End Class

End Namespace
