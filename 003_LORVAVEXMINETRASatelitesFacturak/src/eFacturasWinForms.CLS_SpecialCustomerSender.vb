' Sends a receipt to a customer and picks the route by an addenda type code. The LORVAVEX code
' goes to a modal send form after the receipt's state is checked. Every other code goes to
' CLS_Invoices.SendByMailSelector, and its result is returned as is. Errors are shown in a message
' box and give False.
Imports LORVAVEX.PROCNASA.GLOBAL

Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Public Class CLS_SpecialCustomerSender

    Public Shared Function PerformSpecialCustomerAddendaSenderForm(ByVal AddendaTypeCode As String, ByVal Comprobante As CLS_ComprobanteInfo) As Boolean
        Try
            ' Matching ignores case and surrounding spaces, so " lorvavex " selects the same
            ' branch. A Nothing code throws here, and the caught error makes the function
            ' return False.
            Select Case AddendaTypeCode.Trim.ToUpper
                Case "LORVAVEX"
                    Return PerformLorvavexSpecialCustomerAddendaSenderForm(Comprobante)
                Case Else
                    Dim CLS_Inv As New CLS_Invoices
                    Return CLS_Inv.SendByMailSelector(Comprobante)
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al realizar envio masivo de comprobantes para cliente especial: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Cancelled receipts are refused, and a receipt already sent goes on only after the user
    ''' answers Yes. The result is True only when the form closes with OK; any other result leaves
    ''' the Using block and returns the default False.
    ''' </summary>
    Private Shared Function PerformLorvavexSpecialCustomerAddendaSenderForm(ByVal AddendaInfo As CLS_ComprobanteInfo) As Boolean
        Try
            If AddendaInfo.IsCancelled Then
                MessageBox.Show("El CFDi se encuentra cancelado")
                Return False
            Else
                If AddendaInfo.IsSent Then
                    '-- Se requiere confirmación --
                    If MessageBox.Show("El CFDi ya ha sido enviado. ¿Desea enviar nuevamente?", "Notificación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Return False
                    End If
                End If
            End If

            ' Using disposes the form on every exit, including the early Return True.
            Using eFactura As New eFacturasWinForms.xFEP120010
                eFactura.Comprobante = AddendaInfo

                If eFactura.ShowDialog() = DialogResult.OK Then
                    Return True
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al enviar el comprobante: {0}", ex.Message))
        End Try
    End Function

End Class
