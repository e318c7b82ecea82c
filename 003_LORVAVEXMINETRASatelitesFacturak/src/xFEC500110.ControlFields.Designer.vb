Partial Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents bbiExpandirProgreso As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiProcesar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRecuperar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEtiquetas As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCancelar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colRFC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRazonSocial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComprobante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSubTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNumFac As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colModeloTicket As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTipoMedioPago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTermUsado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFechaUltImp As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEstado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents navNavegacionPrincipal As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup4 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents grupoControlNavContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CboTipoComp As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbaSeries As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents btnAgregar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grdProgreso As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents colIdComprobante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIdControl As DevExpress.XtraGrid.Columns.GridColumn

End Class
