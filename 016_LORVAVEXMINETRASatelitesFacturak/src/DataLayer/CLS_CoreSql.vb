Imports System.Data.Common
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Sentencias con parámetros (@p0, @p1…) para las consultas nuevas del núcleo, sobre el proveedor que nombra
    ''' la opción SqlProvider del .config (como SqlHelper) y dentro de la transacción de instalación cuando hay una
    ''' abierta sobre la misma base.
    ''' </summary>
    Friend Module CLS_CoreSql

        Private m_Factory As DbProviderFactory

        Private ReadOnly Property Factory As DbProviderFactory
            Get
                If m_Factory Is Nothing Then
                    Dim name As String = Setting("SqlProvider")
                    If String.IsNullOrWhiteSpace(name) Then name = "System.Data.SqlClient"
                    Dim factoryType As Type = If(name.Contains(","), Type.GetType(name, False), Nothing)
                    m_Factory = If(factoryType IsNot Nothing, CType(factoryType.GetField("Instance").GetValue(Nothing), DbProviderFactory), DbProviderFactories.GetFactory(name))
                End If
                Return m_Factory
            End Get
        End Property

        ''' <summary>Una opción de appSettings del .config del programa (CLS_Config99.AppSetting la lee del archivo mismo en Mono).</summary>
        Friend Function Setting(ByVal Key As String) As String
            Return LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting(Key)
        End Function

        Private Function DatabaseOf(ByVal ConnectionString As String) As String
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            For Each key As String In {"Initial Catalog", "Database"}
                If builder.ContainsKey(key) Then Return CStr(builder(key))
            Next
            Return String.Empty
        End Function

        Private Function CreateCommand(ByVal Connection As DbConnection, ByVal Sql As String, ByVal Values As Object()) As DbCommand
            Dim command As DbCommand = Connection.CreateCommand()
            command.CommandText = Sql
            For i As Integer = 0 To Values.Length - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & i
                parameter.Value = If(Values(i), DBNull.Value)
                command.Parameters.Add(parameter)
            Next
            Return command
        End Function

        Private Function Run(Of T)(ByVal ConnectionString As String, ByVal Sql As String, ByVal Values As Object(), ByVal Action As Func(Of DbCommand, T)) As T
            Dim transaction As DbTransaction = If(SqlHelper.CHKConnections Is Nothing, Nothing, SqlHelper.CHKConnections.TransactionEbook)
            If transaction IsNot Nothing AndAlso transaction.Connection IsNot Nothing AndAlso
               String.Equals(transaction.Connection.Database, DatabaseOf(ConnectionString), StringComparison.OrdinalIgnoreCase) Then
                Using command As DbCommand = CreateCommand(transaction.Connection, Sql, Values)
                    command.Transaction = transaction
                    Return Action(command)
                End Using
            End If
            Using connection As DbConnection = Factory.CreateConnection()
                connection.ConnectionString = ConnectionString
                connection.Open()
                Using command As DbCommand = CreateCommand(connection, Sql, Values)
                    Return Action(command)
                End Using
            End Using
        End Function

        Public Function QueryTable(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Values As Object()) As DataTable
            Return Run(ConnectionString, Sql, Values, Function(command)
                                                          Dim table As New DataTable()
                                                          Using reader As DbDataReader = command.ExecuteReader()
                                                              table.Load(reader)
                                                          End Using
                                                          Return table
                                                      End Function)
        End Function

        Public Function Execute(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Values As Object()) As Integer
            Return Run(ConnectionString, Sql, Values, Function(command) command.ExecuteNonQuery())
        End Function

        Public Function Scalar(ByVal ConnectionString As String, ByVal Sql As String, ByVal ParamArray Values As Object()) As Object
            Return Run(ConnectionString, Sql, Values, Function(command) command.ExecuteScalar())
        End Function

        ''' <summary>La tabla de encabezado del libro activo de nombre dado (registro dbCONF_BLOQ/dbMAESTRA), o vacío.</summary>
        Public Function HeaderTableName(ByVal ConnectionString As String, ByVal BookName As String) As String
            Dim table As DataTable = QueryTable(ConnectionString, "select m.tab_enc from dbconf_bloq b inner join dbmaestra m on b.cve_bloq = m.cve_bloq where b.des_bloq = @p0 and b.estatus = 'A' order by b.cve_bloq desc", BookName)
            Return If(table.Rows.Count > 0, table.Rows(0)(0).ToString().Trim(), String.Empty)
        End Function

        ''' <summary>La tabla de detalle del libro activo de nombre dado, o vacío.</summary>
        Public Function DetailTableName(ByVal ConnectionString As String, ByVal BookName As String) As String
            Dim table As DataTable = QueryTable(ConnectionString, "select m.tab_det from dbconf_bloq b inner join dbmaestra m on b.cve_bloq = m.cve_bloq where b.des_bloq = @p0 and b.estatus = 'A' order by b.cve_bloq desc", BookName)
            Return If(table.Rows.Count > 0, table.Rows(0)(0).ToString().Trim(), String.Empty)
        End Function

        ''' <summary>El primer documento (NUM_DOC) del libro de configuración dado, o 0.</summary>
        Public Function FirstDocument(ByVal ConnectionString As String, ByVal BookName As String) As Integer
            Dim table As String = HeaderTableName(ConnectionString, BookName)
            If String.IsNullOrEmpty(table) Then Return 0
            Dim value As Object = Scalar(ConnectionString, String.Format("select min(NUM_DOC) from {0} where NUM_DOC > 0", table))
            Return If(value Is Nothing OrElse IsDBNull(value), 0, CInt(value))
        End Function

        ''' <summary>El renglón del primer documento del libro de configuración dado, o Nothing.</summary>
        Public Function FirstDocumentRow(ByVal ConnectionString As String, ByVal BookName As String) As DataRow
            Dim id As Integer = FirstDocument(ConnectionString, BookName)
            If id = 0 Then Return Nothing
            Dim table As DataTable = QueryTable(ConnectionString, String.Format("select * from {0} where NUM_DOC = @p0", HeaderTableName(ConnectionString, BookName)), id)
            Return If(table.Rows.Count > 0, table.Rows(0), Nothing)
        End Function

        ''' <summary>El valor de la columna dada del renglón, o Nothing si no la tiene o es nula.</summary>
        Public Function Column(ByVal Row As DataRow, ByVal Name As String) As Object
            If Row Is Nothing OrElse Not Row.Table.Columns.Contains(Name) OrElse IsDBNull(Row(Name)) Then Return Nothing
            Return Row(Name)
        End Function

        ''' <summary>Las tablas de encabezado de los libros de comprobantes emitidos (eFact_Cfds&lt;año&gt;&lt;mes&gt;) activos.</summary>
        Public Function CfdiTables(ByVal ConnectionString As String) As List(Of String)
            Return (From row As DataRow In QueryTable(ConnectionString, "select m.tab_enc from dbconf_bloq b inner join dbmaestra m on b.cve_bloq = m.cve_bloq where b.des_bloq like 'eFact_Cfds%' and b.estatus = 'A' order by b.cve_bloq desc").Rows
                    Select row(0).ToString().Trim()).ToList()
        End Function

        ''' <summary>
        ''' Añade a Result los renglones de Part, un libro de comprobantes más. Los libros creados por CheckFields (float, int) y
        ''' los creados por su estructura (decimal, texto) dan a una misma columna tipos distintos: Part toma los de Result.
        ''' </summary>
        Public Sub MergeBook(ByVal Result As DataTable, ByVal Part As DataTable)
            Dim typed As DataTable = Part.Clone()
            For Each c As DataColumn In typed.Columns
                If Result.Columns.Contains(c.ColumnName) Then c.DataType = Result.Columns(c.ColumnName).DataType
            Next
            For Each row As DataRow In Part.Rows
                typed.ImportRow(row)
            Next
            Result.Merge(typed, False, MissingSchemaAction.Add)
        End Sub

        ''' <summary>La clave (CVE_BLOQ) del libro activo de nombre dado, o 0.</summary>
        Public Function BookId(ByVal ConnectionString As String, ByVal BookName As String) As Integer
            Dim value As Object = Scalar(ConnectionString, "select max(cve_bloq) from dbconf_bloq where des_bloq = @p0 and estatus = 'A'", BookName)
            Return If(value Is Nothing OrElse IsDBNull(value), 0, CInt(value))
        End Function

        ''' <summary>
        ''' Lleva el folio del libro (FOLIO_ACT) hasta el documento que una sentencia nueva insertó con su número, para que el
        ''' siguiente que numera el marco eBook (pantalla del libro, InsertinBook) tome el que sigue.
        ''' </summary>
        Public Sub KeepBookFolio(ByVal ConnectionString As String, ByVal BookName As String, ByVal NumDoc As Integer)
            Execute(ConnectionString, "update dbCONF_BLOQ set FOLIO_ACT = @p0 where DES_BLOQ = @p1 and ESTATUS = 'A' and FOLIO_ACT < @p0", NumDoc, BookName)
        End Sub

    End Module

End Namespace
