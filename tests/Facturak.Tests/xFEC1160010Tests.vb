Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor

''' <summary>The supplier import from a spreadsheet (xFEC1160010) as the start opens it.</summary>
Public Class xFEC1160010Tests

    ''' <summary>
    ''' The workbook opened in the import gives its columns to the columns screen (xFEC1170010), where the user maps them (the
    ''' RFC under strRFC); in automatic mode the workbooks of the input folder then create and update their suppliers in the company of
    ''' their code and move to Imported.
    ''' </summary>
    <Fact>
    Public Sub AutomaticImportCreatesTheSuppliersOfTheWorkbook()
        ' Each run gets its own folder under the temp directory. Workbooks left there by earlier
        ' runs are therefore not imported, and the Imported subfolder checked at the end belongs
        ' to this run alone.
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC1160010Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        ' A random six-digit middle keeps these RFCs apart from suppliers saved by earlier runs,
        ' and the different endings keep Rfc and Known distinct even if both draws match.
        Dim Rfc As String = "SUP" & New Random().Next(100000, 999999).ToString() & "AB1"
        Dim Known As String = "SUP" & New Random().Next(100000, 999999).ToString() & "AB2"
        ' Known is saved before the import under another name, so the workbook's second row goes
        ' through the update of an existing supplier rather than its creation.
        Call New CLS_SupplierBAL().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo With {.RFC = Known, .RazonSocial = "Nombre anterior"})
        ' The headers become the columns the columns screen offers for mapping. Empresa is chosen
        ' there as the code column, which decides the company each row goes to.
        Dim Sheet As New DataTable("Proveedores")
        For Each Column As String In {"Empresa", "RFC", "Nombre", "Correo"}
            Sheet.Columns.Add(Column)
        Next
        Sheet.Rows.Add("XAXX010101000", Rfc, "Proveedor de hoja", "hoja@example.com")
        Sheet.Rows.Add("XAXX010101000", Known, "Proveedor conocido", "conocido@example.com")
        LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.Save2ExcelFile(Sheet, IO.Path.Combine(Folder, "proveedores.xlsx"))
        Using Import As xFEC1160010 = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC1160010"}), xFEC1160010)
            Import.Show()
            ' What Abrir does with the workbook chosen.
            GetType(xFEC1160010).GetMethod("LoadAndBindExcelFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Import, {IO.Path.Combine(Folder, "proveedores.xlsx")})
            ' Keys are the field names shown in the first column of the columns grid, and values
            ' are the workbook headers written into its second column. Rows whose field is not a
            ' key keep what the screen put there.
            Dim Map As New Dictionary(Of String, String) From {{"strRFC", "RFC"}, {"RazonSocial", "Nombre"}, {"Email", "Correo"}}
            ' The ribbon button below blocks until the columns screen closes, so the screen is
            ' filled from Application.Idle while its loop runs. The handler does nothing until
            ' that form exists and is visible.
            Dim Fill As EventHandler = Sub(sender, e)
                                           Dim Columns As xFEC1170010 = Application.OpenForms.OfType(Of xFEC1170010)().FirstOrDefault()
                                           If Columns Is Nothing OrElse Not Columns.Visible Then Return
                                           CType(xFoliosTests.Part(Columns, "DirectorioTextBox"), TextBox).Text = Folder
                                           CType(xFoliosTests.Part(Columns, "CodigoComboBox"), ComboBox).SelectedItem = "Empresa"
                                           For Each Row As DataGridViewRow In CType(xFoliosTests.Part(Columns, "CamposDataGridView"), DataGridView).Rows
                                               If Map.ContainsKey(CStr(Row.Cells(0).Value)) Then Row.Cells(1).Value = Map(CStr(Row.Cells(0).Value))
                                           Next
                                           CType(xFoliosTests.Part(Columns, "AceptarButton"), Button).PerformClick()
                                       End Sub
            AddHandler Application.Idle, Fill
            CType(xFoliosTests.Part(Import, "BarButtonItem3"), DevExpress.XtraBars.BarItem).PerformClick()
            ' Application.Idle is shared, so the handler is removed to keep it from firing during
            ' later waits.
            RemoveHandler Application.Idle, Fill
        End Using
        Dim Companies = CLS_MultiCompanyConfigInfo.LoadConfig()
        ' Removing every entry with this RFC before adding one keeps a single mapping from the
        ' workbook's code to project 1 across repeated runs.
        Companies.ProjectsConfigList.RemoveAll(Function(p) p.RFC = "XAXX010101000")
        Companies.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "XAXX010101000", .RFC = "XAXX010101000", .ProjectId = 1})
        CLS_MultiCompanyConfigInfo.SaveConfig(Companies)
        Using Import As xFEC1160010 = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC1160010"}), xFEC1160010)
            Import.IsAutomatic = True
            ' The automatic run starts once Load has returned and closes the form when it ends.
            Import.Show()
            ' The 30-second limit ends the wait if the form never closes, so the assertion below
            ' fails instead of the test hanging.
            Dim Limit As Date = Now.AddSeconds(30)
            Do Until Import.IsDisposed OrElse Not Import.Visible OrElse Now > Limit
                Application.DoEvents()
            Loop
            Assert.False(Import.Visible)
        End Using
        Dim Supplier = New CLS_SupplierBAL().GetEntityObjectByRfc(Rfc)
        Assert.Equal("Proveedor de hoja", Supplier.RazonSocial)
        Assert.Equal("hoja@example.com", Supplier.Email)
        ' For the supplier that already existed, only the email is checked, which shows its row
        ' updated the stored record.
        Assert.Equal("conocido@example.com", New CLS_SupplierBAL().GetEntityObjectByRfc(Known).Email)
        ' A processed workbook is moved into Imported inside the input folder.
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Imported", "proveedores.xlsx")))
    End Sub

End Class
