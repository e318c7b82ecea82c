Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common

Namespace Forms

    ''' <summary>
    ''' Replacement of a header field of the documents checked in the fixed-invoice screens (xRALVONEX, xFEC840011):
    ''' the field (a column of the grid) and its new text are written to each checked document of the fixed-invoice
    ''' book; itSaveInfo tells whether it was written, and Acept or Cancel tell the screen.
    ''' </summary>
    Public Class CTRL_ReemplazarTexto

        ''' <summary>
        ''' Backing store for GridChekMarkSelection; the property setter also rebuilds the field
        ''' combo whenever it is assigned.
        ''' </summary>
        Private m_GridChekMarkSelection As GridCheckMarksSelection

        Public Event Acept As EventHandler
        Public Event Cancel As EventHandler

        ''' <summary>Book of the checked documents.</summary>
        Public Property BookName As String = BusinessLayer.CLS_FacturasFijasBAL.BookName

        ''' <summary>True after the text was written to the checked documents.</summary>
        Public Property itSaveInfo As Boolean

        ''' <summary>
        ''' Assigning a selection fills the field combo with every column of its view that has a
        ''' field name, except the check-mark column, so only data fields can be chosen; assigning
        ''' Nothing, or a selection without a view, leaves the combo empty.
        ''' </summary>
        Public Property GridChekMarkSelection As GridCheckMarksSelection
            Get
                Return m_GridChekMarkSelection
            End Get
            Set(ByVal value As GridCheckMarksSelection)
                m_GridChekMarkSelection = value
                ' Cleared first so that fields from a previously assigned view do not remain in
                ' the list.
                CampoComboBoxEdit.Properties.Items.Clear()
                If value IsNot Nothing AndAlso value.View IsNot Nothing Then
                    For Each Column As DevExpress.XtraGrid.Columns.GridColumn In value.View.Columns
                        If Not String.IsNullOrEmpty(Column.FieldName) AndAlso Column IsNot value.CheckMarkColumn Then CampoComboBoxEdit.Properties.Items.Add(Column.FieldName)
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Resets the field, the text and the saved flag so the control can be reused for another
        ''' replacement.
        ''' </summary>
        Public Sub CleanControls()
            CampoComboBoxEdit.Text = String.Empty
            TextoTextEdit.Text = String.Empty
            itSaveInfo = False
        End Sub

        Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
            ' Reset up front so that a rejected or failed run never reports an earlier success.
            itSaveInfo = False
            ' With no selection, no checked rows or no chosen field, only a notice is shown and
            ' neither event is raised.
            If GridChekMarkSelection Is Nothing OrElse GridChekMarkSelection.SelectedCount = 0 OrElse String.IsNullOrEmpty(CampoComboBoxEdit.Text) Then
                MessageBox.Show("Seleccione los documentos y el campo a reemplazar.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Try
                Cursor = Cursors.WaitCursor
                ' One document object of the book is reused for every checked row; SetNumDocto
                ' switches it to the document whose number is in that row's NumDocto column.
                Dim Document As New CLS_Book_Document(New CLS_Book().GetBook(BookName))
                For Index As Integer = 0 To GridChekMarkSelection.SelectedCount - 1
                    Dim Row As DataRowView = CType(GridChekMarkSelection.GetSelectedRow(Index), DataRowView)
                    Document.SetNumDocto(CInt(Row("NumDocto")))
                    ' A document with no header row, or whose header lacks the chosen column, is
                    ' skipped without notice; the grid row changes only after Save, so the grid
                    ' mirrors what was stored.
                    If Document.dtEnc.Rows.Count > 0 AndAlso Document.dtEnc.Columns.Contains(CampoComboBoxEdit.Text) Then
                        Document.dtEnc.Rows(0)(CampoComboBoxEdit.Text) = TextoTextEdit.Text
                        Document.Save()
                        Row(CampoComboBoxEdit.Text) = TextoTextEdit.Text
                    End If
                Next
                ' This is reached only when no exception occurred. An exception midway leaves the
                ' earlier documents saved, but itSaveInfo stays False and Acept is not raised.
                itSaveInfo = True
                RaiseEvent Acept(Me, EventArgs.Empty)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' The cursor is restored on failure as well as on success.
                Cursor = Cursors.Default
            End Try
        End Sub

        Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
            itSaveInfo = False
            RaiseEvent Cancel(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
