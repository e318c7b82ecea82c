Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>
    ''' Small dialogs that ask the user for one value: a date or a text, under a message.
    ''' </summary>
    Public Class CLS_OpenCommonDialogs

        ''' <summary>Asks for a date; returns it, or Nothing when the user cancels.</summary>
        Public Shared Function PerformDateParameterDialog(ByVal Message As String, ByVal Title As String) As Object
            Dim Editor As New DevExpress.XtraEditors.DateEdit() With {.EditValue = Date.Today}
            If AskValue(Message, Title, Editor) Then Return Editor.EditValue
            Return Nothing
        End Function

        ''' <summary>
        ''' Asks for a text of at most MaxLength characters (no limit when 0), starting at DefaultValue;
        ''' returns it, or an empty text when the user cancels.
        ''' </summary>
        Public Shared Function PerformTextParameterDialog(ByVal Message As String, ByVal Title As String, ByVal MaxLength As Integer, ByVal DefaultValue As String) As String
            Dim Editor As New DevExpress.XtraEditors.TextEdit() With {.Text = If(DefaultValue, String.Empty)}
            Editor.Properties.MaxLength = MaxLength
            If AskValue(Message, Title, Editor) Then Return Editor.Text
            Return String.Empty
        End Function

        Private Shared Function AskValue(ByVal Message As String, ByVal Title As String, ByVal Editor As Control) As Boolean
            Using Dialog As New DevExpress.XtraEditors.XtraForm() With {.Text = Title, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(360, 110)}
                Dim Prompt As New DevExpress.XtraEditors.LabelControl() With {.Text = Message, .Location = New Point(12, 12), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None, .Size = New Size(336, 30)}
                Editor.Location = New Point(12, 46)
                Editor.Size = New Size(336, 20)
                Dim Accept As New DevExpress.XtraEditors.SimpleButton() With {.Text = "Aceptar", .DialogResult = DialogResult.OK, .Location = New Point(192, 78), .Size = New Size(75, 23)}
                Dim Cancel As New DevExpress.XtraEditors.SimpleButton() With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(273, 78), .Size = New Size(75, 23)}
                Dialog.Controls.AddRange(New Control() {Prompt, Editor, Accept, Cancel})
                Dialog.AcceptButton = Accept
                Dialog.CancelButton = Cancel
                Return Dialog.ShowDialog() = DialogResult.OK
            End Using
        End Function

    End Class

End Namespace
