' A tray-capable WinForms window that loads CFD XML files from a configured folder, validates
' them, imports them, e-mails the results and closes the session. The first Activated event reads
' the general and interface configurations, builds gImportCFDBAL and binds its ImportCFDXMLTable
' to the grid. It can start an import by itself through AutoStart. PerformImportProcess then
' drives every step through that one table, so validation results, grid refreshes, e-mails and the
' session save all see the same rows. Minimizing hides the window to the notify icon, and the
' icon's double-click restores it at the size captured on first activation.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.FacturakService
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports DevExpress.XtraLayout

Public Class xFEP150010

    ''' <summary>
    ''' Captured once on first activation, before any resize, and reapplied when the window is
    ''' restored from the tray.
    ''' </summary>
    Dim mainWindowSize As Size
    ''' <summary>
    ''' Guards the one-time setup in the Activated handler, since Activated fires again each time
    ''' the window regains focus.
    ''' </summary>
    Dim IsLoading As Boolean = True
    ''' <summary>
    ''' Created only when both configurations are valid; its ImportCFDXMLTable is the grid's data
    ''' source and the table every import step reads and writes.
    ''' </summary>
    Dim gImportCFDBAL As Interfaces.CLS_ImportCFDBAL

    ''' <summary>
    ''' Used here only to mail results to suppliers; the rest of the work goes through
    ''' gImportCFDBAL.
    ''' </summary>
    Private gCLS_ImportCFD As CLS_ImportCFD


#Region "Event Handlers"

    ''' <summary>
    ''' Disposing during FormClosing releases the form as soon as it begins to close, whichever path
    ''' closed it.
    ''' </summary>
    Private Sub xFEP150010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub xFEP150010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Flipping the flag first means a second activation, including one raised by Show
            ' below, skips the whole setup.
            If Me.IsLoading Then
                Me.IsLoading = False
                Me.Show()
                Me.BarLargeButtonImportFiles.Enabled = True
                Me.BarLargeButtonShowIconConfig.Enabled = False
                Me.mainWindowSize = Me.Size

                Me.BarStaticItemScanStatus.Caption = String.Format("Versión: {0}", My.Application.Info.Version.ToString)
                Me.BarStaticItemUserSesion.Caption = Me.Name
                Me.BarStaticItemSystemClock.Caption = DateTime.Now.ToLongTimeString


                Me.BarStaticItemConnectionStatus.Caption = String.Format("[{0}]", CONFIG.ProjectName)
                ' Lets the status bar captions paint before the configuration loads, which may
                ' block for a while.
                Application.DoEvents()

                'Allow to modiy grid from thread
                Control.CheckForIllegalCrossThreadCalls = False
                ' DevExpress's own cross-thread check on grid data is switched off here, alongside
                ' the WinForms check above.
                DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True

                gCLS_ImportCFD = New CLS_ImportCFD


                'Load general config 
                Dim bal As New CLS_GeneralConfigBAL()
                gGeneralConfig = bal.LoadGeneralConfiguracion()

                'Load Interfase beta config
                Dim intBal As New Interfaces.CLS_InterfaseBetaConfigBAL
                gInterfaseBetaConfig = intBal.LoadConfiguration()

                ' Both configurations must exist and have an Id above zero. A missing or zero-Id
                ' record in either one takes the else branch and closes the window.
                If Not gGeneralConfig Is Nothing AndAlso gGeneralConfig.Id > 0 AndAlso Not gInterfaseBetaConfig Is Nothing AndAlso gInterfaseBetaConfig.Id > 0 Then
                    ' gGeneralConfig and gInterfaseBetaConfig, set just above, are read again
                    ' later by PerformImportProcess and the import button handler.
                    gSystemConfig.ModuleName = "eFacturas"
                    ' Files are treated as Emitidos, and the configured processed path goes to the
                    ' business layer at construction. The web-service branch of
                    ' PerformImportProcess reads that path from the text box instead.
                    gImportCFDBAL = New Interfaces.CLS_ImportCFDBAL(CLS_ComprobanteInfo.eCFDDirection.Emitidos, gInterfaseBetaConfig.ProcessedPath)
                    Me.XtraImportCFDGrid.ValidatedFilesGridControl.DataSource = gImportCFDBAL.ImportCFDXMLTable
                    Me.jTextEditImportPath.Text = gInterfaseBetaConfig.ImportPath
                    Me.jTextEditProcessedPath.Text = gInterfaseBetaConfig.ProcessedPath
                    Me.BarStaticItemSystemName.Caption = "Validación de documentos"
                    ' The clock timer only runs once setup has succeeded.
                    Me.TimerControl.Enabled = True
                    If gInterfaseBetaConfig.AutoStart Then
                        ' Raising the click here runs the full import during first activation,
                        ' through the same handler the user would trigger.
                        Me.BarLargeButtonImportFiles.PerformClick()
                    End If
                Else
                    MessageBox.Show("No existe una configuración válida para la interfaz. El programa se cerrará.")
                    Me.Close()
                End If


            End If
        Catch ex As Exception
            ' After a load error the message is shown and the form closes.
            MessageBox.Show(String.Format("El programa no puede cargar debido al siguiente error: {0}", ex.Message))
            Me.Close()
        End Try
    End Sub


    Private Sub xFEP150010_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed


    End Sub


    Private Sub BarLargeButtonImportFiles_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonImportFiles.ItemClick
        Try
            ' The button is disabled before the run. Only the first activation turns it on, so
            ' each form load allows one run.
            Me.BarLargeButtonImportFiles.Enabled = False
            PerformImportProcess()


            ' PerformImportProcess's result is not checked, so CloseWhenFinish disposes the form
            ' even after a failed run.
            If gInterfaseBetaConfig.CloseWhenFinish Then
                Me.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("El programa no puede cargar debido al siguiente error: {0}", ex.Message))
        End Try
    End Sub


    Private Sub BarLargeButtonExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonExit.ItemClick
        ' Close raises FormClosing, which already disposes the form.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub MainNotifyIconController_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MainNotifyIconController.MouseDoubleClick
        ' Double-clicking the tray icon reuses the Show menu item's restore steps.
        Me.ShowConfigurationToolStripMenuItem.PerformClick()
    End Sub

    Private Sub MainNotifyIconController_MouseMove(sender As Object, e As MouseEventArgs) Handles MainNotifyIconController.MouseMove
        Me.MainNotifyIconController.Text = "eFacturas"
    End Sub

    Private Sub ShowConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowConfigurationToolStripMenuItem.Click
        Me.Show()
        ' These steps reverse what the minimize handler did: hiding, removing the taskbar entry,
        ' and minimizing.
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Size = mainWindowSize
        Me.Activate()
        Me.Focus()
    End Sub

    Private Sub HideConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideConfigurationToolStripMenuItem.Click
        ' The Hide menu item goes through the Exit button, so it closes the window rather than
        ' sending it to the tray.
        Me.BarLargeButtonExit.PerformClick()
    End Sub

    Private Sub MainForm_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Only minimizing triggers the move to the tray; maximizing or restoring the size falls
        ' through untouched.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.WindowState = FormWindowState.Minimized
            ' The balloon tip is shown for 3000 milliseconds.
            Me.MainNotifyIconController.ShowBalloonTip(3000)
        End If
    End Sub

    Private Sub TimerControl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerControl.Tick
        ' Updates the status bar clock on each tick.
        Me.BarStaticItemSystemClock.Caption = DateTime.Now.ToLongTimeString
        Application.DoEvents()
    End Sub
