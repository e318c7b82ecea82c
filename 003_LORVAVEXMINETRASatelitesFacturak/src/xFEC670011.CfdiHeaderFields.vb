' Declares, for part of a ribbon form class, the editors, buttons, layout items, ribbon items and
' a report component it uses, all as WithEvents fields so the class's methods can bind to their
' events through Handles clauses. Two public Boolean properties hold flags that outside callers
' can set.
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore
Imports DevExpress.XtraEditors

Partial Public Class xFEC670011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents btnRevalidar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboTipoDeCFD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ListlblTipoDocumento As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblFetRet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CachedRpt_Fctrk_Retencion1 As CachedRpt_Fctrk_Retencion
    Friend WithEvents txtRegimenFiscal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRegimenFiscalEmisor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkCFDpendiente As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents lblEstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboSerieDocto As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblUsoComprobante As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboUsoComprobante As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblNumAprovacion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtImporteLetra As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblImporteLetra As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboMetodoPago As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblDesctoCliFact As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents barBtnRevalFECT670010 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgOpcVarias As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' A ButtonEdit, unlike a plain TextEdit, raises ButtonClick for its embedded buttons, so a
    ''' handler can react to a button press apart from typing.
    ''' </summary>
    Friend WithEvents txtCateMoneda As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblCateMoneda As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Despite its prefix, this field is a layout item that places a control, not a combo box
    ''' editor.
    ''' </summary>
    Friend WithEvents cboTipoCambio As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Auto-implemented, so both flags start as False until a caller sets them.
    ''' </summary>
    Public Property IsValidaNet As Boolean
    Public Property IsRecibonet As Boolean

End Class
