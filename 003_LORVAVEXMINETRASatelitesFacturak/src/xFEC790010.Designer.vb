Imports LORVAVEX.MINETRA.WinForms.eBookChild
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls
Imports LORVAVEX.MINETRA.WinForms
Imports DevExpress.XtraGrid.Views.WinExplorer
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.WinForms.eBook.Controls
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC790010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WizardControl1 As DevExpress.XtraWizard.WizardControl
    Private WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Private WizardPage1 As DevExpress.XtraWizard.WizardPage
    Private GroupControl1 As DevExpress.XtraEditors.GroupControl
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControl2 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControl3 As DevExpress.XtraLayout.LayoutControlItem
    Private TextEdit1 As DevExpress.XtraEditors.TextEdit
    Private SimpleLabelItem1 As DevExpress.XtraEditors.LabelControl
    Private CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Private ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Private SimpleLabelItem2 As DevExpress.XtraLayout.SimpleLabelItem
    Private GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private xTC As DevExpress.XtraGrid.Columns.GridColumn
    Private xNum As DevExpress.XtraGrid.Columns.GridColumn
    Private xVigente As DevExpress.XtraGrid.Columns.GridColumn
    Private SerieRI As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private xIniciar_Serie As DevExpress.XtraGrid.Columns.GridColumn
    Private FechaRI As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Private xEliminar_Serie As DevExpress.XtraGrid.Columns.GridColumn
    Private BookHeaderXtraUserControl1 As BookHeaderXtraUserControl
    Private DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Private EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private WizardPage4 As DevExpress.XtraWizard.WizardPage
    Private GroupControl2 As DevExpress.XtraEditors.GroupControl
    Private LayoutControl4 As DevExpress.XtraLayout.LayoutControl
    Private CheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Private ComboBoxEdit2 As DevExpress.XtraEditors.ComboBoxEdit
    Private TextEdit2 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Private LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Private WizardPage5 As DevExpress.XtraWizard.WizardPage
    Private EmptySpaceItem11 As DevExpress.XtraLayout.EmptySpaceItem
    Private EmptySpaceItem13 As DevExpress.XtraLayout.EmptySpaceItem
    Private xiAgregarCertificado As DevExpress.XtraEditors.SimpleButton
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private xCertificados1 As xCertificados
    Private WizardPage6 As DevExpress.XtraWizard.WizardPage
    Private AgregarCertificados1 As Controls.xCertificados
    Private xiAgregarCertificado2 As DevExpress.XtraEditors.SimpleButton
    Private WizardPage3 As DevExpress.XtraWizard.WizardPage
    Private WizardPage7 As DevExpress.XtraWizard.WizardPage
    Private xiAgregarFolio As DevExpress.XtraEditors.SimpleButton
    Private xFolios1 As xFolios
    Private AgregarSerie_Folios1 As AgregarSerie_Folios
    Private LinkLabel1 As LinkLabel
    Private LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WizardPage2 As DevExpress.XtraWizard.WizardPage
    Private xFolios2 As xFolios
    Private SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private xFinalizar_ As DevExpress.XtraWizard.WizardPage
    Private WizardPage8 As DevExpress.XtraWizard.WizardPage
    Private PanelControl1 As DevExpress.XtraEditors.PanelControl
    Private TextEdit3 As DevExpress.XtraEditors.TextEdit
    Private TextEdit4 As DevExpress.XtraEditors.TextEdit
    Private TextEdit5 As DevExpress.XtraEditors.TextEdit
    Private LabelControl2 As DevExpress.XtraEditors.LabelControl
    Private LabelControl3 As DevExpress.XtraEditors.LabelControl
    Private LabelControl4 As DevExpress.XtraEditors.LabelControl
    Private xiAgregarSerie As DevExpress.XtraEditors.SimpleButton
    Private SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Private PanelControl2 As DevExpress.XtraEditors.PanelControl
    Private GridControl2 As DevExpress.XtraGrid.GridControl
    Private GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Private GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemProgressBar1 As New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Private GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
End Class
