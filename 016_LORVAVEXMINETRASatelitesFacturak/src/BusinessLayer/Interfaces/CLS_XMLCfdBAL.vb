Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer.Interfaces

    ''' <summary>
    ''' The eBook book of the Cbbex XML CFD interface settings (book XMLCfd): where its XML files come in
    ''' and where the processed ones go, and the series it invoices with.
    ''' </summary>
    Public Class CLS_XMLCfdBAL

        Public Const BookName As String = "XMLCfd"

        Public Shared Function GetBookStructure() As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure
            Dim Info As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.ActualFolio = 1, .InitialFolio = 1, .LastUser = PROCNASA.[GLOBAL].gUsuario.Login,
                .Name = BookName, .Description = "Configuración Interfaz XML CFD", .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Enabled}
            Dim Fields As New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
            For Each Field In {({"Serie", "Serie"}), ({"DirectorioDeEntrada", "Directorio de entrada"}), ({"DirectorioProcesados", "Directorio de procesados"})}
                Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.Coord_X = 5, .Coord_Y = 5 + 20 * Fields.Count, .Description = Field(1), .FieldName = Field(0),
                    .FieldType = "TEXTO", .Length = 250, .Letter = "", .SectionType = "E"c, .TabIndex = Fields.Count})
            Next
            Return New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(My.Application.Info.AssemblyName, Info, "Book para almacenar la configuración de la interfaz XML CFD",
                New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = BookName, .Fields = Fields})
        End Function

        ''' <summary>The document of the settings (the first of the book), or 0.</summary>
        Public Shared Function GetDocumentId() As Integer
            Return FirstDocument(PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, BookName)
        End Function

    End Class

End Namespace
