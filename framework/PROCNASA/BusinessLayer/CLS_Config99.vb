Imports System.Configuration
Imports System.Data.Common
Imports LORVAVEX.PROCNASA.DataAccess

Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Configuration of the current project: the connection strings of its system (eBook), Estuder and password
    ''' databases, its code, name and licence. The system connection string is made of Server, Username, Password
    ''' and DbSystem: setting it sets them, and setting them changes it.
    ''' </summary>
    Public Class CLS_Config99

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        ''' <summary>
        ''' ApplicationName prefixes the settings that Read looks for first (ApplicationName.Key).
        ''' </summary>
        Public Sub New(ByVal ApplicationName As String)
            Me.ApplicationName = ApplicationName
        End Sub

        Private ReadOnly ApplicationName As String

        Public Property Server As String = String.Empty
        Public Property Username As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property DbSystem As String = String.Empty

        Public Property SystemConnectionString As String
            Get
                If String.IsNullOrEmpty(Server) AndAlso String.IsNullOrEmpty(DbSystem) Then Return String.Empty
                Return SqlHelper.BuildSQLConnectionString(Server, Username, Password, DbSystem)
            End Get
            Set(ByVal value As String)
                Dim Builder As New DbConnectionStringBuilder() With {.ConnectionString = value}
                Server = Part(Builder, "Data Source")
                Username = Part(Builder, "User ID")
                Password = Part(Builder, "Password")
                DbSystem = Part(Builder, "Initial Catalog")
            End Set
        End Property

        Private Shared Function Part(ByVal Builder As DbConnectionStringBuilder, ByVal Key As String) As String
            Dim Value As Object = Nothing
            Return If(Builder.TryGetValue(Key, Value), CStr(Value), String.Empty)
        End Function

        Public Property EstuderConnectionString As String = String.Empty
        Public Property PassConnectionString As String = String.Empty
        Public Property CONN_STRING_SIST As String = String.Empty
        Public Property CONN_STRING_PASS As String = String.Empty
        Public Property CONN_STRING_BOOK As String = String.Empty

        Public Property ProjectCode As Integer
        Public Property ProjectName As String = String.Empty
        Public Property LicenseSerial As String = String.Empty
        Public Property LicenseCode As String = String.Empty
        Public Property LicenseObjectId As String = String.Empty
        Public Property RetentionBook As String = String.Empty

        ''' <summary>
        ''' Reads the project from the appSettings of the program's .config: SystemConnectionString,
        ''' EstuderConnectionString, PassConnectionString, ProjectCode, ProjectName and RetentionBook.
        ''' </summary>
        Public Sub Read()
            SystemConnectionString = Setting("SystemConnectionString", SystemConnectionString)
            EstuderConnectionString = Setting("EstuderConnectionString", EstuderConnectionString)
            PassConnectionString = Setting("PassConnectionString", PassConnectionString)
            ProjectCode = CInt(Setting("ProjectCode", CStr(ProjectCode)))
            ProjectName = Setting("ProjectName", ProjectName)
            RetentionBook = Setting("RetentionBook", RetentionBook)
        End Sub

        Private Function Setting(ByVal Key As String, ByVal DefaultValue As String) As String
            Dim Value As String = Nothing
            If Not String.IsNullOrEmpty(ApplicationName) Then Value = AppSetting(ApplicationName & "." & Key)
            If Value Is Nothing Then Value = AppSetting(Key)
            Return If(Value, DefaultValue)
        End Function

        ''' <summary>
        ''' A setting of the appSettings of the program's .config; read from the file itself when ConfigurationManager
        ''' doesn't give it (under Mono a web service client that has run replaces the configuration it reads).
        ''' Nothing when the setting isn't there.
        ''' </summary>
        Public Shared Function AppSetting(ByVal Key As String) As String
            Dim Value As String = ConfigurationManager.AppSettings(Key)
            If Not String.IsNullOrEmpty(Value) Then Return Value
            Dim FileName As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return Value
            Dim Config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = FileName}, ConfigurationUserLevel.None)
            Dim Element As KeyValueConfigurationElement = Config.AppSettings.Settings(Key)
            Return If(Element Is Nothing, Value, Element.Value)
        End Function

        ''' <summary>
        ''' Opens a connection to each database of the project that has a connection string; the provider's error
        ''' when one can't be reached.
        ''' </summary>
        Public Sub VerifyConnectionToDatabases()
            For Each ConnectionString As String In {SystemConnectionString, EstuderConnectionString, PassConnectionString}
                If Not String.IsNullOrWhiteSpace(ConnectionString) Then SqlHelper.VerifyDatabaseConnection(ConnectionString)
            Next
        End Sub

    End Class

End Namespace
