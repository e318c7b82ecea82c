Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>The payroll receipts of a branch (Forms.xFEC500610), over vFec_ReciboNomina and its returns.</summary>
Public Class xFEC500610Tests

    ''' <summary>F15: the search of a branch lists its payroll receipts with the sum of their returns as the amount to invoice.</summary>
    <Fact>
    Public Sub SearchListsTheReceiptsOfTheBranchWithTheSumOfTheirReturns()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Connection As String = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        Dim Recibo As Integer = CInt(Now.Ticks Mod 100000000)
        SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO Doc_Enc (NumDocto, IdSucursal, IdCliente, Fecha, Descripcion, Recibe, TasaIva) VALUES ({0}, 1, 1, '2020-01-15', 'Anticipo', 'EMPLEADO', 16)", Recibo), Connection)
        SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO Doc_Det (NumDocto, Partida, Concepto, ImporteDev) VALUES ({0}, 1, 'Quincena', 300), ({0}, 2, 'Quincena', 200)", Recibo), Connection)
        Using Screen As Form = FacturakStart.OpenScreen("Forms.xFEC500610"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "NoEditar_SucursalBarEditItem"), DevExpress.XtraBars.BarEditItem).EditValue = 1
            CType(xFoliosTests.Part(Screen, "VersionBarEditItem1"), DevExpress.XtraBars.BarEditItem).EditValue = Today
            CType(xFoliosTests.Part(Screen, "BuscarBarButtonItem1"), DevExpress.XtraBars.BarItem).PerformClick()
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataSet).Tables("xFEC500610")
            Assert.Equal(500D, CDec(Listed.Select("NumDocto = " & Recibo).Single()("DifImporteTotal")))
        End Using
    End Sub

End Class
