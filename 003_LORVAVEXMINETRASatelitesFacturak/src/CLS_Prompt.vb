''' <summary>
''' Builds a modal text-input dialog entirely in code and shows it. The dialog has a label, a text
''' box prefilled from value, and OK/Cancelar buttons whose DialogResult closes the form.
''' AcceptButton and CancelButton map Enter and Esc to those two buttons. After the auto-sized label
''' is added, the width becomes the label's right edge plus 10 but never less than 300; a label
''' ending at 420 gives 430. The text box content is copied back into value whichever button closed
''' the form, so callers must check the returned result.
''' </summary>
Public Class CLS_Prompt
    Public Shared Function Show(title As String, promptText As String, ByRef value As String) As DialogResult
        Dim promptForm As New Form()
        Dim promptLabel As New Label()
        Dim inputBox As New TextBox()
        Dim buttonOk As New Button()
        Dim buttonCancel As New Button()

        promptForm.Text = title
        promptLabel.Text = promptText
        inputBox.Text = value

        buttonOk.Text = "OK"
        buttonCancel.Text = "Cancelar"
        buttonOk.DialogResult = DialogResult.OK
        buttonCancel.DialogResult = DialogResult.Cancel

        promptLabel.SetBounds(9, 20, 372, 13)
        inputBox.SetBounds(12, 36, 372, 20)
        buttonOk.SetBounds(228, 72, 75, 23)
        buttonCancel.SetBounds(309, 72, 75, 23)

        promptLabel.AutoSize = True
        inputBox.Anchor = inputBox.Anchor Or AnchorStyles.Right
        buttonOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        buttonCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

        promptForm.ClientSize = New Size(396, 107)
        promptForm.Controls.AddRange(New Control() {promptLabel, inputBox, buttonOk, buttonCancel})
        promptForm.ClientSize = New Size(Math.Max(300, promptLabel.Right + 10), promptForm.ClientSize.Height)
        promptForm.FormBorderStyle = FormBorderStyle.FixedDialog
        promptForm.StartPosition = FormStartPosition.CenterScreen
        promptForm.MinimizeBox = False
        promptForm.MaximizeBox = False
        promptForm.AcceptButton = buttonOk
        promptForm.CancelButton = buttonCancel

        Dim result As DialogResult = promptForm.ShowDialog()
        value = inputBox.Text
        promptForm.Dispose()
        Return result
    End Function
End Class
