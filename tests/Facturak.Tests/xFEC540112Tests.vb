Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The sales register (xFEC540112): the invoices and payment receipts of a month.</summary>
Public Class xFEC540112Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>F28: the month's button lists the comprobantes issued that month, with their UUID as the key of their payments.</summary>
    <Fact>
    Public Sub TheMonthButtonListsTheComprobantesIssuedThatMonth()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "RV", .FolioNumber = "7", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 1160, .Email = "cliente@example.com"})
        Using Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Comprobantes = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "RV")
            Assert.NotNull(Comprobantes.DataSet.Relations("Comprobantes"))
        End Using
    End Sub

    ''' <summary>
    ''' F28: the grid shows the list's columns; on two checked comprobantes its actions export a PDF of each to the folder chosen,
    ''' stop the sales policy at a client with no accounting account and refuse to cancel both at once; one checked is
    ''' cancelled in its book, its operation updated.
    ''' </summary>
    <Fact>
    Public Sub ActionsRunOnTheCheckedComprobantes()
        Dim Issued = xFEC510010Tests.FromOperations(xFEC540011Tests.IssueTwo())
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Shown As New List(Of Form)
        Dim Fill = Sub(Box As Form)
                       Dim Dialog = TryCast(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Box), FolderBrowserDialog)
                       If Dialog IsNot Nothing Then Dialog.SelectedPath = Folder
                       Shown.Add(Box)
                   End Sub
        Using Answers As New xFEC840011Tests.ScreenAnswers(Fill), Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(Member(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Listed = CType(CType(Member(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Rows = Issued.Select(Function(c) Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID)).ToList()
            Dim View = CType(Member(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.Equal(Issued(0).ReceptorName, View.GetRowCellDisplayText(View.GetRowHandle(Listed.Rows.IndexOf(Rows(0))), CType(Member(Screen, "GridColumn15"), DevExpress.XtraGrid.Columns.GridColumn)))
            Dim Selection = CType(Screen.GetType().GetField("mCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Dim Click = Sub(Caption As String, Checked As IEnumerable(Of DataRow))
                            For Each Row In Checked
                                Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
                            Next
                            CType(Member(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = Caption).PerformClick()
                        End Sub
            Click("Exportar PDF", Rows)
            Assert.Equal(Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & ".pdf").OrderBy(Function(f) f), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
            Click("Póliza de venta", Rows)
            Assert.Contains("No se tiene capturada la cuenta contable", Answers.Texts.Last())
            Click("Cancelar", Rows)
            Assert.Equal("Seleccione sólo una factura para cancelar.", Answers.Texts.Last())
            Click("Cancelar", Rows.Take(1))
            Assert.True(TypeOf Shown.Last() Is Forms.xFEC830010, String.Join("|", Answers.Texts))
            Assert.True(New CLS_ComprobanteBAL().GetComprobante(Issued(0).UUID).IsCancelled, String.Join("|", Answers.Texts))
            Assert.DoesNotContain(Answers.Texts, Function(t) t.StartsWith("No se pudo cancelar"))
        End Using
    End Sub

End Class
