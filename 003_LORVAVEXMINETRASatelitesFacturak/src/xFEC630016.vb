''' <summary>Received invoices, as ValidaNET opens them under "Facturas Recibidas [16]": the list of xFEC630014.</summary>
Public Class xFEC630016
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Text = "Facturas Recibidas [16]"
    End Sub

End Class
