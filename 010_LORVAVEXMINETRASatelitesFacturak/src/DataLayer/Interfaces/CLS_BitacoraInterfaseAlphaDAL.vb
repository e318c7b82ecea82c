' Reads and writes entries of the "BitacoraInterfaseAlpha" book, a log of interface events with
' date, origin, event, description, user and message. Every data method first asks CLS_MAESTRA,
' using the current connection string, for the book's header table, and stores the answer in
' HeaderTableName, so that field always holds the result of the latest call. Reads query that
' table directly through SqlHelper. Inserts and updates go through the eBOOK InsertinBook and
' UpdateinBook functions with a list of typed field values. Deletion is soft: the row's NUM_DOC is
' negated, and the read by id filters out values that are not positive.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess


Namespace DataLayer.Interfaces
Public Class CLS_BitacoraInterfaseAlphaDAL

    ''' <summary>
    ''' BookName returns this constant, and it is the key passed to GetHeaderTableName and to the
    ''' insert and update functions.
    ''' </summary>
    Public Const m_BookName As String = "BitacoraInterfaseAlpha"

    ''' <summary>
    ''' Each data method overwrites this before using it; an empty or null name means no header
    ''' table was found, and the method returns Nothing or 0.
    ''' </summary>
    Private HeaderTableName As String = String.Empty
    Private m_fieldNames As Object = New CLS_BitacoraInterfaseAlphaInfo()

    Private m_ConnectionString As String

    ''' <summary>
    ''' When the global system connection string is blank, ConnectionString stays Nothing, and
    ''' whatever value is later set through the property is what the data methods use.
    ''' </summary>
    Public Sub New()
        If Not String.IsNullOrWhiteSpace(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString) Then
            ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        End If
    End Sub

    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    Public Overridable ReadOnly Property BookName() As String
        Get
            Return m_BookName
        End Get
    End Property

    ''' <summary>
    ''' The DataRow overload of GetEntityObjects reads its column names through this cast of
    ''' m_fieldNames.
    ''' </summary>
    Public Overridable ReadOnly Property FieldName() As CLS_BitacoraInterfaseAlphaInfo.FieldNames
        Get
            Return DirectCast(m_fieldNames, CLS_BitacoraInterfaseAlphaInfo.FieldNames)
        End Get
    End Property

    ''' <summary>
    ''' Maps one header-table row to an entity. A column holding DBNull is skipped, so that property
    ''' keeps the default of the new object. The column named Messsage (three s) feeds Message.
    ''' Returns Nothing when no header table name is found, even though the row is already given.
    ''' </summary>
    Public Function GetEntityObjects(ByVal Row As DataRow) As CLS_BitacoraInterfaseAlphaInfo
        Try
            Dim ebookDao As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = m_ConnectionString}
            HeaderTableName = ebookDao.GetHeaderTableName(BookName)

            If Not String.IsNullOrEmpty(HeaderTableName) Then
                Dim returnObject As CLS_BitacoraInterfaseAlphaInfo = New CLS_BitacoraInterfaseAlphaInfo()
                With returnObject
                    If (Not IsDBNull(Row(Me.FieldName.Id))) Then .Id = Row(Me.FieldName.Id)
                    If (Not IsDBNull(Row(Me.FieldName.FechaDeEvento))) Then .FechaDeEvento = Row(Me.FieldName.FechaDeEvento)
                    If (Not IsDBNull(Row(Me.FieldName.Origen))) Then .Origen = Row(Me.FieldName.Origen)
                    If (Not IsDBNull(Row(Me.FieldName.Evento))) Then .Evento = Row(Me.FieldName.Evento)
                    If (Not IsDBNull(Row(Me.FieldName.Descripcion))) Then .Descripcion = Row(Me.FieldName.Descripcion)
                    If (Not IsDBNull(Row(Me.FieldName.UsuarioEvento))) Then .UsuarioEvento = Row(Me.FieldName.UsuarioEvento)
                    If (Not IsDBNull(Row(Me.FieldName.Messsage))) Then .Message = Row(Me.FieldName.Messsage)

                End With
                Return returnObject
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up one entry by document number. With Id 7 the query ends "where num_doc &gt; 0 and
    ''' num_doc = '7'", so a soft-deleted row (NUM_DOC -7) or any Id of zero or less gives no row,
    ''' and the method returns Nothing. Otherwise the first row is mapped by the DataRow overload.
    ''' </summary>
    Public Function GetEntityObjects(ByVal Id As Integer) As CLS_BitacoraInterfaseAlphaInfo

        Dim SQLstring As String

        Try
            Dim ebookDao As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = m_ConnectionString}
            HeaderTableName = ebookDao.GetHeaderTableName(BookName)

            If Not String.IsNullOrEmpty(HeaderTableName) Then
                SQLstring = String.Format("Select * from {0} where num_doc > 0 and num_doc = '{1}' ", Me.HeaderTableName, Id)
                Dim ResultDataTable As DataTable = SqlHelper.ExecuteDatatable(SQLstring, Me.ConnectionString)
                If ResultDataTable IsNot Nothing AndAlso ResultDataTable.Rows.Count > 0 Then
                    Return GetEntityObjects(ResultDataTable.Rows(0))
                End If
            End If
        Catch ex As Exception

            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Sends six typed values, and Id is not among them. FechaDeEvento goes through CStr and is
    ''' marked FECHA. Returns InsertinBook's result, or 0 when BitacoraInfo is Nothing or the header
    ''' table name is blank.
    ''' </summary>
    Public Function Insert(BitacoraInfo As CLS_BitacoraInterfaseAlphaInfo) As Integer
        Try
            Dim ebookDao As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = m_ConnectionString}
            HeaderTableName = ebookDao.GetHeaderTableName(BookName)

            If BitacoraInfo IsNot Nothing Then
                With BitacoraInfo
                    Dim fieldsValues As List(Of CLS_FieldValues) = New List(Of CLS_FieldValues)()

                    fieldsValues.Add(New CLS_FieldValues("FechaDeEvento", CStr(.FechaDeEvento), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.FECHA))
                    fieldsValues.Add(New CLS_FieldValues("Origen", .Origen, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Evento", .Evento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Descripcion", .Descripcion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("UsuarioEvento", .UsuarioEvento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Message", .Message, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))

                    If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                        Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Me.BookName, fieldsValues, Nothing, Me.ConnectionString)
                    End If

                End With

            End If
        Catch ex As Exception
            Throw
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sends the same six values as Insert with .Id as the record to change. Returns UpdateinBook's
    ''' result, or 0 when BitacoraInfo is Nothing or the header table name is blank.
    ''' </summary>
    Public Function Update(BitacoraInfo As CLS_BitacoraInterfaseAlphaInfo) As Integer
        Try
            Dim ebookDao As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = m_ConnectionString}
            HeaderTableName = ebookDao.GetHeaderTableName(BookName)

            If BitacoraInfo IsNot Nothing Then
                With BitacoraInfo

                    Dim fieldsValues As List(Of CLS_FieldValues) = New List(Of CLS_FieldValues)()

                    fieldsValues.Add(New CLS_FieldValues("FechaDeEvento", CStr(.FechaDeEvento), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.FECHA))
                    fieldsValues.Add(New CLS_FieldValues("Origen", .Origen, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Evento", .Evento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Descripcion", .Descripcion, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("UsuarioEvento", .UsuarioEvento, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))
                    fieldsValues.Add(New CLS_FieldValues("Message", .Message, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.TEXTO))

                    If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                        Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(Me.BookName, fieldsValues, Nothing, .Id, m_ConnectionString)
                    End If

                End With

            End If
        Catch ex As Exception
            Throw
        End Try
        Return 0
    End Function

    Public Function Delete(Id As Integer) As Integer
        Try
            Dim ebookDao As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = m_ConnectionString}
            HeaderTableName = ebookDao.GetHeaderTableName(BookName)

            If Not String.IsNullOrEmpty(HeaderTableName) Then
                Dim SQLString As String = String.Format("UPDATE {0} SET NUM_DOC = (NUM_DOC * -1) WHERE NUM_DOC = {1}; SELECT @@RowCount ", HeaderTableName, Id)
                Return CType(SqlHelper.ExecuteScalar(SQLString, Me.ConnectionString, 0), Integer)
            End If
        Catch ex As Exception
            Throw
        End Try
        Return 0
    End Function
End Class
End Namespace
