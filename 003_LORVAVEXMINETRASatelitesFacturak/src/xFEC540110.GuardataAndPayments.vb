' Adds two ribbon actions to the invoice form: sending the check-marked invoices to an external
' archive database, and generating a payment for the selected operations. The send action first
' resolves a connection string, by keyed lookup or else from project settings. It asks for
' confirmation, then imports each selected invoice one by one, so a failure is reported for that
' row and the loop moves on. The payment action checks every selected operation against accounting
' data before calling the payment generator once for the batch. Both share oGridCheckMarks and
' WaitForm1DevEx1, and both refresh the grid through Minetra_ButtonConsultar when they finish.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Facturak
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Partial Public Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Check-mark selection over the grid; both actions read the selected rows through it and do
    ''' nothing when it is Nothing or empty.
    ''' </summary>
    Private oGridCheckMarks As GridCheckMarksSelection
    ''' <summary>
    ''' Only used here as a guard: sending is refused unless it is positive.
    ''' </summary>
    Private Op_NumPersona As Integer
    ''' <summary>
    ''' While True, the send action returns at once.
    ''' </summary>
    Private bIsLoading As Boolean

#Region "2016.09.07 Factura en Guardata"

    ''' <summary>
    ''' Sends every selected row with a non-blank Comprobante to the archive. Because the early Exit
    ''' Sub lines sit inside Try, the Finally block still runs, so even a refused or cancelled send
    ''' refreshes the grid.
    ''' </summary>
    Private Sub OnTSB_EnviarGuardata(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles ButtonEnvioXRed.ItemClick
        Try
            If bIsLoading Then Exit Sub

            If oGridCheckMarks Is Nothing OrElse oGridCheckMarks.SelectedCount <= 0 OrElse Op_NumPersona <= 0 Then Exit Sub

            Dim NumProyectoGuardata As CLS_ProjectInfo = New CLS_ProjectInfo
            Dim NumProyectoGuardata_string As String = Nothing
            ' A non-blank result here skips the project lookup below entirely.
            NumProyectoGuardata_string = FindProjectSinfGuardata("GUARDATA")
            If String.IsNullOrWhiteSpace(NumProyectoGuardata_string) Then
                Dim Liccfg As CLS_LicenseServiceProxy = New CLS_LicenseServiceProxy
                Liccfg.LicenseServiceActive()
                ' The project is read from the local system first; the license service is asked
                ' only when that returns Nothing.
                NumProyectoGuardata = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdGuardataProject)
                If NumProyectoGuardata Is Nothing Then
                    NumProyectoGuardata = Liccfg.GetProject(gGeneralConfig.IdGuardataProject)
                End If
                ' If neither source returned a project, reading its properties throws and the
                ' outer handler shows the message.
                NumProyectoGuardata_string = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(NumProyectoGuardata.EbookServer, NumProyectoGuardata.EbookUser, NumProyectoGuardata.EbookPassword, NumProyectoGuardata.EbookDatabase)
            End If

            Dim ControllerSubset As New CLS_Interface2Guardata
            ' Catches a connection string that is still blank after both routes, before anything
            ' is sent.
            If String.IsNullOrWhiteSpace(NumProyectoGuardata_string) Then Throw New Exception("No se localizo la configuración del proyecto.")

            If System.Windows.Forms.MessageBox.Show(String.Format("¿Desea enviar en archivo {0} operaciones?", oGridCheckMarks.SelectedCount), "Factura Electrónica (CFDI 4.0)", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            WaitForm1DevEx1.ShowWaitForm()
            Dim numeroProgresivo As Integer = 0
            ' Counts selected rows whose Comprobante is blank; these are skipped, not sent.
            Dim contadorErrores As Object = 0
            Dim tmpMessageError As String = String.Empty
            ' Indices run from 0 to SelectedCount - 1; with 3 rows selected the wait form shows "1
            ' de 3" through "3 de 3".
            For iterador As Integer = 0 To (oGridCheckMarks.SelectedCount - 1)
                If Not String.IsNullOrEmpty(TryCast(oGridCheckMarks.GetSelectedRow(iterador), DataRowView)("Comprobante").ToString.Trim) Then
                    Try
                        WaitForm1DevEx1.SetWaitFormCaption("Enviando en Archivo (Guardata)")
                        WaitForm1DevEx1.SetWaitFormDescription(String.Format("Enviando factura {0} de {1}", iterador + 1, oGridCheckMarks.SelectedCount))
                        ' numeroProgresivo is handed to each import and later printed in the "Con
                        ' Errores" slot of the summary.
                        Dim result_Guardata As Hashtable = ControllerSubset.StartImportation(TryCast(oGridCheckMarks.GetSelectedRow(iterador), DataRowView)("Comprobante"),
                                                                            NumProyectoGuardata_string,
                                                                            WaitForm1DevEx1,
                                                                            "XAXX010101000",
                                                                            numeroProgresivo)
                        ' A cancelled invoice is flagged as cancelled in the archive only when the
                        ' import reported no errors.
                        If (result_Guardata Is Nothing OrElse result_Guardata.Keys.Count = 0) AndAlso TryCast(oGridCheckMarks.GetSelectedRow(iterador), DataRowView)("IsCancelled") Then
                            ' The voucher is reloaded by its Comprobante text, and the flag is
                            ' persisted only if a matching record is found.
                            Dim nameCmp As String = TryCast(oGridCheckMarks.GetSelectedRow(iterador), DataRowView)("Comprobante").ToString()
                            Dim buscadorComprobantes As New CLS_ComprobanteBAL
                            Dim comprobanteSeleccionado As New CLS_ComprobanteInfo
                            comprobanteSeleccionado = buscadorComprobantes.GetComprobante(nameCmp)
                            If comprobanteSeleccionado IsNot Nothing Then
                                comprobanteSeleccionado.IsCancelledInGuardata = True
                                buscadorComprobantes.SetEstatusDeComprobanteRespectoAGuardata(comprobanteSeleccionado)
                            End If
                        End If
                        ' Only the first entry's message is thrown; the inner handler catches it,
                        ' so the row is not marked as sent and the loop continues with the next
                        ' one.
                        If result_Guardata IsNot Nothing AndAlso result_Guardata.Keys.Count > 0 Then
                            For Each item As String In result_Guardata.Keys
                                Throw New Exception(result_Guardata.Item(item))
                            Next
                        End If

                        ' Marks the grid row in memory; the refresh in Finally reloads the grid
                        ' from its source afterwards.
                        TryCast(oGridCheckMarks.GetSelectedRow(iterador), DataRowView)("IsSendToGuardata") = 1
                        ' Lets the wait form repaint between invoices during the long loop.
                        Windows.Forms.Application.DoEvents()

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                Else
                    contadorErrores += 1
                End If
            Next

            Dim comprobanteNoEnviados As String = String.Empty
            ' For example, two rows with blank Comprobante give "2 no fueron enviados" in the
            ' summary.
            If contadorErrores > 0 Then tmpMessageError = String.Format("{0} no fueron enviados", contadorErrores)
            ' {2} is a CR LF pair used to break lines; {3} is comprobanteNoEnviados, which is
            ' appended right after "finalizada".
            MessageBox.Show(String.Format("Importación a Guardata finalizada{3}.{2}{2}Con Errores {0}{2}{2}{1}.", numeroProgresivo, tmpMessageError, (Chr(13) + Chr(10)), comprobanteNoEnviados), "Factura Electrónica (CFDI 4.0)", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Factura Electrónica (CFDI 4.0)", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Reloads the grid after every outcome, so the IsSendToGuardata values set above are
            ' replaced by what the data source now holds.
            Minetra_ButtonConsultar.PerformClick()
            If WaitForm1DevEx1.IsSplashFormVisible Then
                WaitForm1DevEx1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the named subset with Id, 0 and False, and only when its configuration is found;
    ''' without a Handles clause it runs only where it is wired up elsewhere.
    ''' </summary>
    Private Sub OnTSB_Subset(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim oselectInserCFDI As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration("SB_FacturaAnexoUnicoevNotaEntregarecal")
        If Not IsNothing(oselectInserCFDI) Then
            Dim UniqCFDi As New CLS_eBookElement()
            UniqCFDi.ExecuteSubSet(oselectInserCFDI.Id, 0, False)
        End If
    End Sub

#End Region

#Region "2018.03.23 Pago Aldevia"

    ''' <summary>
    ''' True when the license serial is "40" or the project code is 94646; Or evaluates both sides.
    ''' If reading the configuration throws, the message is shown and the function falls through to
    ''' the default Boolean, False.
    ''' </summary>
    Private Function HasLicenseAldevia() As Boolean
        Try
            Dim code As String = PROCNASA.GLOBAL.CONFIG.LicenseCode
            Return PROCNASA.GLOBAL.CONFIG.LicenseSerial = "40" Or PROCNASA.GLOBAL.CONFIG.ProjectCode = 94646
        Catch ex As Exception
            MessageBox.Show("Hubo un error en licence " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' bEnableEvents guards against re-entry: a second call while this one runs exits at once, and
    ''' Finally always clears the guard.
    ''' </summary>
    Private Sub ToolStripButtonPagoAldevia()
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Try
            If Not WaitForm1DevEx1.IsSplashFormVisible Then WaitForm1DevEx1.ShowWaitForm()
            WaitForm1DevEx1.SetWaitFormDescription("Calculando pago de parcialidades...")
            ' The general configuration and the accounting connection string are loaded lazily,
            ' the first time they are needed.
            If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion
            If Not gGeneralConfig Is Nothing Then
                If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
            Else
                Throw New Exception("No existe configuraciones principales.")
            End If

            WaitForm1DevEx1.SetWaitFormDescription("Calculando pago de parcialidades...")
            Dim ooREP As New CLS_RecepcionPagos With {.SplashScreenManager1 = WaitForm1DevEx1, .ProgramMessageBarStaticItem = ProgramMessageBarStaticItem}
            Dim aldeviaComprobantes As List(Of CLS_OperacionInfo) = ObtenerOperacionesSeleccionadas()
            Dim oPolAldevia As CLS_OperacionInfo = Nothing
            Dim oClientBAL As New Client
            ' Validates every operation before any payment is made; the first failing operation
            ' throws, and nothing is generated for the whole batch.
            For iComprobantes As Integer = 0 To aldeviaComprobantes.Count - 1
                Dim OClientSINF As CLS_ClientInfo = oClientBAL.GetClient(aldeviaComprobantes(iComprobantes).Receptor.Rfc)
                ' The client is found by the receptor's RFC, and its ledger account
                ' (CveCtaContable) is needed for the balance query below.
                If OClientSINF Is Nothing OrElse String.IsNullOrEmpty(OClientSINF.CveCtaContable) Then Throw New Exception(String.Format("No se encontró cuenta contable para el cliente = {0}", aldeviaComprobantes(iComprobantes).Receptor.Rfc))
                Dim PolizaBal As New CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}
                Dim SALDO As Double = 0
                ' The balance is queried per client account and invoice folio; any value of zero
                ' or less rejects the batch a few lines later.
                SALDO = Convert.ToDouble(PolizaBal.GetSaldoFactura(OClientSINF.CveCtaContable, aldeviaComprobantes(iComprobantes).FolioNumber))
                ' An invoice with no sale policy folio yet, or one whose folio reads "Pagada", is
                ' rejected before any payment.
                If String.IsNullOrEmpty(aldeviaComprobantes(iComprobantes).cxcFolioPoliza) OrElse aldeviaComprobantes(iComprobantes).cxcFolioPoliza = "Pagada" Then Throw New Exception(String.Format("Factura [{0}] aun no se ha contabilizado poliza de venta. Favor de revisar.", aldeviaComprobantes(iComprobantes).FolioNumber))
                If SALDO <= 0 Then
                    Throw New Exception("Las facturas seleccionadas no contiene saldo, favor de revisar...")
                End If
            Next
            ' The success message below is shown only when the generator returns True; the folios
            ' in it are read from oPolAldevia and stay blank while it is Nothing.
            If Not aldeviaComprobantes Is Nothing AndAlso aldeviaComprobantes.Count > 0 AndAlso ooREP.GenerarPago_Aldevia(aldeviaComprobantes, oPolAldevia, False, 0) Then
                bEnableEvents = True
                Minetra_ButtonConsultar.PerformClick()
                If WaitForm1DevEx1.IsSplashFormVisible Then WaitForm1DevEx1.CloseWaitForm()
                Dim str_FolioCFDI As String = If(Not oPolAldevia Is Nothing, String.Format("Folio CFDI Complemento: {0}{1}", oPolAldevia.FolioSerie, oPolAldevia.FolioNumber), String.Empty)
                MessageBox.Show(String.Format("El pago Aldevia fué generado correctamente. " & vbCrLf & "Folio Póliza Pago: {0}" & vbCrLf & "{1}", If(Not oPolAldevia Is Nothing, oPolAldevia.cxcFolioPoliza, String.Empty), str_FolioCFDI), "Factura Electrónica (CFDI 4.0)", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Pago Aldevia " + ex.Message)
        Finally
            ' Clears the status bar text, closes the wait form and restores the cursor on both the
            ' success path and the error path.
            MyBase.SetProgramMessage(String.Empty)
            If WaitForm1DevEx1.IsSplashFormVisible Then WaitForm1DevEx1.CloseWaitForm()
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

#End Region

End Class
