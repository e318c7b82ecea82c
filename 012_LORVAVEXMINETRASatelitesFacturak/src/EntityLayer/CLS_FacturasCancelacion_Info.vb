' Describes one invoice cancellation request. It records who issued and received the invoice, its
' identifiers and amounts, the cancellation status values, and a list of the status checks made on
' it. FieldNames gives the column names for a subset of the properties.
Option Strict On

Namespace EntityLayer

    Public Class CLS_FacturasCancelacion_Info

        ''' <summary>Lado de la cancelación: la que se pide a un cliente o la que un proveedor pide.</summary>
        Public Enum eTipoCancelacion
            ''' <summary>
            ''' Cliente and RespuestaPendienteDeCliente share 0, and Proveedor and
            ''' RespuestaPendienteAProveedor share 1. Each pair compares equal, and ToString may
            ''' return either name.
            ''' </summary>
            Cliente = 0
            RespuestaPendienteDeCliente = 0
            Proveedor = 1
            RespuestaPendienteAProveedor = 1
        End Enum

        ''' <summary>Una consulta de estatus hecha para la solicitud.</summary>
        Public Class DetailsInfo
            ''' <summary>
            ''' Each instance records one status query: when it ran, who ran it, and the invoice
            ''' UUID and folio it checked.
            ''' </summary>
            Public Property FechaConsulta_ As Date
            Public Property Usuario_ As String
            Public Property UUID_ As String
            Public Property FolioSerie_ As String
            ''' <summary>
            ''' This is Long here, while the outer FolioNumber is Integer.
            ''' </summary>
            Public Property FolioNumber_ As Long
            Public Property PSECFDI_ As Integer
        End Class

        Public Property Id As Integer
        ''' <summary>
        ''' Kept as a plain Integer rather than eTipoCancelacion, so it can hold values outside the
        ''' enum.
        ''' </summary>
        Public Property Tipo As Integer
        Public Property RFCEmisor As String
        Public Property RFCReceptor As String
        Public Property EmailEmisor As String
        Public Property EmailReceptor As String
        Public Property UUID As String
        Public Property FolioSerie As String
        Public Property FolioNumber As Integer
        Public Property TipoComprobante As String
        Public Property FechaEmision As Date
        Public Property Total As Double
        Public Property EstatusCancelacion As BusinessLayer.CLS_ComprobanteInfo.eEstatusCancelacion
        Public Property EsCancelable As BusinessLayer.CLS_ComprobanteInfo.eEsCancelable
        Public Property Estatus As String
        Public Property MotivoCancelacion As String
        Public Property EmisorRazonSocial As String
        Public Property ReceptorRazonSocial As String
        Public Property UsuarioEstatus As String
        Public Property ComprobanteId As Integer
        Public Property ComprobanteBookId As Integer
        Public Property OperacionId As Integer
        Public Property OperacionBookId As Integer
        ''' <summary>
        ''' No constructor sets this, so it stays Nothing until a caller assigns a list.
        ''' </summary>
        Public Property Details As List(Of DetailsInfo)
        Public Property FechaCancelacion As Date
        Public Property FechaSolicitud As Date

        Public Class FieldNames

            ''' <summary>
            ''' Id is read from and written to the NUM_DOC column, not a column named Id.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Tipo As String = "Tipo"
            Public Const RfcEmisor As String = "RFCEmisor"
            Public Const RfcReceptor As String = "RFCReceptor"
            Public Const EmailEmisor As String = "EmailEmisor"
            Public Const EmailReceptor As String = "EmailReceptor"
            Public Const UUID As String = "UUID"
            Public Const FolioSerie As String = "FolioSerie"
            Public Const FolioNumber As String = "FolioNumber"
            Public Const TipoComprobante As String = "TipoComprobante"
            Public Const FechaEmision As String = "FechaEmision"
            Public Const Total As String = "Total"
            Public Const EstatusCancelacion As String = "EstatusCancelacion"
            Public Const FechaCancelacion As String = "FechaCancelacion"
            Public Const FechaSolicitud As String = "FechaSolicitud"

        End Class

    End Class

End Namespace
