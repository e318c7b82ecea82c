Namespace Controls
    Partial Public Class xCertificados

        ''' <summary>The list's actions, above it, for whichever screen holds the control.</summary>
        Private Sub AddActions(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' The panel docks above the list and grows to fit its buttons; it is added to the
            ' control only after every button is in it.
            Dim Actions As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            ' Each entry pairs a caption with the action it runs, and that caption also serves as
            ' the button's Name.
            For Each Action In {New With {.Text = "Activar / Desactivar", .Run = New Action(AddressOf ActivarDesactivar)}, New With {.Text = "Eliminar", .Run = New Action(AddressOf DeleteCertificate)},
                                New With {.Text = "Certificados del SAT", .Run = New Action(AddressOf ListadoSAT)}, New With {.Text = "Exportar a Excel", .Run = New Action(AddressOf Export2Excel)}}
                ' Copying the action into a local gives each click handler its own delegate for
                ' this entry.
                Dim Run As Action = Action.Run
                Dim Button As New DevExpress.XtraEditors.SimpleButton With {.Name = Action.Text, .Text = Action.Text, .AutoSize = True}
                AddHandler Button.Click, Sub() Run()
                Actions.Controls.Add(Button)
            Next
            Me.Controls.Add(Actions)
        End Sub

        ''' <summary>Obtains the SAT's seal certificates (table SATsellos) from the SAT, then shows the list again.</summary>
        Private Sub CertificadosSat()
            Try
                Cursor = Cursors.WaitCursor
                ' The confirmation appears only when the download returns True, but the list is
                ' reloaded either way unless an exception occurs.
                If New CLS_CertificadoBAL().DownloadCertificatesFromSAT() Then
                    MessageBox.Show("Se registraron los certificados correctamente.", "Resultado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Call LoadCertificates()
            Catch ex As Exception
                ' On an exception the list is not reloaded, and the Finally block still restores
                ' the cursor.
                MessageBox.Show(ex.Message)
            Finally
                Cursor = Cursors.Default
            End Try
        End Sub

    End Class
End Namespace
