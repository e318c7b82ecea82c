Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Complement data of an operation (xFEC500110 "Instituciones educativas", xFEC501010): the operation's document in
''' its book (BookID, OperationID), opened on that one document in the book's document screen.
''' </summary>
Public Class xFEC1020010
    Inherits xEBC110014

    Public Sub New()
        MyBase.New()
        Me.OnlyOneDocument = True
    End Sub

    Public Property OperationID As Integer
        Get
            Return Me.DocumentNumber
        End Get
        Set(ByVal value As Integer)
            Me.DocumentNumber = value
        End Set
    End Property

End Class
