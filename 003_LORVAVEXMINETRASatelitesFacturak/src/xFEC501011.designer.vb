Partial Class xFEC501011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtChoferMult2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtChoferMult As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtChofer2 As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbDiasCre As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents gpFechaPago As System.Windows.Forms.GroupBox
    Friend WithEvents lblRenco2 As System.Windows.Forms.Label
    Friend WithEvents lblDiasCredito As System.Windows.Forms.Label
    Friend WithEvents lblFechaPago As System.Windows.Forms.Label
    Friend WithEvents txtRenCom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDiasCredito As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFechaPago As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnCartaText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents icFV As DevExpress.Utils.ImageCollection
    Friend WithEvents ribiEchflsa As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup27 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ribpIngreso As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents epProvLab As System.Windows.Forms.ErrorProvider
    Friend WithEvents gbOrdenCom As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMoneda As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtCuenta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTipoCambio As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblDestino As System.Windows.Forms.Label
    Friend WithEvents txtDestino As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLista As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtListaNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gbCliente As System.Windows.Forms.GroupBox
    Friend WithEvents txtClienteNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
