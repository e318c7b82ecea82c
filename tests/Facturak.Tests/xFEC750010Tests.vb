Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The CFDI XML viewers (xFEC750010, xFEC770010).</summary>
Public Class xFEC750010Tests

    ''' <summary>Answers a save dialog with the file name given.</summary>
    Friend Shared Function SaveAs(ByVal FileName As String) As Action(Of Form)
        Return Sub(Box)
                   All(Box).Where(Function(c) c.GetType() Is GetType(ComboBox)).Last().Text = FileName
                   All(Box).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    Private Shared Function All(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    ''' <summary>The viewer exports the comprobante's XML to the file chosen, stored without its declaration or with a line break before it.</summary>
    <Theory>
    <InlineData("")>
    <InlineData(vbCrLf & "<?xml version=""1.0"" encoding=""utf-8""?>")>
    Public Sub ExportWritesTheXmlOfTheComprobante(ByVal Declaration As String)
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Xml As String = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Folio=""17"" Total=""116.00""/>"
        Dim Target As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Using Screen As New xFEC750010(New CLS_ComprobanteInfo With {.CFDXML = Declaration & Xml}), Answers As New xFEC840011Tests.ScreenAnswers(SaveAs(Target))
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "bbtnExportarXML"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal("Archivo exportado satisfactoriamente", Answers.Texts.Last())
        End Using
        Assert.EndsWith(Xml, IO.File.ReadAllText(Target))
    End Sub

End Class
