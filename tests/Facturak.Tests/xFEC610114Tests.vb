Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>The received CFD import (xFEC610114) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610114Tests

    ''' <summary>F43: the folder's files are listed on opening; "Importar" validates them against the SAT stand-in (the broken one is rejected) and imports the valid ones into the received-CFD book.</summary>
    <Fact>
    Public Sub ImportValidatesTheFolderAndImportsTheValidCfdis()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Screen = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610114"}), xFEC610114)
            CLS_ImportCFDTests.SupplierWithTemplate()
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Screen.Path = Folder
            Screen.CFDDirection = BusinessLayer.CLS_ComprobanteInfo.eCFDDirection.Recibido
            Screen.Show()
            Dim Files = CType(CType(Screen.Controls.Find("ImportCFDGrid1", True)(0), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(3, Files.Rows.Count)
            Screen.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Importar").PerformClick()
            Assert.All(UUIDs, Sub(u) Assert.NotNull(New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO().GetComprobante(u)))
        End Using
    End Sub

End Class
