Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of ResMessagesFEC540110.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module ResMessagesFEC540110

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.ResMessagesFEC540110", GetType(ResMessagesFEC540110).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CancelInvoiceErrMsg() As String
            Get
                Return ResourceManager.GetString("CancelInvoiceErrMsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property CantSend2Guardata() As String
            Get
                Return ResourceManager.GetString("CantSend2Guardata", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ExportInvoiceErrMsg() As String
            Get
                Return ResourceManager.GetString("ExportInvoiceErrMsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgAttention() As String
            Get
                Return ResourceManager.GetString("MsgAttention", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgBindingData() As String
            Get
                Return ResourceManager.GetString("MsgBindingData", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgCancellingInvoice() As String
            Get
                Return ResourceManager.GetString("MsgCancellingInvoice", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgCxCPoliza() As String
            Get
                Return ResourceManager.GetString("MsgCxCPoliza", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgCxCPolizaCN() As String
            Get
                Return ResourceManager.GetString("MsgCxCPolizaCN", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgEnviandoCFD() As String
            Get
                Return ResourceManager.GetString("MsgEnviandoCFD", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgExportingData() As String
            Get
                Return ResourceManager.GetString("MsgExportingData", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgNoHayAcuseParaEnviar() As String
            Get
                Return ResourceManager.GetString("MsgNoHayAcuseParaEnviar", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgOnlyOneRowIsAllowed() As String
            Get
                Return ResourceManager.GetString("MsgOnlyOneRowIsAllowed", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgRelatedRecordsMustBeCanceledFirstProcsand() As String
            Get
                Return ResourceManager.GetString("MsgRelatedRecordsMustBeCanceledFirstProcsand", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgSelectecAtLeastOneRecord() As String
            Get
                Return ResourceManager.GetString("MsgSelectecAtLeastOneRecord", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
