Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The import and validation of CFDs (xCUS010010) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xCUS010010Tests

    ''' <summary>
    ''' F40: the input folder is listed on opening and on Actualizar; Validar asks the SAT stand-in for each file (the broken one is rejected),
    ''' Guardar Validación imports the valid ones into the received-CFD book, Enviar Resultados mails the supplier, and closing the session
    ''' moves the CFDs read to Procesados, leaving the broken file in the folder.
    ''' </summary>
    <Fact>
    Public Sub ValidatedFilesAreImportedMailedToTheSupplierAndMovedToProcessed()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xCUS010010"})
            Dim Address As String = CLS_ImportCFDTests.SupplierWithTemplate()
            gGeneralConfig.ImportInputDirectory = Folder
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            gGeneralConfig.ValidateXMLforWebService = False
            ' ValidaNET opens the validator for received CFDs (MOD_General.PerformImportCfdII).
            CType(Screen, xCUS010010).CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "RefreshSimpleButton"), Button).PerformClick()
            CType(xFoliosTests.Part(Screen, "RefreshSimpleButton"), Button).PerformClick()
            Dim Files = CType(CType(xFoliosTests.Part(Screen, "ImportCFDGrid"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(3, Files.Rows.Count)
            CType(xFoliosTests.Part(Screen, "m_buttonValidateCFDs"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({True, True, False}, Files.Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName")).Select(Function(r) CBool(r("EstatusFinal"))).ToArray())
            CType(xFoliosTests.Part(Screen, "m_buttonSaveValidationStatus"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Received As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO()
            Assert.All(UUIDs, Sub(u) Assert.Equal("URE180429TM6", Received.GetComprobante(u).EmisorRFC))
            CType(xFoliosTests.Part(Screen, "m_buttonSendResults"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal(2, xFEP150010Tests.MailTo(Address).Count)
            CType(xFoliosTests.Part(Screen, "m_buttonCloseForm"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "c.xml")))
        End Using
    End Sub

End Class
