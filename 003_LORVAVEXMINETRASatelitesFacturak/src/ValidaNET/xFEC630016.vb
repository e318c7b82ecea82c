''' <summary>
''' Facturas Recibidas [16]: the received-invoice list of xFEC630014 under its own name.
''' </summary>
Public Class xFEC630016
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC630016"
    End Sub

End Class
