Imports System.Reflection
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

    ''' <summary>
    ''' A project of the system (dbPROYECTOS): where its eBook, Estuder and password databases are, and its licence.
    ''' </summary>
    Public Class CLS_ProjectInfo
        Public Property Id As Integer
        Public Property ConfigurationName As String = String.Empty
        Public Property EbookServer As String = String.Empty
        Public Property EbookUser As String = String.Empty
        Public Property EbookPassword As String = String.Empty
        Public Property EbookDatabase As String = String.Empty
        Public Property EstuderServer As String = String.Empty
        Public Property EstuderUser As String = String.Empty
        Public Property EstuderPassword As String = String.Empty
        Public Property EstuderDatabase As String = String.Empty
        Public Property PasswordServer As String = String.Empty
        Public Property PasswordUser As String = String.Empty
        Public Property PasswordPassword As String = String.Empty
        Public Property PasswordDatabase As String = String.Empty
        Public Property LicenseSerial As String = String.Empty
        Public Property LicenseObjectId As String = String.Empty
    End Class

    ''' <summary>
    ''' A satellite with its training video (licence service).
    ''' </summary>
    Public Class CLS_TrainingSatelliteInfo
        Public Property ProgramCode As String
        Public Property UrlTrainingVideo As String
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

    ''' <summary>
    ''' The companies of a multi-company installation (MultiEConfig.json beside the program).
    ''' </summary>
    Public Class CLS_COMPANIES_Info
        Public Property COMPANIES As New List(Of CONFIGURATION)
    End Class

    ''' <summary>
    ''' A company (RFC) and the Facturak database of its documents.
    ''' </summary>
    Public Class CONFIGURATION
        Public Property RFC As String = String.Empty
        Public Property FacturakDb As String = String.Empty
    End Class

    ''' <summary>
    ''' A satellite installed in the project (dbSATELITES).
    ''' </summary>
    Public Class CLS_SatelliteInfo
        Public Property ProgramCode As String = String.Empty
        Public Property Producto As String = String.Empty
        Public Property Version As String = String.Empty
        Public Property SerialKey As String = String.Empty
        Public Property IsActive As Boolean
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

    ''' <summary>
    ''' The projects of this system, read from its own database (the system database of the program's settings).
    ''' </summary>
    Public Class CLS_Project

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        ''' <summary>
        ''' The project of that id, Nothing when the system has none.
        ''' </summary>
        Public Function GetProjectFromSys(ByVal ProjectId As Integer) As CLS_ProjectInfo
            Return ReadProjects("WHERE Id = @p0", ProjectId).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Every project of the system.
        ''' </summary>
        Public Function DeserializeProjects() As List(Of CLS_ProjectInfo)
            Return ReadProjects(String.Empty, Nothing)
        End Function

        Private Function ReadProjects(ByVal Condition As String, ByVal Key As Object) As List(Of CLS_ProjectInfo)
            Dim Table = CLS_BaseDataObject.Query("SELECT * FROM dbPROYECTOS " & Condition & " ORDER BY Id", Connection, If(Key Is Nothing, Nothing, CLS_BaseDataObject.Params(Key)))
            Dim Text = Function(Row As DataRow, Name As String) If(IsDBNull(Row(Name)), String.Empty, CStr(Row(Name)))
            Return Table.Rows.Cast(Of DataRow).Select(Function(r) New CLS_ProjectInfo With {
                .Id = CInt(r("Id")), .ConfigurationName = Text(r, "ConfigurationName"),
                .EbookServer = Text(r, "EbookServer"), .EbookUser = Text(r, "EbookUser"), .EbookPassword = Text(r, "EbookPassword"), .EbookDatabase = Text(r, "EbookDatabase"),
                .EstuderServer = Text(r, "EstuderServer"), .EstuderUser = Text(r, "EstuderUser"), .EstuderPassword = Text(r, "EstuderPassword"), .EstuderDatabase = Text(r, "EstuderDatabase"),
                .PasswordServer = Text(r, "PasswordServer"), .PasswordUser = Text(r, "PasswordUser"), .PasswordPassword = Text(r, "PasswordPassword"), .PasswordDatabase = Text(r, "PasswordDatabase"),
                .LicenseSerial = Text(r, "LicenseSerial"), .LicenseObjectId = Text(r, "LicenseObjectId")}).ToList()
        End Function

        ''' <summary>
        ''' The configuration (connection strings, code, name, licence) of the project.
        ''' </summary>
        Public Function GetConnectionStringsObject(ByVal Project As CLS_ProjectInfo) As PROCNASA.BusinessLayer.CLS_Config99
            Dim Config As New PROCNASA.BusinessLayer.CLS_Config99() With {
                .SystemConnectionString = SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase),
                .EstuderConnectionString = SqlHelper.BuildSQLConnectionString(Project.EstuderServer, Project.EstuderUser, Project.EstuderPassword, Project.EstuderDatabase),
                .PassConnectionString = SqlHelper.BuildSQLConnectionString(Project.PasswordServer, Project.PasswordUser, Project.PasswordPassword, Project.PasswordDatabase),
                .ProjectCode = Project.Id, .ProjectName = Project.ConfigurationName, .LicenseSerial = Project.LicenseSerial, .LicenseObjectId = Project.LicenseObjectId}
            Config.CONN_STRING_SIST = Config.EstuderConnectionString
            Config.CONN_STRING_PASS = Config.PassConnectionString
            Config.CONN_STRING_BOOK = Config.SystemConnectionString
            Return Config
        End Function

        ''' <summary>
        ''' Opens a connection to each database of the project; the provider's error when one can't be reached.
        ''' </summary>
        Public Sub VerifyConnectionToProjectDatabases(ByVal Project As CLS_ProjectInfo)
            GetConnectionStringsObject(Project).VerifyConnectionToDatabases()
        End Sub

        ''' <summary>
        ''' Makes the project the current one and runs on it the install routine (CLS_AssemblyStructure) of every
        ''' satellite beside the program; True when all of them end well.
        ''' </summary>
        Public Function VerifyProjectDatabases(ByVal Project As CLS_ProjectInfo) As Boolean
            VerifyConnectionToProjectDatabases(Project)
            PROCNASA.[GLOBAL].CONFIG = GetConnectionStringsObject(Project)
            For Each Routine In InstallRoutines(AppDomain.CurrentDomain.BaseDirectory)
                Routine.ExecuteAssemblyBookStructure()
            Next
            Return True
        End Function

        ''' <summary>
        ''' The install routines of the satellites (.dll and .exe) of the folder.
        ''' </summary>
        Friend Shared Function InstallRoutines(ByVal Folder As String) As List(Of eBOOK.BusinessLayer.CLS_AssemblyStructure)
            Dim Result As New List(Of eBOOK.BusinessLayer.CLS_AssemblyStructure)
            For Each File In IO.Directory.GetFiles(Folder).Where(Function(f) f.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) OrElse f.EndsWith(".exe", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(f) f)
                Dim Types() As Type
                Try
                    Types = Assembly.LoadFrom(File).GetTypes()
                Catch ex As ReflectionTypeLoadException
                    Types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
                Catch
                    Continue For
                End Try
                For Each T In Types.Where(Function(x) GetType(eBOOK.BusinessLayer.CLS_AssemblyStructure).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
                    Result.Add(CType(Activator.CreateInstance(T), eBOOK.BusinessLayer.CLS_AssemblyStructure))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' True when the server of the project answers and its three databases exist.
        ''' </summary>
        Public Function BackupCanBeDone(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PasswordDatabase As String, ByVal EstuderDatabase As String) As Boolean
            Try
                For Each Database In {EbookDatabase, PasswordDatabase, EstuderDatabase}
                    SqlHelper.VerifyDatabaseConnection(Server, User, Password, Database)
                Next
                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Backs up the three databases of the project to files of the Backups folder beside the program.
        ''' </summary>
        Public Sub BackupProject(ByVal Config As PROCNASA.BusinessLayer.CLS_Config99)
            Dim Folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Backups")
            IO.Directory.CreateDirectory(Folder)
            For Each Target As String In {Config.SystemConnectionString, Config.EstuderConnectionString, Config.PassConnectionString}
                Dim Builder As New Data.Common.DbConnectionStringBuilder() With {.ConnectionString = Target}
                Dim Database As String = CStr(Builder("Initial Catalog"))
                SqlHelper.ExecuteNonQuery(String.Format("BACKUP DATABASE [{0}] TO DISK = '{1}'", Database, IO.Path.Combine(Folder, String.Format("{0}_{1:yyyyMMddHHmmss}.bak", Database, Now)).Replace("'", "''")), Target, 0)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Reads and writes the companies of a multi-company installation (MultiEConfig.json beside the program).
    ''' </summary>
    Public Class CLS_MultiEConfigInfo_BAL

        Public Property FileName As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiEConfig.json")

        Private Shared ReadOnly Serializer As New Runtime.Serialization.Json.DataContractJsonSerializer(GetType(CHK_NET.EntityObjects.CLS_COMPANIES_Info))

        ''' <summary>
        ''' The companies of the file, none when it doesn't exist yet.
        ''' </summary>
        Public Function LoadFromFile() As CHK_NET.EntityObjects.CLS_COMPANIES_Info
            If Not IO.File.Exists(FileName) Then Return New CHK_NET.EntityObjects.CLS_COMPANIES_Info()
            Using Stream = IO.File.OpenRead(FileName)
                Dim Result = CType(Serializer.ReadObject(Stream), CHK_NET.EntityObjects.CLS_COMPANIES_Info)
                If Result.COMPANIES Is Nothing Then Result.COMPANIES = New List(Of CHK_NET.EntityObjects.CONFIGURATION)
                Return Result
            End Using
        End Function

        Public Sub SaveToFile(ByVal Companies As CHK_NET.EntityObjects.CLS_COMPANIES_Info)
            Using Stream = IO.File.Create(FileName)
                Serializer.WriteObject(Stream, Companies)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' The satellites installed in the project (dbSATELITES of its system database).
    ''' </summary>
    Public Class CLS_SatelliteBAL

        Public Property ConnectionString As String

        Private ReadOnly Property Connection As String
            Get
                Return If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, ConnectionString)
            End Get
        End Property

        Public Function GetSatellites() As List(Of CHK_NET.EntityObjects.CLS_SatelliteInfo)
            Return Read(String.Empty, Nothing)
        End Function

        ''' <summary>
        ''' The satellite of that program code, Nothing when it isn't installed.
        ''' </summary>
        Public Function GetSatellite(ByVal ProgramCode As String) As CHK_NET.EntityObjects.CLS_SatelliteInfo
            Return Read("WHERE ProgramCode = @p0", ProgramCode).FirstOrDefault()
        End Function

        Private Function Read(ByVal Condition As String, ByVal Key As Object) As List(Of CHK_NET.EntityObjects.CLS_SatelliteInfo)
            Dim Table = CLS_BaseDataObject.Query("SELECT ProgramCode, Producto, Version, SerialKey, IsActive FROM dbSATELITES " & Condition & " ORDER BY ProgramCode", Connection,
                                                 If(Key Is Nothing, Nothing, CLS_BaseDataObject.Params(Key)))
            Dim Text = Function(Row As DataRow, Name As String) If(IsDBNull(Row(Name)), String.Empty, CStr(Row(Name)))
            Return Table.Rows.Cast(Of DataRow).Select(Function(r) New CHK_NET.EntityObjects.CLS_SatelliteInfo With {
                .ProgramCode = Text(r, "ProgramCode"), .Producto = Text(r, "Producto"), .Version = Text(r, "Version"), .SerialKey = Text(r, "SerialKey"), .IsActive = CBool(r("IsActive"))}).ToList()
        End Function

        ''' <summary>
        ''' Keeps the serial key that the user typed for the satellite; it stays inactive until the licence service
        ''' accepts it.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            If CLS_BaseDataObject.Execute("UPDATE dbSATELITES SET SerialKey = @p1 WHERE ProgramCode = @p0", Connection, CLS_BaseDataObject.Params(ProgramCode, SerialKey)) = 0 Then
                CLS_BaseDataObject.Execute("INSERT INTO dbSATELITES (ProgramCode, SerialKey, IsActive) VALUES (@p0, @p1, 0)", Connection, CLS_BaseDataObject.Params(ProgramCode, SerialKey))
            End If
            Return True
        End Function

    End Class

End Namespace
