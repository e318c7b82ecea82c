Imports LORVAVEX.MINETRA.Satelites.Facturak

''' <summary>The received CFD import (xFEC610114) as the start opens it, over a folder of received CFDIs.</summary>
Public Class xFEC610114Tests

    ''' <summary>The list shows under the top panel; its Buscar reads the folder's files (stripping their .xml, as its code does); "Importar" validates them file by file against the SAT stand-in (the broken one is rejected), copies the valid ones to the imported folder and moves them to the folder's Procesados.</summary>
    <Fact>
    Public Sub ImportValidatesTheFilesOfItsSearchAndImportsTheValidCfdis()
        Dim Folder As String = Nothing
        Dim UUIDs As String() = CLS_ImportCFDTests.ImportFolder(Folder)
        Using Answers As New xFoliosTests.Answers, Screen = CType(FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC610114"}), xFEC610114)
            gGeneralConfig.ValidateXMLforWebService = False
            gGeneralConfig.ImportedDirectory = IO.Path.Combine(Folder, "Importados")
            Screen.Show()
            Assert.False(CType(xFoliosTests.Part(Screen, "FiltersComboBoxEdit"), Control).IsDisposed)
            Screen.LoadFilesFromDirectory(Folder)
            Dim TopPanel As Control = Screen.Controls.Find("LayoutControl1", True)(0), List As Control = Screen.Controls.Find("ImportCFDGrid1", True)(0)
            Assert.True(TopPanel.Parent.RectangleToScreen(TopPanel.Bounds).Bottom <= List.Parent.RectangleToScreen(List.Bounds).Top)
            Assert.Equal({"a", "b", "c"}, IO.Directory.GetFiles(Folder).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Screen.Controls.Find("RibbonControl", True).OfType(Of DevExpress.XtraBars.Ribbon.RibbonControl)().Single().Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Importar").PerformClick()
            Assert.Equal(UUIDs.OrderBy(Function(u) u).ToArray(), IO.Directory.GetFiles(IO.Path.Combine(Folder, "Importados"), "*.xml", IO.SearchOption.AllDirectories).Select(Function(f) IO.Path.GetFileNameWithoutExtension(f).Split("_"c)(1)).OrderBy(Function(u) u).ToArray())
            Assert.Equal({"a", "b"}, IO.Directory.GetFiles(IO.Path.Combine(Folder, "Procesados")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        End Using
    End Sub

End Class
