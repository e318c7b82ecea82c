Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports LORVAVEX.MINETRA.WinForms

Namespace Forms
Partial Public Class xRALVONEX

    Inherits eBookGeneralRibbonForm

    Friend WithEvents GridControl1 As GridControl
    Friend WithEvents RepositoryItemComboBox1 As RepositoryItemComboBox
    Friend WithEvents RibbonPage1 As Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As Ribbon.RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItem1 As BarButtonItem
    Friend WithEvents BarButtonItem2 As BarButtonItem
    Friend WithEvents BarButtonItem3 As BarButtonItem
    Friend WithEvents BandedGridView1 As BandedGridView
    Friend WithEvents BandedGridColumn1 As BandedGridColumn
    Friend WithEvents BandedGridColumn2 As BandedGridColumn
    Friend WithEvents BandedGridColumn3 As BandedGridColumn
    Friend WithEvents BandedGridColumn4 As BandedGridColumn
    Friend WithEvents BandedGridColumn5 As BandedGridColumn
    Friend WithEvents BandedGridColumn6 As BandedGridColumn
    Friend WithEvents BandedGridColumn7 As BandedGridColumn
    Friend WithEvents BandedGridColumn8 As BandedGridColumn
    Friend WithEvents BandedGridColumn9 As BandedGridColumn
    Friend WithEvents BarButtonItem4 As BarButtonItem
    Friend WithEvents RepositoryItemLookUpEdit1 As RepositoryItemLookUpEdit
    Friend WithEvents BarButtonItem5 As BarButtonItem
    Friend WithEvents BarButtonItem6 As BarButtonItem
    Friend WithEvents BarButtonItem7 As BarButtonItem
    Friend WithEvents BarButtonItem8 As BarButtonItem
    Friend WithEvents RibbonPageGroup2 As Ribbon.RibbonPageGroup
    Friend WithEvents BandedGridColumn10 As BandedGridColumn
    Friend WithEvents BandedGridColumn11 As BandedGridColumn
    Friend WithEvents RepositoryItemMemoExEdit1 As RepositoryItemMemoExEdit
    Friend WithEvents RepositoryItemMRUEdit1 As RepositoryItemMRUEdit
    Friend WithEvents RibbonPageGroup3 As Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem9 As BarButtonItem
    Friend WithEvents BarEditItem1 As BarEditItem
    Friend WithEvents RepositoryItemDateEdit1 As RepositoryItemDateEdit
    Friend WithEvents BarEditItem2 As BarEditItem

End Class
End Namespace
