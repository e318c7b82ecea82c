Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' Book document screen: shows one document of a book (its header fields and its detail rows)
    ''' through the CoreFoundation book classes, lets the user edit and save it, and moves to the
    ''' previous or next document unless it was opened on one document only. Document number 0 opens
    ''' a new document, whose header takes the ParameterValues of the fields of the same name.
    ''' </summary>
    Public Class xEBC110014

        Public Property BookId As Integer
        Public Property DocumentNumber As Integer
        Public Property OnlyOneDocument As Boolean
        Public Property TemplateId As Integer
        Public Property UrlDocumentation As String = String.Empty

        ''' <summary>Values for header fields of a new document, keyed by the field name in upper case.</summary>
        Public ReadOnly Property ParameterValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The document shown.</summary>
        Protected Friend BookDataset As CLS_Book_Document

        ''' <summary>The header editors of the document shown.</summary>
        Protected Friend objDocumentUI As CLS_DocumentUI

        Protected Friend Book As CLS_BookInfo

        ''' <summary>The template whose header fields the screen shows (the book's own when TemplateId is 0).</summary>
        Protected Friend Template As CLS_Template

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub xEBC110014_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Try
                Me.Book = New CLS_Book().GetBook(Me.BookId)
                If Me.Book Is Nothing Then
                    MessageBox.Show(String.Format("No existe el book {0}.", Me.BookId), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    Return
                End If
                Me.Text = If(String.IsNullOrEmpty(Me.Book.Description), Me.Book.Name, Me.Book.Description)
                Me.Template = New CLS_Template(If(Me.TemplateId > 0, Me.TemplateId, Me.Book.TemplateId))
                Me.PreviousBarButtonItem.Visibility = If(Me.OnlyOneDocument, DevExpress.XtraBars.BarItemVisibility.Never, DevExpress.XtraBars.BarItemVisibility.Always)
                Me.NextBarButtonItem.Visibility = Me.PreviousBarButtonItem.Visibility
                LoadDocument(Me.DocumentNumber)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>Reads the document Number of the book and builds its editors.</summary>
        Protected Sub LoadDocument(ByVal Number As Integer)
            Me.BookDataset = New CLS_Book_Document(Me.Book)
            Me.BookDataset.SetNumDocto(Number)
            Me.DocumentNumber = If(Me.BookDataset.dtEnc.Rows.Count = 0, 0, Number)
            If Me.DocumentNumber = 0 Then
                Dim NewRow As DataRow = Me.BookDataset.dtEnc.NewRow()
                For Each Column As DataColumn In Me.BookDataset.dtEnc.Columns
                    If Me.ParameterValues.ContainsKey(Column.ColumnName) Then NewRow(Column) = Me.ParameterValues(Column.ColumnName)
                Next
                Me.BookDataset.dtEnc.Rows.Add(NewRow)
            End If
            CreateControls()
            Me.DocumentBarStaticItem.Caption = If(Me.DocumentNumber > 0, String.Format("Documento {0}", Me.DocumentNumber), "Documento nuevo")
        End Sub

        ''' <summary>Builds the header editors and binds the detail grid; screens add their own controls after it.</summary>
        Protected Overridable Sub CreateControls()
            Me.HeaderPanel.SuspendLayout()
            Me.HeaderPanel.Controls.Clear()
            Me.objDocumentUI = New CLS_DocumentUI(Me.BookDataset.dtEnc, Me.HeaderPanel, Me.Template.Fields)
            Me.HeaderPanel.ResumeLayout()
            Me.DetailGridControl.DataSource = Me.BookDataset.dtDet
            For Each Fixed As String In CLS_DocumentUI.FixedFields
                Dim Column = Me.DetailGridView.Columns.ColumnByFieldName(Fixed)
                If Column IsNot Nothing Then Column.Visible = False
            Next
        End Sub

        Private Sub SaveBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
            If Not bEnableEvents Then Return
            Try
                bEnableEvents = False
                Me.Validate()
                ' A numeric field whose text is not a number is refused, as the save's other errors are shown.
                For Each Numero In Me.HeaderPanel.Controls.OfType(Of CTRL_NUMERO)().Where(Function(n) n.txtField.Text.Trim() <> "" AndAlso Not IsNumeric(n.txtField.Text))
                    Numero.txtField.Focus()
                    Throw New Exception(String.Format("{0}: ""{1}"" no es un número.", Numero.lblField.Text, Numero.txtField.Text))
                Next
                Me.BindingContext(Me.BookDataset.dtEnc).EndCurrentEdit()
                Me.DetailGridView.UpdateCurrentRow()
                ' The numbers left empty are written as 0, as a copy of the document holds them.
                Me.BookDataset.SetEmptyNumbersToZero()
                ' A document read is updated; a new one is written with the book's next number.
                If Me.DocumentNumber > 0 Then
                    Me.BookDataset.Update()
                Else
                    Me.DocumentNumber = Me.BookDataset.Save()
                End If
                LoadDocument(Me.DocumentNumber)
                SetProgramMessage("Documento guardado.")
                ' A screen opened on one document closes once it is saved.
                If Me.OnlyOneDocument Then Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                bEnableEvents = True
            End Try
        End Sub

        Private Sub PreviousBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviousBarButtonItem.ItemClick
            If Me.DocumentNumber > 1 Then LoadDocument(Me.DocumentNumber - 1)
        End Sub

        Private Sub NextBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NextBarButtonItem.ItemClick
            If Me.DocumentNumber > 0 Then LoadDocument(Me.DocumentNumber + 1)
        End Sub

        Private Sub CloseBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
            Me.Close()
        End Sub

    End Class

End Namespace
