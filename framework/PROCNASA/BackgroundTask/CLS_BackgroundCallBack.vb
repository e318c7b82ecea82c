Imports System.Threading

Namespace LORVAVEX.PROCNASA.BackgroundTask

    ''' <summary>
    ''' What a background task reports: the step it is at and its values.
    ''' </summary>
    Public Class CLS_BackgroundResponseInfo
        Public Property StepCustom As String
        Public Property MssgGral As String
        Public Property MssgDet As String
        Public Property MssgError As String
        Public Property IntValue As Integer
        Public Property BoolValue As Boolean
        Public Property StrValue As String
        Public Property Obj As Object
        Public Property TableValue As DataTable
    End Class

    ''' <summary>
    ''' The argument of GralCallBack.
    ''' </summary>
    Public Class CLS_BackgroundResponse
        Inherits EventArgs

        Public Sub New(ByVal Response As CLS_BackgroundResponseInfo)
            Me.Response = Response
        End Sub

        Public ReadOnly Property Response As CLS_BackgroundResponseInfo
    End Class

    ''' <summary>
    ''' Runs a method on a worker thread, which reports its steps through FireEvent; GralCallBack is raised on the
    ''' thread that created this object (the screen's), so that its handlers may touch the screen.
    ''' </summary>
    Public Class CLS_BackgroundCallBack

        Public Event GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)

        Private ReadOnly m_Context As SynchronizationContext = SynchronizationContext.Current
        Private m_Worker As Thread

        ''' <summary>
        ''' Starts the worker (a thread not yet started, as the callers build it around the method).
        ''' </summary>
        Public Sub RunMethod(ByVal Worker As Thread)
            m_Worker = Worker
            m_Worker.IsBackground = True
            m_Worker.Start()
        End Sub

        Public Sub FireEvent(ByVal Response As CLS_BackgroundResponseInfo)
            Dim Args As CLS_BackgroundResponse = CreateResponse(Response)
            If m_Context Is Nothing OrElse SynchronizationContext.Current Is m_Context Then
                RaiseEvent GralCallBack(Me, Args)
            Else
                m_Context.Send(Sub(State) RaiseEvent GralCallBack(Me, Args), Nothing)
            End If
        End Sub

        ''' <summary>
        ''' The argument that GralCallBack carries for a report.
        ''' </summary>
        Protected Overridable Function CreateResponse(ByVal Response As CLS_BackgroundResponseInfo) As CLS_BackgroundResponse
            Return New CLS_BackgroundResponse(Response)
        End Function

        ''' <summary>
        ''' Stops the worker.
        ''' </summary>
        Public Sub Abort()
            If m_Worker IsNot Nothing AndAlso m_Worker.IsAlive Then m_Worker.Abort()
        End Sub

    End Class

End Namespace
