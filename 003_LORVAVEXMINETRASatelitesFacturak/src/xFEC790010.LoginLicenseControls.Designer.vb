Partial Class xFEC790010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents ndUsuario As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lfcLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lciUsuario As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lciContraseña As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents wpWelcome As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lciClaveMasterPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents esiBotones As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents esiBotonLogin As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents esiBotonPST As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ilApp As DevExpress.Utils.ImageCollection
    Friend WithEvents xcBuzonVentas As LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls.xCertificados
    Friend WithEvents wpLicenciaActiva As DevExpress.XtraWizard.WizardPage
    Friend WithEvents acLicencia As Controls.xCertificados
    Friend WithEvents esiBotonBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents wpFolios As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wpConfiguracionRapida As DevExpress.XtraWizard.WizardPage
    Friend WithEvents esbComprarFolios As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents xcFolios As Controls.xFolios
    Friend WithEvents afsAgregarSerie As Controls.AgregarSerie_Folios
    Friend WithEvents lklUsuariosNuevos As System.Windows.Forms.LinkLabel
    Friend WithEvents lcHorizonta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents wpSesioniniciada As DevExpress.XtraWizard.WizardPage
    Friend WithEvents xcContraseña As Controls.xFolios
    Friend WithEvents esbConfCorreo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents wpFinal As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wpLicencia As DevExpress.XtraWizard.WizardPage
    Friend WithEvents scrollLicencia As DevExpress.XtraEditors.PanelControl
    Friend WithEvents eContraseña As DevExpress.XtraEditors.TextEdit
    Friend WithEvents eUsuario As DevExpress.XtraEditors.TextEdit
    Friend WithEvents eClaveLicencia As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lContraseña As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lUsuario As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lcOrLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents bAceptarLicencia As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bCancelarLicencia As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pcAyudas As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grdExplorarAyudas As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvExplorarAyudas As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcAyudaTexto As DevExpress.XtraGrid.Columns.GridColumn
End Class
