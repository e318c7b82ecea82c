Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The mass invoices of customer accounts through an Excel sheet (xFEC810010).</summary>
Public Class xFEC810010Tests

    ''' <summary>The wizard opens with its catalogues and won't pass its parameters page until the series, branch, currency and accounts are chosen; with them, it writes the checked customers' accounts to the sheet FACTURAS_.xls and stops where it opens the sheet (a workbook's start, which Mono refuses).</summary>
    <Fact>
    Public Sub CheckedAccountsAreWrittenToTheSheet()
        ' The start runs once with option 0, and its screen is disposed at once, before the data
        ' below is prepared.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        ' The default types are checked first, so the "FACTURAS" type that Single needs exists.
        Tipos.VerifyDefaultCFDTypes()
        ' The MASV series made here is the value set later in lkpCodigoPostal.
        FC210010Tests.OperationsSerie("MASV", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' A branch is inserted only when there is none, so repeated runs add no more; the
        ' sleSucursal lookup below takes the first one.
        If New CLS_SucursalDAO().GetSucursales().Count = 0 Then Functions.InsertinBook("eFact_Sucursales", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Nombre", "Matriz"), New CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing)
        ' Both names are stored as RazonSocial and must come back, in this order, as the sheet's
        ' CodigoCliente values.
        Dim Names As String() = {"Cuenta " & Guid.NewGuid().ToString("N"), "Cuenta " & Guid.NewGuid().ToString("N")}
        For Each Name In Names
            Call New CLS_ClienteBAL().Save(New CLS_ClienteInfo With {.Rfc = "XAXX010101000", .RazonSocial = Name})
        Next
        Using Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC810010"}), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' If a message appears while the screen opens, the failure shows its texts.
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Wizard = CType(xFoliosTests.Part(Screen, "wizardControl1"), DevExpress.XtraWizard.WizardControl)
            Assert.True(Wizard.SetNextPage())
            Assert.Same(xFoliosTests.Part(Screen, "wizardPage1"), Wizard.SelectedPage)
            ' Leaving the parameters page with nothing chosen is refused, and exactly one message
            ' reports it.
            Assert.False(Wizard.SetNextPage())
            Assert.Single(Answers.Texts)
            ' The texts are cleared so that only later messages are checked.
            Answers.Texts.Clear()
            CType(xFoliosTests.Part(Screen, "lkpCodigoPostal"), DevExpress.XtraEditors.LookUpEdit).EditValue = "MASV"
            CType(xFoliosTests.Part(Screen, "sleSucursal"), DevExpress.XtraEditors.LookUpEdit).ItemIndex = 0
            CType(xFoliosTests.Part(Screen, "sleMoneda"), DevExpress.XtraEditors.LookUpEdit).ItemIndex = 0
            Dim Accounts = CType(CType(xFoliosTests.Part(Screen, "gridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            ' The check-mark selection is a private field, read through reflection.
            Dim Checks = CType(xFEC840011Tests.Field(Screen, "mSelectionCheckBoxes"), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Dim Checked = Accounts.Rows.Cast(Of DataRow)().Where(Function(r) Names.Contains(CStr(r("RazonSocial")))).ToList()
            ' Each matching row's index in the DataTable is passed as the row to check.
            Checked.ForEach(Sub(r) Checks.SelectRow(Accounts.Rows.IndexOf(r), True))
            Assert.False(Wizard.SetNextPage())
            ' "Access denied" must be the only message once everything is chosen.
            Assert.Equal("Access denied", String.Join("|", Answers.Texts))
        End Using
        ' The sheet is read from the current directory after the screen is closed.
        Dim Sheet As DataTable = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.GetExcelDataSet(IO.Path.Combine(Environment.CurrentDirectory, "FACTURAS_.xls")).Tables(0)
        Assert.Equal(Names, Sheet.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CodigoCliente"))).ToArray())
    End Sub

End Class
