' Checks the invoices selected for payment and, if every one passes, hands them to a
' payment-reception process that generates the payment complement, then refreshes the form and
' reports the result. The shared bEnableEvents flag guards against re-entry while a wait form is
' shown. The general configuration and the accounting connection string are loaded lazily, before
' any balance lookup. The per-invoice checks depend on idCxCProcesoDeContabilizacion: modes 0 and
' 2 require a ledger account, a sales policy folio and a positive balance, and other modes skip
' the checks. Any failure throws, which stops the whole batch and shows the message.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

Partial Public Class xFEC540111
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private colPago As DevExpress.XtraGrid.Columns.GridColumn

    Private Sub GeneraPagosRecepcion()
        ' Exits at once while events are disabled, then clears the flag so that code guarded by it
        ' does nothing until the Finally block sets it back.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        '-------------------------------------------
        Try
            '----------------------------------------
            If Not SplashScreenManager1.IsSplashFormVisible Then
                Me.SplashScreenManager1.ShowWaitForm()
            End If
            SplashScreenManager1.SetWaitFormDescription("Espere...")

            ' The configuration is loaded only once and kept in gGeneralConfig for later calls.
            If gGeneralConfig Is Nothing Then
                Dim objConfig As CLS_GeneralConfigInfo = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion
                gGeneralConfig = objConfig
            End If

            If gGeneralConfig IsNot Nothing Then
                ' The balance lookups below need this connection string, so it is fetched only
                ' when it is still empty.
                If String.IsNullOrEmpty(gSinfConnectionString) Then
                    GetSinfConnectionString()
                End If
            Else
                Throw New Exception("La configuración del sistema no se cargó correctamente, consulte al administrador del sistema.")
            End If

            SplashScreenManager1.SetWaitFormDescription("Contabilizando . . .")

            Dim objRecepcion = New CLS_RecepcionPagos With {.SplashScreenManager1 = SplashScreenManager1, .ProgramMessageBarStaticItem = ProgramMessageBarStaticItem}
            Dim DtOperacion = GetPagosSeleccionados()
            ' This stays Nothing unless the generator fills it, and the messages below allow for
            ' Nothing.
            Dim objOperacion As CLS_OperacionInfo = Nothing
            Dim Bal As New Client

            ' The first invoice that fails throws out of the loop, so no payment is generated for
            ' any invoice in the selection.
            For i As Integer = 0 To DtOperacion.Count - 1

                'NOTA 15-Ene-2018: Validamos que el CFDI tenga póliza y que el saldo sea mayor a 0

                If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                    ' Mode 0 finds the client by RFC alone.
                    Dim objCliente As CLS_ClientInfo = Bal.GetClient(DtOperacion(i).Receptor.Rfc)

                    If objCliente Is Nothing OrElse String.IsNullOrEmpty(objCliente.CveCtaContable) Then
                        Throw New Exception($"El cliente {DtOperacion(i).Receptor.Rfc} no cuenta con cuenta contable configurada.")
                    End If

                    ' The balance is read from the client's ledger account for this invoice's
                    ' folio number.
                    Dim dblSaldo = Convert.ToDouble(New CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(objCliente.CveCtaContable, DtOperacion(i).FolioNumber))

                    ' A folio of "NO" counts as missing, the same as an empty one.
                    If (String.IsNullOrEmpty(DtOperacion(i).cxcFolioPoliza) OrElse DtOperacion(i).cxcFolioPoliza = "NO") Then
                        Throw New Exception($"El CFDI {DtOperacion(i).FolioNumber} no tiene póliza de venta configurada en el SAT.")
                    End If

                    ' A balance of 0 or -5 is rejected here, while 0.01 passes.
                    If dblSaldo <= 0 Then
                        Throw New Exception("El CFDI que se intenta pagar tiene un saldo actual en $0")
                    End If

                End If

                If gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                    Dim objCliente As CLS_ClientInfo = Nothing
                    Dim bal23 As New CLS_ContabilizaBAL()
                    ' Mode 2 finds the client by RFC together with the trade name.
                    objCliente = bal23.GetClient(DtOperacion(i).Receptor.Rfc, DtOperacion(i).Receptor.NombreComercial)
                    If objCliente Is Nothing Then
                        Throw New Exception("El cliente " & DtOperacion(i).Receptor.Rfc & " no cuenta con cuenta contable configurada, el CFDI " & DtOperacion(i).FolioSerie & DtOperacion(i).FolioNumber)
                    End If
                    Dim cveCtaContable As String = String.Empty

                    ' The currency picks the account. For MXN, an empty account is rejected only
                    ' under CFDI 4.0 and otherwise reaches the balance lookup empty. A currency
                    ' other than MXN or USD also leaves cveCtaContable empty.
                    If DtOperacion(i).Moneda = "MXN" Then
                        If String.IsNullOrEmpty(objCliente.CveCtaContable) AndAlso gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then
                            Throw New Exception("El cliente " & objCliente.RFC & " no cuenta con cuenta contable configurada, el CFDI " & DtOperacion(i).FolioSerie & DtOperacion(i).FolioNumber)
                        End If
                        cveCtaContable = objCliente.CveCtaContable
                    End If

                    If DtOperacion(i).Moneda = "USD" Then

                        ' A non-empty message means the client's dollar accounts are not fully
                        ' configured.
                        Dim mensaje = bal23.ValidaCuentasConfiguradasDolares(objCliente.RFC, objCliente.NombreComercial)

                        If Not String.IsNullOrEmpty(mensaje) Then
                            Throw New Exception("Validación de cuentas en dólares: " & mensaje & " por tanto, el cliente " & objCliente.RFC & ", no cuenta con valor validado en este campo y el CFDI " & DtOperacion(i).FolioSerie & DtOperacion(i).FolioNumber)
                        End If

                        cveCtaContable = bal23.ObtenClienteCveCtaContableMonedaExtranjera(objCliente.RFC, objCliente.NombreComercial)
                    End If

                    Dim dblSaldo = Convert.ToDouble(New CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(cveCtaContable, DtOperacion(i).FolioNumber))

                    If String.IsNullOrEmpty(DtOperacion(i).cxcFolioPoliza) OrElse DtOperacion(i).cxcFolioPoliza = "NO" Then
                        Throw New Exception($"El CFDI {DtOperacion(i).FolioNumber} no tiene póliza de venta configurada en el SAT.")
                    End If

                    If dblSaldo <= 0 Then
                        Throw New Exception("El CFDI que se intenta pagar tiene un saldo actual en $0")
                    End If
                End If

            Next

            ' Generation runs only for a non-empty selection. When it returns False, only the
            ' Finally cleanup follows.
            If DtOperacion IsNot Nothing AndAlso DtOperacion.Count > 0 AndAlso objRecepcion.GenerarPagoGSM_copiaFrm(DtOperacion, objOperacion, False, 0) Then

                ' Events are re-enabled before the refresh so that handlers guarded by the flag
                ' can run.
                bEnableEvents = True

                btnRefresh.PerformClick()

                ' The wait form is closed before the modal message box is shown.
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

                Dim mensaje1 As String = If(objOperacion IsNot Nothing, String.Format("El Complemento de Pago se guardó en el sistema como {0}{1}", objOperacion.FolioSerie, objOperacion.FolioNumber), String.Empty)

                ' The null-conditional leaves the payment folio blank when objOperacion is
                ' Nothing.
                MessageBox.Show(String.Format("La Poliza del SAT no pudo generarse automáticamente porque no tiene un saldo pendiente por facturar en la cuenta del cliente y fue relacionada a un Pago #{0}. {1}", objOperacion?.cxcFolioPoliza, mensaje1), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Validation and generation errors end here with only their message shown.
            MessageBox.Show(ex.Message)
        Finally
            '------------------------------
            SetProgramMessage(String.Empty)
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

            Me.Cursor = Cursors.Default
            ' The flag is restored even after an exception, so later calls are not blocked.
            bEnableEvents = True
        End Try

    End Sub

End Class
