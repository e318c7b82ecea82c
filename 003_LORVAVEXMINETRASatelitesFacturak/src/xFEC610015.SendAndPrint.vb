' Drives a ribbon form that lists CFD files for import and validation, previews and prints them,
' and sends results to suppliers or files to an administrator. InitData builds the
' CLS_ImportCFDBAL session (mImport), binds its table to the grid and its progress table to the
' progress bar. RefreshActions and both send routines read mImport.ImportCFDXMLTable, so InitData
' has to run before they do. Handlers share the bEnableEvents flag to block re-entry while one is
' running. mServicioWeb switches the send routines from dialogs to silent or event-log handling.
Imports LORVAVEX.MINETRA.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.MOD_General

Partial Public Class xFEC610015 : Inherits eBookGeneralRibbonForm

#Region "Declaraciones"

    ''' <summary>
    ''' Hosts the grid and view that RefreshActions counts rows from and the print handlers act on.
    ''' </summary>
    Private ValidateFileControl As XtraImportCFDGrid
    ''' <summary>
    ''' Import session created by InitData and replaced each time InitData runs again.
    ''' </summary>
    Private mImport As CLS_ImportCFDBAL
    Private mImportResults As CLS_ImportCFD
    ''' <summary>
    ''' Same table as mImport.ImportCFDXMLTable and the grid's data source, so row changes made
    ''' through mImport appear in the grid after a refresh.
    ''' </summary>
    Private ImportCFDTable As DataTable
    ''' <summary>
    ''' The only assignment here resets it to False once the grid has no rows.
    ''' </summary>
    Private mFirstSignalWasSent As Boolean
    ''' <summary>
    ''' When True, every prompt and message box in the send routines is skipped.
    ''' </summary>
    Private mServicioWeb As Boolean

#End Region

