Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.WinForms.Constraints
Imports LORVAVEX.MINETRA.eFisca
Imports Procnasa.Win.Forms
Imports LORVAVEX.MINETRA.Satelites.Facturak.ServicioNomina
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraReports.UI
Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents LayoutControlGroup1 As LayoutControlGroup
    Friend WithEvents LayoutControlItem3 As LayoutControlItem
    Friend WithEvents LayoutControlItem4 As LayoutControlItem
    Friend WithEvents bciImportarPagos As BarButtonItem
    Friend WithEvents ImageCollection1 As ImageCollection
    Friend WithEvents cbuBuscar As SimpleButton
    Friend WithEvents RepositoryItemCheckEdit1 As RepositoryItemCheckEdit
    Friend WithEvents cbuGuardar As SimpleButton
    Friend WithEvents LayoutControlItem5 As LayoutControlItem
    Friend WithEvents LayoutControlItem6 As LayoutControlItem
    Friend WithEvents LayoutControlItem7 As LayoutControlItem
    Private WithEvents SplashScreenManager1 As SplashScreenManager
End Class
