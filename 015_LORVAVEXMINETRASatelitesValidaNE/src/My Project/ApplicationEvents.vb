Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' ValidaNET &lt;user&gt; &lt;password&gt; &lt;code&gt; [extra…]: the job of the code runs and the program ends, unless
        ''' the job left a window open, which then becomes the main window; with no code, MainForm.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Dim Window As Form = Nothing
                If ValidaNETStart.Start(e) Then
                    Window = New MainForm()
                Else
                    Window = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible)
                End If
                If Window Is Nothing Then
                    e.Cancel = True
                Else
                    MainForm = Window
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ValidaNET", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End Sub

    End Class

End Namespace
