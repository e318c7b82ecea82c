'------------------------------------------------------------------------------
' Client of the products web service (SOAP 1.1): what to download and run to install or update a satellite.
' The address is the appSettings key "ProductsService" of the program's .config.
'------------------------------------------------------------------------------
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

Namespace Global.LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

    ''' <summary>A rule of an installation: Accion 1 = needs the satellite named in Parametros, 2 = run the chk in Parametros,
    ''' 3 = back up the database.</summary>
    Public Class CLS_ReglaInfo
        Public Property Accion As Integer
        Public Property Parametros As String
    End Class

    Public Class CLS_ArchivoInfo
        Public Property Nombre As String
        Public Property Version As String
    End Class

    Public Class CLS_InstalacionInfo
        Public Property Producto As String
        Public Property Version As String
        Public Property URLDescarga As String
        Public Property Boletin As String
        Public Property URLBoletin As String
        Public Property Reglas As CLS_ReglaInfo()
        Public Property Archivos As CLS_ArchivoInfo()
    End Class

    <WebServiceBinding(Name:="ProductsServiceSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class ProductsService
        Inherits SoapHttpClientProtocol

        Public Sub New()
            ' Read from the file itself: under Mono a web service client replaces the configuration system.
            Dim url As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("ProductsService")
            If url Is Nothing Then Throw New ConfigurationErrorsException("Falta la dirección del servicio de productos (ProductsService) en la configuración.")
            Me.Url = url
        End Sub

        <SoapDocumentMethod("http://tempuri.org/GetURLBySatelliteVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetURLBySatelliteVersion(ByVal satellite As String, ByVal version As String) As CLS_InstalacionInfo
            Return CType(Me.Invoke("GetURLBySatelliteVersion", New Object() {satellite, version})(0), CLS_InstalacionInfo)
        End Function
    End Class

End Namespace
