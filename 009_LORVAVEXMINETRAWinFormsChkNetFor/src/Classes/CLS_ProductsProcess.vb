Imports System.Configuration
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

Namespace Global.LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

    ''' <summary>
    ''' The requirements that the wizards check before they install (the products server can be reached, the size of
    ''' the project's databases, where they are, the right to back them up) and the products service's answer.
    ''' </summary>
    Public Class CLS_ProductsProcess

        ''' <summary>True when the products server (appSettings ProductsService) answers a connection.</summary>
        Public Shared Function IsConectedToInternet() As Boolean
            Dim Setting As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("ProductsService")
            If Setting Is Nothing Then Return False
            Dim Address As New Uri(Setting)
            Try
                Using Client As New Net.Sockets.TcpClient()
                    Return Client.ConnectAsync(Address.Host, Address.Port).Wait(5000) AndAlso Client.Connected
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Size in Gb (rounded up) of the project's databases, the room that their backup takes.</summary>
        Public Shared Function CheckSizeDB() As Integer
            Dim SizeMb As Double = 0
            For Each ConnectionString As String In ProjectConnectionStrings()
                SizeMb += CDbl(SqlHelper.ExecuteScalar("SELECT SUM(CAST(size AS BIGINT)) * 8 / 1024 FROM sys.database_files", ConnectionString))
            Next
            Return CInt(Math.Ceiling(SizeMb / 1024))
        End Function

        ''' <summary>True when the database server of the project is this machine.</summary>
        Public Shared Function IsLocalDB() As Boolean
            Dim Host As String = CONFIG.Server.Split("\"c, ","c)(0).Trim()
            Return {".", "(local)", "localhost", "127.0.0.1", Environment.MachineName}.Contains(Host, StringComparer.OrdinalIgnoreCase)
        End Function

        ''' <summary>True when the user of the project's connection may back up each of its databases.</summary>
        Public Shared Function HasBackupPermission() As Boolean
            For Each ConnectionString As String In ProjectConnectionStrings()
                If CInt(SqlHelper.ExecuteScalar("SELECT HAS_PERMS_BY_NAME(DB_NAME(), 'DATABASE', 'BACKUP DATABASE')", ConnectionString)) <> 1 Then Return False
            Next
            Return True
        End Function

        Private Shared Function ProjectConnectionStrings() As IEnumerable(Of String)
            Return {CONFIG.SystemConnectionString, CONFIG.EstuderConnectionString, CONFIG.PassConnectionString}.Where(Function(x) Not String.IsNullOrWhiteSpace(x))
        End Function

        ''' <summary>
        ''' What the products service gives to install the version of a satellite: its download, rules and files. Its refusal
        ''' also goes to the process log, whose lines the wizards' summary shows.
        ''' </summary>
        Public Shared Function GetURLBySatelliteVersion(ByVal Satellite As String, ByVal Version As String) As CLS_InstalacionInfo
            Try
                Using Service As New ProductsService.ProductsService()
                    Return Service.GetURLBySatelliteVersion(Satellite, Version)
                End Using
            Catch ex As Exception
                CLS_Process.WriteOnLog($"[{Date.Now.ToLocalTime}] Buscar satélite: {ex.Message}")
                Throw
            End Try
        End Function

    End Class

End Namespace
