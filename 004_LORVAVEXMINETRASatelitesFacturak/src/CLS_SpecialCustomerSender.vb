''' <summary>
''' Picks a customer-specific send routine from an addenda type code; only "SORIANA" is handled,
''' which checks the voucher's cancelled and sent flags and then opens a modal form. Every path that
''' does not end in that form's OK result returns False.
''' </summary>
Public Class CLS_SpecialCustomerSender
    Public Shared Function PerformSpecialCustomerAddendaSenderForm(AddendaTypeCode As String, Comprobante As CLS_ComprobanteInfo) As Boolean
        Try
            ' Trimming and upper-casing make " soriana " match too; a Nothing code throws and is
            ' caught below.
            Select Case AddendaTypeCode.Trim.ToUpper
                Case "SORIANA"
                    Return SendToSoriana(Comprobante)
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformSpecialCustomerAddendaSenderForm: {0}", ex.Message))
        End Try
    End Function
    Private Shared Function SendToSoriana(Comprobante As CLS_ComprobanteInfo) As Boolean
        Try
            If (Comprobante.IsCancelled) Then
                MessageBox.Show("No puede enviar ese comprobante debido a que está cancelado.")
                Return False
            End If
            If (Comprobante.IsSent) Then
                ' Answering Yes falls through, so an already sent voucher can be sent again.
                If (MessageBox.Show("El comprobante ya fue enviado previamente. ¿Desea continuar de todas formas?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No) Then
                    Return False
                End If
            End If
            Using F As New xFEP120010
                With F
                    .Comprobante = Comprobante
                    ' Only OK counts as success; any other dialog result returns False.
                    If (.ShowDialog() = DialogResult.OK) Then
                        Return True
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("SendToSoriana: {0}", ex.Message))
        End Try
    End Function
End Class
