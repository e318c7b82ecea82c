Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The operations administration (xFEC500011).</summary>
Public Class xFEC500011Tests

    ''' <summary>A pending operation of the user's series is listed by its number, under the names of its grid, while another is sent to the fixed invoices; cancelling asks first for a checked one, and Desmarcar factura marks the checked one in its book.</summary>
    <Fact>
    Public Sub PendingOperationIsListedAndCancellingAsksForACheckedOne()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("ADM", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Operacion As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("RazonSocial", "Público en general"),
                                                                                                      New CLS_FieldValues("IsGenerated", 0), New CLS_FieldValues("NoControl", "ERP-7")}, Nothing)
        ' Another operation already sent to the fixed invoices, whose status is text: the list still loads, without it.
        Dim Fija As Integer = Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "XAXX010101000"), New CLS_FieldValues("IsGenerated", 0),
                                                                                                  New CLS_FieldValues("Estatus", "Enviado a Facturas Fijas")}, Nothing)
        xFEC501010Tests.WithSerieOfUser("ADM",
            Sub()
                Using Screen As Form = FacturakStart.OpenScreen("xFEC500011"), Answers As New xFEC840011Tests.ScreenAnswers()
                    Screen.Show()
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    Dim Listed = CType(CType(xFoliosTests.Part(Screen, "grdOperaciones"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                    Dim Row As Integer = Listed.FindIndex(Function(r) CStr(r("Serie")) = "ADM" AndAlso CInt(r("IDCFDI")) = Operacion)
                    Assert.True(Row >= 0)
                    Assert.DoesNotContain(Listed, Function(r) CStr(r("Serie")) = "ADM" AndAlso CInt(r("IDCFDI")) = Fija)
                    Dim View = CType(CType(xFoliosTests.Part(Screen, "grdOperaciones"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    Assert.Equal("Público en general", View.GetRowCellValue(Row, "Receptor.RazonSocial"))
                    Assert.Equal(Operacion, CInt(View.GetRowCellValue(Row, "Folio")))
                    Assert.Equal("FACTURAS", View.GetRowCellValue(Row, "Tipo"))
                    CType(xFoliosTests.Part(Screen, "miDeleteOperacion"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal("Debe marcar al menos un registro del grid para cancelarlo", Answers.Texts.Single())
                    ' Desmarcar factura marks the checked operation in its book before it goes, by its control number, to the ERP interface.
                    Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(Row, True)
                    CType(xFoliosTests.Part(Screen, "miCancelarDocumento"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal(1, CInt(New CLS_BookDataset(Serie.BookId, "NUM_DOC = " & Operacion).HeaderTable.Rows(0)("DesGenerado")))
                    Assert.DoesNotContain(Answers.Texts, Function(t) t.Contains("DesGenerado") OrElse t.Contains("does not belong"))
                End Using
            End Sub)
    End Sub

    ''' <summary>"Cancelar venta" on a checked pending operation with no CFDI, with the reason chosen, cancels the sale: its number is made negative in its book, on its header and its lines (the book's delete), and a second try on its row finds it cancelled.</summary>
    <Fact>
    Public Sub CancelarVentaCancelsTheCheckedSale()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("VTA", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Operacion As Integer = xFEC501010Tests.Operation(Serie, 100, xFEC501010Tests.Publico)
        xFEC501010Tests.WithSerieOfUser("VTA",
            Sub()
                Using Answers = xFEC501010Tests.CancelDialogAnswers("03"), Screen As Form = FacturakStart.OpenScreen("xFEC500011")
                    Screen.Show()
                    Dim Listed = CType(CType(xFoliosTests.Part(Screen, "grdOperaciones"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                    Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(Listed.FindIndex(Function(r) CStr(r("Serie")) = "VTA" AndAlso CInt(r("IDCFDI")) = Operacion), True)
                    CType(xFoliosTests.Part(Screen, "miDeleteOperacion"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal(String.Format("Se canceló la venta {0} de la serie VTA.", Operacion), Answers.Texts.Single())
                    Assert.Null(New CLS_OperacionBAL().GetOperacion(Serie, Operacion))
                    Dim Venta As New CLS_Book_Document(New CLS_Book().GetBook(Serie.BookId))
                    Venta.SetNumDocto(-Operacion)
                    Assert.Equal({1, 1}, {Venta.dtEnc.Rows.Count, Venta.dtDet.Rows.Count})
                    Venta.SetNumDocto(Operacion)
                    Assert.Equal({0, 0}, {Venta.dtEnc.Rows.Count, Venta.dtDet.Rows.Count})
                    CType(xFoliosTests.Part(Screen, "miDeleteOperacion"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.EndsWith("ya esta cancelada.", Answers.Texts.Last())
                End Using
            End Sub)
    End Sub

End Class
