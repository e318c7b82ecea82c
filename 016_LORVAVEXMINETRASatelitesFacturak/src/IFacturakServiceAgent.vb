Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography.X509Certificates

<ServiceContractAttribute(Namespace:="http://efacturas.example")>
Public Interface CatalogosFacturakProxy


End Interface

<ServiceContractAttribute(Namespace:="http://efacturas.example")>
Public Interface IFacturakServiceProxy

    ''' <summary>True: the service answers.</summary>
    <OperationContract()>
    Function FacturakServiceActive() As Boolean

    ''' <summary>The rows of CFDI files given, each with the CFDI's data and its status at the SAT.</summary>
    <OperationContract()>
    Function ValidateSATRequirementsWebService(ByVal CFDDirection As Integer, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable

    ''' <summary>As ValidateSATRequirementsWebService, with whether the CFDI can be cancelled and the status of its cancellation.</summary>
    <OperationContract()>
    Function ValidateSATRequirementsDetallado(ByVal CFDDirection As Integer, ByVal Path As String, ByVal ImportStatus As Integer, ByVal Table As DataTable) As DataTable

    ''' <summary>Marks as cancelled the CFDI of an issuer that the service holds; True when it held it.</summary>
    <OperationContract()>
    Function CancelaCFDI(ByVal Rfc As String, ByVal UUID As String) As Boolean

    ''' <summary>The CFDIs that an issuer (or receiver) has between two dates.</summary>
    <OperationContract()>
    Function GetCFDIsXFechas(ByVal Rfc As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable

    ''' <summary>The status of a template request: 1 when the layout made for it can be downloaded, 0 while it can't.</summary>
    <OperationContract()>
    Function GetStatusForRequest(ByVal IdRequest As Integer) As Integer

    ''' <summary>The layout (report and its file) made for a template request; Nothing while there is none.</summary>
    <OperationContract()>
    Function GetReportInfo(ByVal IdRequest As Integer) As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_ReportInfo

End Interface
