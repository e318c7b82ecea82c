Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

''' <summary>Functions of the screens over the projects of the configuration.</summary>
Public Module MOD_Funciones

    ''' <summary>
    ''' Connection string of the SINF project of the general configuration (IdSINFProject), read from the
    ''' projects of the system database; it is kept in gSinfConnectionString and returned. Empty when no SINF
    ''' project is configured.
    ''' </summary>
    Public Function GetSinfConnectionString() As String
        If gGeneralConfig.IdSINFProject > 0 Then
            Dim Project As CLS_ProjectInfo = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
            If Project IsNot Nothing AndAlso Project.Id > 0 Then
                gSinfConnectionString = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
            End If
        End If
        Return gSinfConnectionString
    End Function

End Module
