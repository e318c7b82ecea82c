Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to the resources of Resources.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.ValidaNET.Resources", GetType(Resources).Assembly)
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

        'The T-SQL script CreateTableSATsellos (database/scripts): the table of the SAT's seal certificates.
        Friend ReadOnly Property CreateTableSATsellos() As String
            Get
                Return ResourceManager.GetString("CreateTableSATsellos", resourceCulture)
            End Get
        End Property

        'The T-SQL script SP_VALIDANET_RECEPCION_PAGOS (database/scripts): the received payments of the series RECPAG.
        Friend ReadOnly Property SP_VALIDANET_RECEPCION_PAGOS() As String
            Get
                Return ResourceManager.GetString("SP_VALIDANET_RECEPCION_PAGOS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParametrosValidaNET() As String
            Get
                Return ResourceManager.GetString("ParametrosValidaNET", resourceCulture)
            End Get
        End Property

        ''' <summary>The program's icon on the ribbon: a blank placeholder.</summary>
        Friend ReadOnly Property validanet_02() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

    End Module

End Namespace
