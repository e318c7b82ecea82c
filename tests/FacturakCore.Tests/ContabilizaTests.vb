Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

''' <summary>La póliza CxC del pago de una factura (CLS_ContabilizaBAL.ContabilizaPagoCxC) en el libro ePoliza.</summary>
Public Class ContabilizaTests

    Private ReadOnly m_Connection As String = Settings.Value("SystemConnectionString")

    <Fact>
    Public Sub ElPagoDeUnaFacturaCargaAlBancoAbonaAlClienteYAfectaElIVA()
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString = m_Connection
        ' La configuración general de la contabilidad: el documento 1 del libro eConfigGral de la instalación, capturado en su pantalla.
        Dim configuracion As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName("eConfigGral")
        If CInt(SqlHelper.ExecuteScalar(String.Format("select count(*) from {0} where NUM_DOC = 1", configuracion), m_Connection)) = 0 Then
            LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook("eConfigGral", New List(Of CLS_FieldValues), Nothing)
        End If
        SqlHelper.ExecuteNonQuery(String.Format("update {0} set CveCtaIva16 = '2101-016', CveCtaIvaTrasladado = '2102-016', AfectaIVAenPagosCxC = 'S' where NUM_DOC = 1", configuracion), m_Connection)
        Call New CLS_CuentaContableBAL().Save(New CLS_CuentaContableInfo With {.CveCtaContable = "1102-777", .Descripcion = "BANCO DE PRUEBA"})
        Dim contabiliza As New Procesos.CLS_ContabilizaBAL

        Dim folio As Integer = contabiliza.ContabilizaPagoCxC("UUID-PAGO-1", "1105-777", 15, "1102-777", 1160, 160, Today)

        Dim tabla As String = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = m_Connection}.GetHeaderTableName("ePoliza")
        Dim movimientos As DataTable = Database(m_Connection).ExecuteDatatable(String.Format("select * from {0} where NUM_DOC > 0 and FolioPoliza = @p0 and NumPoliza = '15' order by NumMovimiento", tabla), Parameters(CStr(folio)))
        Assert.Equal({"1102-777", "1105-777", "2101-016", "2102-016"}, movimientos.Rows.Cast(Of DataRow).Select(Function(r) r("CveCtaContable").ToString().Trim()).ToArray())
        Assert.Equal({1160D, 0D, 160D, 0D}, movimientos.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Cargo"))).ToArray())
        Assert.Equal({0D, 1160D, 0D, 160D}, movimientos.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Credito"))).ToArray())
        Assert.Equal("BANCO DE PRUEBA", movimientos.Rows(0)("DescripCuenta").ToString().Trim())
        ' El siguiente pago del mes toma el folio que sigue; uno fechado antes del periodo de proceso (el mes en que se abrió la captura) no se contabiliza.
        Assert.Equal(folio + 1, contabiliza.ContabilizaPagoCxC("UUID-PAGO-2", "1105-777", 16, "1102-777", 580, 80, Today))
        If Today.Month > 1 Then Assert.Contains("Anterior al Periodo", Assert.ThrowsAny(Of Exception)(Function() contabiliza.ContabilizaPagoCxC("UUID-PAGO-3", "1105-777", 17, "1102-777", 580, 80, Today.AddMonths(-1))).Message)
    End Sub

End Class
