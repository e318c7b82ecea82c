Namespace LORVAVEX.MINETRA.WinForms.eBook

    ''' <summary>
    ''' A numeric field of a book document's header: its caption and the text box bound to the
    ''' header column, which accepts numbers only.
    ''' </summary>
    Public Class CTRL_NUMERO
        Inherits DevExpress.XtraEditors.XtraUserControl

        Public ReadOnly lblField As New DevExpress.XtraEditors.LabelControl() With {.Location = New Point(0, 4), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None, .Size = New Size(150, 16)}
        Public ReadOnly txtField As New DevExpress.XtraEditors.TextEdit() With {.Location = New Point(154, 0), .Size = New Size(150, 20)}

        Public Sub New()
            Me.Size = New Size(310, 24)
            Me.Controls.Add(Me.lblField)
            Me.Controls.Add(Me.txtField)
            Me.txtField.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
            Me.txtField.Properties.Mask.EditMask = "n"
        End Sub

    End Class

End Namespace
