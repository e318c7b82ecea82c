''' <summary>The import of CFD files with acknowledgements (xFEC610013) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610013Tests

    ''' <summary>
    ''' With the imported status shown by Recargar cambios and the folder loaded by "Cargar Archivos", "Importar Facturak" moves the
    ''' imported copy of the checked file to Eliminados and, with no imported folder configured, keeps its image under the program's folder,
    ''' where the import copies; a checked invalid file goes to its folder's Eliminados and the folder loaded again no longer lists it.
    ''' </summary>
    <Fact>
    Public Sub ImportFacturakTakesTheCheckedImportedFile()
        Dim Folder As String = Nothing
        CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Import As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610013"})
            gGeneralConfig.ImportInputDirectory = String.Empty
            gGeneralConfig.ImportedDirectory = String.Empty
            gGeneralConfig.ValidateXMLforWebService = False
            Import.Show()
            CType(xFoliosTests.Part(Import, "ComboBoxStatus"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = LORVAVEX.MINETRA.Satelites.Facturak.FacturakService.eImportStatusCFD.ImportedPrevalidateStatusCode
            CType(xFoliosTests.Part(Import, "SimpleButton1"), Button).PerformClick()
            ' The folder that "Cargar Archivos" loads once its dialog gives it.
            CType(Import, xFEC610013).LoadFilesFromDirectory(Folder)
            Assert.Empty(Answers.Texts)
            ' The progress control stays on the screen, over the list, for the validation that follows each load.
            Assert.Equal(0, Import.Controls.GetChildIndex(CType(xFoliosTests.Part(Import, "ProcessProgressControl"), Control)))
            CType(xFoliosTests.Part(Import, "BarButtonItemImport"), DevExpress.XtraBars.BarItem).PerformClick()
            CType(xFoliosTests.Part(Import, "BarButtonItemAcuse"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Files = CType(CType(xFoliosTests.Part(Import, "XtraGridImportCFD"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Dim Imported As DataRow = Files.Rows.Cast(Of DataRow)().First(Function(r) CBool(r("Verified")))
            Dim Copy As String = CStr(Imported("ImgAuthFile"))
            Dim Selection = CType(Import.GetType().GetField("CheckMarksSelectionGrid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Import), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Selection.SelectRow(Files.Rows.IndexOf(Imported), True)
            Selection.SelectRow(Files.Rows.IndexOf(Files.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("FileName")) = "c.xml")), True)
            CType(xFoliosTests.Part(Import, "BarButtonItemSendAll"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Los registros han sido actualizados satisfactoriamente", Answers.Texts)
            Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Copy), "Eliminados", IO.Path.GetFileName(Copy))))
            Assert.StartsWith(AppDomain.CurrentDomain.BaseDirectory, Copy)
            Assert.StartsWith(AppDomain.CurrentDomain.BaseDirectory, CStr(Imported("ImgAuthFile")))
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Eliminados", "c.xml")))
            CType(xFoliosTests.Part(Import, "SimpleButton1"), Button).PerformClick()
            CType(Import, xFEC610013).LoadFilesFromDirectory(Folder)
            Files = CType(CType(xFoliosTests.Part(Import, "XtraGridImportCFD"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal({"a.xml", "b.xml"}, Files.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FileNameCFD"))).OrderBy(Function(f) f).ToArray())
        End Using
    End Sub

End Class
