''' <summary>The payroll receipts of a branch (Forms.xFEC500610), over vFec_ReciboNomina and its returns.</summary>
Public Class xFEC500610Tests

    ''' <summary>The search of a branch lists its payroll receipts, and Importar of two checked saves an invoice of the sum of each one's returns with VAT, its description and customer, in the screen's series.</summary>
    <Fact>
    Public Sub ImportedReceiptsBecomeInvoices()
        Dim Cliente As Integer = NewEmployee()
        Dim Database As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
        Dim Recibos As New List(Of Integer)
        ' The third receipt is of another branch, up to the same date: branch 1's search leaves it out.
        For Each n In {1, 2, 3}
            Dim Recibo As Integer = CInt(Now.Ticks Mod 100000000) + n
            Dim Values As New Hashtable From {{"@Recibo", Recibo}, {"@Cliente", Cliente}, {"@Importe", 100 * n}, {"@Sucursal", If(n = 3, 2, 1)}}
            Database.ExecuteNonQuery("INSERT INTO Doc_Enc (NumDocto, IdSucursal, IdCliente, Fecha, Descripcion, Recibe, TasaIva) VALUES (@Recibo, @Sucursal, @Cliente, '2020-01-15', 'Anticipo', 'EMPLEADO', 16)", Values)
            Database.ExecuteNonQuery("INSERT INTO Doc_Det (NumDocto, Partida, Concepto, ImporteDev) VALUES (@Recibo, 1, 'Quincena', 300), (@Recibo, 2, 'Quincena', @Importe)", Values)
            If n < 3 Then Recibos.Add(Recibo)
        Next
        Assert.Equal("Se generaron 2 facturas exitosamente.", Importar(Recibos))
        ' The screen's series is the second one, as its code gives it.
        Dim Facturas As DataTable = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL().GetSerie(2).BookId, "IdCliente = " & Cliente).HeaderTable
        Assert.Equal({464D, 580D}, Facturas.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("TotalaPagar"))).ToArray())
        Assert.All(Facturas.Rows.Cast(Of DataRow), Sub(r) Assert.Equal({"Anticipo", "XAXX010101000"}, {CStr(r("Descripcion")), CStr(r("RefClienteRfc"))}))
    End Sub

    ''' <summary>A checked receipt with no returns is listed among Importar's errors, and the receipt checked after it is still invoiced and marked due on the screen's date.</summary>
    <Fact>
    Public Sub ReceiptWithoutReturnsIsListedAndTheNextIsStillImported()
        Dim Cliente As Integer = NewEmployee()
        Dim Database As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
        ' The first receipt has no returns; the second has one of 300.
        Dim Primero As Integer = CInt(Now.Ticks Mod 100000000) + 11
        Dim Recibos As Integer() = {Primero, Primero + 1}
        For Each Recibo In Recibos
            Database.ExecuteNonQuery("INSERT INTO Doc_Enc (NumDocto, IdSucursal, IdCliente, Fecha, Descripcion, Recibe, TasaIva) VALUES (@Recibo, 1, @Cliente, '2020-01-15', 'Anticipo', 'EMPLEADO', 16)", New Hashtable From {{"@Recibo", Recibo}, {"@Cliente", Cliente}})
        Next
        Database.ExecuteNonQuery("INSERT INTO Doc_Det (NumDocto, Partida, Concepto, ImporteDev) VALUES (@Recibo, 1, 'Quincena', 300)", New Hashtable From {{"@Recibo", Recibos(1)}})
        Assert.Equal(String.Format("Se generaron 1 facturas exitosamente.{0}{0}Se generaron los siguientes errores: Id: {1} (DifImporteTotal){0}", vbNewLine, Cliente), Importar(Recibos))
        Dim Facturas As DataTable = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL().GetSerie(2).BookId, "IdCliente = " & Cliente).HeaderTable
        Assert.Equal({348D}, Facturas.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("TotalaPagar"))).ToArray())
        Dim Due As DataTable = Database.ExecuteDatatable("SELECT NumDocto, FechaVto FROM Doc_Enc WHERE NumDocto IN (@Sin, @Con) ORDER BY NumDocto", New Hashtable From {{"@Sin", Recibos(0)}, {"@Con", Recibos(1)}})
        Assert.True(IsDBNull(Due.Rows(0)("FechaVto")))
        Assert.Equal(Today, CDate(Due.Rows(1)("FechaVto")).Date)
    End Sub

    ''' <summary>After the start, the customer EMPLEADO and a branch, as the user captures them; the customer's id.</summary>
    Private Shared Function NewEmployee() As Integer
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Cliente As Integer = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ClienteBAL().Save(New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ClienteInfo With {.Rfc = "XAXX010101000", .RazonSocial = "EMPLEADO"})
        If New LORVAVEX.MINETRA.Satelites.Facturak.CLS_SucursalDAO().GetSucursales().Count = 0 Then LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook("eFact_Sucursales", New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Nombre", "Matriz"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Rfc", "EKU9003173C9")}, Nothing)
        Return Cliente
    End Function

    ''' <summary>Importar of the given receipts, checked among those the search of branch 1 lists up to today; the messages shown.</summary>
    Private Shared Function Importar(ByVal Recibos As IEnumerable(Of Integer)) As String
        Using Screen As Form = FacturakStart.OpenScreen("Forms.xFEC500610"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "NoEditar_SucursalBarEditItem"), DevExpress.XtraBars.BarEditItem).EditValue = 1
            CType(xFoliosTests.Part(Screen, "VersionBarEditItem1"), DevExpress.XtraBars.BarEditItem).EditValue = Today
            CType(xFoliosTests.Part(Screen, "BuscarBarButtonItem1"), DevExpress.XtraBars.BarItem).PerformClick()
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataSet).Tables("xFEC500610")
            Dim Selection = CType(Screen.GetType().GetField("m_oGridCheckMarksSelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            For Each Recibo In Recibos
                Selection.SelectRow(Listed.Rows.IndexOf(Listed.Select("NumDocto = " & Recibo).Single()), True)
            Next
            CType(xFoliosTests.Part(Screen, "ImportarBarButtonItem1"), DevExpress.XtraBars.BarItem).PerformClick()
            Return String.Join("|", Answers.Texts)
        End Using
    End Function

End Class
