Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Cancellation of a sale of the operations list (xFEC500011), given as OperationInfo: the reason and the substitute UUID
''' are asked; a live CFDI is cancelled as for a pending operation (xFED100010), and a sale with none is cancelled as xFEC501010's
''' delete does (it leaves the lists).
''' </summary>
Public Class xFEC500012
    Inherits xFED100010

    Public Property OperationInfo As CLS_OperacionInfo

    Protected Overrides Function GetOperacion() As CLS_OperacionInfo
        Return OperationInfo
    End Function

    Protected Overrides Sub SinCFDIVigente(ByVal Operacion As CLS_OperacionInfo, ByVal Comprobante As CLS_ComprobanteInfo)
        Call New CLS_OperacionBAL().Delete(Operacion.BookId, Operacion.Id)
        MessageBox.Show(String.Format("Se canceló la venta {0} de la serie {1}.", Operacion.Id, Operacion.FolioSerie), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
