Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace LORVAVEX.MINETRA.WinForms.Common

    ''' <summary>
    ''' Check-mark column that selects rows of a GridView: the view gets a first column of check
    ''' boxes ("Seleccionar"); ticking a box selects the row, and the screens read the rows ticked,
    ''' in the order they were ticked, through SelectedCount and GetSelectedRow.
    ''' </summary>
    Public Class GridCheckMarksSelection

        Protected ReadOnly Selection As New ArrayList()
        Private WithEvents m_View As GridView
        Private m_Column As GridColumn

        Public Sub New()
        End Sub

        Public Sub New(ByVal View As GridView)
            Me.View = View
        End Sub

        ''' <summary>Attaches to the main view of the grid.</summary>
        Public Sub New(ByVal Grid As GridControl)
            Me.View = TryCast(Grid.MainView, GridView)
        End Sub

        Public Property View As GridView
            Get
                Return m_View
            End Get
            Set(value As GridView)
                If m_View Is value Then Return
                Detach()
                m_View = value
                If m_View IsNot Nothing Then Attach()
            End Set
        End Property

        Public ReadOnly Property CheckMarkColumn As GridColumn
            Get
                Return m_Column
            End Get
        End Property

        Public ReadOnly Property SelectedCount As Integer
            Get
                Return Selection.Count
            End Get
        End Property

        ''' <summary>The row object (DataRowView for a DataTable source) ticked in position Index.</summary>
        Public Function GetSelectedRow(ByVal Index As Integer) As Object
            Return Selection(Index)
        End Function

        Public Function IsRowSelected(ByVal RowHandle As Integer) As Boolean
            Dim Row As Object = m_View.GetRow(RowHandle)
            Return Row IsNot Nothing AndAlso Selection.Contains(Row)
        End Function

        Public ReadOnly Property IsSelectedAll As Boolean
            Get
                Return m_View IsNot Nothing AndAlso m_View.DataRowCount > 0 AndAlso Selection.Count = m_View.DataRowCount
            End Get
        End Property

        Public Sub SelectRow(ByVal RowHandle As Integer, ByVal [Select] As Boolean)
            If SetSelected(m_View.GetRow(RowHandle), [Select]) Then m_View.SetRowCellValue(RowHandle, m_Column, [Select])
        End Sub

        Public Sub SelectAll()
            For RowHandle As Integer = 0 To m_View.DataRowCount - 1
                SelectRow(RowHandle, True)
            Next
        End Sub

        Public Sub ClearSelection()
            If m_View Is Nothing Then
                Selection.Clear()
                Return
            End If
            For RowHandle As Integer = 0 To m_View.DataRowCount - 1
                SelectRow(RowHandle, False)
            Next
            Selection.Clear()
        End Sub

        ''' <summary>Adds or removes the row; True when that changed the selection.</summary>
        Private Function SetSelected(ByVal Row As Object, ByVal [Select] As Boolean) As Boolean
            If Row Is Nothing OrElse Selection.Contains(Row) = [Select] Then Return False
            If [Select] Then Selection.Add(Row) Else Selection.Remove(Row)
            Return True
        End Function

        Private Sub Attach()
            Dim Edit As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            m_View.GridControl?.RepositoryItems.Add(Edit)
            m_Column = CreateCheckMarkColumn()
            With m_Column
                .FieldName = "CheckMarkSelection"
                .Caption = "Seleccionar"
                .Name = "CheckMarkSelection"
                .UnboundType = DevExpress.Data.UnboundColumnType.Boolean
                .ColumnEdit = Edit
                .Width = 40
                .Visible = True
            End With
            m_View.Columns.Add(m_Column)
            m_Column.VisibleIndex = 0
            m_Column.OptionsColumn.AllowEdit = True
        End Sub

        Protected Overridable Function CreateCheckMarkColumn() As GridColumn
            Return New GridColumn()
        End Function

        Private Sub Detach()
            If m_View IsNot Nothing AndAlso m_Column IsNot Nothing Then m_View.Columns.Remove(m_Column)
            m_Column = Nothing
            Selection.Clear()
        End Sub

        ''' <summary>
        ''' On a view that edits nothing the check column takes no ticks: a click on it selects or
        ''' unselects its row.
        ''' </summary>
        Private Sub View_RowCellClick(ByVal sender As Object, ByVal e As RowCellClickEventArgs) Handles m_View.RowCellClick
            If e.Column Is m_Column AndAlso e.RowHandle >= 0 AndAlso (Not m_View.OptionsBehavior.Editable OrElse m_View.OptionsBehavior.ReadOnly) Then
                SelectRow(e.RowHandle, Not IsRowSelected(e.RowHandle))
            End If
        End Sub

        ''' <summary>A tick or untick in the check column selects or unselects its row.</summary>
        Private Sub View_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles m_View.CellValueChanged
            If e.Column Is m_Column Then SetSelected(m_View.GetRow(e.RowHandle), CBool(If(e.Value, False)))
        End Sub

    End Class

    ''' <summary>The same check-mark column on a banded view.</summary>
    Public Class GridBandedCheckMarksSelection
        Inherits GridCheckMarksSelection

        Public Sub New(ByVal View As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView)
            MyBase.New(View)
            ' A banded view shows the columns of its bands: the check marks go in the first band.
            If View.Bands.Count > 0 Then View.Bands(0).Columns.Add(DirectCast(Me.CheckMarkColumn, DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn))
        End Sub

        Protected Overrides Function CreateCheckMarkColumn() As GridColumn
            Return New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        End Function

    End Class

End Namespace
