''' <summary>
''' Facturas Recibidas2 [CEA2]: the received-invoice list of xFEC630014 under its own name.
''' </summary>
Public Class xFEC630013
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC630013"
    End Sub

End Class
