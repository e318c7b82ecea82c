Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The billing cut (xFEC840011) on the database stand-in.</summary>
Public Class xFEC840011Tests

    ''' <summary>F17: the catalogue's documents show their invoice fields; Aplicar copies each checked document of the catalogue into the book of a user's series, chosen by its name, and renews its validity by its expedition type.</summary>
    <Fact>
    Public Sub ApplyCopiesTheCheckedDocumentAndRenewsItsValidity()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Catalogue As CLS_BookInfo = New CLS_Book().GetBook("HEC740007")
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("CORTE" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)
        Dim Number As Integer = Document(Catalogue, {"FechaAVigencia", #1/31/2099#}, {"TipoExpedicion", "0"}, {"FolioFactura", "F-77"})

        Using Screen As New Forms.xFEC840011, Answers As New ScreenAnswers(Sub(Dialog) CObj(Dialog).LookUpEdit.EditValue = CObj(Dialog).LookUpEdit.Properties.GetKeyValueByDisplayText(Serie.Serie))
            Screen.Show()
            Application.DoEvents()
            Dim View = CType(CType(Screen.Controls.Find("GridControl1", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim Checks = CType(Field(Screen, "cgSelection"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Dim Handle As Integer = Enumerable.Range(0, View.DataRowCount).Single(Function(h) CInt(View.GetDataRow(h)("NUM_DOC")) = Number)
            Assert.Equal("F-77", View.GetRowCellValue(Handle, "FolioFactura"))
            Checks.SelectRow(Handle, True)
            Ribbon(Screen, "Aplicar").PerformClick()
            Assert.Contains("Se actualizaron los datos para 1 documentos", Answers.Texts)
        End Using
        Assert.Equal(1, New CLS_BookDataset(Serie.BookId).HeaderTable.Rows.Count)
        Dim Renewed As New CLS_Book_Document(Catalogue)
        Renewed.SetNumDocto(Number)
        Assert.Equal(#2/28/2099#, CDate(Renewed.dtEnc.Rows(0)("FechaAVigencia")).Date)
    End Sub

    ''' <summary>A new document of the book with the header values given and one detail row; its number, also written to NumDocto when the book has it.</summary>
    Friend Shared Function Document(ByVal Book As CLS_BookInfo, ByVal ParamArray Values()() As Object) As Integer
        Dim Doc As New CLS_Book_Document(Book)
        Doc.SetNumDocto(0)
        Doc.dtEnc.Rows.Add(Doc.dtEnc.NewRow())
        For Each Value In Values
            Doc.dtEnc.Rows(0)(CStr(Value(0))) = Value(1)
        Next
        Doc.dtDet.Rows.Add(Doc.dtDet.NewRow())
        Dim Number As Integer = Doc.Save()
        If Doc.dtEnc.Columns.Contains("NumDocto") Then
            Doc.SetNumDocto(Number)
            Doc.dtEnc.Rows(0)("NumDocto") = Number
            Doc.Save()
        End If
        Return Number
    End Function

    Friend Shared Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

    Friend Shared Function Ribbon(ByVal Screen As Form, ByVal Caption As String) As DevExpress.XtraBars.BarItem
        Return Screen.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().First(Function(i) i.Caption = Caption)
    End Function

    ''' <summary>Answers Yes to each message box shown while it lives, keeping its text, and accepts each other dialog after Fill.</summary>
    Friend NotInheritable Class ScreenAnswers
        Implements IDisposable

        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly Fill As Action(Of Form)
        Private ReadOnly Known As New HashSet(Of Form)
        Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

        Public Sub New(Optional ByVal Fill As Action(Of Form) = Nothing)
            Me.Fill = Fill
            Known.UnionWith(Application.OpenForms.Cast(Of Form)())
        End Sub

        Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
            For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not Known.Contains(x)).ToList()
                If Box.GetType().Name = "MessageBoxForm" Then
                    Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                    Box.DialogResult = DialogResult.Yes
                ElseIf Fill IsNot Nothing Then
                    Fill(Box)
                    Box.DialogResult = DialogResult.OK
                End If
                Box.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Ticker.Dispose()
        End Sub
    End Class

End Class
