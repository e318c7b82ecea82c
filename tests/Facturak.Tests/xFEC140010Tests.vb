Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

''' <summary>The multi-company configuration (xFEC140010) as the start opens it.</summary>
Public Class xFEC140010Tests

    ''' <summary>F55: a project's database added on the screen ("Guardar" of the entry, then of the ribbon) lands in MultiEConfig.json.</summary>
    <Fact>
    Public Sub AddedCompanyIsSavedToTheConfigurationFile()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:Forms.xFEC140010"})
            Dim File As New CLS_MultiEConfigInfo_BAL()
            IO.File.Delete(File.FileName)
            Dim Database As String = New CLS_Project().DeserializeProjects().First().EbookDatabase
            Screen.Show()
            xFoliosTests.Part(Screen, "SimpleButtonAgregarRubroConcepto").PerformClick()
            xFoliosTests.Part(Screen, "LookUpEditEmpresaAviso").EditValue = Database
            xFoliosTests.Part(Screen, "TextEditConfiguracionDatos").Text = "AAA010101AAA"
            xFoliosTests.Part(Screen, "SimpleButtonGuardarAviso").PerformClick()
            CType(xFoliosTests.Part(Screen, "ReporteTemplatesBarButtonItem_EC1400010"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Se guardó la configuración correctamente, cerrando ventana.", Answers.Texts)
            Assert.Equal(Database, File.LoadFromFile().COMPANIES.Single().FacturakDb)
        End Using
    End Sub

End Class
