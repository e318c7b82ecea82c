Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace Controls

    ''' <summary>
    ''' Adds a series with its folios from its folio file (the configuration assistant xFEC790010): the series read by
    ''' AgregarSerie_Folios is saved, with its book, when its key is valid.
    ''' </summary>
    Public Class xFEC270010

        ''' <summary>The series comes from a downloaded folio file.</summary>
        Public Property IsDownload As Boolean

        Private Sub xFEC270010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            If IsDownload Then Text = "Descargar serie y folios"
        End Sub

        Private Sub GuardarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarSimpleButton.Click
            Try
                Dim Serie As CLS_SerieInfo = AgregarSerieFolios.SerieInfo
                If Not AgregarSerieFolios.isValid OrElse Serie Is Nothing OrElse String.IsNullOrEmpty(Serie.Serie) Then
                    MessageBox.Show("Seleccione un archivo de folios válido.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                Call New CLS_SerieBAL().Save(Serie, True)
                DialogResult = DialogResult.OK
                Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
            Close()
        End Sub

    End Class

End Namespace
