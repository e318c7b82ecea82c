Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The hotel pre-invoice edition (002's xFEC500211) over a pre-invoice of an OnQ series book, on the stand-in.</summary>
Public Class xFEC500211Tests

    ''' <summary>The edited customer data of a pre-invoice are saved to its document, with the use of CFDI of a named customer, outside the OnQ import mode too.</summary>
    <Fact>
    Public Sub EditedPreInvoiceIsSavedToItsDocument()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Connection As String = [GLOBAL].CONFIG.SystemConnectionString
        Call New CLS_Book().VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure("Facturak"), False)
        If New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId() <= 0 Then
            Functions.InsertinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("IVAPorcentaje", 16D, FieldType.decimal_data),
                                   New CLS_FieldValues("ISHPorcentaje", 3D, FieldType.decimal_data), New CLS_FieldValues("EditarDetalle", 1D, FieldType.decimal_data)}, Nothing, Connection)
        End If
        Dim Clientes As New CLS_ClienteBAL
        If Clientes.GetClienteByRfc("AAA010101AAA") Is Nothing Then Clientes.Save(New CLS_ClienteInfo With {.Rfc = "AAA010101AAA", .RazonSocial = "Huésped", .RegimenFiscalReceptor = "612"})
        ' The hotel series saved with its operations book, and its guest's pre-invoice saved through the operations' business class.
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("HOTT", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim PreFactura As New CLS_OperacionInfo With {.UsoCFDI = "S01", .Observaciones4 = "12/14/2026", .Observaciones5 = "12/15/2026"}
        PreFactura.Receptor.Rfc = "AAA010101AAA"
        PreFactura.Receptor.RazonSocial = "Huésped"
        PreFactura.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Descripcion = "Hospedaje", .Cantidad = 1, .ValorUnitario = 1000, .Importe = 1000})
        Dim NumDoc As Integer = New CLS_OperacionBAL().Save(Serie, PreFactura)
        Dim Book As CLS_BookInfo = New CLS_Book().GetBook(Serie.BookId)

        Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Process As Integer = GeneralConfig.ImportProcessPrefacturas
        GeneralConfig.ImportProcessPrefacturas = 0
        Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        Try
            EditAndSave(Book.Id, NumDoc, "HOTT", "Huésped", "Huésped Corregido")
        Finally
            GeneralConfig.ImportProcessPrefacturas = Process
            Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        End Try
        Dim Saved As DataRow = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = Connection}.ExecuteDatatable(String.Format("select RazonSocial, UsoCFDI from {0} where NUM_DOC = @NumDoc", Book.HeaderTableName), New Hashtable From {{"@NumDoc", NumDoc}}).Rows(0)
        Assert.Equal({"Huésped Corregido", "G03"}, {CStr(Saved("RazonSocial")).Trim(), CStr(Saved("UsoCFDI")).Trim()})
        Assert.Equal("Huésped Corregido", Clientes.GetClienteByRfc("AAA010101AAA").RazonSocial)
    End Sub

    ''' <summary>An operation copied by the billing cut's Aplicar, whose tip, other charges and lodging tax were never typed, is loaded and saved.</summary>
    <Fact>
    Public Sub CopiedOperationIsEditedAndSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("COPH" & Guid.NewGuid().ToString("N").Substring(0, 3).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)
        Dim Number As Integer
        Dim NumDoc As Integer = CInt(xFEC840011Tests.Apply(Serie, "H-" & Guid.NewGuid().ToString("N").Substring(0, 6), Number)("NUM_DOC"))
        EditAndSave(Serie.BookId, NumDoc, Serie.Serie, "Cliente del corte", "Cliente del corte corregido")
        Assert.Equal("Cliente del corte corregido", New CLS_OperacionBAL().GetOperacion(Serie, NumDoc).Receptor.RazonSocial.Trim())
    End Sub

    ''' <summary>An operation typed in its series' book screen, a line and its customer, its lodging tax, tip and other charges left empty, is loaded with its line and saved.</summary>
    <Fact>
    Public Sub OperationTypedInItsBookIsEditedAndSaved()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("LIBH" & Guid.NewGuid().ToString("N").Substring(0, 3).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)
        Dim NumDoc As Integer
        Using Screen As New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014 With {.BookId = Serie.BookId, .OnlyOneDocument = True}
            Screen.Show()
            Application.DoEvents()
            ' The line as the detail grid's new item row posts it.
            Dim Lines = CType(CType(Screen.Controls.Find("DetailGridControl", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Line As DataRow = Lines.NewRow()
            Line("Cantidad") = 1D : Line("Descripcion") = "Hospedaje" : Line("ValorUnitario") = 1000D : Line("Importe") = 1000D
            Lines.Rows.Add(Line)
            xFEC840011Tests.Type(Screen, {"RFC", "XAXX010101000"}, {"RazonSocial", "Cliente del libro"})
            NumDoc = Screen.DocumentNumber
        End Using
        EditAndSave(Serie.BookId, NumDoc, Serie.Serie, "Cliente del libro", "Cliente del libro corregido")
        Assert.Equal("Cliente del libro corregido", New CLS_OperacionBAL().GetOperacion(Serie, NumDoc).Receptor.RazonSocial.Trim())
    End Sub

    ''' <summary>In the OnQ import mode a line removed with the remove button, and then a quantity typed in the line left, give the subtotal of the line left, with no message.</summary>
    <Fact>
    Public Sub RemovedLineAndTypedQuantityGiveTheSubtotal()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        xFEC500213Tests.WithOnQ(
            Sub()
                Using Screen As xFEC500211 = OpenedOnTwoLines("DELH"), Answers As New xFoliosTests.Answers
                    Dim View = CType(xFoliosTests.Part(Screen, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
                    View.FocusedRowHandle = Enumerable.Range(0, View.DataRowCount).First(Function(h) View.GetDataRow(h)("Descripcion").ToString().Trim() = "Hospedaje")
                    CType(xFoliosTests.Part(Screen, "SimpleButton1"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    Application.DoEvents()
                    View.SetRowCellValue(0, "Cantidad", 2D)
                    Application.DoEvents()
                    Assert.Equal("", String.Join("|", Answers.Texts))
                    Assert.Equal(400D, CDec(CType(xFoliosTests.Part(Screen, "TextEditSubTotal"), DevExpress.XtraEditors.TextEdit).EditValue))
                End Using
            End Sub)
    End Sub

    ''' <summary>In the Micros import mode a line added in the grid is merged with the others into one global line by the global button.</summary>
    <Fact>
    Public Sub AddedLineIsMergedIntoTheGlobalLine()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        xFEC500213Tests.WithOnQ(
            Sub()
                Using Screen As xFEC500211 = OpenedOnTwoLines("GLBH"), Answers As New xFoliosTests.Answers
                    Dim Lines = CType(xFoliosTests.Part(Screen, "GridControlDetalles").DataSource, DataTable)
                    Dim Line As DataRow = Lines.NewRow()
                    Line("Cantidad") = 1D : Line("Descripcion") = "Lavanderia" : Line("ValorUnitario") = 50D : Line("Importe") = 50D
                    Lines.Rows.Add(Line)
                    CType(xFoliosTests.Part(Screen, "SimpleButtonGlobal"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    Application.DoEvents()
                    Assert.Equal(1250D, CDec(Lines.Select().Single()("Importe")))
                End Using
            End Sub, Mode:=3)
    End Sub

    ''' <summary>xFEC500211 opened, as on screen, on a new pre-invoice of a new series named Name and three letters, with the lines Hospedaje of 1000 and Desayuno of 200.</summary>
    Private Shared Function OpenedOnTwoLines(ByVal Name As String) As xFEC500211
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie(Name & Guid.NewGuid().ToString("N").Substring(0, 3).ToUpper(), New CLS_TipoComprobanteBAL().GetTiposComprobante().First().Id)
        Dim PreFactura As New CLS_OperacionInfo
        PreFactura.Receptor.Rfc = "XAXX010101000"
        PreFactura.Receptor.RazonSocial = "Huésped"
        PreFactura.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Descripcion = "Hospedaje", .Cantidad = 1, .ValorUnitario = 1000, .Importe = 1000})
        PreFactura.Detalle.Add(New LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_OperacionDetalleInfo With {.Descripcion = "Desayuno", .Cantidad = 1, .ValorUnitario = 200, .Importe = 200})
        Dim NumDoc As Integer = New CLS_OperacionBAL().Save(Serie, PreFactura)
        Dim Screen As New xFEC500211 With {.OperationInfo = New CLS_OperacionInfo With {.BookId = Serie.BookId, .Id = NumDoc, .FolioSerie = Serie.Serie}}
        Screen.Show()
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
        Application.DoEvents()
        Return Screen
    End Function

    ''' <summary>xFEC500211 opened on the operation NumDoc of the book BookId loads with no message, its lines and the receiver's name Shown, and saves the name Typed.</summary>
    Private Shared Sub EditAndSave(ByVal BookId As Integer, ByVal NumDoc As Integer, ByVal Serie As String, ByVal Shown As String, ByVal Typed As String)
        Using Screen As New xFEC500211 With {.OperationInfo = New CLS_OperacionInfo With {.BookId = BookId, .Id = NumDoc, .FolioSerie = Serie}}, Answers As New xFoliosTests.Answers
            Screen.Show()
            ' The window manager of the test display does not activate windows: the form is told it is, as on screen.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
            Application.DoEvents()
            Assert.Equal("", String.Join("|", Answers.Texts))
            Assert.NotEmpty(CType(xFoliosTests.Part(Screen, "GridControlDetalles").DataSource, DataTable).Rows)
            Assert.Equal(Shown, xFoliosTests.Part(Screen, "TextEditRazonSocial").Text)
            xFoliosTests.Part(Screen, "TextEditRazonSocial").Text = Typed
            xFoliosTests.Part(Screen, "SaveBarLargeButtonItem").PerformClick()
            Application.DoEvents()
            Assert.Contains("Información grabada correctamente.", Answers.Texts)
        End Using
    End Sub

End Class
