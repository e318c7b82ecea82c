Option Explicit On

Namespace Resources

    'Strongly typed access to the resources of Resources\Messages.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Class Messages

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Resources.Messages", GetType(Messages).Assembly)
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

        Friend Shared ReadOnly Property CP_FEC_570010() As String
            Get
                Return ResourceManager.GetString("CP_FEC_570010", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelarError() As String
            Get
                Return ResourceManager.GetString("CancelarError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorAlMostrarElXml() As String
            Get
                Return ResourceManager.GetString("ErrorAlMostrarElXml", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgSoloUnElemento() As String
            Get
                Return ResourceManager.GetString("MsgSoloUnElemento", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Debe_Cancelar_Primero_El_Pago() As String
            Get
                Return ResourceManager.GetString("Msg_Debe_Cancelar_Primero_El_Pago", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Quiere_Cancelar_El_Pago() As String
            Get
                Return ResourceManager.GetString("Msg_Quiere_Cancelar_El_Pago", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCxPFEC570010() As String
            Get
                Return ResourceManager.GetString("lblCxPFEC570010", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgAddAddenda() As String
            Get
                Return ResourceManager.GetString("msgAddAddenda", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgAgregarAddendaErro() As String
            Get
                Return ResourceManager.GetString("msgAgregarAddendaErro", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgAviso() As String
            Get
                Return ResourceManager.GetString("msgAviso", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgBuscandoPagos() As String
            Get
                Return ResourceManager.GetString("msgBuscandoPagos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgCancel() As String
            Get
                Return ResourceManager.GetString("msgCancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarExcel() As String
            Get
                Return ResourceManager.GetString("msgExportarExcel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarExcelError() As String
            Get
                Return ResourceManager.GetString("msgExportarExcelError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarPDF() As String
            Get
                Return ResourceManager.GetString("msgExportarPDF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarPDFError() As String
            Get
                Return ResourceManager.GetString("msgExportarPDFError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarXML() As String
            Get
                Return ResourceManager.GetString("msgExportarXML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgExportarXMLError() As String
            Get
                Return ResourceManager.GetString("msgExportarXMLError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgFacturasAplicada() As String
            Get
                Return ResourceManager.GetString("msgFacturasAplicada", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgFacturasGenerado() As String
            Get
                Return ResourceManager.GetString("msgFacturasGenerado", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgFacturasPagadas() As String
            Get
                Return ResourceManager.GetString("msgFacturasPagadas", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgNoSeEncontroPolizaParaFactura() As String
            Get
                Return ResourceManager.GetString("msgNoSeEncontroPolizaParaFactura", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgNofFoundGeneralConfig() As String
            Get
                Return ResourceManager.GetString("msgNofFoundGeneralConfig", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgPrincipalErrorNoSeEnconCtaContableCte() As String
            Get
                Return ResourceManager.GetString("msgPrincipalErrorNoSeEnconCtaContableCte", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgProyectoFacturaDefault() As String
            Get
                Return ResourceManager.GetString("msgProyectoFacturaDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgSelData() As String
            Get
                Return ResourceManager.GetString("msgSelData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgShowXML() As String
            Get
                Return ResourceManager.GetString("msgShowXML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BookNotFoundMessage() As String
            Get
                Return ResourceManager.GetString("BookNotFoundMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComplementoSavedSuccessMessage() As String
            Get
                Return ResourceManager.GetString("ComplementoSavedSuccessMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoadFormErrorMessage() As String
            Get
                Return ResourceManager.GetString("LoadFormErrorMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveComplementoErrorMessage() As String
            Get
                Return ResourceManager.GetString("SaveComplementoErrorMessage", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
