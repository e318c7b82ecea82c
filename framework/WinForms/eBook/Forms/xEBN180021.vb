Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace LORVAVEX.MINETRA.WinForms.eBOOK.Forms

    ''' <summary>
    ''' The notes of a document of a book: lists the notes written on it (table eBookNotas) and takes a new one;
    ''' SaveNote stores it on the document Num_Doc with the date and the user signed in.
    ''' </summary>
    Public Class xEBN180021
        Inherits DevExpress.XtraEditors.XtraForm

        Public Property Num_Doc As Integer

        Private ReadOnly m_Book As String
        Private ReadOnly m_Data As New CLS_BaseDataObject()
        Private ReadOnly NotesGrid As New DataGridView() With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Friend ReadOnly NoteTextBox As New TextBox() With {.Dock = DockStyle.Bottom, .Multiline = True, .Height = 80, .Name = "NoteTextBox"}

        Public Sub New(ByVal Book As String, ByVal Num_Doc As Integer)
            m_Book = Book
            Me.Num_Doc = Num_Doc
            Me.Text = String.Format("Notas del documento {0} ({1})", Num_Doc, Book)
            Me.Size = New Size(520, 360)
            Me.StartPosition = FormStartPosition.CenterParent
            Dim Buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            Dim CancelButton As New Button() With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Name = "CancelButton"}
            Dim OkButton As New Button() With {.Text = "Grabar", .DialogResult = DialogResult.OK, .Name = "OkButton"}
            Buttons.Controls.AddRange({CancelButton, OkButton})
            Me.Controls.AddRange({NotesGrid, NoteTextBox, Buttons})
            Me.AcceptButton = OkButton
            Me.CancelButton = CancelButton
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            NotesGrid.DataSource = m_Data.ExecuteDatatable("SELECT Fecha, Usuario, Nota FROM eBookNotas WHERE Libro = @p0 AND Num_Doc = @p1 ORDER BY Fecha",
                                                           CLS_BaseDataObject.Params(m_Book, Num_Doc))
        End Sub

        ''' <summary>Stores the note written on the document Num_Doc; nothing when no text was written.</summary>
        Public Sub SaveNote()
            If NoteTextBox.Text.Trim() = String.Empty Then Return
            m_Data.ExecuteNonQuery("INSERT INTO eBookNotas (Libro, Num_Doc, Fecha, Usuario, Nota) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                   CLS_BaseDataObject.Params(m_Book, Num_Doc, Now, If(PROCNASA.[GLOBAL].gUsuario.Login, String.Empty), NoteTextBox.Text.Trim()))
        End Sub

    End Class

End Namespace
