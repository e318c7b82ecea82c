' Partial form code that checks invoices, generates customer payments and posts accounting
' policies from the invoice grid. PagosBackAldevia loads the general configuration and connection
' string if needed. It then validates every invoice before handing the whole set to
' CLS_RecepcionPagos. ChangePagWithoutPaid and Contabilizar share _IsFilterEnBy, so the grid rows
' whose cxc_FolioPoliza is not '28' are removed only once. Long handlers set bEnableEvents to
' False while they run and restore it in Finally, so a second trigger during a run does nothing.
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.Aldevia

Partial Public Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Dim PolizasColumns As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Grid check-mark selection; Contabilizar clears it in its Finally block whether posting
    ''' succeeds or fails.
    ''' </summary>
    Dim _selectionManager As GridCheckMarksSelection
    ''' <summary>
    ''' True once the grid holds only rows with cxc_FolioPoliza '28', either after in-memory removal
    ''' or after reloading with mode 1; a year change resets it.
    ''' </summary>
    Dim _IsFilterEnBy As Boolean
    ''' <summary>
    ''' Rebuilt on each Contabilizar run and passed to every posting call; its HeaderTable is what
    ''' gets exported to the Errores_ workbook.
    ''' </summary>
    Dim _BookDataset As CLS_BookDataset
    ''' <summary>
    ''' Returns True only when the CFDI query service answers with the state "VIGENTE"; a Nothing
    ''' reply, any other state or any exception gives False.
    ''' </summary>
    Function EsVigenteAnteSAT(ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
        Dim retEsVigenteAnteSAT As Boolean = False
        Try
            Using ws As New LORVAVEX.MINETRA.Satelites.Facturak.ConsultaCFDI.ConsultaCFDIServiceClient

                ' The total is converted to Decimal and formatted with six decimals before it
                ' reaches String.Format, so 1234.5 is sent as tt=1234.500000; the {2:0.000000}
                ' specifier then receives a string and leaves it unchanged.
                Dim parametros As String = String.Format("?re={0}&rr={1}&tt={2:0.000000}&id={3}", ComprobanteInfo.EmisorRFC,
                                                   ComprobanteInfo.ReceptorRfc,
                                                   Convert.ToDecimal(ComprobanteInfo.Total).ToString("0.000000"), ComprobanteInfo.UUID.ToString.Trim)

                Dim acuse = ws.Consulta(parametros)


                If acuse IsNot Nothing Then
                    ' Trim and ToUpper make the comparison tolerant, so " vigente " still counts
                    ' as valid.
                    If acuse.Estado.Trim.ToUpper = "VIGENTE" Then
                        retEsVigenteAnteSAT = True
                    Else
                        retEsVigenteAnteSAT = False
                    End If
                End If

            End Using
        Catch ex As Exception
        End Try
        Return retEsVigenteAnteSAT
    End Function
    ''' <summary>
    ''' Returns True when the configured serial equals the literal "0000-0000-0000-0000" or the
    ''' project code is 94646; if reading the configuration throws, it shows the message and returns
    ''' False.
    ''' </summary>
    Private Function VerificarLicencia() As Boolean
        Dim retVerificarLicencia As Boolean
        Try

            Dim nSerie = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseCode
            If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "0000-0000-0000-0000" Or LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode = 94646 Then
                retVerificarLicencia = True
            Else
                retVerificarLicencia = False

            End If

        Catch ex As Exception
            MessageBox.Show("Error al verificar su licencia:" & ex.Message)
        End Try
        Return retVerificarLicencia
    End Function
    ''' <summary>
    ''' Runs only while bEnableEvents is True, and holds the flag False until the Finally block.
    ''' </summary>
    Private Sub PagosBackAldevia()

        If bEnableEvents Then

            bEnableEvents = False
            Try

                If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormDescription("Generando Pagos (Aldevia)...")

                ' The general configuration is loaded once and kept in the shared gGeneralConfig.
                ' The connection string is fetched only when it is still empty.
                If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion
                If gGeneralConfig IsNot Nothing Then
                    If String.IsNullOrEmpty(gSinfConnectionString) Then GetSinfConnectionString()
                Else
                    Throw New Exception("Error al cargar la Configuración General de Facturación.")
                End If

                SplashScreenManager1.SetWaitFormDescription("Analizando Facturas (Aldevia)...")

                Dim RecepcionPagos As New CLS_RecepcionPagos
                RecepcionPagos.SplashScreenManager1 = SplashScreenManager1
                RecepcionPagos.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem
                Dim ComprobantesColeccion = GetCDFIListAldevia()

                Dim ErrorInfoColeccion As CLS_OperacionInfo = Nothing
                Dim clientBAL As New Client

                ' Every invoice is validated before any payment is generated, so one bad invoice
                ' aborts the whole batch through the Catch block and nothing is posted.
                For index = 0 To ComprobantesColeccion.Count - 1
                    Dim Client As New CLS_ClientInfo
                    ' An IDCliente of 0 means the client is looked up by receptor RFC alone;
                    ' otherwise the RFC and the ID are used together.
                    If ComprobantesColeccion(index).IDCliente = 0 Then
                        Client = clientBAL.GetClient(ComprobantesColeccion(index).Receptor.Rfc)
                    Else
                        Client = clientBAL.GetClient(ComprobantesColeccion(index).Receptor.Rfc, ComprobantesColeccion(index).IDCliente)
                    End If


                    If Client Is Nothing OrElse String.IsNullOrEmpty(Client.CveCtaContable) Then
                        Throw New Exception($"El cliente:[{ComprobantesColeccion(index).Receptor.Rfc}], no tiene configurada la cuenta contable de Cliente")
                    End If
                    ' The balance is read for the client's receivable account and the invoice
                    ' folio number, so the account check above has to pass first.
                    Dim SaldoFactura = Convert.ToDouble((New CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}).GetSaldoFactura(Client.CveCtaContable, ComprobantesColeccion(index).FolioNumber))
                    ' An empty cxcFolioPoliza or the value "27" rejects the invoice. For example,
                    ' a folio of "27" throws even when the balance is positive.
                    If String.IsNullOrEmpty(ComprobantesColeccion(index).cxcFolioPoliza) OrElse ComprobantesColeccion(index).cxcFolioPoliza = "27" Then

                        Throw New Exception($"La Factura [{ComprobantesColeccion(index).FolioNumber}], no esta afectada por la cuenta de Clientes. Verificar el cliente.")

                    End If
                    ' A balance of 0 or below, such as 0.0 for a fully paid invoice, stops the
                    ' batch.
                    If SaldoFactura <= 0 Then
                        Throw New Exception("La Factura no tiene saldo disponible.")
                    End If
                Next
                If ComprobantesColeccion IsNot Nothing AndAlso ComprobantesColeccion.Count > 0 Then

                    ' The error info is passed in and is filled by GenerarPago_Aldevia; the last
                    ' two arguments are the literal False and 0.
                    If RecepcionPagos.GenerarPago_Aldevia(ComprobantesColeccion, ErrorInfoColeccion, False, 0) Then

                        ' The flag is set back to True before the refresh click, so the click runs
                        ' with events enabled; Finally sets it again afterwards.
                        bEnableEvents = True
                        BtnActuliza.PerformClick()

                        If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

                        Dim DescErrores = CStr(IIf(ErrorInfoColeccion IsNot Nothing, String.Format(vbCr & "Documentos no procesados: {0}-{1}", ErrorInfoColeccion.FolioSerie, ErrorInfoColeccion.FolioNumber), String.Empty))
                        MessageBox.Show(String.Format("Proceso terminado con la Póliza: {0}{1}", ErrorInfoColeccion.cxcFolioPoliza, DescErrores),
                           "eFacturas",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Asterisk)

                    End If

                End If


            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message)
            Finally
                Me.SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reloads the chosen year in mode 0 and marks the grid as unfiltered.
    ''' </summary>
    Private Sub BarEditItemYear_EditValueChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim year = Convert.ToInt32(BarEditItemYear.Value)
        CargaFacturasPorAnio(year, 0)
        _IsFilterEnBy = False
    End Sub
    ''' <summary>
    ''' On a populated, unfiltered grid, this removes rows in memory. On an empty or already
    ''' filtered grid, it reloads the year in mode 1. In both cases _IsFilterEnBy ends True.
    ''' </summary>
    Private Sub ChangePagWithoutPaid(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            If Me.GridView_Masters.RowCount > 0 Then
                If Not _IsFilterEnBy Then
                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor
                    If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormDescription("Filtrando documentos Sin Pagar")

                    Dim dt As DataTable = Me.GridView_Masters.GridControl.DataSource
                    ' Select returns a separate array, so rows can be removed from dt while
                    ' looping without changing the collection being enumerated. The removal
                    ' changes the bound DataTable itself.
                    Dim pRows = dt.Select("cxc_FolioPoliza<>'28'")
                    For Each row In pRows
                        dt.Rows.Remove(row)
                    Next
                    Me.GridView_Masters.GridControl.DataSource = dt
                    Me.GridView_Masters.RefreshData()
                    _IsFilterEnBy = True
                Else
                    Dim Year = Convert.ToInt32(BarEditItemYear.Value)
                    CargaFacturasPorAnio(Year, 1)
                    _IsFilterEnBy = True

                End If
            Else
                Dim Year = Convert.ToInt32(BarEditItemYear.Value)
                CargaFacturasPorAnio(Year, 1)
                _IsFilterEnBy = True

            End If

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, posts each remaining grid row through CLS_ContabilizaBAL, exports any
    ''' collected header rows to Excel, and then offers to save the accumulated policies.
    ''' </summary>
    Private Sub Contabilizar(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If bEnableEvents Then

                bEnableEvents = False
                Dim Contador As Integer = 1
                If Me.GridView_Masters.RowCount > 0 Then
                    If MessageBox.Show("¿Desea Continuar con el proceso?",
                        "eFacturas",
                        MessageBoxButtons.OKCancel,
                        MessageBoxIcon.Asterisk) = DialogResult.OK Then


                        Dim ProgramMessage As String = "Generando Póliza de Contabilidad"
                        If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                        SplashScreenManager1.SetWaitFormDescription("Generando Póliza de Contabilidad...")

                        Me.SetProgramMessage("Generando Póliza de Contabilidad")
                        Dim systemConnString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
                        ' A fresh dataset per run keeps header rows from an earlier run out of
                        ' this report.
                        _BookDataset = New CLS_BookDataset("ErrorsTable", "BookColumns", String.Empty, systemConnString)


                        Dim dt As DataTable = Me.GridView_Masters.GridControl.DataSource
                        Me.SetProgramMessage("Generando Póliza de Contabilidad...")

                        ' Applies the same '28' filter as ChangePagWithoutPaid unless it has
                        ' already been applied, so both paths post the same rows.
                        If Not _IsFilterEnBy Then
                            Dim rows = dt.Select("cxc_FolioPoliza<>'28'")
                            For Each row In rows
                                dt.Rows.Remove(row)
                            Next
                        End If
                        'Cargar Reglas Contable
                        Dim Rules = (New InternalBooks.CLS_AccountingSystemBAL With {.ConnectionString = systemConnString}).GetEntityObjects("ExecMoneyCash")

                        Dim ContabilizaBAL As New CLS_ContabilizaBAL With {.ConnectionString = systemConnString}
                        ' The same starting folio, 190000000, is passed for every row and is shown
                        ' in the final message.
                        Dim FolioPoliza = 190000000
                        Dim pe_writer As New List(Of CLS_PolizaInfo)
                        For Each row As DataRow In dt.Rows

                            ' The counter starts at 1, so progress reads (1/10) through (10/10)
                            ' for ten rows.
                            Me.SplashScreenManager1.SetWaitFormDescription(String.Format("Contabilizando Facturas: ({0}/{1})...", Contador, dt.Rows.Count))
                            ' Each call returns a list of policies, and they are all collected in
                            ' pe_writer so the save below happens in a single call.
                            pe_writer.AddRange(ContabilizaBAL.ContabilizaPFCxC_ALDEVIAPOLIZA_AUX(Me._BookDataset, Now, FolioPoliza, row, ProgramMessage, False, True))

                            Contador += 1
                        Next

                        Me.SplashScreenManager1.SetWaitFormDescription("Generando reporte...")
                        Me.SetProgramMessage("Generando reporte...")


                        ' Now.Ticks gives the report file a new name on each run, in the process's
                        ' current directory.
                        Dim reportPath As String = System.IO.Path.Combine(Environment.CurrentDirectory, $"Errores_{Now.Ticks}.xlsx")
                        If _BookDataset IsNot Nothing AndAlso _BookDataset.HeaderTable IsNot Nothing AndAlso _BookDataset.HeaderTable.Rows.Count > 0 Then

                            CLS_Excel.Save2ExcelFile(_BookDataset.HeaderTable, reportPath)

                        End If

                        If Me.SplashScreenManager1.IsSplashFormVisible Then Me.SplashScreenManager1.CloseWaitForm()

                        ' The file exists only if the export above wrote it. Process.Start opens
                        ' it with the application registered for .xlsx.
                        If System.IO.File.Exists(reportPath) Then
                            Process.Start(reportPath)
                        End If

                        If _BookDataset IsNot Nothing AndAlso _BookDataset.HeaderTable IsNot Nothing AndAlso _BookDataset.HeaderTable.Rows.Count > 0 Then
                            Dim dr = MessageBox.Show("¿Continuar con la contabilización de Documentos?", "eFacturas", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                            If dr = DialogResult.OK Then

                                Dim IndexPE_Writer = If(ComboBoxEditLibro.SelectedIndex > 0, ComboBoxEditLibro.SelectedIndex, 0)
                                ' Saves every policy collected in pe_writer in one call.
                                Call New CLS_PolizaBAL("ErrorsTable").Save(pe_writer, Nothing)

                                MessageBox.Show(String.Format("Proceso terminado con la Póliza: {0}", FolioPoliza), "eFacturas", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                            End If
                        End If


                    End If

                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        Finally
            _selectionManager.ClearSelection()
            Me.SetProgramMessage(String.Empty)
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            bEnableEvents = True
            Cursor = Cursors.Default

        End Try


    End Sub


End Class
