Namespace BusinessLayer.Interfaces

    ''' <summary>
    ''' The eBook book of the interfaz de devoluciones con AdminPaq settings (book InterfazAdminPaqCfg): the SQL server, database and user of the returns interface.
    ''' </summary>
    Public Class CLS_InterfazAdminPaqBAL

        Public Const BookName As String = "InterfazAdminPaqCfg"

        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure
            Dim Info As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.ActualFolio = 1, .InitialFolio = 1, .LastUser = PROCNASA.[GLOBAL].gUsuario.Login,
                .Name = BookName, .Description = "Interfaz AdminPaq", .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Activo}
            Dim Fields As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection = CLS_InterfazMsDynamicsGPBAL.GetFieldCollectionStructure()
            Return New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(AssemblyName, Info, "Book para almacenar la configuración de la interfaz de devoluciones con AdminPaq",
                New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Fields = Fields})
        End Function

        ''' <summary>The document of the settings (the first of the book), or 0.</summary>
        Public Function GetDocumentId() As Integer
            Return DataLayer.FirstDocument(PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, BookName)
        End Function

    End Class

End Namespace
