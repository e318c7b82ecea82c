Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography.X509Certificates

<ServiceContractAttribute(Namespace:="http://efacturas.example")>
Public Interface CatalogosFacturakProxy


End Interface

<ServiceContractAttribute(Namespace:="http://efacturas.example")>
Public Interface IFacturakServiceProxy

End Interface
