''' <summary>Received invoices, as ValidaNET opens them under "Facturas Recibidas [15]": the list of xFEC630014.</summary>
Public Class xFEC630015
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Text = "Facturas Recibidas [15]"
    End Sub

End Class
