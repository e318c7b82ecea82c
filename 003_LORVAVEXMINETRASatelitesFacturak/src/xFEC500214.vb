Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.WinForms.eBook

''' <summary>
''' New reception (pre-invoice) of the hotel interface (xFEC500213 "Nuevo"): a new document of the book of the
''' interface's series (HamptomOnQConfigInfo.Serie) in the book's document screen.
''' </summary>
Public Class xFEC500214
    Inherits xEBC110014

    Private m_HamptomOnQConfigInfo As CLS_GalbedexOnQInfo

    Public Sub New()
        MyBase.New()
        Me.DocumentNumber = 0
        Me.OnlyOneDocument = True
    End Sub

    Public Property HamptomOnQConfigInfo As CLS_GalbedexOnQInfo
        Get
            Return m_HamptomOnQConfigInfo
        End Get
        Set(ByVal value As CLS_GalbedexOnQInfo)
            m_HamptomOnQConfigInfo = value
            If value IsNot Nothing AndAlso Not String.IsNullOrEmpty(value.Serie) Then
                Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(value.Serie)
                If Serie IsNot Nothing Then Me.BookId = Serie.BookId
            End If
        End Set
    End Property

End Class
