Imports MinetraLogic
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Links
Imports DevExpress.XtraReports.UI
Imports TextAlignment = MinetraLogic.TextAlignment

Partial Public Class xFEC500213

    Inherits DevExpress.XtraEditors.XtraForm

End Class
