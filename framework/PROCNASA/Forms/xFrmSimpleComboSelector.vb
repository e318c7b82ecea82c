Imports DevExpress.XtraEditors

Namespace LORVAVEX.PROCNASA.Forms.Generic

    ''' <summary>
    ''' Asks to choose one value of a list: instructions, a caption and the list, with OK and Cancel.
    ''' </summary>
    Public Class xFrmSimpleComboSelector
        Inherits Form

        ''' <summary>
        ''' These are read-only so the controls themselves stay fixed. The caller sets their texts
        ''' and fills the combo's items before ShowDialog, then reads the choice afterwards.
        ''' </summary>
        Public ReadOnly Property InstructionsLabelControl As New LabelControl()
        Public ReadOnly Property LabelControl As New LabelControl()
        Public ReadOnly Property ComboBoxEdit As New ComboBoxEdit()

        ''' <summary>
        ''' No title is set here, so the caller gives Text. The caption sits 3 pixels below the
        ''' combo's top so its text lines up with the editor's.
        ''' </summary>
        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Drawing.Size(380, 150)
            InstructionsLabelControl.SetBounds(12, 12, 356, 50)
            LabelControl.SetBounds(12, 75, 100, 20)
            ComboBoxEdit.SetBounds(115, 72, 253, 22)
            ' Either button closes the dialog with its DialogResult.
            Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 200, .Top = 112, .DialogResult = DialogResult.OK}
            Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 290, .Top = 112, .DialogResult = DialogResult.Cancel}
            Controls.AddRange({InstructionsLabelControl, LabelControl, ComboBoxEdit, Aceptar, Cancelar})
            AcceptButton = Aceptar
            CancelButton = Cancelar
        End Sub

    End Class

End Namespace
