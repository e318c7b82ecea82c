Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Writes one value into a header field of several documents of a book: the documents of
    ''' IdFactura ("12,15,20") of the book IDFacturaFija.
    ''' </summary>
    Public Class frmGrabaCampo

        ''' <summary>The numbers of the documents, separated by commas.</summary>
        Public Property IdFactura As String = String.Empty

        ''' <summary>The book of the documents.</summary>
        Public Property IDFacturaFija As Integer

        Private m_Book As CLS_BookInfo

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub frmGrabaCampo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            m_Book = New CLS_Book().GetBook(Me.IDFacturaFija)
            If m_Book Is Nothing Then Return
            For Each Field In New CLS_Template(m_Book.TemplateId).Fields.Where(Function(f) f.SectionType = "E"c AndAlso Not f.Read_Only)
                Me.FieldComboBoxEdit.Properties.Items.Add(Field.FieldName)
            Next
        End Sub

        ''' <summary>Writes the value into the field chosen of every document; the number of documents written.</summary>
        Private Function WriteField(ByVal FieldName As String, ByVal Value As Object) As Integer
            Dim Written As Integer = 0
            For Each Number In Me.IdFactura.Split(","c).Select(Function(n) n.Trim()).Where(Function(n) IsNumeric(n))
                Dim Document As New CLS_Book_Document(m_Book)
                Document.SetNumDocto(CInt(Number))
                If Document.dtEnc.Rows.Count = 0 Then Continue For
                Document.dtEnc.Rows(0)(FieldName) = If(Value, DBNull.Value)
                Document.Update()
                Written += 1
            Next
            Return Written
        End Function

        Private Sub SaveSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveSimpleButton.Click
            If String.IsNullOrEmpty(Me.FieldComboBoxEdit.Text) Then
                MessageBox.Show("Seleccione el campo a grabar.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Try
                Me.Cursor = Cursors.WaitCursor
                WriteField(Me.FieldComboBoxEdit.Text, If(Me.ValueTextEdit.Text = String.Empty, Nothing, Me.ValueTextEdit.Text))
                Me.DialogResult = DialogResult.OK
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Sub

    End Class

End Namespace
