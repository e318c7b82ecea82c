Imports System.ServiceModel.Activation
Public Class FacturakServiceProxy
    Implements LORVAVEX.MINETRA.Satelites.Facturak.IFacturakServiceProxy

End Class
