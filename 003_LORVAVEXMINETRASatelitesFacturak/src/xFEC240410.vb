''' <summary>
''' Folio file of a series (xFolios "Generar archivo de folio"): the folio document stored with the focused series
''' (XmlFolios) is written to the file the user chooses.
''' </summary>
Public Class xFEC240410

    Private Sub xFEC240410_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' The series table becomes the grid's source, and the save handler later reads its
            ' Series column from the focused row. If reading fails, the grid stays empty and only
            ' the error is shown.
            ListaGridControl.DataSource = New CLS_SerieBAL().GetSeriesTable()
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudieron leer las series: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GuardarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarSimpleButton.Click
        ' TryCast gives Nothing when no row is focused, and the check below turns that into a
        ' message.
        Dim Row As DataRowView = TryCast(ListaGridView.GetFocusedRow(), DataRowView)
        If Row Is Nothing Then
            MessageBox.Show("Seleccione una serie.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Convert.ToString(Row("Series")))
        If Serie Is Nothing OrElse String.IsNullOrEmpty(Serie.XmlFolios) Then
            MessageBox.Show("La serie no tiene archivo de folios.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' The suggested name is the series plus .xml, so series A gives A.xml.
        Using Dialog As New SaveFileDialog With {.Filter = "Folios (*.xml)|*.xml", .FileName = Serie.Serie & ".xml"}
            ' Nothing is written unless the dialog returns OK, and the folio text is saved as
            ' UTF-8.
            If Dialog.ShowDialog(Me) = DialogResult.OK Then IO.File.WriteAllText(Dialog.FileName, Serie.XmlFolios, System.Text.Encoding.UTF8)
        End Using
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
