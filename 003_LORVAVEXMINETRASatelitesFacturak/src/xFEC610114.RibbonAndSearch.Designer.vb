Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.Reportes
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports LORVAVEX.MINETRA.WinForms.Crystal
Partial Class xFEC610114
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
    Implements LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.IShowOrHideSplashScreenManager

    Friend WithEvents m_eBTN_Mnu_Imprimir As BarButtonItem
    Friend WithEvents eBTN_Mnu_SaveAndExit As BarButtonItem
    Friend WithEvents eBTN_Mnu_Grabar As BarButtonItem
    Friend WithEvents eBTN_Mnu_Eliminar As BarButtonItem
    Friend WithEvents eBTN_Mnu_ImportCFD_Export As BarButtonItem
    Friend WithEvents eBTN_Mnu_ImportCFD_Import As BarButtonItem
    Friend WithEvents grupoTitulo As RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
#Region "Panel de busqueda de archivos"
    Friend WithEvents eBTN_Mnu_Configuration As BarButtonItem
    Friend WithEvents eBTN_PrintControlImportData As BarButtonItem
    Friend WithEvents eBTN_Mnu_VistaPreliminar As BarButtonItem
    Friend WithEvents LayouControl As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents XtraImportCFDGrid1 As XtraImportCFDGrid
    Friend WithEvents btnActualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents xcmbUploadedIn As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents layoutItemImportUploadedIn As LayoutControlItem
    Friend WithEvents layoutItemImportUploadedDate As LayoutControlItem
    Friend WithEvents layoutItemImportFile As LayoutControlItem
    Friend WithEvents eEdtImport_File As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents eLabelControl6 As LayoutControlItem
    Friend WithEvents sSprtr_3 As SimpleSeparator
    Public WithEvents ImportDirectionComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Public WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents grupoConfiguracion As DevExpress.XtraBars.Ribbon.RibbonPageGroup
#End Region
    Friend WithEvents eRbnGroup_VistasPreliminares As RibbonPageGroup
    Friend WithEvents m_ReporteConcentrado As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReporteConceptos As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReportePagos As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReporteImpuesto As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReporteRetencion As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReportePedimento As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_ReporteAduanaPrincipal As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents m_eBTN_Mnu_Consultar As DevExpress.XtraBars.BarButtonItem
End Class
