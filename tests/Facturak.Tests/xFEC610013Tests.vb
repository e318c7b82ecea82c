Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The import of CFD files with acknowledgements (xFEC610013) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610013Tests

    ''' <summary>
    ''' F41: the files of the import folder are listed on opening with their issuer; "Guardar" validates them against the SAT stand-in (the broken one fails),
    ''' "Acuse Factura" imports the valid ones into the received-CFD book and "Acuse Recepción" mails their supplier.
    ''' </summary>
    <Fact>
    Public Sub ValidatedFilesAreImportedAndAcknowledgedToTheSupplier()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Import As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610013"})
            Dim Address As String = CLS_ImportCFDTests.SupplierWithTemplate()
            gGeneralConfig.ImportInputDirectory = Folder
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            gGeneralConfig.ValidateXMLforWebService = False
            CType(Import, xFEC610013).CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido
            Import.Show()
            Dim Files = CType(CType(xFoliosTests.Part(Import, "XtraGridImportCFD"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(3, Files.Rows.Count)
            ' The list's columns show each CFDI's issuer.
            Assert.Equal(2, Files.Select("RFC_Emisor = 'URE180429TM6' AND RazonSocial_Emisor = 'UNIVERSIDAD ROBOTICA ESPAÑOLA'").Length)
            CType(xFoliosTests.Part(Import, "BarButtonItemImport"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({"Vigente", "Vigente", ""}, Files.Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName")).Select(Function(r) r("Estado").ToString()).ToArray())
            CType(xFoliosTests.Part(Import, "BarButtonItemAcuse"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.All(UUIDs, Sub(u) Assert.NotNull(New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO().GetComprobante(u)))
            CType(xFoliosTests.Part(Import, "BarButtonItemAcknowledgment"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal(2, xFEP150010Tests.MailTo(Address).Count)
        End Using
    End Sub

    ''' <summary>F41: with the imported status shown, "Importar Facturak" moves the imported copy of the checked file to Eliminados.</summary>
    <Fact>
    Public Sub ImportFacturakTakesTheCheckedImportedFile()
        Dim Folder As String = Nothing
        CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Import As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610013"})
            gGeneralConfig.ImportInputDirectory = Folder
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            gGeneralConfig.ValidateXMLforWebService = False
            Import.Show()
            CType(xFoliosTests.Part(Import, "ComboBoxStatus"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = LORVAVEX.MINETRA.Satelites.Facturak.FacturakService.eImportStatusCFD.ImportedPrevalidateStatusCode
            CType(xFoliosTests.Part(Import, "SimpleButton1"), Button).PerformClick()
            CType(xFoliosTests.Part(Import, "BarButtonItemImport"), DevExpress.XtraBars.BarItem).PerformClick()
            CType(xFoliosTests.Part(Import, "BarButtonItemAcuse"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Files = CType(CType(xFoliosTests.Part(Import, "XtraGridImportCFD"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Dim Imported As DataRow = Files.Rows.Cast(Of DataRow)().First(Function(r) CBool(r("Verified")))
            Dim Copy As String = CStr(Imported("ImgAuthFile"))
            Dim Selection = CType(Import.GetType().GetField("CheckMarksSelectionGrid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Import), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Selection.SelectRow(Files.Rows.IndexOf(Imported), True)
            CType(xFoliosTests.Part(Import, "BarButtonItemSendAll"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Los registros han sido actualizados satisfactoriamente", Answers.Texts)
            Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Copy), "Eliminados", IO.Path.GetFileName(Copy))))
        End Using
    End Sub

End Class
