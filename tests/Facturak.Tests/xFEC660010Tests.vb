Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The CFDI issued by month (xFEC660010) over the comprobante books.</summary>
Public Class xFEC660010Tests

    ''' <summary>
    ''' The filter of the current month (named in Spanish, as on its users' machines) lists a comprobante issued today, with its
    ''' date, folio fiscal, client, creator and VAT in the grid's columns.
    ''' </summary>
    <Fact>
    Public Sub FilterOfTheMonthListsTheComprobanteIssuedToday()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Comprobantes As New CLS_ComprobanteBAL
        Dim Issued As New CLS_ComprobanteInfo With {.FolioSeries = "MES", .FolioNumber = CStr(Now.Ticks Mod 1000000), .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .InvoiceDate = Now,
                                                    .Version = "4.0", .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente del mes", .Total = 116D, .Iva = 16D}
        Comprobantes.Save(Issued)
        Using Screen As Form = FacturakStart.OpenScreen("xFEC660010"), Answers As New xFEC840011Tests.ScreenAnswers()
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            CType(xFoliosTests.Part(Screen, "btn_Filter"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "minetraGridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            Dim Handle = CType(xFoliosTests.Part(Screen, "minetraGridView1"), DevExpress.XtraGrid.Views.Grid.GridView).GetRowHandle(
                Listed.Cast(Of DataRowView)().ToList().FindIndex(Function(r) String.Equals(r("UUID").ToString(), Issued.UUID, StringComparison.OrdinalIgnoreCase)))
            Dim Shown = Function(Column As String) CType(xFoliosTests.Part(Screen, "minetraGridView1"), DevExpress.XtraGrid.Views.Grid.GridView).GetRowCellValue(Handle, CType(xFoliosTests.Part(Screen, Column), DevExpress.XtraGrid.Columns.GridColumn))
            Assert.Equal(Issued.UUID, Shown("colBiblioteca").ToString().ToUpperInvariant())
            Assert.Equal(Issued.InvoiceDate.Date, CDate(Shown("GridColumn3")).Date)
            Assert.Equal("Cliente del mes", Shown("colEstante"))
            Assert.Equal("admin", Shown("colCreadoPor").ToString().Trim())
            Assert.Equal(16D, CDec(Shown("colEstanteTipo")))
        End Using
    End Sub

    ''' <summary>
    ''' The button that rebuilds the operation from the XML takes the operation of the checked stamped invoice by the list's
    ''' keys and reads its XML (where a CFDI 4.0, lacking the CFD's nodes it reads, stops); none checked is refused.
    ''' </summary>
    <Fact>
    Public Sub RebuildTakesTheOperationOfTheCheckedInvoice()
        xFEC540011Tests.OnStamped(
            Sub(Issued)
                Using Screen As Form = FacturakStart.OpenScreen("xFEC660010"), Answers As New xFEC840011Tests.ScreenAnswers()
                    GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
                    CType(xFoliosTests.Part(Screen, "btn_Filter"), DevExpress.XtraBars.BarItem).PerformClick()
                    CType(xFoliosTests.Part(Screen, "btn_UUID"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Single(Answers.Texts)
                    Dim Listed = CType(CType(xFoliosTests.Part(Screen, "minetraGridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataView).Cast(Of DataRowView)().ToList()
                    Dim Selection = CType(Screen.GetType().GetField("GridCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    Selection.SelectRow(Listed.FindIndex(Function(r) r("UUID").ToString() = Issued(0).UUID), True)
                    CType(xFoliosTests.Part(Screen, "btn_UUID"), DevExpress.XtraBars.BarItem).PerformClick()
                    Assert.Equal(2, Answers.Texts.Count)
                    Assert.DoesNotContain("DataColumn", Answers.Texts.Last())
                End Using
            End Sub)
    End Sub

End Class
