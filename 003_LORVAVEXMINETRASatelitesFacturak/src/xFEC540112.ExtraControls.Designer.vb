Partial Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents BarButtonItem35 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup28 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RepositoryItemCheckEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItem37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem38 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridView5 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemCheckEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit8 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents SplashScreenManager2 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents BarButtonItem39 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem40 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbtnSaveVoucher As New DevExpress.XtraBars.BarButtonItem
    Friend WithEvents _GridViewMoviments As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarBtnRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridSuccessfulOrders As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdViewFactura As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnRefreshInvoice As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDownload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSendByMailSelector As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdminFiscal As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUploadTextRatify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAccountsStatements As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnElectronicMailbox As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnImportAccounts As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnParseAccountRootSHIP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnActuliza As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItemYear As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ComboBoxEditLibro As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GridView_Masters As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cbDate As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnSelectPAC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdControlMaestro As DevExpress.XtraGrid.GridControl
End Class
