Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

''' <summary>
''' The SAT's certificates (the SATsellos table obtained from the SAT), as the certificates screen lists them
''' (xCertificados "Listado SAT").
''' </summary>
Public Class xFEC230210

    Private Sub xFEC230210_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ListaGridControl.DataSource = New CLS_MAESTRA().ExecuteDatatable("SELECT * FROM SATsellos")
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudieron leer los certificados del SAT: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
