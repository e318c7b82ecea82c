Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Properties

    ''' <summary>
    ''' Names that the eBook entity objects give their screens.
    ''' </summary>
    Public Class Resources

        ''' <summary>
        ''' The columns of a book's header that the screens copy from one book to another.
        ''' </summary>
        Public Class BookHeaderColumnNames
            Public Const PartyId As String = "PartyId"
            Public Const [Date] As String = "Fecha"
            Public Const Total As String = "Total"
        End Class

    End Class

End Namespace
