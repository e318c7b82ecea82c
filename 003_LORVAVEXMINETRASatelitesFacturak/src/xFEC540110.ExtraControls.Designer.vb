Partial Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents cboOpciones As DevExpress.XtraEditors.ComboBoxEdit

    Friend WithEvents btnAccion1 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents lafDefault As DevExpress.LookAndFeel.DefaultLookAndFeel

    Friend WithEvents btnAccion2 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents colColumna1 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents colColumna2 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents btnAccion3 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents colColumna3 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents colColumna4 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents btnAccion4 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents colColumna5 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents colColumna6 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents btnAccion5 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents btnAccion6 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents colColumna7 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents chkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    Friend WithEvents rptCached1 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents grpRibbon1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    Friend WithEvents grpRibbon2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    Friend WithEvents btnAccion7 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents chkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    Friend WithEvents rptCached2 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents colColumna8 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents btnAccion8 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents grpRibbon3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    Friend WithEvents rptCached3 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents rptCached4 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents rptCached5 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents rptCached6 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents colColumna9 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents colColumna10 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents btnAccion9 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents rptCached7 As CachedRpt_Fctrk_CFDsListado

    Friend WithEvents btnAccion10 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents btnAccion11 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents btnAccion12 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents btnAccion13 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents botnEmbosar As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem()

    Friend WithEvents BarItem36 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem()

    Friend WithEvents btnRecepcionImportacion As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents btnHtmlRecepcionImportacion As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnCancelarSAT As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnPDF As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnExcel As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnXMLAcuseCancelacion As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnSerieFolio As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnActualizarE As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnOperationSALES As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnDigitalizacionCFD As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnSuplidoresEnGuardata As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents btnCrearSuplidor As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents tbbTransferirArchivosComprimidos As System.Windows.Forms.ToolStripButton

    Friend WithEvents tbbTransferirArchivos As System.Windows.Forms.ToolStripButton

End Class
