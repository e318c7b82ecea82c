Namespace Controls
    Partial Public Class xCertificados

        ''' <summary>Obtains the SAT's seal certificates (table SATsellos) from the SAT, then shows the list again.</summary>
        Private Sub CertificadosSat()
            Try
                Cursor = Cursors.WaitCursor
                If New CLS_CertificadoBAL().DownloadCertificatesFromSAT() Then
                    MessageBox.Show("Se registraron los certificados correctamente.", "Resultado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Call LoadCertificates()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Cursor = Cursors.Default
            End Try
        End Sub

    End Class
End Namespace
