Partial Public Class xFEC670011

    ' The editors of the configuration, by the names its load, save and handlers use.
    Friend WithEvents CheckAppendTaxAlways As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Besides having its binding committed on save, this box is forced on and disabled once the
    ''' receivables wizard reports completion. Config.CxCContabilizaAutomatica is set at the same
    ''' moment, because the save writes Config rather than reading the box.
    ''' </summary>
    Friend WithEvents CheckAutoGenerarCxC As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Its binding is committed through FinalizarEdicion, which skips a control without bindings
    ''' instead of throwing and ending the copy into Config.
    ''' </summary>
    Friend WithEvents CheckAutoGenerarPgeConfig As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' This box and the ones down to CheckSeImprimeAlGenerar are read by Checked straight into
    ''' Config fields rather than through a binding commit. What gets saved is the box state at the
    ''' moment of saving.
    ''' </summary>
    Friend WithEvents CheckAutoSendAcuse As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' When this box is unchecked at save time, the history project field is disabled, and the
    ''' shown code never enables it again.
    ''' </summary>
    Friend WithEvents CheckCierreDiario As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckConservaNombreOriginal As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckSeEnviaAlGenerar As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckSeEnviaCC As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckSeImprimeAlGenerar As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckSePuedeEnviarACuentasRelacionadas As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraTGPlantilla As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraTGTerminacionesImpresora As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraTxtCFDAsignarClaveProdServ As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraTxtCFDLicenciaVigente As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Its binding is committed only when the clock reads 2012 or later. Otherwise a pending edit
    ''' in this box is not pushed to its data source before Config is saved.
    ''' </summary>
    Friend WithEvents XtraTxtCFDProduccionPruebas As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbAutoPrint As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxAppendTaxAlways As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxAutoSendAcuse As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxAutoSendCFDFac As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxCierreDiario As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxNamesOriginal As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxSendCC As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCFDIRetencion As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEstatusCanVal As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHabilitarTexto As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOpcionAlterna As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProyecto As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWOR1501 As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents kgAcuseCFDI As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Committed through FinalizarEdicion, so a control with no bindings is simply passed over.
    ''' </summary>
    Friend WithEvents kgSustituirCFDi As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents r_PredeterminedSeller40 As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents r_UseRelatedProject40 As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdbProductivo As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents sdFacturakLogo1 As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents slcRutasTimbradas As New DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Also committed through FinalizarEdicion. That call comes after the integer conversion of the
    ''' history project field, so a non-numeric value there leaves this edit uncommitted.
    ''' </summary>
    Friend WithEvents TxtPathSaveXml As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTextEdit1 As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Its text goes through CInt into Config.IdProjectHistorial. For example, "12" gives 12, while
    ''' "abc" or an empty box throws. The later assignments and binding commits in
    ''' ActualizarConfiguracion are then skipped.
    ''' </summary>
    Friend WithEvents XtraTxtIdProyectoHistorial As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Holds the year used on save. Text that does not convert gives 0, so "2x" becomes 0. The year
    ''' picks the receivables connection string, one exact text opens the project dialog, and any
    ''' other text sends focus back here with its content selected.
    ''' </summary>
    Friend WithEvents XtraTxtPGEAnioComp As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGECFDI As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGECFDI_PSRV As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGECFDI_Prueba_Prod As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGEPassword As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGERutaEvalCerti As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents XtraTxtPGEUsuario As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Declared without New, so it holds Nothing until assigned. On save its selected item is
    ''' parsed as an eCFDVersion name, and its text must equal the enum name v33 or v40 to choose
    ''' the wizard argument.
    ''' </summary>
    Friend WithEvents XtraTxtPGEVersion As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents XtraTxtTimbresDisponibles As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents edtCuentaGastoISHCfdi As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents edtInvoicePostingGroup As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents edtOrganizacionEmisor As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents edtTextoOpcional As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents scpCorreosPago As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents sdPathEspecial As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents sdRutasEnvio As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slKeyPass As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcFiscalPrintTemplate As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcLicenciasActivas As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcModoOperacionTimbrado As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcNumProveedor As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcPaCContrasena As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcPaCSIdUsuario As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcPaCUrl As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents slcProveedorTimbrado As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents sleCFDIEnProduccion As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents sleGLNEmisor As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents spdFacturakFormato As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents spdFormatoTimbrado As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Copied as raw text into Config.CorreosPago at the end of ActualizarConfiguracion.
    ''' </summary>
    Friend WithEvents txtCorreoIshPGPago As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFileFormatNames As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Copied as-is into Config.SeriePAGDefault, so surrounding spaces are kept.
    ''' </summary>
    Friend WithEvents txtSeriePaGDefault As New DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' The project picker writes the chosen project's Id here only when its dialog returns OK and
    ''' yields a non-null ProjectInfo. A cancel leaves the value unchanged. Its binding is committed
    ''' on save.
    ''' </summary>
    Friend WithEvents XtraTxtIdProyecto As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents edtProyecto As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaAddenda As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaArchivos As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaAutorizados As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaCancelados As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaPDF As New DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents slcRutaRechazados As New DevExpress.XtraEditors.ButtonEdit
    ''' <summary>
    ''' Its index, not its text, is stored in Config.PSECFDI. Indexes 2, 3, 5 and 6 enable the
    ''' private key layout, and only index 7 shows the ISH template layout, both re-evaluated on
    ''' every selection change.
    ''' </summary>
    Friend WithEvents XtraTxtCFDEnviarCFDIA As New DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Only its SelectedIndex is saved, into Config.FeedBackProcess, so the stored value depends on
    ''' item order rather than item text.
    ''' </summary>
    Friend WithEvents XtraTxtEstatusPago As New DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Its SelectedIndex is saved into Config.ValInterna.
    ''' </summary>
    Friend WithEvents cbxValInterna As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCFDIRegimenFiscal As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCFDVersion As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbImportProcessPrefacturas As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbPSECFDI As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbPSECFDIConsultas As New DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Its SelectedIndex is saved as Config.TipoPagoClientes.
    ''' </summary>
    Friend WithEvents cmbTipoCliente As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbValInterna As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbValNetFeedBackProcess As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbVersionCFD As New DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Its SelectedIndex is saved into Config.PSECFDIconsultas.
    ''' </summary>
    Friend WithEvents comboNumAcuse As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents r_cmbCFDVersion As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents slTipoClientePago As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents slcSeriePAG As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents slcCodPagAClientes As New DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents slcCodRetAClientes As New DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents slcCodRetAProveedores As New DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents spinTraAutorizadas As New DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnAutorizacionSAT As New DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnTiempoVencimiento As New DevExpress.XtraEditors.SpinEdit
    Friend WithEvents r_RelatedProjectOption As New DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btMigrarComprobantes As New DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Declared without New. Its index becomes Config.ImportProcessPrefacturas on save, and its
    ''' change handler acts only while bEnableEvents is set, so a change made during a save does not
    ''' reopen a setup step.
    ''' </summary>
    Friend WithEvents CLS_imporPrefacturas As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents VerifyInvoiceOneSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Verificar InvoiceOne"}
    ''' <summary>
    ''' GuardarConfiguracion switches this control to the Avanzado page first, to the PGE page on
    ''' the receivables path, and back to Avanzado when the year must be corrected.
    ''' </summary>
    Friend WithEvents TabPane1 As New DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xtpGeneral As New DevExpress.XtraTab.XtraTabPage With {.Text = "General"}
    Friend WithEvents XtraTabPagePGE As New DevExpress.XtraTab.XtraTabPage With {.Text = "PGE"}
    Friend WithEvents XtraTabPageAvanzado As New DevExpress.XtraTab.XtraTabPage With {.Text = "Avanzado"}
    ''' <summary>
    ''' Toggled through Enabled, so its editors stay visible but locked outside the private key
    ''' submission indexes.
    ''' </summary>
    Friend WithEvents LayoutControlGeneralesClavePrivada As New DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' Toggled through Visible rather than Enabled, so it is hidden entirely unless submission
    ''' index 7 is selected.
    ''' </summary>
    Friend WithEvents LayoutControlGeneralesPlantillasIsh As New DevExpress.XtraLayout.LayoutControl
    Friend WithEvents btleSeriePAG As New DevExpress.XtraLayout.LayoutControlItem

End Class
