Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer

    ''' <summary>
    ''' Base of the install routine of a satellite: describes the satellite (name, description, icon, url) and the
    ''' books it needs (GetDefaultBookStruct); ExecuteAssemblyBookStructure creates the books that don't exist and
    ''' brings the others up to their structure.
    ''' </summary>
    Public MustInherit Class CLS_AssemblyStructure

        Public MustOverride Function GetAssemblyName() As String
        Public MustOverride Function GetAssemblyDescription() As String
        Public MustOverride Function GetAssemblyIcon() As Drawing.Image
        Public MustOverride Function GetAssemblyUrl() As String
        Public MustOverride Function GetDefaultBookStruct() As List(Of eBook.BusinessLayer.CLS_BookStructure)

        ''' <summary>
        ''' Verifies every book of GetDefaultBookStruct, in order; the number of books created.
        ''' </summary>
        Public Overridable Function ExecuteAssemblyBookStructure() As Integer
            Dim Created As Integer = 0
            Dim Book As New eBook.BusinessLayer.CLS_Book()
            For Each Structure_ In GetDefaultBookStruct()
                If Structure_ Is Nothing Then Continue For
                Dim Existed As Boolean
                Book.VerifyBookStruct(Structure_, Existed)
                If Not Existed Then Created += 1
            Next
            Return Created
        End Function

    End Class

End Namespace
