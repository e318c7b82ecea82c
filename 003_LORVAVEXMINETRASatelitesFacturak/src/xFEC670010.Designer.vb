Partial Class xFEC670010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Friend WithEvents ImgCll16 As DevExpress.Utils.ImageCollection
    Friend WithEvents ImgCll32 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarMngr As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents ItmPrf As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents LBtnItm1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents LBtnItm2 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents CmbPtp As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CstDmp As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents XTC As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XTP As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LCntrl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ChkShwRvn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkDtlAAAAMM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LGrpFlt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LCtmIt02 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCtmItmFchs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbFch As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LCtmItm08 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbClcFch As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LCtmIt03 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ChkPndCncl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LCtmItm01 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtPdo1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtPdo2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LCtmIt04 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCtmIt06 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnEnd As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LCtmItm02 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpnRw1 As DevExpress.XtraEditors.SpinEdit
End Class
