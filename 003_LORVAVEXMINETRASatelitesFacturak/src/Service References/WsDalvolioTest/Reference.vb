'------------------------------------------------------------------------------
' Client of the customer's CFDI receipt web service (wseDocRecibo, SOAP 1.1).
' The address is the appSettings key "WsDalvolioTest" of the program's .config.
'------------------------------------------------------------------------------
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

Namespace WsDalvolioTest

    <WebServiceBinding(Name:="wseDocReciboSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class wseDocRecibo
        Inherits SoapHttpClientProtocol

        Public Sub New()
            ' Read from the file itself: under Mono a web service client replaces the configuration system.
            Dim url As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("WsDalvolioTest")
            If url Is Nothing Then Throw New ConfigurationErrorsException("Falta la dirección del servicio de recepción (WsDalvolioTest) en la configuración.")
            Me.Url = url
        End Sub

        <SoapDocumentMethod("http://tempuri.org/RecibeCFD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function RecibeCFD(ByVal xml As String) As String
            Return CType(Me.Invoke("RecibeCFD", New Object() {xml})(0), String)
        End Function
    End Class

End Namespace
