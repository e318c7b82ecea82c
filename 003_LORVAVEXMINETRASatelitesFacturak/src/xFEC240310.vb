''' <summary>The series with their folio ranges and state, as the folios screen lists them (xFolios "Listados").</summary>
Public Class xFEC240310

    Private Sub xFEC240310_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ListaGridControl.DataSource = New CLS_SerieBAL().GetSeriesTable()
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudieron leer las series: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