#End Region

#Region "Helpers"

    ''' <summary>
    ''' Fixed order: load files, validate locally or through the service, import, mail suppliers,
    ''' mail the admin, save the session. Each step after the import has its own Try, so one failing
    ''' step does not stop the next. Returns False when loading or validation throws (a Function with
    ''' no Return yields False), when the import fails or when the session cannot be saved.
    ''' </summary>
    Function PerformImportProcess() As Boolean
        Try
            'Load general config 
            If gGeneralConfig Is Nothing Then
                ' The configuration is reloaded only when it is Nothing, so a run started after a
                ' successful activation keeps the copy loaded there.
                gGeneralConfig = New BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If
            '1.-Read XML
            gImportCFDBAL.LoadFilesFromDirectory(gInterfaseBetaConfig.ImportPath)
            '2.-Validate satelite Requirement
            If Not gGeneralConfig.ValidateXMLforWebService Then
                gImportCFDBAL.ValidateSATRequirements()
            Else
                Dim wsProxy As New CLS_FacturakServiceProxy()
                wsProxy.ActiveService = wsProxy.FacturakServiceActive
                ' Read once before the loop, so every row is validated against the same processed
                ' path.
                Dim processedPath As String = Me.jTextEditProcessedPath.Text

                ' Each pass builds a one-row table with the grid table's schema, sends it to the
                ' service, and writes the answer back into the original row by UUID.
                ' SetNewStatusImportRow only changes values and never adds or removes rows, so the
                ' For Each over the same table can continue.
                For Each dr As DataRow In gImportCFDBAL.ImportCFDXMLTable.Rows
                    ' Clone copies only the columns, giving an empty table with the matching
                    ' schema for the single row.
                    Dim dt As DataTable = gImportCFDBAL.ImportCFDXMLTable.Clone
                    Dim newRow As DataRow = dt.NewRow
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_CFD_FILENAME) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_CFD_FILENAME)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TIME_STAMP) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIME_STAMP)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_UUID) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_UUID)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_ID) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_ID)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TIPO_COMPROBANTE_ID) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIPO_COMPROBANTE_ID)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_SERIE) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_SERIE)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_FOLIO) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_FOLIO)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_TOTAL) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_TOTAL)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_CLAVE_EMPRESA) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_CLAVE_EMPRESA)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_NOMBRE) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_NOMBRE)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_RFC) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_RFC)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_CLAVE_EMPRESA) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_CLAVE_EMPRESA)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_NOMBRE) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_NOMBRE)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_RFC) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_RFC)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_TRASLADADOS) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_TRASLADADOS)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_RETENIDOS) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_RETENIDOS)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_SAT) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_SAT)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO_SAT) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO_SAT)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VIGENTE_SAT) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VIGENTE_SAT)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ES_EXISTENTE_SAT) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_EXISTENTE_SAT)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_MAS_DE_24HRS) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_MAS_DE_24HRS)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ENVIADO_EMAIL) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ENVIADO_EMAIL)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_APELLIDOS_RECEPTOR) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_APELLIDOS_RECEPTOR)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_INACTIVO) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_INACTIVO)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VALIDO) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VALIDO)
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_MESSAGE_ERROR) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_MESSAGE_ERROR)
                    ' Every field, including the extended properties, goes to the service.
                    ' SetNewStatusImportRow does not copy back the filename, time stamp, UUID or
                    ' extended properties.
                    newRow(ImportCFDDataSet.eCFDXMLTable.NAM_EXTENDED_PROPERTIES) = dr(ImportCFDDataSet.eCFDXMLTable.NAM_EXTENDED_PROPERTIES)
                    dt.Rows.Add(newRow)

                    ' The bracketed [Nothing] names an enum member that shares its name with the
                    ' Visual Basic keyword.
                    Dim resulDT As DataTable = wsProxy.ValidateSATRequirementsWebService(CLS_ComprobanteInfo.eCFDDirection.Emitidos,
                                                               processedPath,
                                                                        FacturakService.eImportStatusCFD.[Nothing],
                                                                        dt)
                    ' The UUID taken from the copied row is the key that finds the original row
                    ' again.
                    SetNewStatusImportRow(resulDT, CType(newRow(ImportCFDDataSet.eCFDXMLTable.NAM_UUID), String))

                    ' Pumping messages between service calls lets the grid repaint and the window
                    ' respond during a long batch.
                    Application.DoEvents()
                    'update UI
                    If Not Me.IsDisposed Then
                        Me.XtraImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                    End If

                Next
            End If
            ' An import failure is shown and ends the process, so no e-mail or session save reports the
            ' validated table as imported.
            Try
                'Process files
                gImportCFDBAL.ImportCFDs()
            Catch exImport As Exception
                MessageBox.Show(String.Format("No se pudieron importar los CFDs debido al siguiente error: {0}", exImport.Message))
                Return False
            End Try
            '4.-Send emails
            Try
                If gInterfaseBetaConfig.SendResultsToSuppliers Then
                    gCLS_ImportCFD.SendResultsToSuppliers(gImportCFDBAL.ImportCFDXMLTable)
                End If
            Catch
            End Try
            'Send Email to Admin
            Try
                If gInterfaseBetaConfig.SendResultEmail Then
                    gImportCFDBAL.SendResultsToAdmin(gInterfaseBetaConfig.EmailForResults, False)
                End If
            Catch
            End Try
            Try
                ' The session is saved last, after the e-mails, whether or not they failed.
                gImportCFDBAL.SaveAndFinishSesion()
            Catch exSave As Exception
                MessageBox.Show(String.Format("No se pudo guardar la sesión debido al siguiente error: {0}", exSave.Message))
                Return False
            End Try
            ' True means the import and the session save succeeded, not that each e-mail went.
            Return True
        Catch ex As Exception
            ' This catch covers loading, the configuration reload and both validation paths. A
            ' service result with no rows also lands here, through SetNewStatusImportRow.
            MessageBox.Show(String.Format("El programa no puede importar CFDs porque la conexión no es correcta. {0}", ex.Message))
        End Try
    End Function


    ''' <summary>
    ''' Copies the service's answer, always taken from the first row of resultDT, into every table
    ''' row whose UUID matches. An empty resultDT throws at Rows(0), and the caller's outer catch
    ''' handles it.
    ''' </summary>
    Private Sub SetNewStatusImportRow(ByVal resultDT As DataTable, ByVal uuid As String)
        ' A null UUID becomes an empty string, and single quotes are doubled for the Select filter
        ' syntax. For example, a'b becomes the filter value 'a''b'. Several rows sharing one UUID
        ' all receive the same result.
        Dim drs = gImportCFDBAL.ImportCFDXMLTable.Select($"{ImportCFDDataSet.eCFDXMLTable.NAM_UUID}='{If(uuid, "").Replace("'", "''")}'")
        For Each dr In drs
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_ID) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_ID)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIPO_COMPROBANTE_ID) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_TIPO_COMPROBANTE_ID)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_SERIE) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_SERIE)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_FOLIO) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_FOLIO)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_TOTAL) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_COMPROBANTE_TOTAL)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_CLAVE_EMPRESA) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_CLAVE_EMPRESA)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_NOMBRE) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_NOMBRE)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_RFC) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_EMISOR_RFC)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_CLAVE_EMPRESA) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_CLAVE_EMPRESA)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_NOMBRE) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_NOMBRE)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_RFC) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_RECEPTOR_RFC)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_TRASLADADOS) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_TRASLADADOS)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_RETENIDOS) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_TOTAL_IMPUESTOS_RETENIDOS)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_SAT) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_SAT)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO_SAT) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO_SAT)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VIGENTE_SAT) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VIGENTE_SAT)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_EXISTENTE_SAT) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ES_EXISTENTE_SAT)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_MAS_DE_24HRS) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_TIMBRADO_MAS_DE_24HRS)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ES_CANCELADO)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ENVIADO_EMAIL) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ENVIADO_EMAIL)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_APELLIDOS_RECEPTOR) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_APELLIDOS_RECEPTOR)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_INACTIVO) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_CORRECTO_CF_INACTIVO)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VALIDO) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_ES_VALIDO)
            dr(ImportCFDDataSet.eCFDXMLTable.NAM_MESSAGE_ERROR) = resultDT.Rows(0)(ImportCFDDataSet.eCFDXMLTable.NAM_MESSAGE_ERROR)
        Next
    End Sub

    ''' <summary>
    ''' Returns True after exporting and mailing, and also when the grid is empty and nothing is
    ''' sent. After an exception it shows the message and returns False, since no Return runs.
    ''' </summary>
    Private Function ExportGridToExcel() As Boolean
        Try
            If Me.XtraImportCFDGrid.ValidateFilesGridView.RowCount > 0 Then
                ' Files go into an Excels folder under the process's current working directory,
                ' not the executable's folder.
                Dim localPath As String = IO.Path.Combine(Environment.CurrentDirectory, "Excels")
                ' The ddMMyyyyHHmmss stamp in the name keeps exports from separate seconds apart.
                ' The .xlsx and .html files share the same base name pattern.
                Dim fileTempName As String = IO.Path.Combine(localPath, $"XfepValidation{Format(Now, "ddMMyyyyHHmmss")}.xlsx")
                Dim fileTempNameHTML As String = IO.Path.Combine(localPath, $"XfepValidation{Format(Now, "ddMMyyyyHHmmss")}.html")
                ' Columns are best-fitted first, so both exports use the fitted widths.
                Me.XtraImportCFDGrid.ValidateFilesGridView.BestFitColumns()
                CLS_Excel.ExportDx2ExcelFile(Me.XtraImportCFDGrid.ValidatedFilesGridControl, fileTempName)
                Me.XtraImportCFDGrid.ValidatedFilesGridControl.ExportToHtml(fileTempNameHTML)
                'Get from configuration File
                With New CLS_ClientConfiguration().GetConfig()
                    Dim attachFiles As New List(Of String)
                    attachFiles.Add(fileTempName)
                    attachFiles.Add(fileTempNameHTML)
                    ' The single recipient is decrypted at run time with
                    ' CLS_Encryption.AES256_Decrypt.
                    Dim toAdd As List(Of String) = (New String() {CLS_Encryption.AES256_Decrypt("ENCRYPTED_RECIPIENT_PLACEHOLDER")}).ToList()
                    ' SmtpLogin serves as both the login and the sender address. Both exported
                    ' files are attached.
                    CLS_Email.SendEmailMessage(.SmtpServer, .SmtpPort, .SmtpLogin, .SmtpPass,
                                               .SmtpLogin, "Documentos electrónicos",
                                                toAdd, "", "Se adjuntan los resultados de la validación de documentos.", False, False, attachFiles,
                                               .SmtpSSL)
                End With
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede exportar la rejilla de errores debido al siguiente: {0}", ex.Message))
        End Try

    End Function


#End Region

    Private Sub ValidateFilesGridControl_CellValueChanged(sender As Object, e As CellValueChangedEventArgs)
        ' After a cell edit, focus moves to the next row in the validation grid.
        Me.XtraImportCFDGrid.ValidateFilesGridView.MoveNext()
    End Sub
End Class
