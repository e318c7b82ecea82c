Option Explicit On

'Strongly typed access to the resources of Resources\ResourceMessages.resx.
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
Friend Class ResourceMessages

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.ResourceMessages", GetType(ResourceMessages).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property MSG_3_ERROR_CREATING_COMPLEMENT() As String
        Get
            Return ResourceManager.GetString("MSG_3_ERROR_CREATING_COMPLEMENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_LAST_CHANCE_TO_CANCEL_THIS_RECORD() As String
        Get
            Return ResourceManager.GetString("MSG_3_LAST_CHANCE_TO_CANCEL_THIS_RECORD", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_ONE() As String
        Get
            Return ResourceManager.GetString("MSG_3_ONE", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_SELECT_ONE_COMPLEMENT() As String
        Get
            Return ResourceManager.GetString("MSG_3_SELECT_ONE_COMPLEMENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_SELECT_ONE_COMPLEMENT_ONLY() As String
        Get
            Return ResourceManager.GetString("MSG_3_SELECT_ONE_COMPLEMENT_ONLY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_SELECT_ONE_OPERATION() As String
        Get
            Return ResourceManager.GetString("MSG_3_SELECT_ONE_OPERATION", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_3_SELECT_ONE_OPERATION_ONLY() As String
        Get
            Return ResourceManager.GetString("MSG_3_SELECT_ONE_OPERATION_ONLY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MSG_4_UNABLE_TO_EDIT_COMPLEMENT() As String
        Get
            Return ResourceManager.GetString("MSG_4_UNABLE_TO_EDIT_COMPLEMENT", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TITLE_ERROR() As String
        Get
            Return ResourceManager.GetString("TITLE_ERROR", resourceCulture)
        End Get
    End Property
End Class
