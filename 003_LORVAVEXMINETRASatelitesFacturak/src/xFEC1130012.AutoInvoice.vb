Imports DevExpress.XtraLayout

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks

Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Partial Public Class xFEC1130012
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private Sub AutogenerarFactura()
        Try
            bEnableEvents = True
            ' An empty DtComplementos only shows a message. No validation, generation or
            ' pre-registration takes place.
            If DtComplementos.Rows.Count > 0 Then
                ' The automatic list replaces whatever operations were selected before, so
                ' every step below works only on Auto_OperacionList.
                OperacionList = Auto_OperacionList

                ' Mostramos mensaje de carga
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription(Global.p.a(-2138114209))

                ' Se verifica si no se ha cargado la configuración general del sistema.
                If (gGeneralConfig Is Nothing) Then

                    ' Se crea una instancia a la capa de negocios, necesaria para obtener los datos
                    ' de la configuración general del sistema.
                    Dim configBAL As New CLS_GeneralConfigBAL()

                    ' Se obtiene la configuración general del sistema.
                    Dim generalConfig As CLS_GeneralConfigInfo = configBAL.LoadGeneralConfiguracion()

                    ' Se asigna la nueva configuración general del sistema a través de la Propiedad
                    ' compartida GeneralConfig.
                    gGeneralConfig = generalConfig

                End If

                ' The connection string is loaded only when it is still empty. Later runs
                ' reuse it for the balance queries.
                If gGeneralConfig IsNot Nothing Then
                    ' 09-JUN-2016
                    If String.IsNullOrEmpty(gSinfConnectionString) Then
                        ' Obtenemos la cadena de conexión necesaria para realizar la validación de datos del receptor
                        ' de la factura a generar.
                        GetSinfConnectionString()
                    End If

                Else
                    ' Si NO se ha cargado la configuración general del sistema, se genera una excepción para
                    ' informar al usuario y evitar la ejecución del formulario.
                    Throw New Exception(Global.p.a(-2138048912))
                End If

                SplashScreenManager1.SetWaitFormDescription(Global.p.a(-2138114282))

                ' Creamos una instancia de Client que utilizaremos para validar que el cliente al
                ' que se le está generando la factura tenga una configuración adecuada para generar
                ' el pre-registro.
                Dim ClientBaL As New Client()

                ' Recorremos las operaciones seleccionadas para generar la factura.
                For i As Integer = 0 To OperacionList.Count - 1

                    ' OBTENEMOS SU CUENTA CONTABLE
                    Dim clientInfo As New CLS_ClientInfo
                    ' An IDCliente of 0 means the client is looked up by RFC alone. Otherwise
                    ' the RFC and the ID must both match.
                    If OperacionList(i).IDCliente = 0 Then
                        clientInfo =
                            ClientBaL.GetClient(OperacionList(i).Receptor.Rfc)
                    Else
                        clientInfo =
                            ClientBaL.GetClient(OperacionList(i).Receptor.Rfc, OperacionList(i).IDCliente)
                    End If

                    ' SI NO TIENE CUENTA CONTABLE, CANCELAMOS EL PROCESO
                    If clientInfo Is Nothing OrElse
                       String.IsNullOrEmpty(clientInfo.CveCtaContable) Then

                        ' Se genera una excepción si el cliente no está configurado.
                        Throw New Exception(
                            String.Format(
                                Global.p.a(-2138052524),
                                OperacionList(i).Receptor.Rfc)
                        )
                    End If

                    ' Creamos la operación del saldo deudor
                    Dim PolizaBAL As New CLS_PolizaBAL With {
                        .ConnectionString = gSinfConnectionString
                    }

                    ' Obtenemos el saldo deudor
                    Dim cxcSaldoActual As Double =
                        Convert.ToDouble(
                            PolizaBAL.GetSaldoFactura(
                                clientInfo.CveCtaContable,
                                OperacionList(i).FolioNumber
                            )
                        )

                    ' Every operation is validated before any receipt is generated. The first
                    ' operation without a ledger account, accounting entry or balance throws
                    ' and stops the whole run, so nothing is generated or pre-registered.
                    If String.IsNullOrEmpty(OperacionList(i).cxcFolioPoliza) OrElse
                       OperacionList(i).cxcFolioPoliza = Global.p.a(-2138058194) Then

                        Throw New Exception(
                            String.Format(
                                Global.p.a(-2138114061),
                                OperacionList(i).FolioNumber
                            )
                        )
                    End If

                    ' A null balance result converts to 0 and is rejected here together with
                    ' fully paid invoices.
                    If cxcSaldoActual <= 0.0 Then

                        Throw New Exception(
                            Global.p.a(-2138114165)
                        )
                    End If

                Next

                ' Datos de la factura generada de forma automática
                Dim datosNewCFDI As New CLS_Pago

                Dim rowCount As Integer
                ' When Fa is set, IdPagoSeleccionado and IdPagoActual take the series row count and rowCount stays 0.
                ' That 0 is what is later passed to MakerInsertALLPreRegistro_CallBackControl.
                If FaFlag Then
                    IdPagoActual = gvPagos.DataRowCount
                    IdPagoSeleccionado = IdPagoActual
                Else
                    rowCount = gvPagos.DataRowCount
                    ' The value from the last series row is converted implicitly from String
                    ' to Integer. A non-numeric value throws and ends in the Catch below.
                    IdPagoSeleccionado = gvPagos.GetRowCellValue(rowCount - 1, Global.p.a(-2138082867)).ToString
                    IdPagoActual = gvPagos.GetRowCellValue(rowCount - 1, Global.p.a(-2138082867)).ToString
                End If

                ' IdPagoSeleccionado is used as a 1-based position in ProcPagos. For example, with IdPagoSeleccionado = 3 and five
                ' entries, ProcPagos(2) is the earlier payment. If ProcPagos is empty or shorter than IdPagoSeleccionado,
                ' datosNewCFDI stays Nothing and a new receipt is generated instead.
                If ProcPagos.Count > 0 Then
                    If ProcPagos.Count >= IdPagoSeleccionado Then
                        datosNewCFDI = ProcPagos(IdPagoSeleccionado - 1)
                    Else
                        datosNewCFDI = Nothing
                    End If
                Else
                    datosNewCFDI = Nothing
                End If


                Dim ResultadoPago As New CLS_Pago
                If OperacionList IsNot Nothing AndAlso OperacionList.Count >= 0 Then
                    ' InfoExtraPago is cleared before each generation so that the value later stored in
                    ' PagoInfoExtra belongs only to this receipt.
                    InfoExtraPago = String.Empty
                    Dim RecepcionPagos As New CLS_RecepcionPagos
                    RecepcionPagos.SplashScreenManager1 = Me.SplashScreenManager1
                    RecepcionPagos.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem
                    ResultadoPago = RecepcionPagos.GenerarPagoMulti(
                        OperacionList,
                        datosNewCFDI,
                        ProcPagos,
                        InfoExtraPago,
                        Global.p.a(-2138117573),
                        False,
                        Nothing
                    )

                    ' An earlier payment updates the existing pre-registration. Without one,
                    ' the result is added as a new entry.
                    If datosNewCFDI IsNot Nothing Then
                        If ResultadoPago IsNot Nothing Then
                            ReemplazarPago(
                               datosNewCFDI,
                               ResultadoPago,
                               rowCount,
                               IdPagoSeleccionado)


                        End If
                    Else
                        If ResultadoPago IsNot Nothing Then

                            ' ProcPagos and PagoInfoExtra are appended together here, so the same
                            ' index refers to a payment and its extra data.
                            Me.ProcPagos.Add(ResultadoPago)
                            Me.PagoInfoExtra.Add(InfoExtraPago)

                            AgregarDocumentosPago(
                               ResultadoPago,
                               CStr(IdPagoSeleccionado))

                            ActualizarPagoEnGrid(ResultadoPago)

                            ' The automatic list is rebuilt from ProcPagos after the new payment is
                            ' added, so the next run sees the updated state.
                            Auto_OperacionList = ActualizaOperacionList(Auto_OperacionList, Me.ProcPagos)
                        Else
                            ' Generation failed. The last DtComplementos row is dropped only
                            ' when the last series row still holds IdPagoActual, so a row added by
                            ' something else is kept.
                            If gvPagos.RowCount > 0 Then
                                If CInt(gvPagos.GetRowCellValue(gvPagos.RowCount - 1, Global.p.a(-2138082867))) = IdPagoActual Then
                                    DtComplementos.Rows.RemoveAt(gvPagos.RowCount - 1)
                                    DGA_01.RefreshDataSource()
                                End If
                            End If
                        End If
                    End If
                    bEnableEvents = True

                    ' Cerramos mensaje de carga
                    If SplashScreenManager1.IsSplashFormVisible Then
                        SplashScreenManager1.CloseWaitForm()
                    End If
                End If

            Else
                MessageBox.Show(Global.p.a(-2138115880), Global.p.a(-2138116088), MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            ' Validation errors from the loop above reach this handler and are shown to the
            ' user.
            MessageBox.Show(ex.Message, Global.p.a(-2138114333), MessageBoxButtons.OK)
        Finally
            ' This repeats the reset and the wait form close so both also happen after an
            ' exception.
            bEnableEvents = True

            ' Cerramos mensaje de carga
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

End Class
