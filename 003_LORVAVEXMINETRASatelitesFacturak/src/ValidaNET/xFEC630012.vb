''' <summary>
''' Facturas Recibidas4 [63.12]: the received-invoice list of xFEC630014 under its own name.
''' </summary>
Public Class xFEC630012
    Inherits xFEC630014

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC630012"
    End Sub

End Class