#Region " Metodos "

    Private Sub xFormImportFEC610015_PrintEvent(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Re-entry guard: a click that arrives while another guarded handler is running is
        ' ignored, and Finally always clears the flag.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.ValidateFileControl.ValidatedFilesGridControl.ShowPrintPreview()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al imprimir el documento: {0}", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub xFormImportFEC610015_SelectImportDirectory(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles SelectImportDirectoryButtonEdit.ButtonClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The chosen path only lands in the text box; InitData later overwrites it with
            ' gGeneralConfig.ImportedDirectory.
            DirectCast(Me.SelectImportDirectoryButtonEdit, DevExpress.XtraEditors.TextEdit).Text = CLS_Directory.SelectPath()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al consultar el directorio base: {0}", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ValidateFilesGridView_FocusedRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshActions()
    End Sub

    Private Sub xFEC610015_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        RelocateProgressControl()
    End Sub

    Private Sub ImportDirectionComboBoxEdit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The status combo's index is passed through and later cast to eImportStatusCFD, so the
        ' combo items must follow that enum's order.
        Me.InitData(DirectCast(Me.SelectImportEstatusComboBoxEdit, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex)
        ' Index 0 disables bulk validation; any other status enables it.
        If DirectCast(Me.SelectImportEstatusComboBoxEdit, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0 Then
            DirectCast(Me.ValidateAllFilesBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = False
        Else
            DirectCast(Me.ValidateAllFilesBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = True
        End If
    End Sub

    Private Sub xFEC610015_PrintPreviewEvent(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Adjuntar.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        ' No wait cursor is set here, but Finally still restores the default cursor.
        Try
            Me.ValidateFileControl.PrintRowValidation()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.SetProgramMessage(String.Empty)
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    Private Sub RefreshActions()
        ' Each of these buttons is enabled only while the grid shows at least one data row; the
        ' two send buttons may be narrowed again below.
        DirectCast(Me.ViewProcessMessageBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        DirectCast(Me.SendResultsProviderBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        DirectCast(Me.SendFilesToAdministratorBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        DirectCast(Me.PrinPreviewButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        DirectCast(Me.ReportsPrintBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        DirectCast(Me.PrinPreviewButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.ValidateFileControl.ValidateFilesGridView.DataRowCount > 0)
        If mImport IsNot Nothing AndAlso mImport.ImportCFDXMLTable IsNot Nothing Then
            Dim foundSendResults() As DataRow
            ' Supplier results are enabled only if some current row has Estatus 3 or more, e.g.
            ' statuses 1, 2 and 5 give one match and enable the button.
            foundSendResults = mImport.ImportCFDXMLTable.Select("Estatus >= 3", String.Empty, DataViewRowState.CurrentRows)
            DirectCast(Me.SendResultsProviderBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (foundSendResults IsNot Nothing) AndAlso foundSendResults.Length > 0

            'Reenviar
            Dim foundReSendResults() As DataRow
            ' Resending needs Receive direction plus at least one row with Estatus exactly 18 or
            ' 19.
            foundReSendResults = mImport.ImportCFDXMLTable.Select("Estatus=18 OR Estatus =19", String.Empty, DataViewRowState.CurrentRows)
            DirectCast(Me.SendFilesToAdministratorBarButtonItem, DevExpress.XtraBars.BarItem).Enabled = (Me.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Receive) AndAlso (foundReSendResults IsNot Nothing) AndAlso foundReSendResults.Length > 0
        End If

        ' RowCount is checked here rather than DataRowCount, so the reset happens only when the
        ' view shows no rows at all.
        If Me.ValidateFileControl.ValidateFilesGridView.RowCount = 0 Then
            mFirstSignalWasSent = False
        End If
    End Sub

    Private Sub SendResultsToSuppliers(ByVal Interactive As Boolean)
        Dim foundSendResults() As DataRow
        Dim SendAllFiles As Boolean

        Try
            Me.SetProgramMessage("Enviando resultados ...")
            ' Only the count of matches matters; the rows found are not passed on.
            foundSendResults = mImport.ImportCFDXMLTable.Select("Estatus >= 3", String.Empty, DataViewRowState.CurrentRows)
            SendAllFiles = False
            If (foundSendResults Is Nothing OrElse foundSendResults.Length <= 0) Then
                ' In web-service mode no prompt appears, so with no qualifying rows nothing is
                ' sent.
                If Not mServicioWeb AndAlso MessageBox.Show("No se encontraron facturas definitivamente validadas o rechazadas, desea enviar todos los archivos con estatus menores a 3 ?", String.Format("Enviar resultados a proveedores"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SendAllFiles = True
                End If
            End If
            'si hay archivos a procesar
            If (foundSendResults IsNot Nothing AndAlso foundSendResults.Length > 0) OrElse SendAllFiles Then
                Dim cantidadArchivos As Integer
                ' The whole import table is handed over whether SendAllFiles was chosen or rows
                ' matched; the return value is the count of results sent.
                cantidadArchivos = mImportResults.SendResultsToSuppliers(mImport.ImportCFDXMLTable)
                ' Re-reads the bound table so status changes made by the send show in the grid.
                Me.ValidateFileControl.ValidatedFilesGridControl.RefreshDataSource()
                ' Non-interactive calls get no summary; errors are still reported by the Catch
                ' unless mServicioWeb is set.
                If Interactive Then
                    If cantidadArchivos > 0 Then
                        If Not mServicioWeb Then MessageBox.Show(String.Format("Enviados {0} resultados a proveedores.", cantidadArchivos), "Enviar resultados a proveedores", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Not mServicioWeb Then MessageBox.Show("No se pudo enviar resultado alguno a proveedores.")
                    End If
                End If
            End If
        Catch ex As Exception
            ' In web-service mode the exception is swallowed with no trace.
            If Not mServicioWeb Then MessageBox.Show(String.Format("Error al enviar resultados. {0}", ex.Message))
        End Try
    End Sub

    Private Sub ReSendFilesToAdministrator(ByVal Interactive As Boolean)
        Dim foundSendResults() As DataRow
        Dim SendAllFiles As Boolean

        Try
            Me.SetProgramMessage("Enviando archivos a Admnistrador ...")
            ' Same status test as the supplier send, not the 18/19 test that RefreshActions uses
            ' to enable the button.
            foundSendResults = mImport.ImportCFDXMLTable.Select("Estatus >= 3", String.Empty, DataViewRowState.CurrentRows)
            SendAllFiles = False
            If (foundSendResults Is Nothing OrElse foundSendResults.Length <= 0) Then
                If Not mServicioWeb AndAlso MessageBox.Show("No se encontraron facturas definitivamente validadas o rechazadas, desea enviar todos los archivos con estatus menores a 3 ?", String.Format("Enviar resultados a proveedores"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    SendAllFiles = True
                End If
            End If
            'si hay archivos a procesar
            If (foundSendResults IsNot Nothing AndAlso foundSendResults.Length > 0) OrElse SendAllFiles Then
                Dim cantidadArchivos As Integer
                ' Only the configured results address and False are passed; the rows found above
                ' are not.
                cantidadArchivos = mImport.SendResultsToAdmin(gInterfaseBetaConfig.EmailForResults, False)
                Me.ValidateFileControl.ValidatedFilesGridControl.RefreshDataSource()
                If Interactive Then
                    If cantidadArchivos > 0 Then
                        If Not mServicioWeb Then MessageBox.Show(String.Format("Enviados {0} resultados a proveedores.", cantidadArchivos), "Enviar resultados a proveedores", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Not mServicioWeb Then MessageBox.Show("No se pudo enviar resultado alguno a proveedores.")
                    End If
                End If
            End If
        Catch ex As Exception
            If Not mServicioWeb Then
                MessageBox.Show(String.Format("Error al enviar archivos a Administrador. {0}", ex.Message))
            Else
                ' In web-service mode the failure goes to the Windows event log instead of a
                ' dialog.
                CLS_EventLog.WriteToEventLog(String.Format("Error al enviar resultados. {0}", ex.Message), "Enviar archivos a Administrador de Operaciones BEL", EventLogEntryType.Error, "Facturación Electrónica BEL")
            End If
        End Try
    End Sub

    Public Sub RelocateProgressControl()
        Dim CenterControl As System.Drawing.Point
        ' The guard keeps the computed location from going negative, since the offset is 30 on
        ' each axis.
        If Me.Width > 60 AndAlso Me.Height > 60 Then
            ' Division gives a Double that is converted to Integer; e.g. an 800×600 form puts the
            ' bar at (370, 270).
            CenterControl = New System.Drawing.Point((Me.Width / 2) - 30, (Me.Height / 2) - 30)
            DirectCast(Me.ProgressProcessControl, DevExpress.XtraEditors.ProgressBarControl).Location = CenterControl
        End If
    End Sub

    ''' <summary>
    ''' Id is the selected status index and becomes the eImportStatusCFD filter for the new import
    ''' session.
    ''' </summary>
    Public Sub InitData(ByVal Id As Integer)

        Dim types() As String
        Try
            ' Runs before mImport is replaced, so the button states reflect the previous session
            ' or, on first call, just the grid row count.
            RefreshActions()
            types = CLS_ComprobanteInfo.DirectionNames
            CType(Me.ImportDirectionComboBoxEdit, DevExpress.XtraEditors.ComboBoxEdit).Properties.Items.Clear()
            For Each Thetype As String In types
                CType(Me.ImportDirectionComboBoxEdit, DevExpress.XtraEditors.ComboBoxEdit).Properties.Items.Add(Thetype)
            Next
            ' The direction enum value is used as an index into the names just added, so their
            ' order has to match.
            CType(Me.ImportDirectionComboBoxEdit, DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = Me.CFDDirection
            Me.SetProgramMessage("Cargando configuración general ...")
            ' General configuration is loaded once and then reused from the shared gGeneralConfig.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If
            DirectCast(Me.SelectImportDirectoryButtonEdit, DevExpress.XtraEditors.TextEdit).Text = gGeneralConfig.ImportedDirectory

            Me.SetProgramMessage("Creando fuente de datos para importar CFD ...")
            ' The directory passed in is the configured ImportedDirectory written just above, not
            ' a path picked earlier.
            mImport = New CLS_ImportCFDBAL(Me.CFDDirection, DirectCast(Me.SelectImportDirectoryButtonEdit, DevExpress.XtraEditors.TextEdit).Text, CType(Id, eImportStatusCFD))

            ImportCFDTable = mImport.ImportCFDXMLTable
            ' Publishes the same session and table through several shared members so other code
            ' works on this instance.
            ImportSession = mImport : importCfdBal = mImport : ImportTable = ImportCFDTable : ImportCFDXMLTable = ImportCFDTable : CFDImportDirection = Me.CFDDirection
            Me.ValidateFileControl.ValidatedFilesGridControl.DataSource = ImportCFDTable
            ' Uses Path when it is non-empty, otherwise ImportInputDirectory, and loads files only
            ' if that directory exists; IIf evaluates both branches each time.
            If IO.Directory.Exists(IIf(Path <> String.Empty, Path, gGeneralConfig.ImportInputDirectory)) Then mImport.LoadFilesFromDirectory(IIf(Path <> String.Empty, Path, gGeneralConfig.ImportInputDirectory))

            ' Binds the progress bar's maximum, value and text to the Max, Value and Text columns
            ' of the session's progress table so it tracks loading.
            Me.ProgressProcessControl.DataBindings.Add("Maximum", mImport.ProgressTable, "Max")
            Me.ProgressProcessControl.DataBindings.Add("EditValue", mImport.ProgressTable, "Value")
            Me.ProgressProcessControl.DataBindings.Add("Text", mImport.ProgressTable, "Text")

            ' Leaving here still runs Finally, so on success the progress bar is hidden and events
            ' are re-enabled.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al consultar las facturas a validar: {0}", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            ' InitData never clears the flag itself, yet it sets it True on every exit, which
            ' re-arms the guarded handlers once initialization ends.
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            Me.ProgressProcessControl.Visible = False
        End Try
    End Sub
#End Region

End Class
