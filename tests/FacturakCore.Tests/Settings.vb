Imports System.Configuration

''' <summary>The test assembly's appSettings, read from its .config file (under Mono a web service client replaces what ConfigurationManager reads).</summary>
Friend Module Settings

    Public Function Value(ByVal Key As String) As String
        Dim config = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, ConfigurationUserLevel.None)
        Return config.AppSettings.Settings(Key).Value
    End Function

    ''' <summary>The statements of the tests on the database given, with their values as parameters (@p0, @p1…).</summary>
    Public Function Database(ByVal ConnectionString As String) As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject
        Return New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = ConnectionString}
    End Function

    Public Function Parameters(ByVal ParamArray Values As Object()) As Hashtable
        Dim Table As New Hashtable
        For i As Integer = 0 To Values.Length - 1
            Table.Add("@p" & i, Values(i))
        Next
        Return Table
    End Function

End Module
