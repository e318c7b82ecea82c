Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The previews of a comprobante or operation (003's CLS_FacturaPreview).</summary>
Public Class CLS_FacturaPreviewTests

    ''' <summary>The PDF stored with an operation is written to a local file to be opened.</summary>
    <Fact>
    Public Sub StoredPdfOfTheOperationIsWrittenToOpen()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Name As String = Guid.NewGuid().ToString("N") & ".pdf"
        Dim Pdf As Byte() = Text.Encoding.ASCII.GetBytes("%PDF-1.4 " & Name)
        Dim Source As String = IO.Path.Combine(IO.Path.GetTempPath(), Name)
        IO.File.WriteAllBytes(Source, Pdf)
        Call New CLS_FileFieldAttachmentBAL().UploadFile(6868, "XML", 68, "PDF", "admin", Source)
        Dim Answers As New xFEC840011Tests.ScreenAnswers()
        CLS_FacturaPreview.ShowPreviewPDF(New CLS_ComprobanteInfo With {.Id = 1, .OperationBookId = 6868, .OperationId = 68})
        Answers.Dispose()
        Dim Written As String() = IO.Directory.GetFiles(Environment.CurrentDirectory, "Temp*" & Name)
        Assert.True(Written.Length = 1, String.Join("|", Answers.Texts))
        Assert.Equal(Pdf, IO.File.ReadAllBytes(Written.Single()))
        IO.File.Delete(Written.Single())
        IO.File.Delete(Source)
    End Sub

    ''' <summary>"Imprimir Reporte de Facturas" of the issued invoices' list previews the checked comprobante with its own data, each of two in turn.</summary>
    <Fact>
    Public Sub PreviewOfTheCheckedComprobanteShowsItsData()
        For Each Comprobante In xFEC540011Tests.IssueTwo()
            Dim Shown As New List(Of String)
            xFEC540011Tests.OnChecked({Comprobante}, Sub(Preview) Shown.AddRange(Preview.Controls.OfType(Of DataGridView)().Single().Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).Select(Function(c) CStr(c.Value))),
                                     Sub(Screen, Answers) xFEC540011Tests.Click(Screen, "Imprimir Reporte de Facturas"))
            Assert.Contains(Comprobante.UUID, Shown)
        Next
    End Sub

End Class
