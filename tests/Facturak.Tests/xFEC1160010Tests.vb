Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor

''' <summary>The supplier import from a spreadsheet (xFEC1160010) as the start opens it.</summary>
Public Class xFEC1160010Tests

    ''' <summary>F45: in automatic mode the workbooks of the input folder create their suppliers in the company of their code and move to Imported.</summary>
    <Fact>
    Public Sub AutomaticImportCreatesTheSuppliersOfTheWorkbook()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xFEC1160010Tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Rfc As String = "SUP" & New Random().Next(100000, 999999).ToString() & "AB1"
        Dim Sheet As New DataTable("Proveedores")
        For Each Column As String In {"Empresa", "RFC", "Nombre", "Correo"}
            Sheet.Columns.Add(Column)
        Next
        Sheet.Rows.Add("XAXX010101000", Rfc, "Proveedor de hoja", "hoja@example.com")
        LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.Save2ExcelFile(Sheet, IO.Path.Combine(Folder, "proveedores.xlsx"))
        Dim Rows As New CLS_NHConfig_Info.GeneralConfig With {.InputDirectory = Folder, .CodeField = "Empresa"}
        For Each Binding In {({"strRFC", "RFC"}), ({"RFC", "RFC"}), ({"RazonSocial", "Nombre"}), ({"Email", "Correo"})}
            Rows.BindingFieldsList.Add(New CLS_NHConfig_Info.BindingField With {.FieldName = Binding(0), .BindingFieldName = Binding(1)})
        Next
        CLS_NHConfig_Info.SaveConfig(Rows)
        Dim Companies = CLS_MultiCompanyConfigInfo.LoadConfig()
        Companies.ProjectsConfigList.RemoveAll(Function(p) p.RFC = "XAXX010101000")
        Companies.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo With {.Code = "XAXX010101000", .RFC = "XAXX010101000", .ProjectId = 1})
        CLS_MultiCompanyConfigInfo.SaveConfig(Companies)
        Using Import As xFEC1160010 = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC1160010"}), xFEC1160010)
            Import.IsAutomatic = True
            ' The automatic run starts once Load has returned and closes the form when it ends.
            Import.Show()
            Dim Limit As Date = Now.AddSeconds(30)
            Do Until Import.IsDisposed OrElse Not Import.Visible OrElse Now > Limit
                Application.DoEvents()
            Loop
            Assert.False(Import.Visible)
        End Using
        Dim Supplier = New CLS_SupplierBAL().GetEntityObjectByRfc(Rfc)
        Assert.Equal("Proveedor de hoja", Supplier.RazonSocial)
        Assert.Equal("hoja@example.com", Supplier.Email)
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Imported", "proveedores.xlsx")))
    End Sub

End Class
