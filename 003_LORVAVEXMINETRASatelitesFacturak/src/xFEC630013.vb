''' <summary>Received invoices, as ValidaNET opens them under "Facturas Recibidas [CEA2]": the list of xFEC630014.</summary>
Public Class xFEC630013
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Text = "Facturas Recibidas [CEA2]"
    End Sub

End Class
