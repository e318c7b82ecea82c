' Persists a cancellation configuration object to CancelacionConfig.xml in the process's current
' directory, using a DataSet with one table named Configuration as the go-between. GetEntityRow
' flattens the entity's public properties into a single DataRow, and GetEntityObject rebuilds an
' entity from a row by matching column names to property names. LoadConfiguration and
' SaveConfiguration drive those two methods through DataSet.ReadXml and WriteXml. Load writes a
' file with default values on first use, and each later Save overwrites it.
Imports System.IO
Imports System.Reflection

Namespace BusinessLayer
    Public Class CLS_CancelacionConfig_BAL
        Public Const CancelacionConfigName As String = "CancelacionConfig"

        Public Property CancelacionConfigInfo As EntityLayer.CLS_CancelacionConfig_Info

        ''' <summary>
        ''' The constructor only makes sure CancelacionConfigInfo is not Nothing. LoadConfiguration
        ''' and SaveConfiguration neither read nor set this property, so callers pass the entity in
        ''' and take the result back explicitly.
        ''' </summary>
        Public Sub New()
            If CancelacionConfigInfo Is Nothing Then CancelacionConfigInfo =
                                New EntityLayer.CLS_CancelacionConfig_Info
        End Sub

        Public Function GetEntityObject(Row As DataRow) As EntityLayer.CLS_CancelacionConfig_Info
            Try
                Dim lobjEntity As New EntityLayer.CLS_CancelacionConfig_Info
                Dim lcolumns As PropertyInfo() = lobjEntity.GetType().GetProperties()
                For Each lobjPropertyInfo As PropertyInfo In lcolumns
                    ' A property with no matching column, such as one absent from the loaded XML,
                    ' gets a new column added to the caller's table. That column is filled from a
                    ' fresh entity, so the property comes back with its default value.
                    If (Not Row.Table.Columns.Contains(lobjPropertyInfo.Name)) Then
                        Row.Table.Columns.Add(lobjPropertyInfo.Name, lobjPropertyInfo.PropertyType)
                        Row(lobjPropertyInfo.Name) = lobjPropertyInfo.GetValue(lobjEntity, Nothing)
                    End If

                    ' XML read without a schema yields string cells, so CTypeDynamic converts each
                    ' one to the property's type; for example, the text "True" becomes a Boolean
                    ' True. A cell that cannot be converted fails the whole call.
                    Dim lvalue As Object = CTypeDynamic(Row(lobjPropertyInfo.Name), lobjPropertyInfo.PropertyType)
                    lobjPropertyInfo.SetValue(lobjEntity, lvalue, Nothing)

                Next

                Return lobjEntity
            Catch ex As Exception
                Throw New Exception($"GetEntityObject: {ex.Message} ")
            End Try
        End Function

        Public Function GetEntityRow(EntityObject As EntityLayer.CLS_CancelacionConfig_Info) As DataRow
            Try
                ' The row comes from a new, empty DataTable and is still detached. Callers add it
                ' with Table.Rows.Add and then use Row.Table, as both Load and Save do.
                Dim lobjRow As DataRow = New DataTable().NewRow()
                Dim lcolumns As PropertyInfo() = EntityObject.GetType().GetProperties()
                For Each lobjPropertyInfo As PropertyInfo In lcolumns
                    If Not lobjRow.Table.Columns.Contains(lobjPropertyInfo.Name) Then _
                        lobjRow.Table.Columns.Add(lobjPropertyInfo.Name, lobjPropertyInfo.PropertyType)

                    Dim lvalue As Object = lobjPropertyInfo.GetValue(EntityObject, Nothing)
                    ' Each value is stored as its ToString() text, and the DataRow converts it
                    ' back to the column's type on assignment. A property holding Nothing makes
                    ' ToString throw, which surfaces as a GetEntityRow error.
                    lobjRow(lobjPropertyInfo.Name) = lvalue.ToString()
                Next

                Return lobjRow
            Catch ex As Exception
                Throw New Exception($"GetEntityRow: {ex.Message} ")
            End Try
        End Function

        Public Function LoadConfiguration() As EntityLayer.CLS_CancelacionConfig_Info
            Try
                Dim lobjDataSet As New DataSet(CancelacionConfigName)
                Dim lstrFileName As String = $"{CancelacionConfigName}.xml"
                Dim lstrPath As String = Path.Combine(Environment.CurrentDirectory, lstrFileName)
                Dim lobjInfo As EntityLayer.CLS_CancelacionConfig_Info = Nothing
                ' When no file exists yet, a default entity is written out and returned directly,
                ' without being read back.
                If Not File.Exists(lstrPath) Then
                    lobjInfo = New EntityLayer.CLS_CancelacionConfig_Info
                    Dim lobjRow As DataRow = GetEntityRow(lobjInfo)
                    lobjRow.Table.TableName = "Configuration"
                    lobjRow.Table.Rows.Add(lobjRow)
                    lobjDataSet.Tables.Add(lobjRow.Table)
                    File.Create(lstrPath).Close()
                    lobjDataSet.WriteXml(lstrPath)
                Else
                    lobjDataSet.ReadXml(lstrPath)
                    ' Tables("Configuration") returns Nothing if the file has tables but none with
                    ' that name, so this check throws. The row is read from Tables(0), which is
                    ' the Configuration table in files written by this class. If that table has no
                    ' rows, the method returns Nothing.
                    If lobjDataSet IsNot Nothing AndAlso lobjDataSet.Tables.Count > 0 AndAlso
                       lobjDataSet.Tables("Configuration").Rows.Count > 0 Then _
                        lobjInfo = GetEntityObject(lobjDataSet.Tables(0).Rows(0))
                End If

                Return lobjInfo
            Catch ex As Exception
                Throw New Exception($"LoadConfiguration: {ex.Message} ")
            End Try
        End Function

        Public Sub SaveConfiguration(EntityObject As EntityLayer.CLS_CancelacionConfig_Info)
            Try
                Dim lobjDataSet As New DataSet(CancelacionConfigName)
                Dim lstrFileName As String = $"{CancelacionConfigName}.xml"
                Dim lstrPath As String = Path.Combine(Environment.CurrentDirectory, lstrFileName)
                If Not File.Exists(lstrPath) Then File.Create(lstrPath).Close()
                Dim lobjRow As DataRow = GetEntityRow(EntityObject)
                lobjRow.Table.TableName = "Configuration"

                lobjRow.Table.Rows.Add(lobjRow)

                lobjDataSet.Tables.Add(lobjRow.Table)
                ' WriteXml writes without a schema and replaces the file's contents, so each save
                ' leaves exactly one Configuration row, which LoadConfiguration reads back as
                ' strings.
                lobjDataSet.WriteXml(lstrPath)
            Catch ex As Exception
                Throw New Exception($"SaveConfiguration: {ex.Message} ")
            End Try
        End Sub
    End Class
End Namespace
