Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>The prepayments to issue (xFEC1140010) on the database stand-in.</summary>
Public Class xFEC1140010Tests

    ''' <summary>F19: an operation's prepayment is listed to issue with its total, and deleting it takes it and its payments out.</summary>
    <Fact>
    Public Sub DeletedPrepaymentLeavesTheListWithItsPayments()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Fields As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection
        For Each Name As String In {"RFC", "RazonSocial", "FolioNumber", "NodeOrden", "IsGenerated"}
            Fields.Add(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = Name, .Description = Name, .FieldType = "TEXTO", .Length = 100, .SectionType = "E"c})
        Next
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().VerifyBookStruct(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookStructure("Facturak",
            New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = "eFact_SPREP09", .Description = "Serie PREP", .ActualFolio = 1, .InitialFolio = 1},
            "Operaciones de la serie PREP", New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = "eFact_SPREP09", .Fields = Fields}), False)
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "PREP", .Active = True, .FirstFolio = 1, .LastFolio = 50, .NextFolio = 1}, True)
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie("PREP")
        Dim OperationId As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InsertinBook(Serie.BookId, New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RFC", "XAXX010101000"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RazonSocial", "Público en general"),
            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("IsGenerated", "0")}, Nothing)
        Complementos.CLS_RecepcionPagosBAL.VerificaLibrosDePago()
        Dim PrepaymentId As Integer = New DataLayer.Complementos.CLS_RecepcionPagosDAO().Insert(New CLS_RecepcionPagosInfo With {.Version = "2.0", .OperacionId = OperationId, .OperacionBookId = Serie.BookId})
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        Payments.Save(New List(Of CLS_Pago) From {New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "01", .MonedaP = "MXN", .Monto = "250.00",
                                                                     .RFC = "XAXX010101000", .OperacionId = PrepaymentId}})
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC1140010")
            Screen.Show()
            Application.DoEvents()
            Dim Grid = CType(xFoliosTests.Part(Screen, "grcMain"), DevExpress.XtraGrid.GridControl)
            Dim Listed As DataTable = CType(Grid.DataSource, DataTable)
            Dim Row As DataRow = Listed.Select(String.Format("OperationId = {0} AND ComprobanteSerie = 'PREP'", OperationId)).Single()
            Assert.Equal(250D, CDec(Row("TotalDelPago")))
            Dim Selection = CType(Screen.GetType().GetField("_GridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
            CType(xFoliosTests.Part(Screen, "btnDeletePOSInvoice"), DevExpress.XtraBars.BarItem).PerformClick()
            Application.DoEvents()
            Assert.Empty(CType(Grid.DataSource, DataTable).Select(String.Format("OperationId = {0} AND ComprobanteSerie = 'PREP'", OperationId)))
        End Using
        Assert.Empty(Payments.GetComplementoByPrepago(Serie.BookId, OperationId))
    End Sub

End Class
