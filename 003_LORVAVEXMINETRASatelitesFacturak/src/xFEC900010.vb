Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Foreign trade complement (Comercio Exterior) of an operation: the document of the complement's book
''' (CLS_ComercioExteriorBAL.BookName) numbered as the operation (OperationID) of the operations book OperationBookID,
''' opened on that one document; a new one, tied to the operation, when it has none yet.
''' </summary>
Public Class xFEC900010
    Inherits xEBC110014

    Public Sub New()
        MyBase.New()
        Me.BookId = New CLS_Book().GetId(CLS_ComercioExteriorBAL.BookName)
        Me.OnlyOneDocument = True
    End Sub

    Public Property OperationID As Integer
        Get
            Return Me.DocumentNumber
        End Get
        Set(ByVal value As Integer)
            Me.DocumentNumber = value
            Me.ParameterValues("IdOperacion") = value
        End Set
    End Property

    Public Property OperationBookID As Integer
        Get
            Return CInt(If(Me.ParameterValues.ContainsKey("IdBookOperacion"), Me.ParameterValues("IdBookOperacion"), 0))
        End Get
        Set(ByVal value As Integer)
            Me.ParameterValues("IdBookOperacion") = value
        End Set
    End Property

End Class
