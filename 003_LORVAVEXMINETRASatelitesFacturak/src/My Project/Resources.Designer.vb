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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Agregar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Agregar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Apply_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Apply_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property AssemblyName() As String
            Get
                Return ResourceManager.GetString("AssemblyName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Cancelar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cancelar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property ChangeConsOrg_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChangeConsOrg_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Check2_Small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Check2_Small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckAzul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckAzul", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckGris() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckGris", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckRojo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckRojo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckVerde() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckVerde", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Check_Box_Off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Check_Box_Off", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Check_Box_On() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Check_Box_On", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Check_Small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Check_Small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckedImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckedImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property CheckedImage2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckedImage2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Completed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Completed", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Completed2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Completed2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property DOWNLOADING_CATALOGS_SAT() As String
            Get
                Return ResourceManager.GetString("DOWNLOADING_CATALOGS_SAT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DefaultErrorMessage() As String
            Get
                Return ResourceManager.GetString("DefaultErrorMessage", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property DefaultMsgBoxTitle() As String
            Get
                Return ResourceManager.GetString("DefaultMsgBoxTitle", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Deleted() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Deleted", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Disable() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Disable", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Download_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Download_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property EFAC220070_CountryOrigenMercancia() As String
            Get
                Return ResourceManager.GetString("EFAC220070_CountryOrigenMercancia", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFAC500110_ConfirmationAuthorizedPreFac() As String
            Get
                Return ResourceManager.GetString("EFAC500110_ConfirmationAuthorizedPreFac", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFAC500110_DisplayFormat_Money() As String
            Get
                Return ResourceManager.GetString("EFAC500110_DisplayFormat_Money", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFAC500110_OKAuthorizedPreFac() As String
            Get
                Return ResourceManager.GetString("EFAC500110_OKAuthorizedPreFac", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EFAC500110_SyncronizeError() As String
            Get
                Return ResourceManager.GetString("EFAC500110_SyncronizeError", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ERROR_IMPORTACION() As String
            Get
                Return ResourceManager.GetString("ERROR_IMPORTACION", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ERROR_VALIDACION() As String
            Get
                Return ResourceManager.GetString("ERROR_VALIDACION", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EasyInvoicingCaption() As String
            Get
                Return ResourceManager.GetString("EasyInvoicingCaption", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EmpresaElect() As String
            Get
                Return ResourceManager.GetString("EmpresaElect", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property EmpresaNombre() As String
            Get
                Return ResourceManager.GetString("EmpresaNombre", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ErrorFindingPrintTemplates() As String
            Get
                Return ResourceManager.GetString("ErrorFindingPrintTemplates", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Error_Message_General_Object() As String
            Get
                Return ResourceManager.GetString("Error_Message_General_Object", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FAIL_IMPORT() As String
            Get
                Return ResourceManager.GetString("FAIL_IMPORT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FAIL_UPDATE_RCV() As String
            Get
                Return ResourceManager.GetString("FAIL_UPDATE_RCV", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FEC177603_OPEN_FECA_FORM_ERROR() As String
            Get
                Return ResourceManager.GetString("FEC177603_OPEN_FECA_FORM_ERROR", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FEC_BOOK_ID() As String
            Get
                Return ResourceManager.GetString("FEC_BOOK_ID", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property FEC_BOOK_STRUCTURE() As String
            Get
                Return ResourceManager.GetString("FEC_BOOK_STRUCTURE", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property GeneralConfigCaption() As String
            Get
                Return ResourceManager.GetString("GeneralConfigCaption", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property GeneralMessageSaveError() As String
            Get
                Return ResourceManager.GetString("GeneralMessageSaveError", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property GeneralMessageSaveSucessfull() As String
            Get
                Return ResourceManager.GetString("GeneralMessageSaveSucessfull", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property GeneralMsgError() As String
            Get
                Return ResourceManager.GetString("GeneralMsgError", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Grayed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Grayed", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property GrayedImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GrayedImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Grayed_Small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Grayed_Small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Guardar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Guardar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property IF_CONFIRM_TO_DOWNLOAD() As String
            Get
                Return ResourceManager.GetString("IF_CONFIRM_TO_DOWNLOAD", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property IF_CONFIRM_TO_DOWNLOAD_TITLE() As String
            Get
                Return ResourceManager.GetString("IF_CONFIRM_TO_DOWNLOAD_TITLE", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property IF_CONFIRM_TO_MIGRATEcfdi4() As String
            Get
                Return ResourceManager.GetString("IF_CONFIRM_TO_MIGRATEcfdi4", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property INFO() As String
            Get
                Return ResourceManager.GetString("INFO", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ImageCheckBox1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageCheckBox1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property ImageCheckBoxGrayed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageCheckBoxGrayed", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Imagen3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Imagen3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Imagen4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Imagen4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Imagen5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Imagen5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Imagen6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Imagen6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Import_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property LargeImage3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LargeImage3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property LargeImage4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LargeImage4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property LargeImage5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LargeImage5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property LargeImage6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LargeImage6", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property MESSAGE18() As String
            Get
                Return ResourceManager.GetString("MESSAGE18", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MESSAGE7() As String
            Get
                Return ResourceManager.GetString("MESSAGE7", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MESSAGE8() As String
            Get
                Return ResourceManager.GetString("MESSAGE8", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MINETRA_CheckIcon16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINETRA_CheckIcon16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property MINETRA_GrayedCheckIcon16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINETRA_GrayedCheckIcon16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property MINETRA_UncheckedIcon16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINETRA_UncheckedIcon16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Message_Loading_Retrieving_Records() As String
            Get
                Return ResourceManager.GetString("Message_Loading_Retrieving_Records", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MinetraAvisoCaption() As String
            Get
                Return ResourceManager.GetString("MinetraAvisoCaption", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MinetraConfirmationCaption() As String
            Get
                Return ResourceManager.GetString("MinetraConfirmationCaption", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsGMustChoosePSE() As String
            Get
                Return ResourceManager.GetString("MsGMustChoosePSE", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgCaptionDatosFaltantes() As String
            Get
                Return ResourceManager.GetString("MsgCaptionDatosFaltantes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgErrorShowingDocument() As String
            Get
                Return ResourceManager.GetString("MsgErrorShowingDocument", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgErrorShowingDocumentQBO() As String
            Get
                Return ResourceManager.GetString("MsgErrorShowingDocumentQBO", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgErrorShowingNavisionDocument() As String
            Get
                Return ResourceManager.GetString("MsgErrorShowingNavisionDocument", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgLibroEmpresa() As String
            Get
                Return ResourceManager.GetString("MsgLibroEmpresa", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgMustIndicateVersion() As String
            Get
                Return ResourceManager.GetString("MsgMustIndicateVersion", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property MsgMustSelectProcessPrefacturas() As String
            Get
                Return ResourceManager.GetString("MsgMustSelectProcessPrefacturas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Notes_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Notes_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Permisos() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Permisos", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property PrintTemplateName() As String
            Get
                Return ResourceManager.GetString("PrintTemplateName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property ReadValidationException() As String
            Get
                Return ResourceManager.GetString("ReadValidationException", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Regresar_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Regresar_16x16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Regresar_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Regresar_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Remover() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Remover", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property SaveAllMsg() As String
            Get
                Return ResourceManager.GetString("SaveAllMsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property SaveValidationException() As String
            Get
                Return ResourceManager.GetString("SaveValidationException", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property Select_32x321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Select_32x321", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property SettingsIntegrationServicesCalendarExport_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SettingsIntegrationServicesCalendarExport_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property SmallLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmallLogo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Table_Detalle() As String
            Get
                Return ResourceManager.GetString("Table_Detalle", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TemplateFEC610011() As String
            Get
                Return ResourceManager.GetString("TemplateFEC610011", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TitleEBCNAV110014() As String
            Get
                Return ResourceManager.GetString("TitleEBCNAV110014", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property TitleEBCXML110014() As String
            Get
                Return ResourceManager.GetString("TitleEBCXML110014", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property UncheckedImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UncheckedImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Unchecked_Small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Unchecked_Small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Uncompleted() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Uncompleted", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property UserName() As String
            Get
                Return ResourceManager.GetString("UserName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property bookConfiguracionGeneral() As String
            Get
                Return ResourceManager.GetString("bookConfiguracionGeneral", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property bookConfiguracionXmlNavision() As String
            Get
                Return ResourceManager.GetString("bookConfiguracionXmlNavision", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property bookEmpresa() As String
            Get
                Return ResourceManager.GetString("bookEmpresa", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property cfd_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cfd_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("close", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property cross() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cross", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property eFAC00110_CancelSendToFacturasFijas() As String
            Get
                Return ResourceManager.GetString("eFAC00110_CancelSendToFacturasFijas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC00110_SendToFFAException() As String
            Get
                Return ResourceManager.GetString("eFAC00110_SendToFFAException", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC00110_SendToFacturasFijas() As String
            Get
                Return ResourceManager.GetString("eFAC00110_SendToFacturasFijas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC00110_SserieNotAvariableFolio() As String
            Get
                Return ResourceManager.GetString("eFAC00110_SserieNotAvariableFolio", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC00220_HelpEstados() As String
            Get
                Return ResourceManager.GetString("eFAC00220_HelpEstados", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC00220_HelpMunicipio() As String
            Get
                Return ResourceManager.GetString("eFAC00220_HelpMunicipio", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_CPName() As String
            Get
                Return ResourceManager.GetString("eFAC220010_CPName", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_FillingCountries() As String
            Get
                Return ResourceManager.GetString("eFAC220010_FillingCountries", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_FillingCurriencies() As String
            Get
                Return ResourceManager.GetString("eFAC220010_FillingCurriencies", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_FillingPostCode() As String
            Get
                Return ResourceManager.GetString("eFAC220010_FillingPostCode", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_FillingUMeasure() As String
            Get
                Return ResourceManager.GetString("eFAC220010_FillingUMeasure", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_RequestBooks() As String
            Get
                Return ResourceManager.GetString("eFAC220010_RequestBooks", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC220010_VerifyingLinkHelps() As String
            Get
                Return ResourceManager.GetString("eFAC220010_VerifyingLinkHelps", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFAC500210_Sincronizando_a_FacturasFijas() As String
            Get
                Return ResourceManager.GetString("eFAC500210_Sincronizando_a_FacturasFijas", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac00110_UpdateDataSource() As String
            Get
                Return ResourceManager.GetString("eFac00110_UpdateDataSource", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac500110vb_LinkFacturasFijas_ClickButtonSynchronizeTransactions() As String
            Get
                Return ResourceManager.GetString("eFac500110vb_LinkFacturasFijas_ClickButtonSynchronizeTransactions", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac500110vb_LinkFacturasFijas_ClickJustOnePreFac() As String
            Get
                Return ResourceManager.GetString("eFac500110vb_LinkFacturasFijas_ClickJustOnePreFac", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac500110vb_LinkFacturasFijas_ClickingSelPreFacTxt() As String
            Get
                Return ResourceManager.GetString("eFac500110vb_LinkFacturasFijas_ClickingSelPreFacTxt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac500110vb_LoadPermissionErrorMsg() As String
            Get
                Return ResourceManager.GetString("eFac500110vb_LoadPermissionErrorMsg", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property eFac500110vb_PreFacCob() As String
            Get
                Return ResourceManager.GetString("eFac500110vb_PreFacCob", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property f5003016_MensajeDeconfirmacionXProdRecurrentes() As String
            Get
                Return ResourceManager.GetString("f5003016_MensajeDeconfirmacionXProdRecurrentes", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Anual() As String
            Get
                Return ResourceManager.GetString("field_Anual", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Colonia() As String
            Get
                Return ResourceManager.GetString("field_Colonia", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Every_Pay() As String
            Get
                Return ResourceManager.GetString("field_Every_Pay", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_FF_LK_Periodicidad() As String
            Get
                Return ResourceManager.GetString("field_FF_LK_Periodicidad", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_FV_FrecuenciaPago() As String
            Get
                Return ResourceManager.GetString("field_FV_FrecuenciaPago", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Localidad() As String
            Get
                Return ResourceManager.GetString("field_Localidad", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_MCCSA_V2() As String
            Get
                Return ResourceManager.GetString("field_MCCSA_V2", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Mensual() As String
            Get
                Return ResourceManager.GetString("field_Mensual", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Pais() As String
            Get
                Return ResourceManager.GetString("field_Pais", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Semestral() As String
            Get
                Return ResourceManager.GetString("field_Semestral", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Serie_Fecha() As String
            Get
                Return ResourceManager.GetString("field_Serie_Fecha", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_Trimestral() As String
            Get
                Return ResourceManager.GetString("field_Trimestral", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_domfisc_Estado() As String
            Get
                Return ResourceManager.GetString("field_domfisc_Estado", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property field_id() As String
            Get
                Return ResourceManager.GetString("field_id", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property mensaje_OperacionExitosa() As String
            Get
                Return ResourceManager.GetString("mensaje_OperacionExitosa", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property mensajes_FaltanParametros() As String
            Get
                Return ResourceManager.GetString("mensajes_FaltanParametros", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property message() As String
            Get
                Return ResourceManager.GetString("message", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property message16() As String
            Get
                Return ResourceManager.GetString("message16", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property message17() As String
            Get
                Return ResourceManager.GetString("message17", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property message26() As String
            Get
                Return ResourceManager.GetString("message26", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgAccountNotFound() As String
            Get
                Return ResourceManager.GetString("msgAccountNotFound", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgConfiguracionPacsFacturaInt() As String
            Get
                Return ResourceManager.GetString("msgConfiguracionPacsFacturaInt", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgCuentaIshCfdiFaltante() As String
            Get
                Return ResourceManager.GetString("msgCuentaIshCfdiFaltante", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorBdoYears() As String
            Get
                Return ResourceManager.GetString("msgErrorBdoYears", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorBookDefaults() As String
            Get
                Return ResourceManager.GetString("msgErrorBookDefaults", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorConfiguracinPac() As String
            Get
                Return ResourceManager.GetString("msgErrorConfiguracinPac", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorConfiguracionXmlNavision() As String
            Get
                Return ResourceManager.GetString("msgErrorConfiguracionXmlNavision", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorConsultandoCliente() As String
            Get
                Return ResourceManager.GetString("msgErrorConsultandoCliente", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorSeleccionProyecto() As String
            Get
                Return ResourceManager.GetString("msgErrorSeleccionProyecto", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgErrorValidacionDatos() As String
            Get
                Return ResourceManager.GetString("msgErrorValidacionDatos", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgError_() As String
            Get
                Return ResourceManager.GetString("msgError_", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgProporcioneIPGroup() As String
            Get
                Return ResourceManager.GetString("msgProporcioneIPGroup", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgSeleccioneCFDIRegimenFiscal_() As String
            Get
                Return ResourceManager.GetString("msgSeleccioneCFDIRegimenFiscal_", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgSeleccioneCFDVersion_() As String
            Get
                Return ResourceManager.GetString("msgSeleccioneCFDVersion_", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgSeleccioneLibroDeRetenciones() As String
            Get
                Return ResourceManager.GetString("msgSeleccioneLibroDeRetenciones", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgeMailNotActive() As String
            Get
                Return ResourceManager.GetString("msgeMailNotActive", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property msgeMailNotFound() As String
            Get
                Return ResourceManager.GetString("msgeMailNotFound", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property square() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("square", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property titulo_Mensaje() As String
            Get
                Return ResourceManager.GetString("titulo_Mensaje", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property toolbars_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolbars_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property xFEC660010_TEXT() As String
            Get
                Return ResourceManager.GetString("xFEC660010_TEXT", resourceCulture)
            End Get
        End Property
        Friend ReadOnly Property xlsx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xlsx", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
