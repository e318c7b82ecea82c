Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The comprobantes list (xFEC540111): the comprobantes of a year and period.</summary>
Public Class xFEC540111Tests

    ''' <summary>A control of the screen's designer, which gives it no name.</summary>
    Private Shared Function Member(ByVal Screen As Form, ByVal Name As String) As Object
        Return Screen.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Screen)
    End Function

    ''' <summary>
    ''' F27: choosing a period lists the comprobantes of the year and period, keyed by UUID for their payments, in the list's
    ''' columns; its XML button writes the XML of each checked comprobante in the folder chosen.
    ''' </summary>
    <Fact>
    Public Sub ChoosingAPeriodListsItsComprobantes()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpper()
        Call New CLS_ComprobanteBAL().Save(New CLS_ComprobanteInfo With {.FolioSeries = "CP", .FolioNumber = "3", .UUID = Uuid, .InvoiceDate = Today,
                                           .ReceptorRfc = "XAXX010101000", .ReceptorName = "PUBLICO EN GENERAL", .Total = 580})
        Dim Issued = xFEC540011Tests.IssueTwo()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Box) CType(Box.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box), FolderBrowserDialog).SelectedPath = Folder),
              Screen As Form = FacturakStart.OpenScreen("xFEC540111")
            Screen.Show()
            CType(Member(Screen, "spnNumero"), DevExpress.XtraEditors.SpinEdit).Value = Today.Year
            CType(Member(Screen, "cboAnos"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Today.Month - 1
            Dim Comprobantes = CType(CType(Member(Screen, "grdEncabezado"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Contains(Comprobantes.Rows.Cast(Of DataRow)(), Function(r) r("UUID").ToString() = Uuid AndAlso r("FolioSeries").ToString() = "CP")
            Assert.NotNull(Comprobantes.DataSet.Relations("Relacion"))
            Dim View = CType(Member(Screen, "gvwProductosExistencias"), DevExpress.XtraGrid.Views.Grid.GridView)
            Dim Checked = Issued.Select(Function(c) Comprobantes.Rows.IndexOf(Comprobantes.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID))).ToList()
            Assert.Equal(Issued(0).ReceptorName, View.GetRowCellDisplayText(View.GetRowHandle(Checked(0)), "ReceptorName"))
            Dim Selection = CType(Screen.GetType().GetField("_mGridCheckMarksSelections", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Checked.ForEach(Sub(i) Selection.SelectRow(i, True))
            CType(Member(Screen, "stiGeneralXML"), DevExpress.XtraBars.BarItem).PerformClick()
        End Using
        Assert.Equal(Issued.Select(Function(c) c.FolioSeries & c.FolioNumber & ".xml").OrderBy(Function(f) f), IO.Directory.GetFiles(Folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(f) f))
    End Sub

End Class
