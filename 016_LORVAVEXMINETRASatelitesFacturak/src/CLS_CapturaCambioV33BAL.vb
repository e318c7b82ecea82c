Namespace Global.LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>The request of a customer's change to CFDI 3.3, sent to the licence service through its data layer.</summary>
    Public Class CLS_CapturaCambioV33BAL

        Public Function SendInfo(ByVal CapturaInfo As CoreFoundation.CLS_CapturaCambioV33INFO) As Boolean
            Return New Global.LORVAVEX.MINETRA.Satelites.Facturak.CLS_CapturaCambioV33DAO().SendInfo(CapturaInfo)
        End Function

    End Class

End Namespace
