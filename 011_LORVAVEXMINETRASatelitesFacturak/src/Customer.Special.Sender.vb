''' <summary>
''' Routes a receipt to its sending path by addenda type code: the Soriana code opens a dialog form
''' after cancellation and resend checks, and every other code goes to the invoice mail selector.
''' Any error is shown in a message box, and the result stays False.
''' </summary>
Public Class CLS_SpecialCustomerSender

    Public Shared Function PerformSpecialCustomerAddendaSenderForm(AddendaTypeCode As String, Comprobante As CLS_ComprobanteInfo) As Boolean

        PerformSpecialCustomerAddendaSenderForm = Nothing

        Try

            ' Trimming and upper-casing make the match case-insensitive, so " soriana " also
            ' selects the Soriana path, while a Nothing code throws and ends in the catch.
            Select Case AddendaTypeCode.Trim.ToUpper
                Case "SORIANA"

                    PerformSpecialCustomerAddendaSenderForm = SendToSoriana(Comprobante)

                Case Else
                    Dim _clsComp As New CLS_Invoices

                    PerformSpecialCustomerAddendaSenderForm = _clsComp.SendByMailSelector(Comprobante)
            End Select


        Catch ex As Exception

            MessageBox.Show(String.Format("PerformSpecialCustomerAddendaSenderForm: {0}", ex.Message))

        End Try

    End Function

    Private Shared Function SendToSoriana(Comprobante As CLS_ComprobanteInfo) As Boolean

        SendToSoriana = Nothing

        Try

            ' A cancelled receipt is refused before the resend question is ever asked.
            If Comprobante.IsCancelled Then
                MessageBox.Show("No puede enviar ese comprobante debido a que está cancelado.")
                Return False
            End If

            If Comprobante.IsSent Then
                If MessageBox.Show("El comprobante ya fue enviado previamente. ¿Desea continuar de todas formas?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Return False
                End If
            End If

            Using frmSoriana As New xFEP120010
                With frmSoriana
                    .Comprobante = Comprobante

                    ' Only an OK result returns True; closing the dialog any other way falls
                    ' through to the initial False.
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Return True
                    End If
                End With
            End Using

        Catch ex As Exception

            MessageBox.Show(String.Format("SendToSoriana: {0}", ex.Message))

        End Try

    End Function

End Class
