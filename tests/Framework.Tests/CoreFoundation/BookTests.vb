Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions
Imports CLS_MAESTRA = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

''' <summary>
''' Books of the eBook framework on the database stand-in: created from a structure as the satellites declare them.
''' </summary>
Public Class BookTests

    Public Sub New()
        ' Loads CONFIG, including SystemConnectionString, which InsertinBook and UpdateinBook use
        ' below.
        CONFIG.Read()
    End Sub

    ''' <summary>
    ''' A structure as 012 CLS_FacturasCancelacion_BAL.GetBookStructure declares it.
    ''' </summary>
    Private Shared Function CancellationStructure(ByVal BookName As String, ByVal ParamArray Extra() As CLS_Template_Fields) As CLS_BookStructure
        ' Three header fields ("E") and one detail field ("D"), then any Extra fields appended
        ' after them. This order is the order the template returns.
        Dim Fields As New CLS_Template_Field_Collection
        Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "NUMERO", .FieldName = "Tipo", .Description = "Tipo", .Coord_X = 5, .Coord_Y = 5, .Width = 112})
        Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "TEXTO", .FieldName = "RFCEmisor", .Description = "RFC Emisor", .Coord_X = 5, .Coord_Y = 26, .Width = 112, .TabIndex = 4})
        Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "FECHA", .FieldName = "FechaSolicitud", .Description = "Fecha", .Coord_X = 5, .Coord_Y = 47, .Width = 112, .TabIndex = 8})
        Fields.Add(New CLS_Template_Fields With {.SectionType = "D"c, .FieldType = "TEXTO", .FieldName = "UUID", .Length = 40})
        Fields.AddRange(Extra)
        Dim Info As New CLS_BookInfo With {.Name = BookName, .Description = "Book de cancelacion de facturas", .Status = 0}
        Dim Template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = Fields}
        Return New CLS_BookStructure("CancelaNet", Info, "Book Cancelacion de Facturas", Template)
    End Function

    <Fact>
    Public Sub BookIsCreatedFromItsStructureAndItsDocumentsReadBack()
        ' A random eight-character suffix gives each test its own book, so tests do not see each
        ' other's tables or documents.
        Dim BookName As String = "fw2Book" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Book As New CLS_Book()
        ' Starts True so the False check proves VerifyBookStruct set it by reference.
        Dim Existed As Boolean = True
        Dim Id As Integer = Book.VerifyBookStruct(CancellationStructure(BookName), Existed)

        Assert.False(Existed)
        Assert.True(Book.ChkifBookExists(BookName))
        Dim Info As CLS_BookInfo = Book.GetBook(BookName)
        Assert.Equal(Id, Info.Id)
        ' Table names derive from the book id. For example, id 17 gives header "dbENC17" and
        ' detail "dbDET17".
        Assert.Equal("dbENC" & Id, Info.HeaderTableName)
        Assert.Equal(Info.HeaderTableName, New CLS_MAESTRA().GetHeaderTableName(BookName))
        Assert.Equal("dbDET" & Id, New CLS_MAESTRA().GetDetailTableName(BookName))
        ' Template fields come back in insertion order: header fields first, then the detail
        ' field.
        Assert.Equal({"Tipo", "RFCEmisor", "FechaSolicitud", "UUID"}, New CLS_Template(Info.TemplateId).Fields.Select(Function(f) f.FieldName).ToArray())
        Assert.True(MOD_Funciones.GetDetailsTableSchema(BookName).Columns.Contains("UUID"))

        ' A document as the DAOs write one (InsertinBook, UpdateinBook), read back from the header table.
        Dim Header As New List(Of CLS_FieldValues) From {New CLS_FieldValues("Tipo", "2", FieldType.Numerico), New CLS_FieldValues("RFCEmisor", "AAA010101AAA", FieldType.Caracter)}
        ' Document numbers count per book: the first document of a new book is 1 and the next
        ' insert gets 2.
        Dim NumDoc As Integer = Functions.InsertinBook(BookName, Header, Nothing, CONFIG.SystemConnectionString)
        Assert.Equal(1, NumDoc)
        ' Only FechaSolicitud changes on document NumDoc. Tipo and RFCEmisor keep their inserted
        ' values.
        Functions.UpdateinBook(BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("FechaSolicitud", "2026-01-15", FieldType.Fecha)}, Nothing, NumDoc, CONFIG.SystemConnectionString)
        ' Single also proves the update changed the row in place and did not add a second one.
        Dim Row As DataRow = New CLS_BaseDataObject().ExecuteDatatable("SELECT * FROM " & Info.HeaderTableName).Rows.Cast(Of DataRow).Single()
        ' Tipo is passed as the text "2" with type Numerico and is stored as decimal 2.
        Assert.Equal(2D, CDec(Row("Tipo")))
        Assert.Equal("AAA010101AAA", Row("RFCEmisor"))
        Assert.Equal(New Date(2026, 1, 15), CDate(Row("FechaSolicitud")))
        Assert.Equal(2, Functions.InsertinBook(BookName, Header, Nothing, CONFIG.SystemConnectionString))
    End Sub

    <Fact>
    Public Sub VerifyingAnExistingBookAddsTheFieldsItLacks()
        Dim BookName As String = "fw2Book" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Book As New CLS_Book()
        Dim Existed As Boolean
        ' The first verify creates the book. The second, with a richer structure, must reuse it.
        Dim Id As Integer = Book.VerifyBookStruct(CancellationStructure(BookName), Existed)

        ' Same book name plus a header field "Motivo" of length 5, and the version is raised.
        Dim Newer = CancellationStructure(BookName, New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "TEXTO", .FieldName = "Motivo", .Length = 5})
        Newer.Template.Version = "1.0.0.1"
        ' The same Id comes back, so no second book is created.
        Assert.Equal(Id, Book.VerifyBookStruct(Newer, Existed))

        Assert.True(Existed)
        ' Exactly one dbCONF_BLOQ row is registered under the book's name after verifying twice.
        Assert.Equal(1, New CLS_BaseDataObject().ExecuteDatatable("SELECT CVE_BLOQ FROM dbCONF_BLOQ WHERE DES_BLOQ = @Name", New Hashtable From {{"@Name", BookName}}).Rows.Count)
        ' The missing field becomes a new column of the existing header table.
        Assert.True(MOD_Funciones.GetHeaderTableSchema(BookName).Columns.Contains("Motivo"))
        Dim Template As New CLS_Template(Book.GetBook(BookName).TemplateId)
        Assert.Equal("1.0.0.1", Template.Version)
        ' Four original fields plus Motivo make five.
        Assert.Equal(5, Template.Fields.Count)
    End Sub

End Class
