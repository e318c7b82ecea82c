Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports LORVAVEX.MINETRA.WinForms

Partial Class xFEC640110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents R As LayoutControlGroup
    Friend WithEvents btnRfc As SimpleButton
    Friend WithEvents btnNombreFiscal As SimpleButton
    Friend WithEvents lyiRFC As LayoutControlItem
    Friend WithEvents lyiNombreFiscal As LayoutControlItem
    Friend WithEvents sli_TxtFolioDesde As SimpleLabelItem
    Friend WithEvents btnSerieDesde As SimpleButton
    Friend WithEvents cmbPeriodo As ComboBoxEdit
    Friend WithEvents btnPeriodo As SimpleButton
    Friend WithEvents luePeriodo_Filtros As ComboBoxEdit
    Friend WithEvents lyiPeriodo As LayoutControlItem
    Friend WithEvents lyi_FechaDesde As LayoutControlItem
    Friend WithEvents lyiFechaHasta As LayoutControlItem
    Friend WithEvents lyi_LuePeriodo_Filtros As LayoutControlItem
    Friend WithEvents lblFecha_FormaPago As LabelControl
    Friend WithEvents lyi_LblFecha_FormaPago As LayoutControlItem
    Friend WithEvents dba_ConSistema As CTRL_SQLDatabaseConnectionXtraUserControl
    Friend WithEvents li_dbaConSistema As LayoutControlItem
    Friend WithEvents sli_Separator3 As SimpleSeparator
    Friend WithEvents sli_Separator2 As SimpleSeparator
    Friend WithEvents sli_Separator1 As SimpleSeparator
    Friend WithEvents sli_Separator0 As SimpleSeparator
    Friend WithEvents sln_Separator As SimpleSeparator
    Friend WithEvents sli_Separator5 As SimpleSeparator
    Friend WithEvents sli_Separator6 As SimpleSeparator
    Friend WithEvents chkRelacionar As CheckEdit
    Friend WithEvents lyi_ChkConceptoRelacionado As LayoutControlItem
    Friend WithEvents xTabPage_Serie_Folio As XtraTabPage
    Friend WithEvents dgvCFDis As DataGridView
    Friend WithEvents chkMismaSerieDesde As CheckEdit
    Friend WithEvents lyi_ChkMismaSerieDesde As LayoutControlItem
    Friend WithEvents eFac_CFDis_Autocorregido As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents lueFactoraje As ComboBoxEdit
    Friend WithEvents lyi_LueFactoraje As LayoutControlItem
    Friend WithEvents btnSerieHasta As SimpleButton
    Friend WithEvents lyi_BtnSerieHasta As LayoutControlItem
    Friend WithEvents chkModificarEmisor As CheckEdit
    Friend WithEvents lyi_ChkModificarEmisor As LayoutControlItem
    Friend WithEvents xTabPage_MetPago As XtraTabPage
    Friend WithEvents LayoutControl_MetPago As LayoutControl
    Friend WithEvents LayoutControlGroup_MetPago As LayoutControlGroup
    Friend WithEvents spn_SerieHasta As SpinEdit
    Friend WithEvents lyi_TxtSerieHasta As LayoutControlItem
    Friend WithEvents lyi_TxtFolioHasta As LayoutControlItem
    Friend WithEvents chkMismaSerieHasta As CheckEdit
End Class
