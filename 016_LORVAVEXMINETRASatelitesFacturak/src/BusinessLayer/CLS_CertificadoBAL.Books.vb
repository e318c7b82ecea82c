Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    Partial Public Class CLS_CertificadoBAL

        ''' <summary>Crea el libro de certificados desde su estructura.</summary>
        Public Sub CreateBook()
            Dim exists As Boolean
            Call New CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(GetCertificateBookStructure(My.Application.Info.AssemblyName), exists)
        End Sub

        ''' <summary>Agrega al libro los campos que le falten.</summary>
        Public Sub CheckFields()
            CreateBook()
        End Sub

        Public Function GetCertificateBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetStructure(AssemblyName, "Certificados de sello digital")
        End Function

    End Class

End Namespace
