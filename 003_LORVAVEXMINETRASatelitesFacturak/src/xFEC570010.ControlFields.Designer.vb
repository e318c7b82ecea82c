Partial Class xFEC570010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents GcHistorico As DevExpress.XtraGrid.GridControl
    Friend WithEvents GvHistorico As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents pcHistorico As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFiltro As DevExpress.XtraEditors.TextEdit
    Friend WithEvents sbHistorico As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cheVIG As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiConsultLimpiar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiConsultEnviar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMuestraCXC As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMuestraCXP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMuestraDocsRelacionados As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMuestraAmpliacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgParaDetalle As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbiAdjuntarConstancia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAdjuntarDocumento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents xProgControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
End Class
