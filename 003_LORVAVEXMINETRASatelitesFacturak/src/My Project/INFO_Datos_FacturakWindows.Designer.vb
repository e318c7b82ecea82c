Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of INFO_Datos_FacturakWindows.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module INFO_Datos_FacturakWindows

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.INFO_Datos_FacturakWindows", GetType(INFO_Datos_FacturakWindows).Assembly)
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

        Friend ReadOnly Property ConfigDirImportacion() As String
            Get
                Return ResourceManager.GetString("ConfigDirImportacion", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DirNoExiste() As String
            Get
                Return ResourceManager.GetString("DirNoExiste", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ErrorInfTipoFormatoHam1() As String
            Get
                Return ResourceManager.GetString("ErrorInfTipoFormatoHam1", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ErrorInfTipoFormatoHam2() As String
            Get
                Return ResourceManager.GetString("ErrorInfTipoFormatoHam2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FolioSerieBajo() As String
            Get
                Return ResourceManager.GetString("FolioSerieBajo", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Network_low() As String
            Get
                Return ResourceManager.GetString("Network_low", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
