Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA

''' <summary>The disconnection of a month's issued comprobantes (xFEP170010) on the database stand-in.</summary>
Public Class xFEP170010Tests

    ''' <summary>F36: the month chosen is disconnected: its waiting comprobantes leave the list and their payments land in the payment books.</summary>
    <Fact>
    Public Sub MonthChosenIsDisconnectedIntoThePaymentBooks()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Cnx As String = [GLOBAL].CONFIG.SystemConnectionString
        Call New Complementos.CLS_RecepcionPagosBAL().Save(New List(Of EntityObjects.Complementos.CLS_Pago) From {New EntityObjects.Complementos.CLS_Pago With {.FechaPago = "2025-03-01T10:00:00", .FormaDePagoP = "01", .MonedaP = "MXN", .Monto = "1.00", .RFC = "XAXX010101000"}})
        Dim Uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim Operation As Integer = New Random().Next(100000, 999999)
        Dim Payments As String = String.Format("<Pagos><Pagos10Pago IdPago=""1"" FechaPago=""2025-03-10T10:00:00"" FormaDePagoP=""03"" MonedaP=""MXN"" Monto=""116.00""/>" &
                                               "<DoctoRelacionado IdPago=""1"" IdDocumento=""{0}"" Serie=""A"" Folio=""5"" MonedaDR=""MXN"" NumParcialidad=""1"" ImpSaldoAnt=""116.00"" ImpPagado=""116.00"" ImpSaldoInsoluto=""0.00""/></Pagos>", Uuid)
        DataAccess.SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO ComprobantesEmitidosOperacion (Anio, Mes, SecuenciaId, SecuencialDelEmisor, IdDocumento, TipoDeComprobante) VALUES (2025, 3, '{0}', '{1}', '5', 'XAXX010101000')", Payments, Operation), Cnx)

        Using Screen As New xFEP170010, Answers As New xFEC840011Tests.ScreenAnswers()
            Screen.Show()
            CType(Screen.Controls.Find("spnAno", True).Single(), DevExpress.XtraEditors.SpinEdit).Value = 2025
            Screen.Controls.Find("cboMes", True).Single().Text = "Marzo"
            CType(Screen.Controls.Find("btnLoad", True).Single(), DevExpress.XtraEditors.SimpleButton).PerformClick()
            Assert.Contains("La desconexión del mes Marzo del 2025 ha finalizado. ", Answers.Texts)
        End Using
        Assert.Equal(0, CInt(DataAccess.SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM ComprobantesEmitidosOperacion WHERE SecuencialDelEmisor = '{0}'", Operation), Cnx)))
        Dim Maestra As New CLS_MAESTRA() With {.ConnectionString = Cnx}
        Dim Pago As DataRow = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT NUM_DOC, Monto FROM {0} WHERE OperacionId = {1}", Maestra.GetHeaderTableName("RecepcionPagosPago"), Operation), Cnx).Rows(0)
        Assert.Equal("116.00", CStr(Pago("Monto")))
        Dim Docto As DataRow = DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT OperacionId, ImpPagado FROM {0} WHERE IdDocumento = '{1}'", Maestra.GetHeaderTableName("RecepcionPagosDoctoRelacionado"), Uuid), Cnx).Rows(0)
        Assert.Equal({CInt(Pago("NUM_DOC")), 116D}, {CInt(Docto("OperacionId")), CDec(Docto("ImpPagado"))})
    End Sub

End Class
