''' <summary>Edition of a reception (pre-invoice) of the hotel interface when the CFDI version is 3.3 (xFEC500213 "Editar").</summary>
Public Class xFEC500211_33
    Inherits xFEC500211

End Class
