Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

''' <summary>
''' The licence service's refusal and the programs' fallback to the projects of their own system database.
''' </summary>
Public Class ProjectTests

    Public Sub New()
        CONFIG.Read()
    End Sub

    <Fact>
    Public Sub LicenceServiceRefusesAndTheProjectComesFromTheSystemDatabase()
        ' As ChangeConfig99Connection (015 MOD_General, 018 CLS_Cancelacion_BAL) looks a project up.
        Dim Proxy As New CLS_LicenseServiceProxy()
        Assert.False(Proxy.LicenseServiceActive())
        Assert.Null(Proxy.GetProject(1))
        Assert.False(Proxy.RegisterSatelliteSerialKey(1, "CancelaNet", "0000-0000"))

        Dim Project As CLS_ProjectInfo = New CLS_Project().GetProjectFromSys(1)
        Assert.Equal("efact_ebook", Project.EbookDatabase)
        Dim Config = New CLS_Project().GetConnectionStringsObject(Project)
        Assert.Equal(CONFIG.SystemConnectionString, Config.SystemConnectionString)
        Assert.Equal(Config.EstuderConnectionString, Config.CONN_STRING_SIST)
        Config.VerifyConnectionToDatabases()
        Assert.Null(New CLS_Project().GetProjectFromSys(-1))
    End Sub

End Class
