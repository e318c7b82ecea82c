''' <summary>Los PDF que genera el programa (un reporte exportado) leídos página por página con CLS_PdfReader.</summary>
Public Class PdfReaderTests

    <Fact>
    Public Sub DosPdfSeLeenConElTextoDeSusPaginas()
        ' A fresh GUID folder per run. The Finally block deletes it with all its files even when
        ' an assertion fails.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "FacturakCoreTests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            For Each documento In {({"a.pdf", "FACTURA A-101"}), ({"b.pdf", "NOTA DE CREDITO B-7"})}
                Dim tabla As New DataTable("Comprobantes")
                tabla.Columns.Add("Documento")
                tabla.Rows.Add(documento(1))
                ' One PDF per entry, each exported from a one-row table that holds its text.
                Call New DevExpress.XtraReports.UI.XtraReport With {.DataSource = tabla}.ExportToPdf(IO.Path.Combine(folder, documento(0)))
            Next

            ' GetPdfText takes a path and returns one entry per page, so Single checks for exactly
            ' one page.
            Dim primero = CLS_PdfReader.GetPdfText(IO.Path.Combine(folder, "a.pdf"))
            Assert.Single(primero)
            Assert.Contains("FACTURA A-101", primero(0).Text)
            Using stream = IO.File.OpenRead(IO.Path.Combine(folder, "b.pdf"))
                ' GetPdfData also reads from a stream. The next check shows each file's pages
                ' carry only their own text.
                Dim segundo = CLS_PdfReader.GetPdfData(stream)
                Assert.Contains("NOTA DE CREDITO B-7", segundo(0).Text)
                Assert.DoesNotContain("FACTURA A-101", segundo(0).Text)
            End Using
            ' Un archivo que no existe no da páginas; uno que no es PDF es un error.
            Assert.Null(CLS_PdfReader.GetPdfData(IO.Path.Combine(folder, "c.pdf")))
            ' c.pdf now exists but holds plain text, which turns the missing-file case into the
            ' malformed one.
            IO.File.WriteAllText(IO.Path.Combine(folder, "c.pdf"), "no es un pdf")
            ' The failure is raised with a message that starts with the method name.
            Assert.StartsWith("GetPdfData:", Assert.ThrowsAny(Of Exception)(Function() CLS_PdfReader.GetPdfData(IO.Path.Combine(folder, "c.pdf"))).Message)
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
