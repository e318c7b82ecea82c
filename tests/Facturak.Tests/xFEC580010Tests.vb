Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The comprobantes' search and export (xFEC580010).</summary>
Public Class xFEC580010Tests

    ''' <summary>
    ''' The search by dates lists the company's comprobantes of those dates; Gen. Crystal writes the list to the workbook
    ''' chosen, and Exportar CFDI shows the XML that the blob storage keeps for the checked comprobante.
    ''' </summary>
    <Fact>
    Public Sub SearchListsTheDaysComprobantesThatExportToAWorkbookAndFromTheBlobStorage()
        Dim Issued = xFEC540011Tests.IssueTwo()
        Dim Compania As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
        Dim Empresa = If(Compania.GetCompaniaInfo(), New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo())
        Empresa.Rfc = "EKU9003173C9" : Empresa.RazonSocial = "ESCUELA KEMPER URGATE"
        Compania.Save(Empresa)
        For Each Comprobante In Issued
            Comprobante.EmisorRFC = Empresa.Rfc
            Call New CLS_ComprobanteBAL().Save(Comprobante)
        Next
        ' A new temp path is used on each run. The save dialog is answered with it, so the
        ' workbook read back below is the one this run wrote.
        Dim Workbook = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Dim Shown As New List(Of Form)
        ' ScreenAnswers hands each box that opens to SaveAs. Save dialogs get the workbook path.
        ' Any other form is added to Shown, which the wait loop below watches.
        Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Box) SaveAs(Box, Workbook, Shown)), Screen As Form = FacturakStart.OpenScreen("xFEC580010")
            Screen.Show()
            ' The range runs from yesterday to today, so it covers comprobantes issued today.
            CType(xFoliosTests.Part(Screen, "DateEditDesde"), DevExpress.XtraEditors.DateEdit).EditValue = Today.AddDays(-1)
            CType(xFoliosTests.Part(Screen, "DateEditHasta"), DevExpress.XtraEditors.DateEdit).EditValue = Today
            CType(xFoliosTests.Part(Screen, "BuscarCFDxFechaSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
            ' No message box may open during the search. If one does, the assert message carries
            ' its texts.
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "ComprobanteGC"), DevExpress.XtraGrid.GridControl).DataSource, DataView)
            ' Single fails if an issued UUID is missing from the view or appears twice. Rows holds
            ' the listed row of each issued comprobante, in the order of Issued.
            Dim Rows = Issued.Select(Function(c) Listed.Cast(Of DataRowView)().Single(Function(r) r("UUID").ToString() = c.UUID)).ToList()

            ' Opening the workbook needs a program for it, which this machine may not have.
            Dim Opening = Record.Exception(Sub() CType(xFoliosTests.Part(Screen, "BarStaticItem6"), DevExpress.XtraBars.BarItem).PerformClick())
            ' Any exception other than Win32Exception fails the test, with its text as the
            ' message.
            Assert.True(Opening Is Nothing OrElse TypeOf Opening Is ComponentModel.Win32Exception, Opening?.ToString())
            ' The workbook is read from the path the dialog received. Each issued receiver name
            ' must appear in some cell of the first sheet's rows.
            Dim Sheet = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.GetExcelData(Workbook).Tables(0)
            Assert.All(Issued, Sub(c) Assert.Contains(Sheet.Rows.Cast(Of DataRow)(), Function(r) r.ItemArray.Contains(c.ReceptorName)))

            ' The blob storage is a folder under the test's base directory, with a container named
            ' minetra. The file name is built from the listed row's FolioInterno, and its content
            ' is the second comprobante's XML.
            Dim Container = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BlobStorage", "minetra")
            IO.Directory.CreateDirectory(Container)
            IO.File.WriteAllText(IO.Path.Combine(Container, String.Format("CFD_{0}_Vigente.xml", Rows(1)("FolioInterno"))), Issued(1).CFDXML)
            ' CheckMarksSelectionArr is a private field of the screen. The row index is the
            ' position of the second comprobante's row in the listed view, so that comprobante is
            ' the one checked.
            CType(Screen.GetType().GetField("CheckMarksSelectionArr", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection).SelectRow(Listed.Cast(Of DataRowView)().ToList().IndexOf(Rows(1)), True)
            CType(xFoliosTests.Part(Screen, "BarStaticItem3"), DevExpress.XtraBars.BarItem).PerformClick()
            ' The viewer may open after the click returns. Messages are pumped for up to ten
            ' seconds, until a non-dialog form lands in Shown.
            Dim Deadline = Now.AddSeconds(10)
            Do While Shown.Count = 0 AndAlso Now < Deadline
                Application.DoEvents()
            Loop
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            ' The only form shown must be the xFEC750010 viewer. Its private mComprobanteInfo must
            ' carry XML holding the second UUID, which is the file written above.
            Dim Viewer = Assert.IsType(Of xFEC750010)(Shown.Single())
            Assert.Contains(Issued(1).UUID, CType(GetType(xFEC750010).GetField("mComprobanteInfo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Viewer), CLS_ComprobanteInfo).CFDXML)
        End Using
    End Sub

    ''' <summary>Types the file name in a save dialog and accepts it, as the user does; other dialogs are kept.</summary>
    Private Shared Sub SaveAs(ByVal Box As Form, ByVal FileName As String, ByVal Shown As List(Of Form))
        ' A save dialog shows as a form whose private owner field holds the FileDialog. When there
        ' is none, the box is recorded as shown instead.
        Dim Dialog = TryCast(Box.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(Box), FileDialog)
        If Dialog Is Nothing Then
            Shown.Add(Box)
            Return
        End If
        ' The dialog's private combo box and button are reached by reflection. Setting the text
        ' and clicking the button accepts that path.
        CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = FileName
        CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), Button).PerformClick()
    End Sub

End Class
