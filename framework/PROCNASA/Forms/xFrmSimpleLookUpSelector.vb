Imports DevExpress.XtraEditors

Namespace LORVAVEX.PROCNASA.Forms.Generic

    ''' <summary>
    ''' Asks to choose one row of a list by its lookup: instructions, a caption and the lookup (its data source, display
    ''' and value members set by the caller), with OK and Cancel.
    ''' </summary>
    Public Class xFrmSimpleLookUpSelector
        Inherits Form

        Public ReadOnly Property InstructionsLabelControl As New LabelControl()
        Public ReadOnly Property LabelControl As New LabelControl()
        Public ReadOnly Property LookUpEdit As New LookUpEdit()

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Drawing.Size(380, 150)
            InstructionsLabelControl.SetBounds(12, 12, 356, 50)
            LabelControl.SetBounds(12, 75, 100, 20)
            LookUpEdit.SetBounds(115, 72, 253, 22)
            Dim Aceptar As New Button() With {.Text = "Aceptar", .Left = 200, .Top = 112, .DialogResult = DialogResult.OK}
            Dim Cancelar As New Button() With {.Text = "Cancelar", .Left = 290, .Top = 112, .DialogResult = DialogResult.Cancel}
            Controls.AddRange({InstructionsLabelControl, LabelControl, LookUpEdit, Aceptar, Cancelar})
            AcceptButton = Aceptar
            CancelButton = Cancelar
        End Sub

    End Class

End Namespace
