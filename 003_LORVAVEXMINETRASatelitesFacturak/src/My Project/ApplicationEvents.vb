Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Facturak -l:&lt;user&gt; -p:&lt;password&gt; -opcion:&lt;code&gt;, or Facturak &lt;user&gt; &lt;password&gt; &lt;code&gt;: the screen
        ''' of the option becomes the main window; the program ends when the sign-in fails or is cancelled.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Dim Screen As Form = FacturakStart.Start(e.CommandLine)
                If Screen Is Nothing Then
                    e.Cancel = True
                Else
                    MainForm = Screen
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Facturak", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End Sub

    End Class

End Namespace
