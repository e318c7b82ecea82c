Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>Series of the installation and series added by code, as the pending lists and the book screen meet them.</summary>
Public Class SeriesTests

    ''' <summary>The pending operations' screens list an operation of its series' book, beside the installation's series (CANCREC, saved with its own operations book, empty) and a series on a book that holds no operations.</summary>
    <Fact>
    Public Sub PendingOperationsTakeOnlySeriesWhoseOperationsBookExists()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PEND", 0)
        Dim Folio As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("IsGenerated", 0)}, Nothing)
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "LEYPEND", .BookId = New CLS_Book().GetId(CLS_LeyendasFiscalesBAL.BookName), .Active = True, .FirstFolio = 1, .LastFolio = 9}, False)
        Assert.True(New CLS_OperacionDAO().IsOperationsBook(New CLS_SerieBAL().GetSeriesBySerie("CANCREC").BookId))
        Dim Pending As DataTable = New CLS_OperacionDAO().GetOperacionesTable(False)
        Assert.Contains(Pending.Rows.Cast(Of DataRow)(), Function(r) CStr(r("Serie")) = "PEND" AndAlso CInt(r("NUM_DOC")) = Folio)
        Assert.DoesNotContain(Pending.Rows.Cast(Of DataRow)(), Function(r) {"CANCREC", "LEYPEND"}.Contains(CStr(r("Serie"))))
    End Sub

    ''' <summary>H (series): a series typed in the series book after one added by code takes the next number, not the code's.</summary>
    <Fact>
    Public Sub SeriesTypedInTheBookAfterOneAddedByCodeTakesTheNextNumber()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Added As Integer = New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "C" & Guid.NewGuid().ToString("N").Substring(0, 6), .Active = True, .FirstFolio = 1, .LastFolio = 9}, False)
        Dim Typed As Integer = Functions.InsertinBook(DataLayer.CLS_SerieDAO.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("Series", "T" & Guid.NewGuid().ToString("N").Substring(0, 6))}, Nothing)
        Assert.Equal(Added + 1, Typed)
    End Sub

End Class
