''' <summary>Received invoices, as ValidaNET opens them under "Facturas Recibidas [63.12]": the list of xFEC630014.</summary>
Public Class xFEC630012
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Text = "Facturas Recibidas [63.12]"
    End Sub

End Class
