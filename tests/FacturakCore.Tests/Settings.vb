Imports System.Configuration

''' <summary>The test assembly's appSettings, read from its .config file (under Mono a web service client replaces what ConfigurationManager reads).</summary>
Friend Module Settings

    Public Function Value(ByVal Key As String) As String
        Dim config = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}, ConfigurationUserLevel.None)
        Return config.AppSettings.Settings(Key).Value
    End Function

End Module
