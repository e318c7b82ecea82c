Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

    ''' <summary>
    ''' The client's settings of the Estuder database (dbCONFIGURACION): the SMTP account of the programs' mail and
    ''' the administrator's address.
    ''' </summary>
    Public Class CLS_EstuderConfigurationInfo
        Public Property SmtpServer As String = String.Empty
        Public Property SmtpPort As Integer = 25
        Public Property SmtpLogin As String = String.Empty
        Public Property SmtpPass As String = String.Empty
        Public Property SmtpSSL As Boolean
        Public Property AdministratorEmail As String = String.Empty
    End Class

    ''' <summary>
    ''' An entry of the Estuder log (dbBITACORA).
    ''' </summary>
    Public Class CLS_BitacoraInfo
        Public Enum eType
            Information = 0
            [Error] = 1
            Inserto = 2
            CambioSistema = 3
        End Enum
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer

    ''' <summary>
    ''' Reads the client's settings (dbCONFIGURACION) of the Estuder database of the project.
    ''' </summary>
    Public Class CLS_ClientConfiguration

        Public Property ConnectionString As String

        ''' <summary>
        ''' The settings, Nothing when the client has none.
        ''' </summary>
        Public Function GetConfig() As CLS_EstuderConfigurationInfo
            Return ReadConfig(If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString, ConnectionString))
        End Function

        Friend Shared Function ReadConfig(ByVal ConnectionString As String) As CLS_EstuderConfigurationInfo
            Dim Table = CLS_BaseDataObject.Query("SELECT SmtpServer, SmtpPort, SmtpLogin, SmtpPass, SmtpSSL, AdministratorEmail FROM dbCONFIGURACION ORDER BY Id", ConnectionString, Nothing)
            If Table.Rows.Count = 0 Then Return Nothing
            Dim Row = Table.Rows(0)
            Dim Text = Function(Name As String) If(IsDBNull(Row(Name)), String.Empty, CStr(Row(Name)))
            Return New CLS_EstuderConfigurationInfo With {.SmtpServer = Text("SmtpServer"), .SmtpPort = CInt(Row("SmtpPort")), .SmtpLogin = Text("SmtpLogin"),
                                                          .SmtpPass = Text("SmtpPass"), .SmtpSSL = CBool(Row("SmtpSSL")), .AdministratorEmail = Text("AdministratorEmail")}
        End Function

    End Class

    ''' <summary>
    ''' Writes the events of the programs in the Estuder log (dbBITACORA).
    ''' </summary>
    Public Class CLS_Bitacora

        Public Property ConnectionString As String

        Public Function PushBitacora(ByVal UserId As Object, ByVal Type As CLS_BitacoraInfo.eType, ByVal Description As String) As Integer
            Return CLS_BaseDataObject.Execute("INSERT INTO dbBITACORA (Fecha, Usuario, Evento, Descripcion, Programa) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                              If(String.IsNullOrEmpty(ConnectionString), PROCNASA.[GLOBAL].CONFIG.EstuderConnectionString, ConnectionString),
                                              CLS_BaseDataObject.Params(Now, CStr(If(UserId, "")), Type.ToString(), If(Description, ""), PROCNASA.[GLOBAL].CONFIG.ProjectName))
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Estuder.DataLayer

    ''' <summary>
    ''' The project's configuration (PROCNASA CLS_Config99) with the client's settings of its Estuder database.
    ''' </summary>
    Public Class CLS_CONFIG99
        Inherits PROCNASA.BusinessLayer.CLS_Config99

        ''' <summary>
        ''' A configuration of the current project.
        ''' </summary>
        Public Sub New()
            Me.New(PROCNASA.[GLOBAL].CONFIG)
        End Sub

        Public Sub New(ByVal Config As PROCNASA.BusinessLayer.CLS_Config99)
            If Config Is Nothing Then Return
            SystemConnectionString = Config.SystemConnectionString
            EstuderConnectionString = Config.EstuderConnectionString
            PassConnectionString = Config.PassConnectionString
            ProjectCode = Config.ProjectCode
            ProjectName = Config.ProjectName
            LicenseSerial = Config.LicenseSerial
            LicenseCode = Config.LicenseCode
            LicenseObjectId = Config.LicenseObjectId
        End Sub

        ''' <summary>
        ''' The client's settings of the Estuder database, Nothing when it has none.
        ''' </summary>
        Public Function GetConfig() As EntityObjects.CLS_EstuderConfigurationInfo
            Return BusinessLayer.CLS_ClientConfiguration.ReadConfig(EstuderConnectionString)
        End Function

    End Class

End Namespace
