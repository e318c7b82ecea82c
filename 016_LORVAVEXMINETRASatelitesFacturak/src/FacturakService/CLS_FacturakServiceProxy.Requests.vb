Namespace BusinessLayer

    ''' <summary>
    ''' Solicitudes de plantillas del servicio de Facturak: el estatus de cada solicitud y el layout hecho para ella.
    ''' </summary>
    Partial Public Class CLS_FacturakServiceProxy

        Public Function GetStatusForRequest(ByVal IdRequest As Integer) As Integer
            Return Run(Function(s) s.GetStatusForRequest(IdRequest))
        End Function

        Public Function GetReportInfo(ByVal IdRequest As Integer) As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            Return Run(Function(s) s.GetReportInfo(IdRequest))
        End Function

    End Class

End Namespace
