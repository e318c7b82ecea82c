Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA

''' <summary>The disconnection of a month's issued comprobantes (xFEP170010) on the database stand-in.</summary>
Public Class xFEP170010Tests

    ''' <summary>The month chosen is disconnected: its two waiting comprobantes leave the list and their payments land in the payment books.</summary>
    <Fact>
    Public Sub MonthChosenIsDisconnectedIntoThePaymentBooks()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Cnx As String = [GLOBAL].CONFIG.SystemConnectionString
        Dim Database As New CLS_BaseDataObject With {.ConnectionString = Cnx}
        ' The operation is a random number from 100000 to 999999 times 10 plus i, so its last
        ' digit is 1 or 2 and the two operations always differ; for example, 123456 gives 1234561
        ' and 1234562, and Monto is 116 and 232.
        Dim Waiting = Enumerable.Range(1, 2).Select(Function(i) New With {.Uuid = Guid.NewGuid().ToString().ToUpperInvariant(), .Operation = New Random().Next(100000, 999999) * 10 + i, .Monto = i * 116D}).ToList()
        For Each Comprobante In Waiting
            ' The format {1:0.00} writes the amount with two decimals, so 232 becomes 232.00; the
            ' related document names the UUID and pays the full amount, leaving a balance of 0.00.
            Dim Payments As String = String.Format("<Pagos><Pagos10Pago IdPago=""1"" FechaPago=""2025-03-10T10:00:00"" FormaDePagoP=""03"" MonedaP=""MXN"" Monto=""{1:0.00}""/>" &
                                                   "<DoctoRelacionado IdPago=""1"" IdDocumento=""{0}"" Serie=""A"" Folio=""5"" MonedaDR=""MXN"" NumParcialidad=""1"" ImpSaldoAnt=""{1:0.00}"" ImpPagado=""{1:0.00}"" ImpSaldoInsoluto=""0.00""/></Pagos>", Comprobante.Uuid, Comprobante.Monto)
            ' Each row goes in under 2025 and month 3, with the XML in SecuenciaId and the
            ' operation as text in SecuencialDelEmisor, the column the later count checks.
            Database.ExecuteNonQuery("INSERT INTO ComprobantesEmitidosOperacion (Anio, Mes, SecuenciaId, SecuencialDelEmisor, IdDocumento, TipoDeComprobante) VALUES (2025, 3, @Pagos, @Operacion, '5', 'XAXX010101000')",
                                     New Hashtable From {{"@Pagos", Payments}, {"@Operacion", CStr(Comprobante.Operation)}})
        Next

        Using Screen As Form = FacturakStart.OpenScreen("xFEP170010"), Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            ' The year must match the 2025 of the inserted rows.
            CType(Screen.Controls.Find("spnAno", True).Single(), DevExpress.XtraEditors.SpinEdit).Value = 2025
            ' The month list starts on the current month, named as the users' culture names it.
            Dim Mes = CType(Screen.Controls.Find("cboMes", True).Single(), DevExpress.XtraEditors.ComboBoxEdit)
            ' The month's index in the list plus one gives the current month.
            Assert.Equal(Now.Month, Mes.Properties.Items.IndexOf(Mes.Text) + 1)
            Mes.Text = "Marzo"
            CType(Screen.Controls.Find("btnLoad", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
            ' The expected text keeps its trailing space.
            Assert.Contains("La desconexión del mes Marzo del 2025 ha finalizado. ", Answers.Texts)
        End Using
        Dim Maestra As New CLS_MAESTRA() With {.ConnectionString = Cnx}
        For Each Comprobante In Waiting
            ' A count of zero means the disconnection removed the row.
            Assert.Equal(0, CInt(Database.ExecuteScalar("SELECT COUNT(*) FROM ComprobantesEmitidosOperacion WHERE SecuencialDelEmisor = @Operacion", New Hashtable From {{"@Operacion", CStr(Comprobante.Operation)}})))
            ' Rows(0) throws if no payment was written for the operation.
            Dim Pago As DataRow = Database.ExecuteDatatable(String.Format("SELECT NUM_DOC, Monto FROM {0} WHERE OperacionId = @Operacion", Maestra.GetHeaderTableName("RecepcionPagosPago")), New Hashtable From {{"@Operacion", Comprobante.Operation}}).Rows(0)
            Assert.Equal(Comprobante.Monto.ToString("0.00"), CStr(Pago("Monto")))
            Dim Docto As DataRow = Database.ExecuteDatatable(String.Format("SELECT OperacionId, ImpPagado FROM {0} WHERE IdDocumento = @Uuid", Maestra.GetHeaderTableName("RecepcionPagosDoctoRelacionado")), New Hashtable From {{"@Uuid", Comprobante.Uuid}}).Rows(0)
            ' The related document's OperacionId must equal the payment's NUM_DOC, which links the
            ' two books, and ImpPagado must equal the amount.
            Assert.Equal({CInt(Pago("NUM_DOC")), Comprobante.Monto}, {CInt(Docto("OperacionId")), CDec(Docto("ImpPagado"))})
        Next
    End Sub

End Class
