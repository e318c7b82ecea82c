Imports System.Globalization

Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' El estado de un CFDI en el SAT (servicio de consulta de CFDI): vigente o cancelado, si es cancelable y el
        ''' estatus de su cancelación. El total va con seis decimales, como lo pide la expresión impresa.
        ''' </summary>
        Public Shared Function GetCfdiStatus(ByVal EmisorRfc As String, ByVal ReceptorRfc As String, ByVal Total As Double, ByVal UUID As String) As EntityObjects.CLS_CfdiStatusInfo
            Dim expresion As String = String.Format("?re={0}&rr={1}&tt={2}&id={3}", System.Security.SecurityElement.Escape(If(EmisorRfc, "").Trim()),
                                                    System.Security.SecurityElement.Escape(If(ReceptorRfc, "").Trim()),
                                                    Total.ToString("0.000000", CultureInfo.InvariantCulture), If(UUID, "").Trim())
            Using sat As New ConsultaCFDI.ConsultaCFDIServiceClient
                Dim acuse As ConsultaCFDI.Acuse = sat.Consulta(expresion)
                If acuse Is Nothing Then Return New EntityObjects.CLS_CfdiStatusInfo With {.Estado = "No Encontrado"}
                Return New EntityObjects.CLS_CfdiStatusInfo With {.Estado = If(acuse.Estado, "").Trim(), .EsCancelable = If(acuse.EsCancelable, "").Trim(),
                                                                  .EstatusCancelacion = If(acuse.EstatusCancelacion, "").Trim()}
            End Using
        End Function

    End Class

End Namespace
