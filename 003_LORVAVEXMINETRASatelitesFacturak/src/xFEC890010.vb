Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' Complemento de servicios parciales de construcción of an operation: the document of the complement's book (CLS_ServiciosParcialesBAL.BookName) numbered as the
''' operation (OperationID), opened on that one document; a new one when the operation has none yet.
''' </summary>
Public Class xFEC890010
    Inherits xEBC110014

    Public Sub New()
        MyBase.New()
        Me.BookId = New CLS_Book().GetId(CLS_ServiciosParcialesBAL.BookName)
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
