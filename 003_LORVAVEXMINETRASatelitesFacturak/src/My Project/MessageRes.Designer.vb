Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of MessageRes.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MessageRes

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.MessageRes", GetType(MessageRes).Assembly)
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

        Friend ReadOnly Property _2() As String
            Get
                Return ResourceManager.GetString("_2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _3() As String
            Get
                Return ResourceManager.GetString("_3", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _4() As String
            Get
                Return ResourceManager.GetString("_4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _5() As String
            Get
                Return ResourceManager.GetString("_5", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _7() As String
            Get
                Return ResourceManager.GetString("_7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _8() As String
            Get
                Return ResourceManager.GetString("_8", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _201() As String
            Get
                Return ResourceManager.GetString("_201", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _209() As String
            Get
                Return ResourceManager.GetString("_209", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _103() As String
            Get
                Return ResourceManager.GetString("_103", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _104() As String
            Get
                Return ResourceManager.GetString("_104", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _105() As String
            Get
                Return ResourceManager.GetString("_105", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property _51() As String
            Get
                Return ResourceManager.GetString("_51", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
