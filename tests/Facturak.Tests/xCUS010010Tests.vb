Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The import and validation of CFDs (xCUS010010), over the files of an input folder.</summary>
Public Class xCUS010010Tests

    ''' <summary>F40: the XML files of a folder enter the validation list once each, with their text, whatever else the folder holds.</summary>
    <Fact>
    Public Sub FolderLoadListsEachXmlOnceWithItsText()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "xCUS010010-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "a.xml"), "<Comprobante Folio=""1""/>")
        IO.File.WriteAllText(IO.Path.Combine(Folder, "b.xml"), "<Comprobante Folio=""2""/>")
        IO.File.WriteAllText(IO.Path.Combine(Folder, "c.txt"), "no")
        Using Screen As New xCUS010010 With {.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos}
            Screen.Show()
            Screen.LoadFilesFromDirectory(Folder)
            Screen.LoadFilesFromDirectory(Folder)
            Dim Grid As Object = Screen.Controls.Find("ImportCFDGrid", True).Single()
            Dim Rows = CType(Grid.ValidatedFilesGridControl.DataSource, DataTable).Rows.Cast(Of DataRow)().OrderBy(Function(r) r("FileName").ToString()).ToList()
            Assert.Equal({"a.xml", "b.xml"}, Rows.Select(Function(r) r("FileName").ToString()).ToArray())
            Assert.Contains("Folio=""2""", Rows(1)("TextFile").ToString())
            Assert.Throws(Of Exception)(Function() Screen.LoadFilesFromDirectory(IO.Path.Combine(Folder, "none")))
        End Using
    End Sub

End Class
