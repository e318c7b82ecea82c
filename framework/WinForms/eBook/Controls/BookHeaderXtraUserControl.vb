Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms.eBook.Controls

    ''' <summary>
    ''' The header of one document of a book inside a screen: LoadControls builds the editors of the
    ''' template's header fields on the first row of BookDataset.HeaderTable, DataIsValid checks the
    ''' required ones, and Save writes the row (a new document when it has no number yet).
    ''' </summary>
    Public Class BookHeaderXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

        Private ReadOnly HeaderPanel As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .AutoScroll = True}

        Public Sub New()
            Me.Controls.Add(Me.HeaderPanel)
        End Sub

        Public Property BookId As Integer
        Public Property Book As CLS_BookInfo
        Public Property BookDataset As CLS_BookDataset
        Public Property BookBindingSource As BindingSource
        Public Property TemplateId As Integer
        Public Property Fields As CLS_Template_Field_Collection
        Public Property PredefinedFilter As String = String.Empty
        Public Property ProgramMessageStaticBarItem As DevExpress.XtraBars.BarStaticItem
        Public Property objDocumentUI As CLS_DocumentUI
        Public Property ComplementaryTemplateControls As List(Of Control)
        Public Property Pages As List(Of Control)
        Public Property frmNotes As Form

        ''' <summary>Builds the editors of the header fields of the book's template on BookDataset.</summary>
        Public Sub LoadControls()
            Me.Book = New CLS_Book().GetBook(Me.BookId)
            If Me.Book Is Nothing Then Throw New Exception(String.Format("No existe el libro {0}.", Me.BookId))
            Me.Fields = New CLS_Template(If(Me.TemplateId > 0, Me.TemplateId, Me.Book.TemplateId)).Fields
            Me.HeaderPanel.SuspendLayout()
            Me.HeaderPanel.Controls.Clear()
            Me.objDocumentUI = New CLS_DocumentUI(Me.BookDataset.HeaderTable, Me.HeaderPanel, Me.Fields)
            Me.objDocumentUI.SetDocumentNumber(Me.BookDataset.HeaderTable)
            Me.HeaderPanel.ResumeLayout()
        End Sub

        ''' <summary>True when every required header field has a value (a header with no book loaded has none missing).</summary>
        Public ReadOnly Property DataIsValid As Boolean
            Get
                Dim Valid As Boolean = Me.objDocumentUI Is Nothing OrElse Me.objDocumentUI.DataIsValid()
                If Not Valid AndAlso Me.ProgramMessageStaticBarItem IsNot Nothing Then Me.ProgramMessageStaticBarItem.Caption = "Faltan datos obligatorios del documento."
                Return Valid
            End Get
        End Property

        ''' <summary>Writes the header row: its changes, or a new document of the book when it has no number.</summary>
        Public Sub Save()
            Me.BindingContext(Me.BookDataset.HeaderTable).EndCurrentEdit()
            Dim Row As DataRow = Me.BookDataset.HeaderTable.Rows(0)
            If Me.objDocumentUI.DocumentNumber > 0 Then
                Me.BookDataset.Update()
                Return
            End If
            Dim Document As New CLS_Book_Document(Me.Book)
            Document.SetNumDocto(0)
            Dim NewRow As DataRow = Document.dtEnc.NewRow()
            For Each Column As DataColumn In Document.dtEnc.Columns
                If Row.Table.Columns.Contains(Column.ColumnName) Then NewRow(Column) = Row(Column.ColumnName)
            Next
            Document.dtEnc.Rows.Add(NewRow)
            Dim Number As Integer = Document.Save()
            Row("NUM_DOC") = Number
            Me.BookDataset.HeaderTable.AcceptChanges()
            Me.objDocumentUI.DocumentNumber = Number
        End Sub

    End Class

End Namespace
