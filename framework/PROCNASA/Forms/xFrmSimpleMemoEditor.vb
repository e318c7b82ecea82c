Imports DevExpress.XtraEditors

Namespace LORVAVEX.PROCNASA.Forms.Generic

    ''' <summary>
    ''' Asks to review or write a text of several lines: instructions, a caption and the text, with OK and Cancel.
    ''' </summary>
    Public Class xFrmSimpleMemoEditor
        Inherits Form

        ''' <summary>
        ''' These are read-only so the controls stay fixed. The caller sets the instructions,
        ''' caption and starting text, then reads MemoEdit1's text once the dialog returns OK.
        ''' </summary>
        Public ReadOnly Property InstructionsLabelControl As New LabelControl()
        Public ReadOnly Property LabelControl As New LabelControl()
        Public ReadOnly Property MemoEdit1 As New MemoEdit()

        ''' <summary>
        ''' Unlike the selector dialogs, StartPosition is left at its default, so the window opens
        ''' at the Windows default location rather than over its owner.
        ''' </summary>
        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Drawing.Size(420, 260)
            InstructionsLabelControl.SetBounds(12, 12, 396, 70)
            LabelControl.SetBounds(12, 88, 396, 20)
            ' The memo ends at 210, leaving room for the buttons at 222.
            MemoEdit1.SetBounds(12, 110, 396, 100)
            Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 240, .Top = 222, .DialogResult = DialogResult.OK}
            Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 330, .Top = 222, .DialogResult = DialogResult.Cancel}
            Controls.AddRange({InstructionsLabelControl, LabelControl, MemoEdit1, Aceptar, Cancelar})
            AcceptButton = Aceptar
            CancelButton = Cancelar
        End Sub

    End Class

End Namespace
