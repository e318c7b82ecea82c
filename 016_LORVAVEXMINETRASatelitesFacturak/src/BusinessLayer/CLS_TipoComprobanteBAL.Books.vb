Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    Partial Public Class CLS_TipoComprobanteBAL

        Public Function GetTipoOperacionBookStructure() As CLS_BookStructure
            ' The structure comes from the DAO's Book, under this assembly's name and the caption
            ' "Tipos de comprobante".
            Return m_DAO.Book.GetStructure(My.Application.Info.AssemblyName, "Tipos de comprobante")
        End Function

    End Class

End Namespace
