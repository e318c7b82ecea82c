Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' The documents of a book as an editable table: setting BookId reads the header rows that meet
    ''' PredefinedFilter, under the descriptions of the template's header fields; Update writes the
    ''' rows changed.
    ''' </summary>
    Public Class TabularBookXtraUserControl

        Private m_BookId As Integer

        Public Property Book As CLS_BookInfo
        Public Property BookDataset As CLS_BookDataset
        Public Property HeaderFields As CLS_Template_Field_Collection
        Public Property PredefinedFilter As String
        Public Property TemplateId As Integer

        ''' <summary>The book shown; setting it reads its documents.</summary>
        Public Property BookId As Integer
            Get
                Return m_BookId
            End Get
            Set(value As Integer)
                m_BookId = value
                If value > 0 AndAlso Not Me.DesignMode Then LoadBook()
            End Set
        End Property

        Private Sub LoadBook()
            Me.Book = New CLS_Book().GetBook(m_BookId)
            Me.HeaderFields = New CLS_Template(If(Me.TemplateId > 0, Me.TemplateId, Me.Book.TemplateId)).Fields
            Me.BookDataset = New CLS_BookDataset(m_BookId, Me.PredefinedFilter)
            Me.BookGridControl.DataSource = Me.BookDataset.HeaderTable
            For Each Column As DevExpress.XtraGrid.Columns.GridColumn In Me.BookGridView.Columns
                Dim Field As CLS_Template_Fields = Me.HeaderFields.FirstOrDefault(Function(f) String.Equals(f.FieldName, Column.FieldName, StringComparison.OrdinalIgnoreCase))
                If eBook.CLS_DocumentUI.FixedFields.Contains(Column.FieldName, StringComparer.OrdinalIgnoreCase) OrElse (Field IsNot Nothing AndAlso Field.Hide) Then
                    Column.Visible = False
                ElseIf Field IsNot Nothing AndAlso Not String.IsNullOrEmpty(Field.Description) Then
                    Column.Caption = Field.Description
                End If
            Next
        End Sub

        ''' <summary>Writes the rows changed; the number of rows written.</summary>
        Public Shadows Function Update() As Integer
            Me.BookGridView.CloseEditor()
            Me.BookGridView.UpdateCurrentRow()
            Return Me.BookDataset.Update()
        End Function

    End Class

End Namespace
