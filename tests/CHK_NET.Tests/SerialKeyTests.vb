Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms

''' <summary>
''' The serial key dialog that Facturak opens (xCNC250010): the licence server refuses every key, so none is valid
''' and, with LimitarDemo, the dialog doesn't close with OK.
''' </summary>
Public Class SerialKeyTests

    <Fact>
    Public Sub RefusedKeyKeepsTheDialogOpen()
        Using Dialog As New xCNC250010 With {.LimitarDemo = True}, Answers As New MessageAnswers()
            Dialog.Show()
            Dialog.ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = "V40MB2"
            Dialog.ValidateSatelliteSerialKeyXtraUserControl1.SerialKey = "ABCD-1234-EFGH-5678"
            Dialog.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton)().First(Function(x) x.Text = "Aceptar").PerformClick()
            Assert.Equal("El número de serie no es válido.", Answers.Texts.Single())
            Assert.False(Dialog.ValidateSatelliteSerialKeyXtraUserControl1.IsValid)
            Assert.NotEqual(DialogResult.OK, Dialog.DialogResult)
        End Using
    End Sub

End Class
