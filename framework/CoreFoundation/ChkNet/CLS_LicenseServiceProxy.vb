Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects

Namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

    ''' <summary>
    ''' Client of the licence server (the web service at the appSettings key MinetraLicenseService): whether it is
    ''' active, the project registered in it, satellites' serial keys and training videos. Where the service refuses
    ''' or can't be reached, the answer is no (False, Nothing, an empty list) and LastError says why; the programs
    ''' then go on with the projects of their own system database (CLS_Project.GetProjectFromSys).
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
        Public Property LastError As String = "El servicio de licencias no está disponible."

        ''' <summary>
        ''' Connects to the licence service: True, with the HTTP service active, when it answers that it is.
        ''' </summary>
        Public Function LicenseServiceActive() As Boolean
            ActiveService = eActiveService.None
            If Not Ask(Function(s) s.LicenseServiceActive()) Then Return False
            ActiveService = eActiveService.Http
            Return True
        End Function

        ''' <summary>
        ''' The project registered in the licence service, Nothing when it refuses.
        ''' </summary>
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            Return Ask(Function(s) s.GetProject(ProjectId))
        End Function

        ''' <summary>
        ''' Registers the serial key of a satellite with the licence service.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            Return Ask(Function(s) s.RegisterSatelliteSerialKey(ProjectId, ProgramCode, SerialKey))
        End Function

        Public Function GetTrainingSatellites() As List(Of CLS_TrainingSatelliteInfo)
            Dim Satellites As CLS_TrainingSatelliteInfo() = Ask(Function(s) s.GetTrainingSatellites())
            Return If(Satellites Is Nothing, New List(Of CLS_TrainingSatelliteInfo)(), Satellites.ToList())
        End Function

        ''' <summary>
        ''' One request to the licence service; its refusal (or no answer) gives Nothing and is kept in LastError.
        ''' </summary>
        Private Function Ask(Of T)(ByVal Request As Func(Of MinetraLicenseService.Service, T)) As T
            Try
                Using Service As New MinetraLicenseService.Service()
                    Proxy = Service
                    Return Request(Service)
                End Using
            Catch ex As Exception
                LastError = ex.Message
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
