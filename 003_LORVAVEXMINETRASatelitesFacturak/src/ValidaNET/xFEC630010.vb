''' <summary>
''' Facturas Recibidas3 [63]: the received-invoice list of xFEC630014 under its own name.
''' </summary>
Public Class xFEC630010
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC630010"
    End Sub

End Class
