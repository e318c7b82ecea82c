Imports DevExpress.XtraBars.Ribbon
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Logic.Data.General
Imports DevExpress.XtraEditors

Namespace Forms
Partial Class xRALVONEX
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents dtFechaProveedor As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents rbpgDatosGenerales As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiImportarPropuesta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents frmProgress As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents txtProveedor As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents bbiCanceladas As BarButtonItem
    Friend WithEvents txtNotas As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents txtEmisorComplete As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents txtAlmacen As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents txtTipoPago As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents txtClaves As DevExpress.XtraEditors.Repository.RepositoryItemRichTextEdit
    Friend WithEvents bepEstado As DevExpress.XtraBars.BarEditItem
    Friend WithEvents txtMetodoPago As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents ribbonPartialViewImportarPropuesta As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiNuevoPrecios As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bepPeriodo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents txtFormaPago As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents txtTipoCambio As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents splash As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents cxClaveProdServ As BandedGridColumn
    Friend WithEvents cxUnidadMedidaCFD As BandedGridColumn
    Friend WithEvents bbiTemplates As BarButtonItem
    Friend WithEvents bbiReplaceText As BarButtonItem
    Friend WithEvents bbiCopy As BarButtonItem
    Friend WithEvents cxUsoCFDI As BandedGridColumn
    Friend WithEvents cxTipoRelacion As BandedGridColumn
    Friend WithEvents cxCFDIRelacionados As BandedGridColumn
    Friend WithEvents cxNoIdentificacion As BandedGridColumn
    Friend WithEvents cxParticularidades As BandedGridColumn
    Friend WithEvents bbiAsignarRelacion As BarButtonItem
    Friend WithEvents rbpgTrasladosRetenciones As RibbonPageGroup
    Friend WithEvents bbiPagarFacturas As BarButtonItem
    Friend WithEvents cxObjetoImp As BandedGridColumn
    Friend WithEvents bbiCopiarTraslados As BarButtonItem
End Class
End Namespace
