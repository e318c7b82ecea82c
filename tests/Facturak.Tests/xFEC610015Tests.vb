Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>The CFD import console (xFEC610015) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610015Tests

    ''' <summary>
    ''' The list shows under the top panel; the folder's files are validated against the SAT stand-in (the broken one is rejected), Timbrar imports the valid ones into
    ''' the received-CFD book, "Enviar resultados a proveedores" mails their supplier once, and closing moves the CFDs read to the folder's Procesados, leaving the broken file.
    ''' </summary>
    <Fact>
    Public Sub ValidatedFilesAreImportedIntoTheReceivedBookAndMovedToProcessed()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Console = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610015"}), xFEC610015)
            Dim Address As String = CLS_ImportCFDTests.SupplierWithTemplate()
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Console.Path = Folder
            Console.CFDDirection = BusinessLayer.CLS_ComprobanteInfo.eCFDDirection.Recibido
            Console.Show()
            Assert.False(CType(xFoliosTests.Part(Console, "ProgressProcessControl"), Control).IsDisposed)
            Dim Files = CType(CType(Console.Controls.Find("XtraImportCFDGrid1", True)(0), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(3, Files.Rows.Count)
            Dim TopPanel As Control = Console.Controls.Find("LayoutControl1", True)(0), List As Control = Console.Controls.Find("XtraImportCFDGrid1", True)(0)
            Assert.True(TopPanel.Parent.RectangleToScreen(TopPanel.Bounds).Bottom <= List.Parent.RectangleToScreen(List.Bounds).Top)
            Dim Ribbon = Console.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single()
            Ribbon.Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Ejecutar Proceso de Actualización").PerformClick()
            Assert.Equal({1, 1, 2}, Files.Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName")).Select(Function(r) CInt(r("CFD_IMPORTSTATUS"))).ToArray())
            Ribbon.Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Timbrar").PerformClick()
            Dim Received As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO()
            Assert.Equal({116D, 290D}, UUIDs.Select(Function(u) CDec(Received.GetComprobante(u).Total)).ToArray())
            Ribbon.Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Enviar resultados a proveedores").PerformClick()
            Assert.Single(xFEP150010Tests.MailTo(Address))
            Console.Close()
            Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "c.xml")))
        End Using
    End Sub

    ''' <summary>"Importar de Pac" validates and imports the folder's CFDIs into the received-CFD book and moves them to Procesados, once.</summary>
    <Fact>
    Public Sub ImportFromPacImportsTheValidFilesIntoTheReceivedBook()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Console = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610015"}), xFEC610015)
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Console.Path = Folder
            Console.CFDDirection = BusinessLayer.CLS_ComprobanteInfo.eCFDDirection.Recibido
            Console.Show()
            Console.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Importar de Pac").PerformClick()
            Assert.All(UUIDs, Sub(u) Assert.NotNull(New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO().GetComprobante(u)))
            Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.False(IO.Directory.Exists(IO.Path.Combine(Folder, "Procesados", "Procesados")))
        End Using
    End Sub

End Class
