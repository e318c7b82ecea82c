' Holds the accounting-posting actions of the xFEC540011 ribbon form: two license checks, two
' routines that turn the checked operations into a collections entry (póliza de cobros), and a
' handler that opens a per-invoice dialog. Both posting routines share one flow: check the
' bEnableEvents guard, load the general configuration and connection string on first use, and
' validate every operation from _GetOperaciones against its client account and invoice balance.
' Only then is the list handed to CLS_RecepcionPagos. Any failed check throws, which aborts the
' whole batch before anything is generated, and the Finally block always restores the splash
' screen, cursor and event flag.
Imports DevExpress.Data.Filtering
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UserDesigner
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA
Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Tracks the checked grid rows; the item-click handler reads its count and first selected row,
    ''' then clears it.
    ''' </summary>
    Private GridCheckMarksSelection1 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Returns True when the license serial equals a fixed literal or the project code is 94646;
    ''' any other combination returns False.
    ''' </summary>
    Private Function ValidaLicenciaProyecto() As Boolean
        Try
            Dim LCode As String = [GLOBAL].CONFIG.LicenseCode
            Dim TempLicSerial As String = [GLOBAL].CONFIG.LicenseSerial
            If (TempLicSerial = "sd1xs2cdfgbnAmvF" Or [GLOBAL].CONFIG.ProjectCode = 94646) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' After the message the function reaches End Function without a Return, so Visual
            ' Basic yields the Boolean default, False, and the caller sees the license as invalid.
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The Aldevia posting routine checks every operation's client account, CxC entry folio and
    ''' open invoice balance before calling GenerarPago_Aldevia once for the whole list.
    ''' </summary>
    Private Sub ContabilizaGpoAldevia()
        Dim Client As Client
        Dim ClientInfo As CLS_ClientInfo
        Dim PolizaBAL As CLS_PolizaBAL
        Dim ImporteDePoliza As Double

        ' Re-entrancy guard: while one posting run is in progress the flag is False, so a second
        ' trigger returns at once; the Finally block sets it back to True.
        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False
        Try
            If Not splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.ShowWaitForm()
            splashScreenManager1.SetWaitFormDescription("Validando parámetros para procesar...")

            ' The configuration and the SINF connection string are loaded once and then reused
            ' from the shared globals on later runs.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If

            If Not gGeneralConfig Is Nothing Then
                If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
            Else
                Throw New Exception("No se encontró la parametrización general.")
            End If

            splashScreenManager1.SetWaitFormDescription("Generando pago ...")
            Dim bal As New CLS_RecepcionPagos
            bal.SplashScreenManager1 = Me.splashScreenManager1
            bal.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem
            ' One list drives both the validation loop and the single payment-generation call, so
            ' both see exactly the same operations.
            Dim PRM_ListOperaciones2 = _GetOperaciones()
            Dim PRM_Operacion2 As CLS_OperacionInfo = Nothing
            Client = New Client
            'COMIENZA VALIDACION DE POLIZA
            For index = 0 To PRM_ListOperaciones2.Count - 1
                'ObtenerCliente 
                ClientInfo = New CLS_ClientInfo

                ' When the operation has no client id (IDCliente equals Nothing), the client is
                ' looked up by RFC alone; otherwise the RFC and the id together pick the client.
                If PRM_ListOperaciones2(index).IDCliente = Nothing Then
                    ClientInfo = Client.GetClient(PRM_ListOperaciones2(index).Receptor.Rfc)
                Else
                    ClientInfo = Client.GetClient(PRM_ListOperaciones2(index).Receptor.Rfc, PRM_ListOperaciones2(index).IDCliente)
                End If

                If ClientInfo Is Nothing OrElse String.IsNullOrEmpty(ClientInfo.CveCtaContable) Then
                    Throw New Exception(String.Format("No se encontró la cuenta contable del cliente. [{0}].", PRM_ListOperaciones2(index).Receptor.Rfc))
                End If

                'ObtenerSaldoFactura
                PolizaBAL = New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}
                ' The open balance is looked up by the client's accounting key plus the invoice
                ' folio, so a missing key would query the wrong account; that is why it is checked
                ' just above.
                ImporteDePoliza = CType(PolizaBAL.GetSaldoFactura(ClientInfo.CveCtaContable, PRM_ListOperaciones2(index).FolioNumber), Double)

                ' An operation whose CxC entry folio is empty or "0" was never posted to
                ' receivables, so it cannot be collected. For example, folio "0" throws here, even
                ' if the invoice still has a balance.
                If String.IsNullOrEmpty(PRM_ListOperaciones2(index).cxcFolioPoliza) OrElse PRM_ListOperaciones2(index).cxcFolioPoliza = "0" Then
                    Throw New Exception(String.Format("La contabilización de CxC de esta factura ya no fue considerada. [{0}]", PRM_ListOperaciones2(index).FolioNumber))
                End If

                ' A balance of 0 or below (for example, an invoice already fully collected) stops
                ' the batch; a balance such as 1500.50 passes.
                If ImporteDePoliza <= 0 Then
                    Throw New Exception("La contabilización de CxC de esta factura ya no fue considerada.")
                End If
            Next
            'TERMINA VALIDACION DE POLIZA
            If PRM_ListOperaciones2 IsNot Nothing AndAlso PRM_ListOperaciones2.Count > 0 Then
                ' Reached only when every operation passed the checks above; a False result skips
                ' the refresh and the success message.
                If bal.GenerarPago_Aldevia(PRM_ListOperaciones2, PRM_Operacion2, False, 0) Then

                    ' The flag is re-enabled before PerformClick, so any handler raised by that
                    ' click that checks bEnableEvents is not skipped by the guard.
                    bEnableEvents = True
                    Me.xFER080010_ITEM.PerformClick()

                    If splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.CloseWaitForm()

                    ' Adds an "Operación: serie-folio" suffix to the confirmation when
                    ' PRM_Operacion2 holds a value, and an empty suffix otherwise.
                    Dim strOperacion As String = CStr(IIf(PRM_Operacion2 IsNot Nothing, String.Format("Operación: {0}-{1}", PRM_Operacion2.FolioSerie, PRM_Operacion2.FolioNumber), String.Empty))

                    MessageBox.Show(String.Format("Se generó la póliza de cobros [{0}].{1}", PRM_Operacion2.cxcFolioPoliza, strOperacion), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        Finally
            SetProgramMessage(String.Empty)
            If splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.CloseWaitForm()
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the license serial matches one of two fixed literals; like the
    ''' project check, it yields False after showing an exception.
    ''' </summary>
    Private Function ValidaLicenciaSerie() As Boolean
        Try
            Dim LCode As String = [GLOBAL].CONFIG.LicenseCode
            Dim TempLicSerial As String = [GLOBAL].CONFIG.LicenseSerial
            If TempLicSerial = "a0j0csfg0gfds24sdfasdew13f6244" Or TempLicSerial = "117d34ca70274038a5b1a0503ff5b312" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The Solbeno posting routine works like the Aldevia one, except that the way each operation
    ''' is checked depends on gGeneralConfig.idCxCProcesoDeContabilizacion. Payment generation goes
    ''' through GenerarPagoGSM_copiaFrm.
    ''' </summary>
    Private Sub ContabilizaSolbenoCopiaFrm()
        If Not bEnableEvents Then
            Exit Sub
        End If

        bEnableEvents = False
        Try
            If Not splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.ShowWaitForm()
            splashScreenManager1.SetWaitFormDescription("Validando parámetros para procesar...")

            If gGeneralConfig Is Nothing Then
                gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If

            If Not gGeneralConfig Is Nothing Then
                If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
            Else
                Throw New Exception("No se encontró la parametrización general.")
            End If

            splashScreenManager1.SetWaitFormDescription("Generando pago ...")
            Dim bal As New CLS_RecepcionPagos
            bal.SplashScreenManager1 = Me.splashScreenManager1

            bal.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem
            Dim PRM_ListOperaciones2 = _GetOperaciones()
            Dim PRM_Operacion2 As CLS_OperacionInfo = Nothing
            Dim Client2 As Client
            Dim ClientInfo2 As CLS_ClientInfo
            Dim PolizaBAL2 As CLS_PolizaBAL
            Dim ImporteDePoliza2 As Double
            Client2 = New Client
            For index = 0 To PRM_ListOperaciones2.Count - 1
                ' Mode 0 checks the client by RFC alone. Mode 2 uses the DorlaTix rules below. Any
                ' other mode value skips all per-operation checks and goes straight to generation.
                If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                    'ObtenerCliente
                    ClientInfo2 = Client2.GetClient(PRM_ListOperaciones2(index).Receptor.Rfc)

                    If ClientInfo2 Is Nothing OrElse String.IsNullOrEmpty(ClientInfo2.CveCtaContable) Then
                        Throw New Exception(String.Format("No se encontró la cuenta contable del cliente. [{0}].", PRM_ListOperaciones2(index).Receptor.Rfc))
                    End If

                    'ObtenerSaldoFactura
                    PolizaBAL2 = New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}
                    ImporteDePoliza2 = CType(PolizaBAL2.GetSaldoFactura(ClientInfo2.CveCtaContable, PRM_ListOperaciones2(index).FolioNumber), Double)

                    If String.IsNullOrEmpty(PRM_ListOperaciones2(index).cxcFolioPoliza) OrElse PRM_ListOperaciones2(index).cxcFolioPoliza = "0" Then
                        Throw New Exception(String.Format("La contabilización de CxC de esta factura ya no fue considerada. [{0}]", PRM_ListOperaciones2(index).FolioNumber))
                    End If

                    If ImporteDePoliza2 <= 0 Then
                        Throw New Exception("La contabilización de CxC de esta factura ya no fue considerada.")
                    End If
                End If

                ' Mode 2 resolves the client by RFC plus trade name and picks the receivables
                ' account by invoice currency.
                If gGeneralConfig.idCxCProcesoDeContabilizacion = 2 Then
                    Dim CxC_BAL As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                    Dim ClientInfo3 As CLS_ClientInfo = Nothing
                    CxC_BAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                    ClientInfo3 = CxC_BAL.GetClient(PRM_ListOperaciones2(index).Receptor.Rfc, PRM_ListOperaciones2(index).Receptor.NombreComercial)
                    Dim CveCtacontable As String = String.Empty
                    ' For MXN invoices, an empty client account is fatal only under CFD Version4
                    ' or Version5. Under other versions the empty key is still used for the
                    ' balance lookup.
                    If PRM_ListOperaciones2(index).Moneda = "MXN" Then
                        If String.IsNullOrEmpty(ClientInfo3.CveCtaContable) AndAlso (gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Version4 Or gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Version5) Then
                            Throw New Exception("No fue posible completar la operación." & vbCrLf & "No existe una cuenta contable configurada en eBook para el cliente [" & ClientInfo3.RFC & "] del comprobante [" & PRM_ListOperaciones2(index).FolioSerie & PRM_ListOperaciones2(index).FolioNumber)
                        Else
                            CveCtacontable = ClientInfo3.CveCtaContable
                        End If

                    End If
                    ' For USD invoices, a non-empty message from ValidaCuentasConfiguradasDolares
                    ' names the missing dollar accounts and aborts. Otherwise the foreign-currency
                    ' account replaces the client's regular one.
                    If PRM_ListOperaciones2(index).Moneda = "USD" Then
                        Dim ClientesUSDMsgError As String
                        ClientesUSDMsgError = CxC_BAL.ValidaCuentasConfiguradasDolares(ClientInfo3.RFC, ClientInfo3.NombreComercial)
                        If Not String.IsNullOrEmpty(ClientesUSDMsgError) Then
                            Throw New Exception("No fue posible completar la operación." & vbCrLf & "No existe una cuenta contable (" & ClientesUSDMsgError & ") en eBook para el cliente [" & ClientInfo3.RFC & "] del comprobante [" & PRM_ListOperaciones2(index).FolioSerie & PRM_ListOperaciones2(index).FolioNumber)
                        End If
                        CveCtacontable = CxC_BAL.ObtenClienteCveCtaContableMonedaExtranjera(ClientInfo3.RFC, ClientInfo3.NombreComercial)

                    End If


                    'ObtenerSaldoFactura
                    PolizaBAL2 = New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}
                    ' A currency other than MXN or USD leaves CveCtacontable as String.Empty, and
                    ' that empty key is what the balance is looked up with.
                    ImporteDePoliza2 = CType(PolizaBAL2.GetSaldoFactura(CveCtacontable, PRM_ListOperaciones2(index).FolioNumber), Double)

                    ' These are the same folio and balance rules as in mode 0, applied after the
                    ' currency-specific account was chosen.
                    If String.IsNullOrEmpty(PRM_ListOperaciones2(index).cxcFolioPoliza) OrElse PRM_ListOperaciones2(index).cxcFolioPoliza = "0" Then
                        Throw New Exception(String.Format("La contabilización de CxC de esta factura ya no fue considerada. [{0}]", PRM_ListOperaciones2(index).FolioNumber))
                    End If

                    If ImporteDePoliza2 <= 0 Then
                        Throw New Exception("La contabilización de CxC de esta factura ya no fue considerada.")
                    End If

                End If
            Next
            'TERMINA VALIDACION DE POLIZA
            If PRM_ListOperaciones2 IsNot Nothing AndAlso PRM_ListOperaciones2.Count > 0 Then
                ' Called only after every operation passed the checks of its mode; a True result
                ' refreshes the view through xFER080010_ITEM and shows the entry folio.
                If bal.GenerarPagoGSM_copiaFrm(PRM_ListOperaciones2, PRM_Operacion2, False, 0) Then
                    bEnableEvents = True
                    Me.xFER080010_ITEM.PerformClick()

                    If splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.CloseWaitForm()

                    Dim strOperacion As String = CStr(IIf(PRM_Operacion2 IsNot Nothing, String.Format("Operación: {0}-{1}", PRM_Operacion2.FolioSerie, PRM_Operacion2.FolioNumber), String.Empty))

                    MessageBox.Show(String.Format("Se generó la póliza de cobros [{0}].{1}", PRM_Operacion2.cxcFolioPoliza, strOperacion), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If


        Catch ex As Exception
            ' Unlike the Aldevia routine, the error is shown without an "Error:" prefix.
            MessageBox.Show(ex.Message)
        Finally
            SetProgramMessage(String.Empty)
            If splashScreenManager1.IsSplashFormVisible Then splashScreenManager1.CloseWaitForm()
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens the xFER150010 dialog for exactly one checked invoice, passing its UUID and receiver
    ''' RFC.
    ''' </summary>
    Private Sub xFER050011_ITEM_ITEMClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try

            ' With no checked row there is nothing to open, so the handler informs the user and
            ' leaves the selection as it is.
            If Me.GridCheckMarksSelection1.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ningún registro.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' With two or more checked rows the selection is cleared, so the user must check again
            ' and ends up with a single row.
            If Me.GridCheckMarksSelection1.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Sólo es posible editar nueva [{0}] a la vez.", "una nueva factura"), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.GridCheckMarksSelection1.ClearSelection()
                Exit Sub
            End If

            Dim ConfigInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo = gGeneralConfig

            ' GetSelectedRow(0) is cast to DataRowView; the grid's source must therefore expose
            ' UUID and ReceptorRFC columns, or the indexer throws and the catch below reports it.
            Dim UUID As String = CStr(TryCast(Me.GridCheckMarksSelection1.GetSelectedRow(0), System.Data.DataRowView)("UUID"))
            Dim RFC As String = CStr(TryCast(Me.GridCheckMarksSelection1.GetSelectedRow(0), System.Data.DataRowView)("ReceptorRFC"))

            Dim RevisionUUID As xFER150010 = New xFER150010 With {.UUID = UUID, .RFC = RFC}
            ' ShowDialog blocks until the dialog closes, so the selection is cleared only
            ' afterwards.
            RevisionUUID.ShowDialog(Me)

            Me.GridCheckMarksSelection1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error LOGICAL layer FR: {0}", ex.Message))
        End Try
    End Sub
End Class
