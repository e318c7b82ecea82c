''' <summary>
''' Designer of an XtraReports print template (xFEC530011, xFEC710011): the caller opens the template in XrDesignPanel1
''' and saves its layout when the user asks to save (SaveReportClick).
''' </summary>
Public Class xFERV00010

    Public Event SaveReportClick As EventHandler

    Private Sub GuardarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarSimpleButton.Click
        RaiseEvent SaveReportClick(Me, EventArgs.Empty)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
