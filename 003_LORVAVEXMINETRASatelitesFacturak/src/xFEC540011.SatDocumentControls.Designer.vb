Partial Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents xpcB_STAM_PROCESO_MASIVO As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents grd_Data_FP_eDOC_SAT As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdView_FP_eDOC_SAT As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents B_FEC_EMISION As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_ID_ESTATUS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_ID_DOC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_RTN_EMISOR As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_RTN_RECEPTOR As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents B_STAM As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents B_STAM_2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents B_TIPO_DTE_FFE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RB_CUENTA_COBRADA As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RB_CUENTA_INCOBRABLE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents B_CADENA_ENCRIPTADA_PROCESO_2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_EMPRESA_ENTIDAD As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents I_USUARIO_VENDEDOR As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RB_ESTATUS_CHK As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents B_CADENA_ENCRIPTADA_PROCESO As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents B_SERIE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents pcB_STAM_PROCESO_MASIVO As DevExpress.XtraEditors.PanelControl
    Friend WithEvents sb_exportar_documentos_xml As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageBarManager As DevExpress.Utils.ImageCollection
    Friend WithEvents sb_EXPORTAR_PDF_SELECCION_XLS As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpFiltro As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rgFP_eDOC_SAT_ETAPA_FILTRO As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bb_FP_eDOC_SAT_CUENTAS_INCOBRABLES_SELECCION_ACTUALIZAR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sb_FP_eDOC_SAT_GUADAR_LIQUIDACION As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bb_FP_eDOC_SAT_LIQUIDAR_BITACORA_EXPORTAR_XLS_PDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bb_FP_eDOC_SAT_LIQUIDAR_BITACORA_EXPORTAR_CSV_FAC_ELECTRONICA As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bb_FP_eDOC_SAT_LIQUIDACION_ELIMINAR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bb_FP_eDOC_SAT_DESMARCAR_COMO_INCOBRABLE As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpg_reporte_documentos_electronicos As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bb_FP_eDOC_SAT_LIQUIDACION_PROCESO As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bb_FP_eDOC_SAT_CUENTAS_INCOBRABLES_SELECCION_DESMARCAR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SpinEdit1 As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl

End Class
