Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The import and validation of CFDs (xCUS010010) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xCUS010010Tests

    ''' <summary>
    ''' The input folder is listed on opening and on Actualizar; Validar asks the SAT stand-in for each file (the broken one is rejected),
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
            Assert.Empty(Answers.Texts)
            ' The progress control stays on the screen for the validation and the save that follow.
            Assert.Contains(CType(xFoliosTests.Part(Screen, "m_ProgressControl"), Control), Screen.Controls.Cast(Of Control)())
            ' The direction list shows the received direction (one name a direction).
            Assert.Equal("Recibido", xFoliosTests.Part(Screen, "ImportDirectionComboBoxEdit").Text)
            Dim Files = CType(CType(xFoliosTests.Part(Screen, "ImportCFDGrid"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal(3, Files.Rows.Count)
            CType(xFoliosTests.Part(Screen, "m_buttonValidateCFDs"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({True, True, False}, Files.Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName")).Select(Function(r) CBool(r("EstatusFinal"))).ToArray())
            CType(xFoliosTests.Part(Screen, "m_buttonSaveValidationStatus"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Received As New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO()
            Assert.All(UUIDs, Sub(u) Assert.Equal("URE180429TM6", Received.GetComprobante(u).EmisorRFC))
            CType(xFoliosTests.Part(Screen, "m_buttonSendResults"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Single(xFEP150010Tests.MailTo(Address))
            CType(xFoliosTests.Part(Screen, "m_buttonCloseForm"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "c.xml")))
        End Using
    End Sub

    ''' <summary>"Proceso Automático" validates the folder, imports the valid CFDIs, mails the results to their supplier and to the administrator, and closes the session.</summary>
    <Fact>
    Public Sub AutomaticProcessImportsMailsAndClosesTheSession()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xCUS010010"})
            Dim Address As String = CLS_ImportCFDTests.SupplierWithTemplate()
            Dim Administrator As String = Guid.NewGuid().ToString("N") & "@example.com"
            Dim Configuration As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL()
            Dim Saved = Configuration.LoadConfiguration()
            Dim Changed = Configuration.LoadConfiguration()
            Changed.EmailForResults = Administrator
            Changed.CloseWhenFinish = False
            Configuration.Save(Changed)
            Try
                gGeneralConfig.ImportInputDirectory = Folder
                gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
                gGeneralConfig.ValidateXMLforWebService = False
                CType(Screen, xCUS010010).CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos
                Screen.Show()
                CType(xFoliosTests.Part(Screen, "m_buttonShowValidationResults"), DevExpress.XtraBars.BarItem).PerformClick()
                Assert.All(UUIDs, Sub(u) Assert.NotNull(New LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.CLS_ReceivedComprobanteDAO().GetComprobante(u)))
                Assert.Single(xFEP150010Tests.MailTo(Address))
                Assert.Single(xFEP150010Tests.MailTo(Administrator))
                Assert.Equal({"a.xml", "b.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Finally
                Configuration.Save(Saved)
            End Try
        End Using
    End Sub

    ''' <summary>With the rejected ones shown, "Eliminar Inválidos" moves the checked invalid files that "Abrir Carpeta" listed (a broken one and an altered one) to the folder's Eliminados; the folder opened again lists the valid ones.</summary>
    <Fact>
    Public Sub DeleteInvalidWorksOnTheCheckedRowsOfTheList()
        Dim Folder As String = Nothing
        CLS_ImportCFDTests.ImportFolder(Folder)
        Dim Altered As String = IO.File.ReadAllText(IO.Path.Combine(Folder, "a.xml"))
        IO.File.WriteAllText(IO.Path.Combine(Folder, "d.xml"), New Text.RegularExpressions.Regex(" Total=""[^""]*""").Replace(Altered, " Total=""999.00""", 1))
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xCUS010010"})
            gGeneralConfig.ImportInputDirectory = String.Empty
            gGeneralConfig.ValidateXMLforWebService = False
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "ImportStatusComboBoxEdit"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = LORVAVEX.MINETRA.Satelites.Facturak.FacturakService.eImportStatusCFD.Rechazado
            CType(xFoliosTests.Part(Screen, "RefreshSimpleButton"), Button).PerformClick()
            ' The folder that "Abrir Carpeta" loads once its dialog gives it.
            CType(Screen, xCUS010010).LoadFilesFromDirectory(Folder)
            CType(xFoliosTests.Part(Screen, "m_buttonValidateCFDs"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Files = CType(CType(xFoliosTests.Part(Screen, "ImportCFDGrid"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Dim Invalid As DataRow() = Files.Rows.Cast(Of DataRow)().Where(Function(r) Not CBool(r("EstatusFinal"))).ToArray()
            Assert.Equal({"c.xml", "d.xml"}, Invalid.Select(Function(r) CStr(r("FileName"))).OrderBy(Function(f) f).ToArray())
            Dim Selection = CType(Screen.GetType().GetField("m_CheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            For Each Row As DataRow In Invalid
                Selection.SelectRow(Files.Rows.IndexOf(Row), True)
            Next
            CType(xFoliosTests.Part(Screen, "m_buttonDeleteInvalidCFDs"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Proceso de eliminación de Archivos Inválidos finalizado con éxito", Answers.Texts)
            Assert.Equal({"c.xml", "d.xml"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Eliminados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            CType(Screen, xCUS010010).LoadFilesFromDirectory(Folder)
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "ImportCFDGrid"), XtraImportCFDGrid).ValidatedFilesGridControl.DataSource, DataTable)
            Assert.Equal({"a.xml", "b.xml"}, Listed.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FileName"))).OrderBy(Function(f) f).ToArray())
        End Using
    End Sub

End Class
