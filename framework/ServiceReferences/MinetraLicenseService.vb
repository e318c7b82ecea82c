'------------------------------------------------------------------------------
' Client of the licence web service (SOAP 1.1 with the AuthSoapHd header).
' The address is the appSettings key "MinetraLicenseService" of the program's .config.
'------------------------------------------------------------------------------
Imports System.Configuration
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService

    ''' <summary>
    ''' Client for the licence web service, sending SOAP document-literal wrapped calls. The
    ''' constructor reads the service address through CLS_Config99.AppSetting and refuses to build a
    ''' client without one. Each method passes its arguments to SoapHttpClientProtocol.Invoke, takes
    ''' element 0 of the returned array and casts it to the declared result type. Only
    ''' SaveInfoCambioCFDI33 names AuthSoapHdValue in a SoapHeader attribute, so that field has to
    ''' be filled before that call. Server and transport errors come out of Invoke as exceptions.
    ''' </summary>
    <XmlRoot([Namespace]:="http://tempuri.org/", IsNullable:=False)>
    Public Class AuthSoapHd
        Inherits SoapHeader
        ''' <summary>
        ''' XmlSerializer writes these two public fields as child elements of the header element.
        ''' </summary>
        Public UserName As String
        Public Password As String
    End Class

    <WebServiceBinding(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' This is the header instance sent with SaveInfoCambioCFDI33, the only method whose
        ''' SoapHeader attribute names this field. No other call sends it.
        ''' </summary>
        Public AuthSoapHdValue As AuthSoapHd

        ''' <summary>
        ''' A missing key stops construction with ConfigurationErrorsException, so no instance ever
        ''' exists without its Url set.
        ''' </summary>
        Public Sub New()
            ' Read from the file itself: under Mono a web service client replaces the configuration system.
            Dim url As String = LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.AppSetting("MinetraLicenseService")
            ' Only Nothing is rejected here. An empty value from the configuration is still
            ' assigned to Url.
            If url Is Nothing Then Throw New ConfigurationErrorsException("Falta la dirección del servicio de licencias (MinetraLicenseService) en la configuración.")
            Me.Url = url
        End Sub

        <SoapDocumentMethod("http://tempuri.org/LicenseServiceActive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function LicenseServiceActive() As Boolean
            ' Invoke returns the response's out values with the return value first, so index 0 is
            ' the service's Boolean.
            Return CType(Me.Invoke("LicenseServiceActive", New Object() {})(0), Boolean)
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetProject(ByVal ProjectId As Integer) As Chk_Net.EntityObjects.CLS_ProjectInfo
            ' The XmlSerializer that the base class builds from this method's signature turns the
            ' response element into CLS_ProjectInfo.
            Return CType(Me.Invoke("GetProject", New Object() {ProjectId})(0), Chk_Net.EntityObjects.CLS_ProjectInfo)
        End Function

        <SoapDocumentMethod("http://tempuri.org/RegisterSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            ' Invoke matches the array to the method's parameters by position, so the order here
            ' must follow the signature.
            Return CType(Me.Invoke("RegisterSatelliteSerialKey", New Object() {ProjectId, ProgramCode, SerialKey})(0), Boolean)
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetTrainingSatellites", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetTrainingSatellites() As Chk_Net.EntityObjects.CLS_TrainingSatelliteInfo()
            ' The result is a whole array of CLS_TrainingSatelliteInfo, deserialized from a single
            ' response element.
            Return CType(Me.Invoke("GetTrainingSatellites", New Object() {})(0), Chk_Net.EntityObjects.CLS_TrainingSatelliteInfo())
        End Function

        <SoapDocumentMethod("http://tempuri.org/IsValidSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function IsValidSerialKey(ByVal Rfc As String, ByVal Serie As String, ByVal SerialKey As String) As Boolean
            Return CType(Me.Invoke("IsValidSerialKey", New Object() {Rfc, Serie, SerialKey})(0), Boolean)
        End Function

        <SoapDocumentMethod("http://tempuri.org/SendFoliosRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SendFoliosRequest(ByVal Rfc As String, ByVal Serie As String, ByVal FirstFolio As Long, ByVal LastFolio As Long) As Integer
            ' FirstFolio and LastFolio are Long, so they are serialized as XML long values. The
            ' Integer reply is returned as received.
            Return CType(Me.Invoke("SendFoliosRequest", New Object() {Rfc, Serie, FirstFolio, LastFolio})(0), Integer)
        End Function

        <SoapDocumentMethod("http://tempuri.org/DownloadFoliosFromSAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function DownloadFoliosFromSAT() As Boolean
            Return CType(Me.Invoke("DownloadFoliosFromSAT", New Object() {})(0), Boolean)
        End Function

        <SoapDocumentMethod("http://tempuri.org/FoliosAreValidForSAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function FoliosAreValidForSAT(ByVal Rfc As String, ByVal ApprovalNumber As Integer, ByVal ApprovalYear As Integer, ByVal Serie As String, ByVal FirstFolio As Long) As String
            ' The reply is plain text, which the caller must interpret itself.
            Return CType(Me.Invoke("FoliosAreValidForSAT", New Object() {Rfc, ApprovalNumber, ApprovalYear, Serie, FirstFolio})(0), String)
        End Function

        <SoapHeader("AuthSoapHdValue")>
        <SoapDocumentMethod("http://tempuri.org/SaveInfoCambioCFDI33", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SaveInfoCambioCFDI33(ByVal datos As String) As Integer
            ' datos travels as one string element, together with the AuthSoapHd header built from
            ' AuthSoapHdValue.
            Return CType(Me.Invoke("SaveInfoCambioCFDI33", New Object() {datos})(0), Integer)
        End Function
    End Class

End Namespace
