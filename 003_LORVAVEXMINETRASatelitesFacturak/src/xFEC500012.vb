Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Cancellation of the CFDI of an operation of the operations list (xFEC500011), given as OperationInfo: the reason and
''' the substitute UUID are asked and the CFDI is cancelled as for a pending operation (xFED100010).
''' </summary>
Public Class xFEC500012
    Inherits xFED100010

    Public Property OperationInfo As CLS_OperacionInfo

    Protected Overrides Function GetOperacion() As CLS_OperacionInfo
        Return OperationInfo
    End Function

End Class
