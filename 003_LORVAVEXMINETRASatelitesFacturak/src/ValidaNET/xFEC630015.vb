''' <summary>
''' Facturas Recibidas [15]: the received-invoice list of xFEC630014 under its own name.
''' </summary>
Public Class xFEC630015
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC630015"
    End Sub

End Class
