' LORVAVEX.EVRERA is the other name under which the files reach the framework of LORVAVEX.PROCNASA: each type here
' is the PROCNASA one (inherited), and each module member hands on to the PROCNASA one. The types stand in modules,
' so that a file that imports an EVRERA namespace beside another one holding a type of the same name gets that
' other type without ambiguity, and the EVRERA one where it is alone.

Namespace LORVAVEX.EVRERA

    Public Module [GLOBAL]

        Public Property CONFIG As PROCNASA.BusinessLayer.CLS_Config99
            Get
                Return PROCNASA.GLOBAL.CONFIG
            End Get
            Set(ByVal value As PROCNASA.BusinessLayer.CLS_Config99)
                PROCNASA.GLOBAL.CONFIG = value
            End Set
        End Property

        Public Property gUsuario As PROCNASA.Classes.CLS_USUARIO
            Get
                Return PROCNASA.GLOBAL.gUsuario
            End Get
            Set(ByVal value As PROCNASA.Classes.CLS_USUARIO)
                PROCNASA.GLOBAL.gUsuario = value
            End Set
        End Property

    End Module

    Public Module Funciones

        Public Function sqlEscape(ByVal Value As String) As String
            Return PROCNASA.Funciones.sqlEscape(Value)
        End Function

        Public Function mod_path_(ByVal Path As String) As String
            Return PROCNASA.Funciones.mod_path_(Path)
        End Function

    End Module

End Namespace

Namespace LORVAVEX.EVRERA.DataAccess

    Public Module DataAccessTypes

        Public Class SqlHelper
            Inherits PROCNASA.DataAccess.SqlHelper
        End Class

        Public Class CLS_SqlCommandWithTransaction
            Inherits PROCNASA.DataAccess.CLS_SqlCommandWithTransaction

            Public Sub New(ByVal ConnectionString As String)
                MyBase.New(ConnectionString)
            End Sub
        End Class
    End Module

End Namespace

Namespace LORVAVEX.EVRERA.BusinessLayer

    Public Module BusinessLayerTypes

        Public Class CLS_FileAccess
            Inherits PROCNASA.BusinessLayer.CLS_FileAccess
        End Class

        Public Class CLS_EventLog
            Inherits PROCNASA.BusinessLayer.CLS_EventLog
        End Class

        Public Class CLS_Email
            Inherits PROCNASA.BusinessLayer.CLS_Email
        End Class

        Public Class CLS_Encryption
            Inherits PROCNASA.BusinessLayer.CLS_Encryption
        End Class

        Public Class CLS_DateTime
            Inherits PROCNASA.BusinessLayer.CLS_DateTime
        End Class

        Public Class CLS_Excel
            Inherits MINETRA.WinForms.Common.Classes.CLS_Excel
        End Class
    End Module

End Namespace

Namespace LORVAVEX.EVRERA.Classes

    Public Module ClassesTypes

        ''' <summary>
        ''' The permissions of the user signed in; a PROCNASA CLS_PERMISOS too, so that one object serves both names.
        ''' </summary>
        Public Class CLS_PERMISOS
            Inherits PROCNASA.Classes.CLS_PERMISOS
        End Class
    End Module

End Namespace

Namespace LORVAVEX.EVRERA.BackgroundTask

    Public Module BackgroundTaskTypes

        Public Class CLS_BackgroundResponseInfo
            Inherits PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo
        End Class

        Public Class CLS_BackgroundResponse
            Inherits PROCNASA.BackgroundTask.CLS_BackgroundResponse

            Public Sub New(ByVal Response As PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo)
                MyBase.New(Response)
            End Sub
        End Class

        ''' <summary>
        ''' Raises GralCallBack with an EVRERA CLS_BackgroundResponse, which handlers of either name accept.
        ''' </summary>
        Public Class CLS_BackgroundCallBack
            Inherits PROCNASA.BackgroundTask.CLS_BackgroundCallBack

            Protected Overrides Function CreateResponse(ByVal Response As PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo) As PROCNASA.BackgroundTask.CLS_BackgroundResponse
                Return New CLS_BackgroundResponse(Response)
            End Function
        End Class
    End Module

End Namespace

Namespace LORVAVEX.EVRERA.Controls

    Public Module ControlsTypes

        Public Class CTRL_LoadingSplash
            Inherits PROCNASA.Controls.CTRL_LoadingSplash

            Public Sub New(ByVal Owner As Form)
                MyBase.New(Owner)
            End Sub

            Public Sub New(ByVal Owner As Form, ByVal LoadingType As eLoadingType, ByVal Alignment As DevExpress.Utils.HorzAlignment)
                MyBase.New(Owner, LoadingType, Alignment)
            End Sub
        End Class
    End Module

End Namespace
