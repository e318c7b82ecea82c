Partial Class xFEC790010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents mpWizardControl As DevExpress.XtraWizard.WizardControl
    Friend WithEvents welcomeWizardPage2 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents mpCertificadoValeWP As DevExpress.XtraWizard.WizardPage
    Friend WithEvents completionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents mpCertificadoFacturaGB As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents mpCertPasswordONT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents mpCert_HabilitarFacturasChk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents mpCert_NumeroCertificadoTXT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Grid As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CERTIFICADO As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FECHAINI_VIG As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FECHAFIN_VIG As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CERTPDS As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents CERTIFIC_SERIE_TIMBRE As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ARCHIVO_LLAVEPEM As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents ARCHIVO_CERPEM_SINPASS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents mpHeaderUC As LORVAVEX.MINETRA.WinForms.eBook.Controls.BookHeaderXtraUserControl
    Friend WithEvents mpDefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents OFD_LlavePEM As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OFD_Cert_PEM As System.Windows.Forms.OpenFileDialog
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents mpCFD33_Validar_ONT_Certificado_GP As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem9 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents mpAvisosWP As DevExpress.XtraWizard.WizardPage
    Friend WithEvents mpAvisosGB As DevExpress.XtraEditors.GroupControl
    Friend WithEvents mpAvisos_CHK_NET As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents mpAvisos_CHK_NET_UpdatePolicy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents mpAvisos_CHK_NET_Vendor As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents mpAvisos_CHK_NET_Feedback_Email As DevExpress.XtraEditors.TextEdit
End Class
