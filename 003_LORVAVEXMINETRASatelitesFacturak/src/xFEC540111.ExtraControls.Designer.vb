Partial Class xFEC540111
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents XRD1 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents XRD2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mnu_empresas As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents XRD3 As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents XRD4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mnu_emisores_ecomercio As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents col_auxiliar1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rck_ecomercio As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rb_drd_operaciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rck_dsabled As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    Friend WithEvents drd_registros As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Barra_alta As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents drd_email As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mnu_modelo_empresa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_opcion_adicional As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grdr_reestablecer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents drd_password As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grv_principal As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdr_sucursales As DevExpress.XtraGrid.Columns.GridColumn

    Friend WithEvents drdf_requiere As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents drdf_consulta_global As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents frdf_fecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents drd_ticket As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grd_fecha_registro_entrada As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grd_fama_ac As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdr_soporte_secundario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdr_soporte_principal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rckf_conceptos As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents grdr_tipo_acceso As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grdr_fecha_video As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rckf_requisiciones As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents col_auxiliar2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_auxiliar3 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents splash_manager As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents col_auxiliar4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_auxiliar5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbx_previsualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_prg_full As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barbtmVerPDF As New DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiActualizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpcionPermiso17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpcionPermiso21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lkpSerieP As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkpSerieT As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents bbiGuardata As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiComplementosPago1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiComplementosPago2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents repAnioFacturas_BTI As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cboMes As New DevExpress.XtraEditors.ComboBoxEdit
End Class
