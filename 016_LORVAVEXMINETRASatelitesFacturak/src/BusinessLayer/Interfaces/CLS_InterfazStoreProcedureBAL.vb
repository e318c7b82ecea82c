Namespace BusinessLayer.Interfaces

    ''' <summary>
    ''' The eBook book of the interfaz de IVA de importación por procedimiento almacenado settings (book InterfazStoreProcedureCfg): the SQL server, database and user of the interface and the stored procedure that gives the import VAT.
    ''' </summary>
    Public Class CLS_InterfazStoreProcedureBAL

        Public Const BookName As String = "InterfazStoreProcedureCfg"

        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure
            Dim Info As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.ActualFolio = 1, .InitialFolio = 1, .LastUser = PROCNASA.[GLOBAL].gUsuario.Login,
                .Name = BookName, .Description = "Interfaz IVA de importación", .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Activo}
            Dim Fields As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection = CLS_InterfazMsDynamicsGPBAL.GetFieldCollectionStructure()
            Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.Coord_X = 5, .Coord_Y = 85, .Description = "Procedimiento almacenado",
                .FieldName = "ProcedimientoAlmacenado", .FieldType = "TEXTO", .isMandatory = True, .Length = 128, .Letter = "", .SectionType = "E"c, .TabIndex = 25})
            Return New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(AssemblyName, Info, "Book para almacenar la configuración de la interfaz de IVA de importación por procedimiento almacenado",
                New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Fields = Fields})
        End Function

        ''' <summary>The document of the settings (the first of the book), or 0.</summary>
        Public Function GetDocumentId() As Integer
            Return DataLayer.FirstDocument(PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, BookName)
        End Function

    End Class

End Namespace
