Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Cancellation (or substitution) of the CFDI of a pending-list operation (xFEC501010): the reason and the substitute
''' UUID are asked as in every cancellation (Forms.xFEC830010); on OK the current CFDI of operation OperationID of series
''' SerieName is cancelled through the stamping provider: at once, or requested while the receiver has to accept it.
''' </summary>
Public Class xFED100010
    Inherits Forms.xFEC830010

    Public Property OperationID As Integer
    Public Property SerieName As String

    ''' <summary>The operation whose CFDI is cancelled: OperationID of series SerieName.</summary>
    Protected Overridable Function GetOperacion() As CLS_OperacionInfo
        Return New CLS_OperacionBAL().GetOperacion(New CLS_SerieBAL().GetSeriesBySerie(SerieName), OperationID)
    End Function

    ''' <summary>The operation has no CFDI, or its CFDI is already cancelled: nothing is sent to the provider.</summary>
    Protected Overridable Sub SinCFDIVigente(ByVal Operacion As CLS_OperacionInfo, ByVal Comprobante As CLS_ComprobanteInfo)
        If Comprobante Is Nothing OrElse String.IsNullOrEmpty(Comprobante.UUID) Then
            MessageBox.Show("La operación no tiene un CFDI timbrado.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(String.Format("El CFDI {0} ya está cancelado.", Comprobante.UUID), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If e.Cancel OrElse DialogResult <> DialogResult.OK Then Return
        Try
            Cursor = Cursors.WaitCursor
            Dim Operacion As CLS_OperacionInfo = GetOperacion()
            Dim ComprobanteBAL As New CLS_ComprobanteBAL
            ' The operation's current CFDI: the one of the UUID its generation wrote (by its series and number where it holds none).
            Dim Comprobante As CLS_ComprobanteInfo = If(String.IsNullOrEmpty(Operacion.UUID), ComprobanteBAL.GetComprobante(Operacion.FolioSerie, Operacion.Id), ComprobanteBAL.GetComprobante(Operacion.UUID))
            If Comprobante Is Nothing OrElse String.IsNullOrEmpty(Comprobante.UUID) OrElse Comprobante.IsCancelled Then
                SinCFDIVigente(Operacion, Comprobante)
            ElseIf ComprobanteBAL.CancelaComprobante(Comprobante, MotivoCancelacion, UUID, False) = 0 Then
                MessageBox.Show(String.Format("No se pudo cancelar el CFDI {0}.", Comprobante.UUID), Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf Comprobante.IsCancelled Then
                MessageBox.Show(String.Format("Se canceló el CFDI {0}.", Comprobante.UUID), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(String.Format("Se solicitó la cancelación del CFDI {0}; queda en proceso hasta que el receptor la acepte.", Comprobante.UUID), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
