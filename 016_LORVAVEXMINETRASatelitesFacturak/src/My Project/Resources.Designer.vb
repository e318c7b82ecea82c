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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.Resources", GetType(Resources).Assembly)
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

        'The T-SQL script SP_VALIDANET_PAGOS_RECIBIDOS (database/scripts).
        Friend ReadOnly Property SP_VALIDANET_PAGOS_RECIBIDOS() As String
            Get
                Return ResourceManager.GetString("SP_VALIDANET_PAGOS_RECIBIDOS", resourceCulture)
            End Get
        End Property

        'The T-SQL script SP_RPT_PAGOS_SUB (database/scripts).
        Friend ReadOnly Property SP_RPT_PAGOS_SUB() As String
            Get
                Return ResourceManager.GetString("SP_RPT_PAGOS_SUB", resourceCulture)
            End Get
        End Property

        'The T-SQL script SP_RPT_PAGOS_SUB2 (database/scripts).
        Friend ReadOnly Property SP_RPT_PAGOS_SUB2() As String
            Get
                Return ResourceManager.GetString("SP_RPT_PAGOS_SUB2", resourceCulture)
            End Get
        End Property

        'The T-SQL script rpt_PagosFacturas (database/scripts).
        Friend ReadOnly Property rpt_PagosFacturas() As String
            Get
                Return ResourceManager.GetString("rpt_PagosFacturas", resourceCulture)
            End Get
        End Property

        'The print layout used when an operation has none of its own (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property DefaultFacturaKiosko() As Byte()
            Get
                Return CType(ResourceManager.GetObject("DefaultFacturaKiosko", resourceCulture), Byte())
            End Get
        End Property

        'The T-SQL script FirmasDeFacturasRecibidas (database/scripts).
        Friend ReadOnly Property FirmasDeFacturasRecibidas() As String
            Get
                Return ResourceManager.GetString("FirmasDeFacturasRecibidas", resourceCulture)
            End Get
        End Property

        'The T-SQL script FirmasDeFacturasGenerales (database/scripts).
        Friend ReadOnly Property FirmasDeFacturasGenerales() As String
            Get
                Return ResourceManager.GetString("FirmasDeFacturasGenerales", resourceCulture)
            End Get
        End Property

        'The T-SQL script FirmasDeFacturasFirmadas (database/scripts).
        Friend ReadOnly Property FirmasDeFacturasFirmadas() As String
            Get
                Return ResourceManager.GetString("FirmasDeFacturasFirmadas", resourceCulture)
            End Get
        End Property

        'The T-SQL script FirmasDeFacturasPorFirmar (database/scripts).
        Friend ReadOnly Property FirmasDeFacturasPorFirmar() As String
            Get
                Return ResourceManager.GetString("FirmasDeFacturasPorFirmar", resourceCulture)
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_ConsecutivoFacturas05() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_ConsecutivoFacturas05", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_CFDsListado() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_CFDsListado", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_CFDsByClient() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_CFDsByClient", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_ProdByClient() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_ProdByClient", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_CFDsByClientMayor() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_CFDsByClientMayor", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_GetResultFile_v1_4() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_GetResultFile_v1_4", resourceCulture), Byte())
            End Get
        End Property

        'The layout of a basic report (a blank placeholder: the report stand-in lays out the bound rows).
        Friend ReadOnly Property Rpt_Fctrk_GetImportResult_v1_0() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Rpt_Fctrk_GetImportResult_v1_0", resourceCulture), Byte())
            End Get
        End Property

    End Module
End Namespace
