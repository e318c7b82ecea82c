Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of ResEFC540110.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module ResEFC540110

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.ResEFC540110", GetType(ResEFC540110).Assembly)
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

        Friend ReadOnly Property MsgForCancelTheCFDIMustBeCancelComplPago() As String
            Get
                Return ResourceManager.GetString("MsgForCancelTheCFDIMustBeCancelComplPago", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResFrmEstatusOfComprobantes() As String
            Get
                Return ResourceManager.GetString("MsgResFrmEstatusOfComprobantes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResGettingInformation() As String
            Get
                Return ResourceManager.GetString("MsgResGettingInformation", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResInvalidMonth() As String
            Get
                Return ResourceManager.GetString("MsgResInvalidMonth", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResInvalidYear() As String
            Get
                Return ResourceManager.GetString("MsgResInvalidYear", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResListAd() As String
            Get
                Return ResourceManager.GetString("MsgResListAd", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResNoBilled() As String
            Get
                Return ResourceManager.GetString("MsgResNoBilled", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgResStart() As String
            Get
                Return ResourceManager.GetString("MsgResStart", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
