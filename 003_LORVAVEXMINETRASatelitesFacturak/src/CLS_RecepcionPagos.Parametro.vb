Partial Public Class CLS_RecepcionPagos

    ''' <summary>The name of the payments' table beside the comprobantes in a list's data set.</summary>
    Public Const TableName As String = "Pagos"

    ''' <summary>
    ''' True when the project variable CXCProcesoAfec of BDBan.Operacion, beside CXCSegAfec and CXCHoraAfec, is 1:
    ''' the payment's CxC journal entry then runs by process 1.
    ''' </summary>
    Private Function encontrarParametro() As Boolean
        Dim variable = New CoreFoundation.eBOOK.BusinessLayer.InternalBooks.CLS_ProjectVariableBAL().GetProjectVariable("BDBan.Operacion", "BDBan.Operacion", "CXCProcesoAfec")
        Return variable IsNot Nothing AndAlso variable.NumeroValue = 1
    End Function

End Class
