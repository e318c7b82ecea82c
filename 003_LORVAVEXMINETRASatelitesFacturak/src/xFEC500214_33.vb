''' <summary>New reception (pre-invoice) of the hotel interface when the CFDI version is 3.3 (xFEC500213 "Nuevo").</summary>
Public Class xFEC500214_33
    Inherits xFEC500214

End Class
