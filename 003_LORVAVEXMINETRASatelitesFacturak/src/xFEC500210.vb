' Declares the controls and components of a DevExpress XtraForm as WithEvents fields: grid
' columns, progress-bar editor items, toolbar bars and buttons, a default look-and-feel component,
' a progress control and several report-list objects. Because each field is WithEvents, any method
' of the class that names one in a Handles clause is wired to its events, and assigning a new
' object to the field moves those subscriptions to the new object.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports System.Resources
Imports LORVAVEX.MINETRA.Satelites.Facturak.BL
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    Friend WithEvents UnboundGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' RepositoryItemProgressBar is an editor template: grid columns that use it draw their cell
    ''' values as progress bars instead of text, and one repository item can serve many columns.
    ''' </summary>
    Friend WithEvents repositoryItemProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents repositoryItemMarqueeProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents CTL_XtraProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Col_CodigoCliente_Prncpl As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' BarLargeButtonItem draws a large caption-and-glyph button, while the fields declared as
    ''' BarButtonItem use the standard size, so changing a declared type changes the toolbar layout.
    ''' </summary>
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar01_01_EdicionCliente As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Col_TotalImporteRecalculado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' DefaultLookAndFeel sets the skin used by every DevExpress control that has no look-and-feel
    ''' setting of its own, across the whole application rather than only this form.
    ''' </summary>
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' These fields and CachedRpt_Fctrk_CFDsListado1 share one type but are separate references, so
    ''' replacing one leaves the objects and event wiring of the others untouched.
    ''' </summary>
    Friend WithEvents grdDetalleEntrada_RptCfdi As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents grdMasterEntrada_RptCFDs As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents grdDetalleSalida_RptCfdi As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents grdMasterSalida_RptCFDs As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents _grdMaster As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents Col_TipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As LORVAVEX.MINETRA.Satelites.Facturak.BL.CachedRpt_Fctrk_CFDsListado
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarLargeButtonItem
#End Region


End Class
