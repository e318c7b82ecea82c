Partial Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents imageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents barManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents imageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents barLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents gridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents navBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents navBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents barLargeButtonItem2 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents barLargeButtonItem3 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents barLargeButtonItem4 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents navBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents comboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents labelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents checkedComboBoxEdit1 As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents labelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents simpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents navBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents labelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents navBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents gridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gridColumn10 As DevExpress.XtraGrid.Columns.GridColumn

End Class
