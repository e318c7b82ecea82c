Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' CancelaNET &lt;user&gt; &lt;password&gt; &lt;code&gt; [extra]: the screen of the code becomes the main window; the
        ''' program ends when the sign-in fails or the code has no screen.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Dim Screen As Form = CancelaNETStart.Start(e.CommandLine)
                If Screen Is Nothing Then
                    e.Cancel = True
                Else
                    MainForm = Screen
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CancelaNET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End Sub

    End Class

End Namespace
