Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' The book document screen through xFEC690010 (a first-commit screen on xEBC110014) on the
''' database stand-in: it opens a saved document with the template's header fields, the screen's
''' own CreateControls replaces the numeric field by its list, and saving writes the value chosen.
''' </summary>
Public Class BookScreenTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the configuration is read again before every
    ''' test and before CreateBook touches the database.
    ''' </summary>
    Public Sub New()
        CONFIG.Read()
    End Sub

    ''' <summary>
    ''' Gives each test a book of its own, named from the first 8 hex digits of a new GUID. Its
    ''' header ("E") has a mandatory text Concepto and a numeric DifCambValor_Tip that defaults to
    ''' "1". Its detail ("D") has a 20-long text Cuenta.
    ''' </summary>
    Private Shared Function CreateBook() As CLS_BookInfo
        Dim BookName As String = "fw3Book" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Fields As New CLS_Template_Field_Collection From {
            New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "TEXTO", .FieldName = "Concepto", .Description = "Concepto", .TabIndex = 1, .isMandatory = True},
            New CLS_Template_Fields With {.SectionType = "E"c, .FieldType = "NUMERO", .FieldName = "DifCambValor_Tip", .Description = "Tipo de diferencia", .TabIndex = 2, .DefaultValue = "1"},
            New CLS_Template_Fields With {.SectionType = "D"c, .FieldType = "TEXTO", .FieldName = "Cuenta", .Length = 20}}
        Dim Structure_ As New CLS_BookStructure("Facturak", New CLS_BookInfo With {.Name = BookName, .Description = "Diferencias cambiarias"}, "Diferencias cambiarias",
                                                New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = Fields})
        Dim Existed As Boolean
        Dim Book As New CLS_Book()
        Book.VerifyBookStruct(Structure_, Existed)
        ' The book is read back by name, and its Id is what the screens and datasets below are
        ' keyed on.
        Return Book.GetBook(BookName)
    End Function

    <Fact>
    Public Sub ScreenShowsTheDocumentAndSavesTheValueChosenInItsList()
        Dim Book As CLS_BookInfo = CreateBook()
        Dim Document As New CLS_Book_Document(Book)
        ' Number 0 with a blank header row added by hand starts a new document, and Save returns
        ' the number it was given.
        Document.SetNumDocto(0)
        Document.dtEnc.Rows.Add(Document.dtEnc.NewRow())
        Document.dtEnc.Rows(0)("Concepto") = "Pago en dólares"
        Dim Number As Integer = Document.Save()

        ' Show followed by DoEvents lets the screen finish loading before its controls are
        ' searched.
        Using Screen As New xFEC690010 With {.BookId = Book.Id, .DocumentNumber = Number, .OnlyOneDocument = True}
            Screen.Show()
            Application.DoEvents()

            ' Find with True searches nested controls as well, and Single fails if the panel is
            ' missing or repeated.
            Dim Header As Control = Screen.Controls.Find("HeaderPanel", True).Single()
            Assert.Equal("Pago en dólares", Header.Controls("Concepto").Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text)
            Dim Tipo = DirectCast(Header.Controls("DifCambValor_Tip"), LORVAVEX.MINETRA.WinForms.eBook.CTRL_NUMERO)
            ' The numeric editor's own text box is hidden because the list has taken its place.
            Assert.False(Tipo.txtField.Visible)
            Dim List = Tipo.Controls.OfType(Of DevExpress.XtraEditors.LookUpEdit)().Single()

            ' The value 2 differs from the template default of 1, so the check after saving proves
            ' the choice was written and not the default.
            List.EditValue = 2
            Screen.Controls.OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Guardar").PerformClick()

            Assert.Equal(DialogResult.OK, Screen.DialogResult)
        End Using
        ' A new document object reads from the database, not from the screen's copy.
        Dim Saved As New CLS_Book_Document(Book)
        Saved.SetNumDocto(Number)
        Assert.Equal(2D, CDec(Saved.dtEnc.Rows(0)("DifCambValor_Tip")))
        Assert.Equal("Pago en dólares", Saved.dtEnc.Rows(0)("Concepto"))
    End Sub

    <Fact>
    Public Sub TabularBookShowsTheFilteredDocumentsAndWritesTheRowsChanged()
        Dim Book As CLS_BookInfo = CreateBook()
        ' The saves run in this order, so Leyenda B becomes the fresh book's second document, the
        ' number read back at the end.
        For Each Concepto In {"Leyenda A", "Leyenda B"}
            Dim Document As New CLS_Book_Document(Book)
            Document.SetNumDocto(0)
            Document.dtEnc.Rows.Add(Document.dtEnc.NewRow())
            Document.dtEnc.Rows(0)("Concepto") = Concepto
            Document.Save()
        Next

        ' The filter is set before BookId, and the rows are counted right after BookId is
        ' assigned, so only Leyenda B's row is expected.
        Using Control As New LORVAVEX.MINETRA.WinForms.TabularBookXtraUserControl With {.PredefinedFilter = "Concepto = 'Leyenda B'"}
            Control.BookId = Book.Id
            Assert.Equal(1, Control.BookDataset.HeaderTable.Rows.Count)
            ' As xFED140010 stamps the rows shown before it saves them.
            Control.BookDataset.HeaderTable.Rows(0)("DifCambValor_Tip") = 3
            ' Update returns the number of rows written; one row changed gives 1.
            Assert.Equal(1, Control.Update())
        End Using
        Dim Saved As New CLS_Book_Document(Book)
        Saved.SetNumDocto(2)
        Assert.Equal(3D, CDec(Saved.dtEnc.Rows(0)("DifCambValor_Tip")))
    End Sub

    <Fact>
    Public Sub HeaderControlRequiresItsFieldsAndSavesANewDocumentThenItsChanges()
        Dim Book As CLS_BookInfo = CreateBook()
        ' As xFEC670012 loads it: the book's documents, a blank row when there is none.
        Dim Dataset As New CLS_BookDataset(Book.Id, "1 = 1")
        Dataset.HeaderTable.Rows.Add(Dataset.HeaderTable.NewRow())
        Using Header As New LORVAVEX.MINETRA.WinForms.eBook.Controls.BookHeaderXtraUserControl With {.BookId = Book.Id, .BookDataset = Dataset}
            Header.LoadControls()
            Header.objDocumentUI.InitializeEnvironmentVariables()
            ' The template default "1" appears in the row only after the environment is
            ' initialised.
            Assert.Equal("1", Convert.ToString(Dataset.HeaderTable.Rows(0)("DifCambValor_Tip")))
            ' Concepto is mandatory and still empty, so validation fails until it is filled.
            Assert.False(Header.DataIsValid)

            Dataset.HeaderTable.Rows(0)("Concepto") = "Matriz"
            Assert.True(Header.DataIsValid)
            Header.Save()
            ' The first Save writes the new document's number back into the row's NUM_DOC.
            Dim Number As Integer = CInt(Dataset.HeaderTable.Rows(0)("NUM_DOC"))
            Assert.True(Number > 0)

            Dataset.HeaderTable.Rows(0)("Concepto") = "Sucursal"
            Header.Save()
            Dim Saved As New CLS_Book_Document(Book)
            Saved.SetNumDocto(Number)
            Assert.Equal("Sucursal", Saved.dtEnc.Rows(0)("Concepto"))
            Assert.Equal(1D, CDec(Saved.dtEnc.Rows(0)("DifCambValor_Tip")))
            ' Exactly one document exists, so the second Save updated the first document instead
            ' of inserting another.
            Assert.Equal(1, New CLS_BookDataset(Book.Id).HeaderTable.Rows.Count)
        End Using
    End Sub

End Class
