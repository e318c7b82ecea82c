Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

''' <summary>The print rule parameters (xFEC830010) as the start opens it.</summary>
Public Class xFEC830010Tests

    ''' <summary>A rule without its format name isn't saved; "Grabar formato" says what is missing and the screen stays open.</summary>
    <Fact>
    Public Sub RuleWithoutNameIsNotSaved()
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:xFEC830010"})
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "btn_Save"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Contains("Error al grabar el registro. Error: No ha especificado el nombre del formato, por favor verifique", Answers.Texts)
            Assert.False(Screen.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' A rule of two report fields, saved with its template and the machine's printer, chooses that template for a comprobante
    ''' whose operation holds both values, and not for one whose operation differs in one of them.
    ''' </summary>
    <Fact>
    Public Sub SavedRuleChoosesItsTemplateForTheOperationsItMatches()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Key As String = Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper()
        Dim Template As Integer = New CLS_PrintTemplateBAL().Save(New CLS_PrintTemplateInfo With {.Descripcion = "Formato " & Key, .ReportName = "Formato " & Key, .ReportType = "Factura"})
        ' The screen lists the fields of the first series' operations book; other tests leave series without a book.
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie("0RPT")
        If Serie Is Nothing Then
            Dim Tipos As New CLS_TipoComprobanteBAL
            Tipos.VerifyDefaultCFDTypes()
            Serie = FC210010Tests.OperationsSerie("0RPT", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        End If
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC830010")
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "TextEdit1"), Control).Text = "Regla " & Key
            CType(xFoliosTests.Part(Screen, "SearchLookUpEdit1"), DevExpress.XtraEditors.LookUpEdit).EditValue = Template
            CType(xFoliosTests.Part(Screen, "LookUpEdit1"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
            Dim Fields = CType(xFoliosTests.Part(Screen, "ListBoxControl1"), DevExpress.XtraEditors.ListBoxControl)
            For Each Field As String In {"eFacturas_FacturaElectronica.RFC", "eFacturas_FacturaElectronica.RazonSocial"}
                Fields.SelectedIndex = Fields.Items.IndexOf(Field)
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fields, {EventArgs.Empty})
            Next
            Dim Conditions = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Conditions.Rows(0)("RuleFieldValue") = Key
            Conditions.Rows(1)("RuleFieldValue") = "Cliente " & Key
            CType(xFoliosTests.Part(Screen, "btn_Save"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.Equal({"El registro se guardó exitosamente."}, Answers.Texts)
            Assert.True(Screen.IsDisposed)
        End Using

        Dim Rule As CLS_RuleInfo = New CLS_PrintRuleBAL().GetPrintRuleList().Single(Function(r) r.Nombre = "Regla " & Key)
        Assert.Equal(Template, Rule.TemplateId)
        Assert.Equal("Formato " & Key, Rule.TemplateName)
        Dim Comprobantes As New CLS_ComprobanteBAL
        Dim Chosen = Function(Name As String) As CLS_PrintTemplateInfo
                         Dim Operation As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {
                             New CLS_FieldValues("RFC", Key), New CLS_FieldValues("RazonSocial", Name)}, Nothing)
                         Dim Info As New CLS_ComprobanteInfo With {.FolioSeries = "0RPT", .OperationBookId = Serie.BookId, .OperationId = Operation}
                         Return Comprobantes.GetComprobantePrintRule(Info, Serie, Comprobantes.GetReportDataSource(Info, Serie))
                     End Function
        Assert.Equal(Template, Chosen("Cliente " & Key).Id)
        Assert.Null(Chosen("Otro cliente"))
    End Sub

End Class
