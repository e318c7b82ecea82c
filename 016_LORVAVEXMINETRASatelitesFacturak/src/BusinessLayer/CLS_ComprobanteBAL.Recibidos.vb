Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Prepares the report of received invoices of the kind chosen in the received-invoice window configuration:
        ''' 0 includes the effects (the received comprobantes' own book), 1 also the payment complements, whose
        ''' procedure SP_VALIDANET_PAGOS_RECIBIDOS is installed over the payment books.
        ''' </summary>
        Public Sub GetReporteFacRec(ByVal Tipo As Integer)
            If Tipo = 1 Then
                Call New DataLayer.Complementos.CLS_RecepcionPagosDAO With {.ConnectionString = ConnectionString}.GetStoredProcedurePagosR()
            End If
        End Sub

    End Class

End Namespace
