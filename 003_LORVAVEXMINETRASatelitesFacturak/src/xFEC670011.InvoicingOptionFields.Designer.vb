Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.WinForms

Partial Class xFEC670011
    Inherits eBookGeneralRibbonForm

    Friend WithEvents TxtCveClienteFact As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciCveCliente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LciFacturarAnticipo As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents ChkFacturarAnticipo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LciSelectAll As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents ChkSelectAll As DevExpress.XtraEditors.CheckEdit
    Private WithEvents ChkSACONLY As DevExpress.XtraEditors.CheckEdit
    Private WithEvents ChkCapturaImporte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LciCapturaImporte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LciVerRelacionadas As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents eslALL_MINETRA As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents eslCTES_MODULO As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents eslCTES_SOLO_SAC As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem12 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem14 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem10 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EslTipoComplemento As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ChkRevisionSinTimbrar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleLabelItem7 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents EmptySpaceItem17 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LciOrdenCompra As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtOrdenCompra As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LciFactoraje As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CtlFctkRetencion As Satelites.Facturak.eFacturasWinForms.CachedRpt_Fctrk_Retencion
    Friend WithEvents ChkExisteEspera As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LciEspera As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ChkModoRelacionadoSustitucion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem20 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LciTipoRelacion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CboTiporelacion As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LciCFDINomina As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ChkCFDINomina As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LciModoRelacionadoSustitucion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtUUIDRelacionados As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents EmptySpaceItem21 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LblRelacionados As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents LciRevisionSinTimbrar As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtMesPeriodo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LciMesPeriodo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtResForm As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LciResForm As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnImportarConceptos As DevExpress.XtraEditors.SimpleButton
End Class
