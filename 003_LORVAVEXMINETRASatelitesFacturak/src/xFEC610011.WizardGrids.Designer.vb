Partial Class xFEC610011
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Friend WithEvents ResultsLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ResultsGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents ResultsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ResultsColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultsColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultsColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultsColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultsHyperLinkEdit As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents ResultsLayoutItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ResultsEmptySpace As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents StepWizardPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents StepLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents StepGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents StepGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents StepLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents StepGridLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StepColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents StepComboLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StepButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents StepButton1LayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StepEmptySpace As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents StepButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents StepButton2LayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StepColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents StepColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents StepColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StepCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
