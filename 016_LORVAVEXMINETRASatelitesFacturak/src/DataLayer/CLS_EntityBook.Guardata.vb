Namespace DataLayer

    Partial Friend Class CLS_EntityBook(Of T As New)

        ''' <summary>
        ''' Graba la entidad como Save, creando antes el libro si aún no existe (los campos de texto dados, como el XML de un
        ''' comprobante, sin límite de largo). Devuelve el Id.
        ''' </summary>
        Public Function SaveCreatingBook(ByVal Entity As T, ByVal Id As Integer, ByVal Description As String, ByVal ParamArray LongFields As String()) As Integer
            If String.IsNullOrEmpty(TableName()) Then CreateBook(Description, LongFields)
            Return Save(Entity, Id)
        End Function

        ''' <summary>Crea el libro con su estructura; los campos de texto dados, sin límite de largo.</summary>
        Public Sub CreateBook(ByVal Description As String, ByVal ParamArray LongFields As String())
            Dim bookStructure As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure = GetStructure(My.Application.Info.AssemblyName, Description)
            For Each field As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields In bookStructure.Template.Fields
                If LongFields.Contains(field.FieldName) Then field.Length = 5000
            Next
            Dim existed As Boolean
            Call New CoreFoundation.eBook.BusinessLayer.CLS_Book With {.ConnectionString = ConnectionString}.VerifyBookStruct(bookStructure, existed)
        End Sub

    End Class

End Namespace
