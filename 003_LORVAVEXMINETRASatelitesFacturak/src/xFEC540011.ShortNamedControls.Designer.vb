Partial Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents L As DevExpress.XtraEditors.LabelControl
    Friend WithEvents M As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents N As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents O As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents P As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Q As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents R As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents S As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents T As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents U As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents V As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents W As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents X As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Y As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Z As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents aa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ba As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ca As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents da As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ea As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents fa As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ga As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ha As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ia As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ja As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ka As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents la As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ma As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents na As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents oa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents qa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ra As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents sa As DevExpress.XtraGrid.Columns.GridColumn
End Class
