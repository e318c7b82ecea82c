Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

''' <summary>The multi-company configuration (xFEC140010) as the start opens it.</summary>
Public Class xFEC140010Tests

    ''' <summary>Two companies added on the screen ("Guardar" of the entry: the project's database and the RFC typed) land in MultiEConfig.json with the ribbon's save; an RFC already in the list is refused.</summary>
    <Fact>
    Public Sub AddedCompaniesAreSavedToTheConfigurationFile()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:Forms.xFEC140010"})
            Dim File As New CLS_MultiEConfigInfo_BAL()
            IO.File.Delete(File.FileName)
            Dim Database As String = New CLS_Project().DeserializeProjects().First().EbookDatabase
            Screen.Show()
            For Each Rfc As String In {"AAA010101AAA", "BBB010101BB1", "AAA010101AAA"}
                xFoliosTests.Part(Screen, "SimpleButtonAgregarRubroConcepto").PerformClick()
                xFoliosTests.Part(Screen, "LookUpEditEmpresaAviso").EditValue = Database
                xFoliosTests.Part(Screen, "TextEditConfiguracionDatos").Text = Rfc
                xFoliosTests.Part(Screen, "SimpleButtonGuardarAviso").PerformClick()
            Next
            Assert.Contains("El RFC AAA010101AAA ya se encuentra registrado, ingresar el nombre de otro RFC", Answers.Texts)
            CType(xFoliosTests.Part(Screen, "ReporteTemplatesBarButtonItem_EC1400010"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Se guardó la configuración correctamente, cerrando ventana.", Answers.Texts)
            Dim Saved = File.LoadFromFile().COMPANIES
            Assert.Equal({"AAA010101AAA", "BBB010101BB1"}, Saved.Select(Function(c) c.RFC))
            Assert.All(Saved, Sub(c) Assert.Equal(Database, c.FacturakDb))
        End Using
        ' Reopened, both are removed (the focused row, confirmed), the last one too, and the save leaves none.
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:Forms.xFEC140010"})
            Screen.Show()
            For Each Removal In {1, 2}
                CType(xFoliosTests.Part(Screen, "GridViewAviso"), DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = 0
                xFoliosTests.Part(Screen, "SimpleButtonRemoverRubroConcepto").PerformClick()
            Next
            CType(xFoliosTests.Part(Screen, "ReporteTemplatesBarButtonItem_EC1400010"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.DoesNotContain("No hay registros que eliminar", Answers.Texts)
            Assert.Empty(New CLS_MultiEConfigInfo_BAL().LoadFromFile().COMPANIES)
        End Using
    End Sub

End Class
