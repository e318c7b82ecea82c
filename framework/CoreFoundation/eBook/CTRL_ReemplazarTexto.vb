Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' Search and replace over the rows ticked in a grid (GridChekMarkSelection): in the column chosen, the text
    ''' searched becomes the replacement (an empty search sets the whole value). Aceptar applies it and raises Acept,
    ''' with itSaveInfo True when some row changed; Cancelar raises Cancel.
    ''' </summary>
    Public Class CTRL_ReemplazarTexto
        Inherits UserControl

        ''' <summary>
        ''' Raised by Aceptar even when no row changed; handlers read itSaveInfo to decide whether
        ''' to save.
        ''' </summary>
        Public Event Acept(ByVal sender As Object, ByVal e As EventArgs)
        Public Event Cancel(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>
        ''' DropDownList lets the user pick only a column that LoadColumns listed, so Apply never
        ''' receives a typed column name.
        ''' </summary>
        Private ReadOnly ColumnComboBox As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly SearchTextBox As New TextBox()
        Private ReadOnly ReplaceTextBox As New TextBox()
        ''' <summary>
        ''' Held as Object and used through late binding (SelectedCount, GetSelectedRow,
        ''' View.GridControl.DataSource), so any selection exposing those members works; a missing
        ''' member fails only at run time.
        ''' </summary>
        Private m_Selection As Object

        ''' <summary>True when the last Aceptar changed some row.</summary>
        Public ReadOnly Property itSaveInfo As Boolean

        ''' <summary>
        ''' The check-mark selection of the grid (GetSelectedRow, SelectedCount) whose rows are changed.
        ''' </summary>
        Public Property GridChekMarkSelection As Object
            Get
                Return m_Selection
            End Get
            Set(ByVal value As Object)
                m_Selection = value
                LoadColumns()
            End Set
        End Property

        Public Sub New()
            ' Label and field rows are 28 pixels apart starting at 6, with labels 3 lower to line
            ' up with the text; after three rows Top is 90, the buttons sit at 94 and the control
            ' is 126 high.
            Dim Top As Integer = 6
            For Each Field As KeyValuePair(Of String, Control) In {New KeyValuePair(Of String, Control)("Campo:", ColumnComboBox),
                                                                  New KeyValuePair(Of String, Control)("Buscar:", SearchTextBox),
                                                                  New KeyValuePair(Of String, Control)("Reemplazar por:", ReplaceTextBox)}
                Controls.Add(New Label() With {.Text = Field.Key, .Left = 6, .Top = Top + 3, .AutoSize = True})
                Field.Value.SetBounds(100, Top, 185, 22)
                Field.Value.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                Controls.Add(Field.Value)
                Top += 28
            Next
            Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 124, .Top = Top + 4, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 208, .Top = Top + 4, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            AddHandler Aceptar.Click, Sub() Apply()
            AddHandler Cancelar.Click, Sub() RaiseEvent Cancel(Me, EventArgs.Empty)
            Controls.AddRange({Aceptar, Cancelar})
            Size = New Drawing.Size(295, Top + 36)
        End Sub

        ''' <summary>
        ''' Empties the search and the replacement.
        ''' </summary>
        Public Sub CleanControls()
            SearchTextBox.Text = String.Empty
            ReplaceTextBox.Text = String.Empty
            ' Only the text boxes and the flag are reset; the column list and the selection are
            ' kept.
            _itSaveInfo = False
        End Sub

        Private Function SelectedRows() As List(Of DataRow)
            Dim Rows As New List(Of DataRow)
            If m_Selection Is Nothing Then Return Rows
            For i As Integer = 0 To CInt(m_Selection.SelectedCount) - 1
                Dim Item As Object = m_Selection.GetSelectedRow(i)
                ' A grid row may come as a DataRowView (bound through a view) or as a DataRow; any
                ' other item is skipped.
                Dim Row As DataRow = If(TypeOf Item Is DataRowView, CType(Item, DataRowView).Row, TryCast(Item, DataRow))
                If Row IsNot Nothing Then Rows.Add(Row)
            Next
            Return Rows
        End Function

        Private Sub LoadColumns()
            ColumnComboBox.Items.Clear()
            ' Columns come from the first ticked row's table; with nothing ticked the grid's data
            ' source is tried instead, and a failure reaching it is swallowed, leaving the list
            ' empty.
            Dim Row = SelectedRows().FirstOrDefault()
            Dim Table As DataTable = If(Row IsNot Nothing, Row.Table, Nothing)
            If Table Is Nothing AndAlso m_Selection IsNot Nothing Then
                Try
                    Table = TryCast(m_Selection.View.GridControl.DataSource, DataTable)
                Catch
                End Try
            End If
            If Table Is Nothing Then Return
            For Each Column As DataColumn In Table.Columns
                ' Only writable String columns are offered, since Apply assigns a String.
                If Column.DataType Is GetType(String) AndAlso Not Column.ReadOnly Then ColumnComboBox.Items.Add(Column.ColumnName)
            Next
            If ColumnComboBox.Items.Count > 0 Then ColumnComboBox.SelectedIndex = 0
        End Sub

        Private Sub Apply()
            _itSaveInfo = False
            ' An empty list (no table found when the selection was set) is retried here, when rows
            ' may have been ticked since.
            If ColumnComboBox.Items.Count = 0 Then LoadColumns()
            Dim Column As String = CStr(ColumnComboBox.SelectedItem)
            If Not String.IsNullOrEmpty(Column) Then
                For Each Row In SelectedRows()
                    If Not Row.Table.Columns.Contains(Column) Then Continue For
                    ' DBNull is read as empty text, so an empty search with an empty replacement
                    ' leaves a null cell as it is.
                    Dim Value As String = If(IsDBNull(Row(Column)), String.Empty, CStr(Row(Column)))
                    ' String.Replace rejects an empty search string, hence the branch that sets
                    ' the whole value; otherwise the ordinal, case-sensitive replace turns
                    ' "ABC-01", searching "-" for "/", into "ABC/01".
                    Dim NewValue As String = If(SearchTextBox.Text = String.Empty, ReplaceTextBox.Text, Value.Replace(SearchTextBox.Text, ReplaceTextBox.Text))
                    ' Unchanged rows are not assigned, so they keep their row state and itSaveInfo
                    ' turns True only on a real change.
                    If NewValue <> Value Then
                        Row(Column) = NewValue
                        _itSaveInfo = True
                    End If
                Next
            End If
            RaiseEvent Acept(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
