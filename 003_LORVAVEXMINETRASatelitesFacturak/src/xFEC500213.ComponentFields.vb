' Declares, as part of a DevExpress XtraForm, the grid columns, repository editors, bar items, a
' progress control and report objects as WithEvents fields, so the class's handlers can bind to
' their events with Handles clauses. It also exposes a string property, FieldOperation, kept in a
' private backing field.
Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one moves any Handles
    ''' bindings to the new object and detaches them from the old one, so a replaced control keeps
    ''' its handlers.
    ''' </summary>
    Friend WithEvents P As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Q As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents R As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents S As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents T As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents U As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents V As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents W As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents X As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Y As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Z As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents aa As DevExpress.XtraBars.Bar
    Friend WithEvents ba As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ca As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents da As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ea As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents fa As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ga As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents ha As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ia As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ja As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents ka As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents la As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents ma As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents na As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents oa As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents pa As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents qa As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents ra As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents sa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ta As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ua As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents va As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Both accessors pass the value straight through with no check or conversion, so null, empty
    ''' or any other string is stored and returned as given.
    ''' </summary>
    Public Property [FieldOperation] As [String]
        Get
            Return Me.fieldOperationValue
        End Get
        Set(value As [String])
            Me.fieldOperationValue = value
        End Set
    End Property
    ''' <summary>
    ''' Has no initializer, so FieldOperation returns Nothing until a value is assigned.
    ''' </summary>
    Private fieldOperationValue As [String]
End Class
