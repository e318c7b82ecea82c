'------------------------------------------------------------------------------
' Stand-in for the client of the licence server (CHK_NET): the licence server can't be had, so every request is
' refused; no key is made and nothing passes the licence check.
'------------------------------------------------------------------------------
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

    ''' <summary>
    ''' Client of the licence server. Stand-in: the licence server can't be had, so this client always gets its
    ''' refusal: the service is never active, it knows no project and registers no key; the programs go on with
    ''' the projects of their own system database (CLS_Project.GetProjectFromSys).
    ''' </summary>
    Public Class CLS_LicenseServiceProxy

        Public Enum eActiveService
            None = 0
            Http = 1
            NetTcp = 2
        End Enum

        Public Property ActiveService As eActiveService = eActiveService.None
        Public Property Proxy As Object

        ''' <summary>
        ''' The message of the last refusal.
        ''' </summary>
        Public ReadOnly Property LastError As String = "El servicio de licencias no está disponible."

        ''' <summary>
        ''' Connects to the licence service: refused, so False and no active service.
        ''' </summary>
        Public Function LicenseServiceActive() As Boolean
            ActiveService = eActiveService.None
            Return False
        End Function

        ''' <summary>
        ''' The project registered in the licence service: none (refused).
        ''' </summary>
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            Return Nothing
        End Function

        ''' <summary>
        ''' Registers the serial key of a satellite with the licence service: refused.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            Return False
        End Function

        Public Function GetTrainingSatellites() As List(Of CLS_TrainingSatelliteInfo)
            Return New List(Of CLS_TrainingSatelliteInfo)()
        End Function

    End Class

End Namespace
