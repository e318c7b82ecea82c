Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Edits a pending operation (xFEC500110 "Editar"): the operation's document in the book of its series, found by the
''' operation's number (OperationId) among the series with a book, opened on that one document.
''' </summary>
Public Class xFEC860010
    Inherits xEBC110014

    Public Sub New()
        MyBase.New()
        Me.OnlyOneDocument = True
    End Sub

    Public Property OperationId As Integer
        Get
            Return Me.DocumentNumber
        End Get
        Set(ByVal value As Integer)
            Me.DocumentNumber = value
            Me.BookId = 0
            For Each Serie As CLS_SerieInfo In New CLS_SerieBAL().GetSeries()
                If Serie.BookId > 0 Then
                    Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, value)
                    If Operacion IsNot Nothing AndAlso Operacion.Id = value Then
                        Me.BookId = Serie.BookId
                        Exit For
                    End If
                End If
            Next
        End Set
    End Property

End Class
