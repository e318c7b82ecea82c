Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The fiscal legends of an operation (xFED140010), in the book of fiscal legends.</summary>
Public Class xFED140010Tests

    ''' <summary>A book with the given header fields, as name:type (TEXTO, NUMERO, FECHA), as the installation creates it.</summary>
    Friend Shared Sub VerifyBook(ByVal BookName As String, ByVal ParamArray Fields() As String)
        Dim Template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = New CLS_Template_Field_Collection}
        For Each Field As String In Fields
            Dim Parts() As String = Field.Split(":"c)
            Template.Fields.Add(New CLS_Template_Fields With {.SectionType = "E"c, .FieldName = Parts(0), .FieldType = Parts(1), .Description = Parts(0), .Length = 200, .Width = 100})
        Next
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Facturak", New CLS_BookInfo With {.Name = BookName, .Description = BookName, .Status = 0}, BookName, Template), False)
    End Sub

    ''' <summary>F24: a legend typed for an operation of a series is saved under the operation and the series' book.</summary>
    <Fact>
    Public Sub LegendIsSavedUnderTheOperationAndItsSeries()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        FC210010Tests.OperationsSerie("LEY", 0)
        Dim Operation As Integer = CInt(Now.Ticks Mod 1000000)
        Using Screen As New xFED140010 With {.SerieName = "LEY", .OperationID = Operation}, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            Dim Legends = CType(xFoliosTests.Part(Screen, "TabularBookUC"), LORVAVEX.MINETRA.WinForms.TabularBookXtraUserControl).BookDataset.HeaderTable
            Dim Row As DataRow = Legends.NewRow()
            Row("Serie") = "ley "
            Row("Leyenda") = "Generar Cuenta"
            Legends.Rows.Add(Row)
            CType(xFoliosTests.Part(Screen, "NewBarButtonItem"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Single(Answers.Texts)
        End Using
        Dim Saved = New CLS_BookDataset(CLS_LeyendasFiscalesBAL.BookName, "OperationId = " & Operation).HeaderTable.Rows.Cast(Of DataRow)().Single()
        Assert.Equal("LEY", Saved("Serie"))
        Assert.Equal(New CLS_SerieBAL().GetSeriesBySerie("LEY").BookId, CInt(Saved("SerieId")))
        Assert.Equal("Generar Cuenta", Saved("Leyenda"))
    End Sub

End Class
