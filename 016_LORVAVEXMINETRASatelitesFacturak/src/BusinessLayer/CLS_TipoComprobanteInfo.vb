Namespace BusinessLayer

    ''' <summary>Tipo de comprobante (libro eFact_OperType).</summary>
    Public Class CLS_TipoComprobanteInfo

        Public Const NOMBRE_PROPERTY_NAME As String = "Nombre"

        ''' <summary>
        ''' Its single member, PorOmision, is 0, so an unset field of this enum type already holds
        ''' it.
        ''' </summary>
        Public Enum eReportsDefault
            PorOmision = 0
        End Enum

        Public Property Id As Integer
        Public Property Descripcion As String
        Public Property TipoCfd As TypeCFD
        Public Property TipoOperacion As TipoOperacion
        ''' <summary>
        ''' This is typed with the direction enum nested in CLS_ComprobanteInfo, so its values come
        ''' from that class.
        ''' </summary>
        Public Property CFDDirection As CLS_ComprobanteInfo.eCFDDirection
        Public Property IsRetencion As Boolean
        Public Property ReportType As String
        Public Property ReportName As String
        Public Property Report As String

    End Class

End Namespace
