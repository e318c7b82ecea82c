Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' The steps a background task reports to its screen in CLS_BackgroundResponseInfo.StepCustom.
    ''' </summary>
    Public Class eResponseStep
        Public Const ExecuteFinish As String = "ExecuteFinish"
        Public Const ProgressControl As String = "ProgressControl"
        Public Const EndingProgressControl As String = "EndingProgressControl"
        Public Const LockControls As String = "LockControls"
        Public Const SetDatasource As String = "SetDatasource"
        Public Const ProgressMessage As String = "ProgressMessage"
    End Class

End Namespace
