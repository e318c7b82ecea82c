Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of ERR_Datos_FacturakWindows.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module ERR_Datos_FacturakWindows

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.ERR_Datos_FacturakWindows", GetType(ERR_Datos_FacturakWindows).Assembly)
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

        Friend ReadOnly Property ERR_Cancelar_Prefacturas() As String
            Get
                Return ResourceManager.GetString("ERR_Cancelar_Prefacturas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ERR_RecibirPrefacturas() As String
            Get
                Return ResourceManager.GetString("ERR_RecibirPrefacturas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ERR_RefrescarPrefacturas() As String
            Get
                Return ResourceManager.GetString("ERR_RefrescarPrefacturas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ERR_ValidarPermisosCurPF() As String
            Get
                Return ResourceManager.GetString("ERR_ValidarPermisosCurPF", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Err_ComprobarCaracteresInvalidos() As String
            Get
                Return ResourceManager.GetString("Err_ComprobarCaracteresInvalidos", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property PreFactRecepokIMG() As String
            Get
                Return ResourceManager.GetString("PreFactRecepokIMG", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property RECEPcionIMG() As String
            Get
                Return ResourceManager.GetString("RECEPcionIMG", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SI_Eliminar_Prefacturas_Seleccionadas() As String
            Get
                Return ResourceManager.GetString("SI_Eliminar_Prefacturas_Seleccionadas", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
