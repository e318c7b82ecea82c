' Copies a stamped invoice into a customer or supplier staging table on a destination SQL Server
' whose connection details come from the header table of the book named by BookName. Each Guardar
' method reads the first configuration row through GetRegistroConfiguracion and saves the current
' process-wide PROCNASA.GLOBAL.CONFIG values. It then switches those values to the destination,
' checks the connection, runs one INSERT and restores the saved values. Because CONFIG is shared
' global state, any other code that reads it during an insert sees the destination settings. Every
' failure is written to the console and rethrown with the method name as a prefix.
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.PROCNASA.DataAccess
Namespace DataLayer.Interfaces
Public Class CLS_InterfazMsDynamicsGPDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Both query methods pass this name to CLS_MAESTRA.GetHeaderTableName to find the table that
    ''' holds the destination settings.
    ''' </summary>
    Public Const BookName As String = "Conexion Servidor"


#Region "TRIGGERED OPERATIONS"

    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery, normally 1, for a customer record in
    ''' IBC_CE_CLIENTES_TEMP.
    ''' </summary>
    Public Function Guardar_MsDynamicsGP_CLT(GenericSQLOperation As EntityObjects.CLS_InterfaseGenericOperationInfo, ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        ' This runs before the CONFIG switch, so the configuration table is read through the
        ' original system connection.
        Dim dt As DataTable = GetRegistroConfiguracion()
        ' These saved values are written back in both the Finally block and the Else branch, so
        ' CONFIG is restored on every path after the switch.
        Dim ServerSiste As String = PROCNASA.GLOBAL.CONFIG.Server
        Dim UserSiste As String = PROCNASA.GLOBAL.CONFIG.Username
        Dim PasswordSiste As String = PROCNASA.GLOBAL.CONFIG.PassConnectionString
        Dim DbSiste As String = PROCNASA.GLOBAL.CONFIG.DbSystem
        Dim returnValue As Integer

        ' Rows(0) throws when the configuration table has no qualifying row; that happens before
        ' CONFIG is changed, so nothing needs restoring.
        Dim serversal As String = dt.Rows(0).Item("Servidorsql").ToString().Trim()
        Dim dbsal As String = dt.Rows(0).Item("BasedeDatos").ToString().Trim()
        Dim usersal As String = dt.Rows(0).Item("UsuarioSql").ToString().Trim()
        Dim pasql As String = dt.Rows(0).Item("Contrasea").ToString().Trim()

        PROCNASA.GLOBAL.CONFIG.Server = serversal.Trim
        PROCNASA.GLOBAL.CONFIG.Username = usersal.Trim
        PROCNASA.GLOBAL.CONFIG.PassConnectionString = pasql.Trim
        PROCNASA.GLOBAL.CONFIG.DbSystem = dbsal.Trim

        ' If verification returns False, the Else branch restores CONFIG and throws, and no INSERT
        ' is attempted.
        If (SqlHelper.VerifyDatabaseConnection(serversal, usersal, pasql, dbsal) = True) Then
            Try
                ' Values are positional: two empty columns, then folio number, series, series plus
                ' trimmed number (series "A" and number "123" give "A123"), stamp date as
                ' MM/dd/yyyy, UUID, issuer and receiver RFC and name, total, currency, payment
                ' method, payment form, and today's date.
                returnValue = SqlHelper.ExecuteNonQuery(("INSERT INTO IBC_CE_CLIENTES_TEMP VALUES ('','','" + SqlText(ComprobanteInfo.FolioNumber) + "','" + SqlText(ComprobanteInfo.FolioSeries) + "','" + SqlText(ComprobanteInfo.FolioSeries.Trim + ComprobanteInfo.FolioNumber.Trim) + "','" _
                 + Format$(ComprobanteInfo.FechaTimbrado.Date, "MM/dd/yyyy") + "','" + SqlText(ComprobanteInfo.UUID) + "','" + SqlText(ComprobanteInfo.EmisorRFC) + "'," + "'" + SqlText(ComprobanteInfo.EmisorName) + "'," + "'" + SqlText(ComprobanteInfo.ReceptorRfc) + "'," + "'" _
                 + SqlText(ComprobanteInfo.ReceptorName) + "'," + "'" + ComprobanteInfo.Total.ToString + "'," + "'" + SqlText(ComprobanteInfo.Moneda) + "'," _
                 + "'" + SqlText(GenericSQLOperation.MetodoPago) + "'," + "'" + SqlText(GenericSQLOperation.FormaPago) + "'," _
                 + "'" + Format$(Now.Date, "MM/dd/yyyy") + "')").ToString(), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Catch ex As Exception
                Dim messageBase As String = String.Format("Guardar_MsDynamicsGP_CLT : {0}", ex.Message)
                Console.WriteLine(messageBase)
                ' The Finally block still runs after this throw, so CONFIG is restored before the
                ' wrapped exception reaches the caller.
                Throw New Exception(messageBase)
            Finally
                PROCNASA.GLOBAL.CONFIG.Server = ServerSiste.Trim
                PROCNASA.GLOBAL.CONFIG.Username = UserSiste.Trim
                PROCNASA.GLOBAL.CONFIG.PassConnectionString = PasswordSiste.Trim
                PROCNASA.GLOBAL.CONFIG.DbSystem = DbSiste.Trim
            End Try
        Else
            PROCNASA.GLOBAL.CONFIG.Server = ServerSiste.Trim
            PROCNASA.GLOBAL.CONFIG.Username = UserSiste.Trim
            PROCNASA.GLOBAL.CONFIG.PassConnectionString = PasswordSiste.Trim
            PROCNASA.GLOBAL.CONFIG.DbSystem = DbSiste.Trim
            ' At this point CONFIG has already been restored.
            Throw New Exception("Error al conectar en Servidor Destino.")
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Follows the same steps as the customer method, but targets IBC_CE_PROVEEDORES_TEMP, takes a
    ''' CLS_OperacionInfo, and adds two empty columns before today's date.
    ''' </summary>
    Public Function Guardar_MsDynamicsGP_PRO(GenericSQLOperation As CLS_OperacionInfo, ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Dim dt As DataTable = GetRegistroConfiguracion()
        Dim ServerSiste As String = PROCNASA.GLOBAL.CONFIG.Server
        Dim UserSiste As String = PROCNASA.GLOBAL.CONFIG.Username
        Dim PasswordSiste As String = PROCNASA.GLOBAL.CONFIG.PassConnectionString
        Dim DbSiste As String = PROCNASA.GLOBAL.CONFIG.DbSystem
        Dim returnValue As Integer

        Dim serversal As String = dt.Rows(0).Item("Servidorsql").ToString().Trim()
        Dim dbsal As String = dt.Rows(0).Item("BasedeDatos").ToString().Trim()
        Dim usersal As String = dt.Rows(0).Item("UsuarioSql").ToString().Trim()
        Dim pasql As String = dt.Rows(0).Item("Contrasea").ToString().Trim()

        PROCNASA.GLOBAL.CONFIG.Server = serversal.Trim
        PROCNASA.GLOBAL.CONFIG.Username = usersal.Trim
        PROCNASA.GLOBAL.CONFIG.PassConnectionString = pasql.Trim
        PROCNASA.GLOBAL.CONFIG.DbSystem = dbsal.Trim

        If (SqlHelper.VerifyDatabaseConnection(serversal, usersal, pasql, dbsal) = True) Then
            Try
                ' The two "''" entries fill the extra supplier columns that come before the insert
                ' date.
                returnValue = SqlHelper.ExecuteNonQuery(("INSERT INTO IBC_CE_PROVEEDORES_TEMP VALUES ('','','" + SqlText(ComprobanteInfo.FolioNumber) + "','" + SqlText(ComprobanteInfo.FolioSeries) + "','" + SqlText(ComprobanteInfo.FolioSeries.Trim + ComprobanteInfo.FolioNumber.Trim) + "','" _
                 + Format$(ComprobanteInfo.FechaTimbrado.Date, "MM/dd/yyyy") + "','" + SqlText(ComprobanteInfo.UUID) + "','" + SqlText(ComprobanteInfo.EmisorRFC) + "'," + "'" + SqlText(ComprobanteInfo.EmisorName) + "'," + "'" + SqlText(ComprobanteInfo.ReceptorRfc) + "'," + "'" _
                 + SqlText(ComprobanteInfo.ReceptorName) + "'," + "'" + ComprobanteInfo.Total.ToString + "'," + "'" + SqlText(ComprobanteInfo.Moneda) + "'," _
                 + "'" + SqlText(GenericSQLOperation.MetodoPago) + "'," + "'" + SqlText(GenericSQLOperation.FormaPago) + "'," _
                 + "''," _
                 + "''," _
                 + "'" + Format$(Now.Date, "MM/dd/yyyy") + "')").ToString(), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Catch ex As Exception
                Dim messageBase As String = String.Format("Guardar_MsDynamicsGP_PRO : {0}", ex.Message)
                Console.WriteLine(messageBase)
                Throw New Exception(messageBase)
            Finally
                PROCNASA.GLOBAL.CONFIG.Server = ServerSiste.Trim
                PROCNASA.GLOBAL.CONFIG.Username = UserSiste.Trim
                PROCNASA.GLOBAL.CONFIG.PassConnectionString = PasswordSiste.Trim
                PROCNASA.GLOBAL.CONFIG.DbSystem = DbSiste.Trim
            End Try
        Else
            PROCNASA.GLOBAL.CONFIG.Server = ServerSiste.Trim
            PROCNASA.GLOBAL.CONFIG.Username = UserSiste.Trim
            PROCNASA.GLOBAL.CONFIG.PassConnectionString = PasswordSiste.Trim
            PROCNASA.GLOBAL.CONFIG.DbSystem = DbSiste.Trim
            Throw New Exception("Error al conectar en Servidor Destino.")
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Doubles every single quote so a value stays inside its quoted SQL literal; for example it's
    ''' becomes it''s. Convert.ToString turns Nothing into an empty string, so a null field is
    ''' stored as ''.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function


#End Region

#Region "OPERACIONES PARA EFECTUAR INTERCAMBIOS"
    ''' <summary>
    ''' Returns num_doc from one configuration row with num_Doc &gt; 0, or 0 if there is none. The
    ''' query has no ORDER BY, so when several rows qualify the server picks which one is returned.
    ''' </summary>
    Public Function GetDocumentId() As Integer
        Try
            Dim bookItemName = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}).GetHeaderTableName(BookName)
            If Not String.IsNullOrEmpty(bookItemName) Then
                Dim str As New StringBuilder

                ' The if exists/else form guarantees a single scalar result; without the 0
                ' fallback, ExecuteScalar could return Nothing and CInt would yield 0 only by
                ' accident.
                str.AppendLine(String.Format("if exists(select top 1 num_doc from {0} where num_Doc > 0)", bookItemName))
                str.AppendLine(String.Format("select top 1 num_doc from {0} where num_Doc > 0;", bookItemName))
                str.AppendLine("else")
                str.AppendLine("select 0;")
                Return CInt(SqlHelper.ExecuteScalar(str.ToString(), PROCNASA.GLOBAL.CONFIG.SystemConnectionString))
            Else
                ' This throw is caught by the Catch below and rethrown with the class and method
                ' prefix added.
                Throw New Exception(String.Format("No pude encontrar la tabla de encabezado del book {0}", BookName))
            End If
        Catch ex As Exception
            Dim messageBase As String = String.Format("CLS_InterfazMsDynamicsGPDAO.GetDocumentId: {0}", ex.Message)
            Console.WriteLine(messageBase)
            Throw New Exception(messageBase)
        End Try
    End Function
    ''' <summary>
    ''' Returns at most one row from the book header table, and possibly an empty table; the Guardar
    ''' methods read Rows(0) from the result without checking for that case.
    ''' </summary>
    Public Function GetRegistroConfiguracion() As DataTable
        Try
            ' The table name is resolved through this object's ConnectionString, but the query
            ' itself runs on CONFIG.SystemConnectionString.
            Dim bookItemName As String = (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}).GetHeaderTableName(BookName)
            If Not String.IsNullOrEmpty(bookItemName) Then
                Dim str As New StringBuilder

                str.AppendLine(String.Format("select top 1 * from {0} where num_Doc > 0;", bookItemName))
                Return SqlHelper.ExecuteDatatable(str.ToString(), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Else
                Throw New Exception(String.Format("No pude encontrar la tabla de encabezado del book {0}", BookName))
            End If
        Catch ex As Exception
            Dim messageBase As String = String.Format("CLS_InterfazMsDynamicsGPDAO.GetRegistroConfiguracion: {0}", ex.Message)
            Console.WriteLine(messageBase)
            Throw New Exception(messageBase)
        End Try
    End Function

#End Region


End Class
End Namespace
