' Windows form that gathers XML invoice files into an import table, validates them, saves the
' valid ones, emails results and closes the work session. InitData builds a CLS_ImportCFDBAL for
' the chosen direction and status; its ImportCFDXMLTable is the same DataTable held in
' m_ImportTable and bound to the grid, so every handler reads and edits that one table. The
' expected order is load files, Validate, SaveValidationResults, send results, then close the
' session. With AutoProcess, the Load handler can run that whole chain through
' m_buttonShowValidationResults. Each ribbon handler uses bEnableEvents as a reentrancy guard,
' clearing it on entry and setting it back in Finally.
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns

''' <summary>
''' Most actions depend on InitData having run, because m_ImportCFDBAL and m_ImportTable are only
''' assigned there; the Load handler makes that first call.
''' </summary>
Public Class xCUS010010
    Inherits eBookGeneralRibbonForm

#Region "+ + CAMPOS PRIVADOS + +"
    ''' <summary>
    ''' Created in RefreshSimpleButton_Click for statuses other than index 0, handed to
    ''' DeleteInvalidSelection, and cleared at the end of every delete.
    ''' </summary>
    Private m_CheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Replaced by a new instance on every InitData call; its ImportCFDXMLTable, ProgressTable and
    ''' session methods are what most handlers work on.
    ''' </summary>
    Private m_ImportCFDBAL As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL
    ''' <summary>
    ''' Created once in the Load handler; it is used only to delete checked rows and to send
    ''' supplier emails.
    ''' </summary>
    Private m_ImportCFD As CLS_ImportCFD
    ''' <summary>
    ''' The same DataTable object as m_ImportCFDBAL.ImportCFDXMLTable and the grid's data source, so
    ''' rows added here show up in the grid and in the BAL.
    ''' </summary>
    Private m_ImportTable As DataTable

    ''' <summary>
    ''' Becomes True only after SaveAndFinishSesion succeeds, and returns to False when the grid is
    ''' empty; while True, FormClosing does not try to close the session again.
    ''' </summary>
    Private m_SessionClosed As Boolean
    ''' <summary>
    ''' When True, Validate copies each valid XML, and its PDF when present, into an FTP subfolder
    ''' named after RfcProveedor.
    ''' </summary>
    Public ActivarFTP As Boolean = False

#End Region

#Region "+ + CONSTRUCTOR + +"
    Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "+ + PROPIEDADES PUBLICAS + +"
    ''' <summary>
    ''' Passed to the BAL constructor, used as the direction combo index, and it selects the import
    ''' branch in SaveValidationResults and gates the Send button.
    ''' </summary>
    Public Property CFDDirection As CLS_ComprobanteInfo.eCFDDirection

    Public Property CFDImportStatus As eImportStatusCFD
    ''' <summary>
    ''' Suppresses most confirmation and information messages and lets the Load handler start the
    ''' automatic pipeline.
    ''' </summary>
    Public Property AutoProcess As Boolean = False
#End Region

#Region "+ + EVENTOS + +"
    ''' <summary>
    ''' Runs the close-session action before the form closes whenever the session is still open and
    ''' the grid shows rows. Only one path stops the close: unsaved table changes, AutoProcess off,
    ''' and the user answering No. With AutoProcess on, or with no pending changes, the session is
    ''' closed silently through m_buttonCloseForm.
    ''' </summary>
    Private Sub CFDValidator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If m_SessionClosed = False Then
            If ImportCFDGrid.ValidateFilesGridView.RowCount > 0 Then
                Dim xCambios As DataTable
                ' GetChanges returns Nothing when the table has no added, modified or deleted
                ' rows, which is why both the Nothing and zero-count cases below close the session
                ' without asking.
                xCambios = CType(ImportCFDGrid.ValidatedFilesGridControl.DataSource, DataTable).GetChanges

                If Not xCambios Is Nothing Then
                    If xCambios.Rows.Count > 0 Then
                        If AutoProcess = False Then
                            If MessageBox.Show(String.Format("Desea continuar sin guardar los cambios realizados? Se ejecutará la opción '{0}'.", m_buttonCloseForm.Caption), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                e.Cancel = True
                                Exit Sub
                            Else
                                m_buttonCloseForm.PerformClick()
                            End If
                        Else
                            m_buttonCloseForm.PerformClick()
                        End If
                    Else
                        m_buttonCloseForm.PerformClick()
                    End If
                Else
                    m_buttonCloseForm.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' bStart makes this setup run once. It creates the helper objects, loads the interface
    ''' configuration, fills the status combo and loads the first batch through InitData, then
    ''' optionally starts the automatic pipeline.
    ''' </summary>
    Private Sub CFDValidator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Name
                Try
                    m_ImportCFD = New CLS_ImportCFD
                    ' gInterfaseBetaConfig supplies AutoStart, CloseWhenFinish and
                    ' EmailForResults; it may come back as Nothing, which the AutoProcess branch
                    ' checks.
                    gInterfaseBetaConfig = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfaseBetaConfigBAL().LoadConfiguration
                    ' The combo lists the enum names in declaration order, so position 0 is the
                    ' first status. Validate later casts SelectedIndex back to a status enum, and
                    ' the delete handler compares EditValue with a name, so both rely on this
                    ' fill.
                    For Each vItem As String In [Enum].GetNames(GetType(eImportStatusCFD))
                        ImportStatusComboBoxEdit.Properties.Items.Add(vItem)
                    Next
                    ImportStatusComboBoxEdit.SelectedIndex = 0

                    ' Id 0 loads the batch for the first status name listed in the combo.
                    InitData(ImportStatusComboBoxEdit.SelectedIndex)
                    If AutoProcess Then
                        If (Not gInterfaseBetaConfig Is Nothing) Then
                            If gInterfaseBetaConfig.AutoStart Then
                                ' This click only gets through because InitData's Finally already
                                ' set bEnableEvents back to True; without that, the clicked
                                ' handler's guard check would skip the whole pipeline.
                                m_buttonShowValidationResults.PerformClick()
                            End If
                        Else
                            ' Without configuration, the automatic run cannot read AutoStart,
                            ' CloseWhenFinish or EmailForResults, so it shows a message even in
                            ' AutoProcess mode and closes the form.
                            MessageBox.Show("No existe configuración de parámetros, no es posible continuar con el proceso automático." & vbCrLf & "Verifique, por favor.", "Valores Incongruentes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Me.Close()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("Se genero el siguiente error: {0}", ex.Message))
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one row for each chosen file that still exists, filling SourceFileName, the optional
    ''' FileName and TextFile. Unlike LoadFilesFromDirectory, it does not look up SourceFileName
    ''' first, so picking a file that is already in the table adds a second row for it.
    ''' </summary>
    Private Sub g_buttonImportCFDs_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonImportInputFiles.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                SetProgramMessage("Cargando archivos seleccionados en el proceso de importación")
                Dim xSelectedFiles() As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Seleccionar Archivos", "Archivos XML (*.xml)|*.xml", "xml", True)
                For Each vItem As String In xSelectedFiles
                    If Not String.IsNullOrEmpty(vItem) Then
                        Dim xNewRow As DataRow
                        Dim xFileInfo As New System.IO.FileInfo(vItem)
                        If xFileInfo.Exists Then
                            xNewRow = m_ImportTable.NewRow
                            xNewRow.Item("SourceFileName") = vItem

                            ' FileName is written only if the table schema has that column, so
                            ' tables built without it still accept new rows.
                            If m_ImportTable.Columns.Contains("FileName") Then
                                xNewRow.Item("FileName") = xFileInfo.Name
                            End If

                            ' TextFile stores what ReadTextFile returns for the path; Validate
                            ' later copies this column into the one-row table sent to the web
                            ' service.
                            xNewRow.Item("TextFile") = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL.ReadTextFile(vItem, Nothing)
                            m_ImportTable.Rows.Add(xNewRow)
                        End If
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and merges its XML files into the current table through
    ''' LoadFilesFromDirectory; an empty selection does nothing.
    ''' </summary>
    Private Sub m_buttonOpenFilesDirectory_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonOpenFilesDirectory.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                Dim xSelectedFolder As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath
                SetProgramMessage("Cargando archivos de la carpeta seleccionada")
                If Not String.IsNullOrEmpty(xSelectedFolder) Then
                    ' LoadFilesFromDirectory throws a wrapped exception when the folder no longer
                    ' exists or its files cannot be read; the Catch below shows that message.
                    LoadFilesFromDirectory(xSelectedFolder)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Automatic pipeline: validates all rows, imports them with ImportCFDs_MultiRFC, sends results
    ''' to suppliers and the administrator without count confirmations, and closes the session. When
    ''' the BAL table is missing or empty, only the optional form close below runs.
    ''' </summary>
    Private Sub m_buttonShowValidationResults_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonShowValidationResults.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                If (Not m_ImportCFDBAL Is Nothing) AndAlso (Not m_ImportCFDBAL.ImportCFDXMLTable Is Nothing) AndAlso (m_ImportCFDBAL.ImportCFDXMLTable.Rows.Count > 0) Then
                    SetProgramMessage("Validando archivos del proceso automático ...")
                    ' Calls the form's own Validate Sub defined below, which validates every row
                    ' either locally or through the web service.
                    Validate()
                    SetProgramMessage("Mostrando Resultados de la Validación ...")
                    m_ImportCFDBAL.ImportCFDs_MultiRFC()

                    SetProgramMessage("Enviando Resultados a Proveedores ...")
                    SendResults2Suplier(False)
                    SetProgramMessage("Enviando Resultados a Administrador ...")
                    SendResults2Admin(False)
                    ' The close handler checks bEnableEvents itself, so the flag is raised just
                    ' for this PerformClick and lowered again afterwards, matching the state this
                    ' handler keeps until its Finally.
                    bEnableEvents = True
                    m_buttonCloseForm.PerformClick()
                    bEnableEvents = False
                End If
                ' Runs even when there was nothing to process. Closing here reaches FormClosing;
                ' if the session close succeeded, m_SessionClosed is True and no second close is
                ' attempted.
                If (Not gInterfaseBetaConfig Is Nothing) Then
                    If gInterfaseBetaConfig.CloseWhenFinish Then
                        Me.Close()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error al mostrar resultados: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Validates the rows in m_ImportTable, then recomputes the button states from the row flags,
    ''' which validation may have changed.
    ''' </summary>
    Private Sub m_buttonValidateCFDs_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonValidateCFDs.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                If (Not m_ImportTable Is Nothing) AndAlso (m_ImportTable.Rows.Count > 0) Then
                    ' Centers the progress control before showing it; InitData bound it to the
                    ' BAL's ProgressTable, so it tracks the progress values the BAL writes there.
                    RelocateProgressControl()
                    m_ProgressControl.Visible = True
                    SetProgramMessage("Validando los Archivos seleccionados...")
                    Validate()
                    ClearButtonsStatusValidation()
                    If Not AutoProcess Then MessageBox.Show("Proceso de validación finalizado con éxito", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Not AutoProcess Then
                    MessageBox.Show("No existe información de archivos a validar")
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error al validar factura:" & vbCrLf & "{0}", ex.Message, "ERP Minetra", ex.StackTrace))
            Finally
                m_ProgressControl.Visible = False
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the rows through SaveValidationResults and refreshes the grid so that the statuses
    ''' written into the rows become visible.
    ''' </summary>
    Private Sub m_buttonSaveValidationStatus_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonSaveValidationStatus.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                If (Not m_ImportTable Is Nothing) AndAlso (m_ImportTable.Rows.Count > 0) Then
                    RelocateProgressControl()
                    m_ProgressControl.Visible = True
                    SetProgramMessage("Guardando Resultados de Validación ...")
                    SaveValidationResults()
                    ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                    If Not AutoProcess Then MessageBox.Show("Proceso de guardado de resultados de validación finalizado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Not AutoProcess Then
                    MessageBox.Show("No existe información de archivos a validar")
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error al guardar resultados de validacion: {0}", ex.Message))
            Finally
                ' SaveValidationResults opens the wait form and closes it only after its loop
                ' ends; when it throws midway, the wait form is closed here instead.
                If m_SplashScreenManager.IsSplashFormVisible Then m_SplashScreenManager.CloseWaitForm()
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Manual send: suppliers first with a count message, then the administrator without one. Each
    ''' send method catches its own errors, so a supplier failure does not stop the administrator
    ''' send.
    ''' </summary>
    Private Sub m_buttonSendResults_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonSendResults.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                SendResults2Suplier(True)
                SendResults2Admin(False)
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error al enviar resultados: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Ends the work session through SaveAndFinishSesion. m_SessionClosed is set only after that
    ''' call succeeds, so if it throws, FormClosing will attempt the close again when the form is
    ''' closed.
    ''' </summary>
    Private Sub m_buttonCloseForm_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonCloseForm.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                SetProgramMessage("Terminando la sesión de trabajo ...")
                m_ImportCFDBAL.SaveAndFinishSesion()
                m_SessionClosed = True
                If Not AutoProcess Then MessageBox.Show("Se termino la sesión de trabajo con éxito", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error al cerrar sesión: {0}" & vbCrLf & "{1}" & vbCrLf & "{2}", ex.Message, "ERP Minetra", ex.StackTrace))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Deletes checked rows only while the status combo shows the Rechazado name; for any other
    ''' status nothing is deleted, but the batch is still reloaded.
    ''' </summary>
    Private Sub m_buttonDeleteInvalidCFDs_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonDeleteInvalidCFDs.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                SetProgramMessage("Eliminando Archivos Inválidos ...")
                If Not m_ImportTable Is Nothing Then
                    If m_ImportTable.Rows.Count > 0 Then
                        If ImportStatusComboBoxEdit.EditValue = eImportStatusCFD.Rechazado.ToString Then
                            ' The count returned by DeleteInvalidSelection decides which message
                            ' appears; zero is reported as no invalid files being selected.
                            If m_ImportCFD.DeleteInvalidSelection(m_ImportTable, m_CheckMarksSelection, m_ProgressControl) > 0 Then
                                If AutoProcess = False Then MessageBox.Show("Proceso de eliminación de Archivos Inválidos finalizado con éxito", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ElseIf AutoProcess = False Then
                                MessageBox.Show("No existen archivos Inválidos Seleccionados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If

                ' Reloading replaces the BAL and its table, so the grid shows the data as it
                ' stands after the deletion. InitData also restores bEnableEvents before this
                ' handler's Finally does.
                InitData(ImportStatusComboBoxEdit.SelectedIndex)
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente errror al eliminar archivos Inválidos" & vbCrLf & "{0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' Clearing the check marks last means a later delete starts from an empty
                ' selection, even when this run failed.
                m_CheckMarksSelection.ClearSelection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Evento para vista preliminar de la lista 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub m_buttonPrintList_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles m_buttonPrintList.ItemClick
        ' Opens the DevExpress print preview of the validated-files grid.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                ImportCFDGrid.ValidatedFilesGridControl.ShowPrintPreview()
            Catch ex As Exception
                MessageBox.Show(String.Format("Se generó el siguiente error al mostrar la vista preliminar: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Evento que permite seleccionar la carpeta de archivos importados
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub guardata_ButtonPressed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ImportedDirectoryButtonEdit.ButtonClick
        ' The chosen path is shown in the editor and later passed to the BAL constructor and to
        ' the web-service calls, but InitData overwrites it with gGeneralConfig.ImportedDirectory
        ' on every reload.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Try
                ImportedDirectoryButtonEdit.Text = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath
            Catch ex As Exception
                MessageBox.Show(String.Format("Se genero el siguiente error: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Keeps the progress control centered after the user resizes the form.
    ''' </summary>
    Private Sub CFDValidator_ResizeEnd(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd
        RelocateProgressControl()
    End Sub


    ''' <summary>
    ''' Reloads the batch for the selected status. Index 0 disables deletion and removes the
    ''' Invalido column. Other statuses enable deletion and create a new check-mark selection for
    ''' the grid, but only when no Invalido column exists yet, so repeated refreshes with that
    ''' column present keep the current selection object.
    ''' </summary>
    Private Sub RefreshSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshSimpleButton.Click
        InitData(ImportStatusComboBoxEdit.SelectedIndex)
        If ImportStatusComboBoxEdit.SelectedIndex = 0 Then
            m_buttonDeleteInvalidCFDs.Enabled = False
            Dim xCol As New GridColumn
            xCol = ImportCFDGrid.ValidateFilesGridView.Columns.ColumnByFieldName("Invalido")
            If ImportCFDGrid.ValidateFilesGridView.Columns.Contains(xCol) Then
                ImportCFDGrid.ValidateFilesGridView.Columns.Remove(xCol)
            End If
        Else
            m_buttonDeleteInvalidCFDs.Enabled = True
            Dim xCol As New GridColumn
            xCol = ImportCFDGrid.ValidateFilesGridView.Columns.ColumnByFieldName("Invalido")

            If Not ImportCFDGrid.ValidateFilesGridView.Columns.Contains(xCol) Then
                m_CheckMarksSelection = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(ImportCFDGrid.ValidateFilesGridView)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the grid control's row-validation report. Unlike the other handlers it does not set a
    ''' wait cursor, though its Finally still resets the cursor.
    ''' </summary>
    Private Sub m_buttonPrintInputList_ItemClick(sender As Object, e As ItemClickEventArgs) Handles m_buttonPrintInputList.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                ImportCFDGrid.PrintRowValidation()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub
#End Region

#Region "+ + METODOS PRIVADOS + +"
    ''' <summary>
    ''' Any change of the grid's data source recomputes which ribbon buttons are usable.
    ''' </summary>
    Private Sub g_ValidationControlGrid_DataSourceChanged(sender As Object, e As EventArgs) Handles ImportCFDGrid.DataSourceChanged
        ClearButtonsStatusValidation()
    End Sub

    ''' <summary>
    ''' Five buttons start out enabled exactly when the grid has data rows. When the BAL table
    ''' exists, Save is then overridden to need at least one row with CFDsInfo = True, and Send to
    ''' need direction Recibidos plus a row with CFDsCancelados = True. Example: with 8 rows,
    ''' direction Emitidos and no CFDsInfo rows, Validate, Print and Close stay enabled, while Save
    ''' and Send are disabled.
    ''' </summary>
    Private Sub ClearButtonsStatusValidation()
        m_buttonValidateCFDs.Enabled = (ImportCFDGrid.ValidateFilesGridView.DataRowCount > 0)
        m_buttonSaveValidationStatus.Enabled = (ImportCFDGrid.ValidateFilesGridView.DataRowCount > 0)
        m_buttonSendResults.Enabled = (ImportCFDGrid.ValidateFilesGridView.DataRowCount > 0)
        m_buttonPrintList.Enabled = (ImportCFDGrid.ValidateFilesGridView.DataRowCount > 0)
        m_buttonCloseForm.Enabled = (ImportCFDGrid.ValidateFilesGridView.DataRowCount > 0)
        If Not m_ImportCFDBAL Is Nothing AndAlso Not m_ImportCFDBAL.ImportCFDXMLTable Is Nothing Then
            ' CurrentRows leaves out deleted rows, so removed files no longer count toward
            ' enabling Save or Send.
            Dim vCFDsInfoRows As System.Data.DataRow() = m_ImportCFDBAL.ImportCFDXMLTable.Select("CFDsInfo = True", String.Empty, DataViewRowState.CurrentRows)
            m_buttonSaveValidationStatus.Enabled = If((Not vCFDsInfoRows Is Nothing AndAlso vCFDsInfoRows.Length > 0), True, False)

            Dim vCFDsCanceladosRows As System.Data.DataRow() = m_ImportCFDBAL.ImportCFDXMLTable.Select("CFDsCancelados = True", String.Empty, DataViewRowState.CurrentRows)
            m_buttonSendResults.Enabled = If((CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidos) AndAlso (Not vCFDsCanceladosRows Is Nothing AndAlso vCFDsCanceladosRows.Length > 0), True, False)
        End If
        ' An empty grid marks the session as not closed again, so a batch loaded later gets the
        ' close handling in FormClosing.
        If ImportCFDGrid.ValidateFilesGridView.RowCount = 0 Then
            m_SessionClosed = False
        End If
    End Sub

    ''' <summary>
    ''' Sends supplier emails for the current table. Rows with SendEmail = True allow sending at
    ''' once. With none marked, an interactive user may still choose to send, while AutoProcess
    ''' skips sending. ConfirmSend controls whether the sent count is reported. Errors are shown
    ''' interactively and swallowed in AutoProcess mode.
    ''' </summary>
    Private Sub SendResults2Suplier(ConfirmSend As Boolean)
        Try
            SetProgramMessage("Enviando Resultados de Validación a Proveedores ...")

            ' Se llena con todos los archivos marcados para envio a proveedores
            Dim xSendToSupplier As System.Data.DataRow() = m_ImportCFDBAL.ImportCFDXMLTable.Select("SendEmail = True", String.Empty, DataViewRowState.CurrentRows)
            Dim vSend2Supplier As Boolean = False

            If (Not xSendToSupplier Is Nothing) AndAlso (xSendToSupplier.Length > 0) Then
                vSend2Supplier = True
            ElseIf AutoProcess = False AndAlso (MessageBox.Show("No se ha marcado ningún archivo para ser enviado a los proveedores, ¿Desea continuar con el envio?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                vSend2Supplier = True
            End If

            ' With a non-empty marked set, vSend2Supplier is already True, so this test has the
            ' same outcome as vSend2Supplier alone.
            If (Not xSendToSupplier Is Nothing AndAlso xSendToSupplier.Length > 0) OrElse (vSend2Supplier) Then
                ' The whole ImportCFDXMLTable goes to SendResultsToSuppliers, not only the marked
                ' rows; the SendEmail selection only decides whether sending happens. The return
                ' value is used as the number of emails sent.
                Dim vSentEmails As Integer = m_ImportCFD.SendResultsToSuppliers(m_ImportCFDBAL.ImportCFDXMLTable)
                ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()

                If ConfirmSend Then
                    If vSentEmails > 0 Then
                        If AutoProcess = False Then MessageBox.Show(String.Format("Se enviaron {0} correos electrónicos a proveedores", vSentEmails), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If AutoProcess = False Then MessageBox.Show("No existen proveedores a los que se les les pueda enviar el correo electrónico con el resultado de la validación")
                    End If
                End If
            End If

        Catch ex As Exception
            If AutoProcess = False Then MessageBox.Show(String.Format("Ocurrió un error al enviar los resultados: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same gating as SendResults2Suplier, but the mail goes through the BAL to
    ''' gInterfaseBetaConfig.EmailForResults. In AutoProcess mode, failures are written to the
    ''' Windows event log instead of a message box, so an unattended run still records them.
    ''' </summary>
    Private Sub SendResults2Admin(ConfirmSend As Boolean)
        Try
            SetProgramMessage("Enviando Resultados de Validación a Administrador ...")

            ' Se llena con todos los archivos marcados para envio
            Dim xSendToAdmin As System.Data.DataRow() = m_ImportCFDBAL.ImportCFDXMLTable.Select("SendEmail = True", String.Empty, DataViewRowState.CurrentRows)
            Dim vSend2Admin As Boolean = False

            If (Not xSendToAdmin Is Nothing) AndAlso (xSendToAdmin.Length > 0) Then
                vSend2Admin = True
            ElseIf AutoProcess = False AndAlso (MessageBox.Show("No se ha marcado ningún archivo para ser enviado a los proveedores, ¿Desea continuar con el envio?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                vSend2Admin = True
            End If

            If (Not xSendToAdmin Is Nothing AndAlso xSendToAdmin.Length > 0) OrElse (vSend2Admin) Then
                ' gInterfaseBetaConfig is loaded in the Load handler and may be Nothing; in that
                ' case this line throws, and the Catch reports or logs the error.
                Dim vSentEmails As Integer = m_ImportCFDBAL.SendResultsToAdmin(gInterfaseBetaConfig.EmailForResults, False)
                ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()

                If ConfirmSend Then
                    If vSentEmails > 0 Then
                        If AutoProcess = False Then MessageBox.Show(String.Format("Se enviaron {0} correos electrónicos a proveedores", vSentEmails), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If AutoProcess = False Then MessageBox.Show("No existen proveedores a los que se les les pueda enviar el correo electrónico con el resultado de la validación")
                    End If
                End If
            End If

        Catch ex As Exception
            If AutoProcess = False Then
                MessageBox.Show(String.Format("Ocurrió un error al enviar los resultados al Administrador: {0}", ex.Message))
            Else
                LORVAVEX.PROCNASA.BusinessLayer.CLS_EventLog.WriteToEventLog(String.Format("Se genero el siguiente error al enviar el correo electrónico de Resultados de Relaciones de Entidades a Administrador." & vbCrLf & " Detalle Error: {0}" & vbCrLf, ex.Message), "eFacturasWinForms", EventLogEntryType.Error, "RelationsResult")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Places the progress control 30 pixels up and left of the form's center. Example: a 900x640
    ''' form gives (420, 290). A form 60 pixels or smaller in either dimension leaves the location
    ''' unchanged, which avoids negative coordinates.
    ''' </summary>
    Public Sub RelocateProgressControl()
        If Me.Width > 60 AndAlso Me.Height > 60 Then
            Dim xNewLocation As Point = New Point(CInt(Me.Width / 2 - 30), CInt(Me.Height / 2 - 30))
            m_ProgressControl.Location = xNewLocation
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole working state for status index Id: direction combo, configuration, a new
    ''' BAL and table bound to the grid, files from the input folder, and progress bindings. Its
    ''' Finally always sets bEnableEvents to True and hides the progress control, even when it is
    ''' called from inside a guarded handler.
    ''' </summary>
    Public Sub InitData(ByVal Id As Integer)
        Try
            ClearButtonsStatusValidation()
            Dim vImportStatus As String() = CLS_ComprobanteInfo.DirectionNames
            ImportDirectionComboBoxEdit.Properties.Items.Clear()
            For Each vStatus As String In vImportStatus
                ImportDirectionComboBoxEdit.Properties.Items.Add(vStatus)
            Next
            ' SelectedIndex is set from CInt(CFDDirection), so the order of DirectionNames has to
            ' match the enum's numeric values.
            ImportDirectionComboBoxEdit.SelectedIndex = CInt(CFDDirection)

            SetProgramMessage("Inicializando la lista que se utiliza para el proceso de validación ...")

            ' gGeneralConfig is loaded lazily and then kept; Validate and SaveValidationResults
            ' apply the same check.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
            End If

            ' Any folder picked earlier with the button editor is replaced here by the configured
            ' imported folder.
            ImportedDirectoryButtonEdit.Text = gGeneralConfig.ImportedDirectory
            SetProgramMessage("Se cargan los archivos importados y validados en el lote seleccionado")
            ' A new BAL replaces the previous one, so the old table, together with any unsaved
            ' edits, is no longer bound to the grid.
            m_ImportCFDBAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL(CFDDirection, ImportedDirectoryButtonEdit.Text, Id)
            m_ImportTable = m_ImportCFDBAL.ImportCFDXMLTable
            ImportCFDGrid.ValidatedFilesGridControl.DataSource = m_ImportTable

            ' Si existe la carpeta de entrada se cargan sus archivos
            If System.IO.Directory.Exists(gGeneralConfig.ImportInputDirectory) Then m_ImportCFDBAL.LoadFilesFromDirectory(gGeneralConfig.ImportInputDirectory)

            ' Se enlaza la barra de progreso con la tabla de progreso del proceso de validación de archivos
            m_ProgressControl.DataBindings.Clear()
            ' The bindings are cleared first because InitData runs on every refresh and delete,
            ' and binding the same control property a second time would fail.
            m_ProgressControl.DataBindings.Add("ActualProgress", m_ImportCFDBAL.ProgressTable, "ActualValue")
            m_ProgressControl.DataBindings.Add("MaxProgress", m_ImportCFDBAL.ProgressTable, "MaximumValue")
            m_ProgressControl.DataBindings.Add("ProcessDescription", m_ImportCFDBAL.ProgressTable, "ProcessDescription")
        Catch ex As Exception
            MessageBox.Show(String.Format("Se genero el siguiente error al limpiar datos: {0}", ex.Message))
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            m_ProgressControl.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' If ValidateXMLforWebService is False, the BAL validates the whole table locally. Otherwise
    ''' each visible grid row is sent on its own to the web-service proxy, its result is written
    ''' back, PDF presence is checked and, with ActivarFTP, valid files are copied. A pass tied to
    ''' one license serial then checks client names. With the web-service option and an empty grid,
    ''' nothing happens.
    ''' </summary>
    Public Sub Validate()
        If gGeneralConfig Is Nothing Then
            gGeneralConfig = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
        End If
        If gGeneralConfig.ValidateXMLforWebService = False Then
            m_ImportCFDBAL.ValidarSoloEnSAT = gGeneralConfig.ValidarSoloEnSAT
            m_ImportCFDBAL.ValidateSATRequirements()

        ElseIf ImportCFDGrid.ValidateFilesGridView.RowCount > 0 Then
            ' Validación desde un servicio web
            Dim xImportProxy As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_FacturakServiceProxy = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_FacturakServiceProxy
            xImportProxy.ActiveService = xImportProxy.FacturakServiceActive()

            Dim xCFDRow As DataRow

            ' Rows are walked by moving the grid focus, so the order and the set of rows follow
            ' the grid's current sorting and filtering.
            ImportCFDGrid.ValidateFilesGridView.MoveFirst()
            m_SplashScreenManager.ShowWaitForm()
            ' El nuevo formato de validación del WS te regresa una tabla con el resultado de la validación por eso se ejecuta linea por linea
            Dim xResultsTable As DataTable
            Dim xFilePath As String
            Dim i As Integer = 1
            Dim vPdfFile As String
            Dim xCliente As CLS_CompaniaInfo
            Dim vIsFinishValidation As Boolean = False
            While Not vIsFinishValidation
                ' A focused row without a data row is skipped, but i still advances, so the
                ' caption count includes it.
                xCFDRow = ImportCFDGrid.ValidateFilesGridView.GetFocusedDataRow

                If Not xCFDRow Is Nothing Then
                    ' Only rows of m_ImportTable are processed; the reference check skips rows
                    ' from any other table bound to the grid.
                    If Not xCFDRow.Table Is Nothing AndAlso xCFDRow.Table Is m_ImportTable Then

                        m_SplashScreenManager.SetWaitFormCaption(String.Format("Procesando registro {0} de {1}", i, ImportCFDGrid.ValidateFilesGridView.RowCount))
                        m_SplashScreenManager.SetWaitFormDescription("Validación de Archivos ... ")

                        ' Clone copies the schema without rows, so the single copied row is the
                        ' only data the service receives.
                        Dim xDataTable As DataTable = m_ImportTable.Clone()
                        Dim xNewRow As DataRow = xDataTable.NewRow
                        xNewRow.Item("CFDsValidado") = xCFDRow.Item("CFDsValidado")
                        xNewRow.Item("CFDsWithLetter") = xCFDRow.Item("CFDsWithLetter")
                        xNewRow.Item("SourceFileName") = xCFDRow.Item("SourceFileName")
                        xNewRow.Item("FileName") = xCFDRow.Item("FileName")
                        xNewRow.Item("CustomersFiscalKey") = xCFDRow.Item("CustomersFiscalKey")
                        xNewRow.Item("CustomersBusinessName") = xCFDRow.Item("CustomersBusinessName")
                        xNewRow.Item("SuppliersFiscalKey") = xCFDRow.Item("SuppliersFiscalKey")
                        xNewRow.Item("SuppliersBusinessName") = xCFDRow.Item("SuppliersBusinessName")
                        xNewRow.Item("EntityId") = xCFDRow.Item("EntityId")
                        xNewRow.Item("CiaRegBaseAdmin") = xCFDRow.Item("CiaRegBaseAdmin")
                        xNewRow.Item("EstatusFinal") = xCFDRow.Item("EstatusFinal")
                        xNewRow.Item("ResultadoValidacion") = xCFDRow.Item("ResultadoValidacion")
                        xNewRow.Item("FullName") = xCFDRow.Item("FullName")
                        xNewRow.Item("CFDsInvalidos") = xCFDRow.Item("CFDsInvalidos")
                        xNewRow.Item("FechaComprobante") = xCFDRow.Item("FechaComprobante")
                        xNewRow.Item("RfcProveedor") = xCFDRow.Item("RfcProveedor")
                        xNewRow.Item("NombreProveedor") = xCFDRow.Item("NombreProveedor")
                        xNewRow.Item("CFDsTotal") = xCFDRow.Item("CFDsTotal")
                        xNewRow.Item("RfcCliente") = xCFDRow.Item("RfcCliente")
                        xNewRow.Item("NombreCliente") = xCFDRow.Item("NombreCliente")
                        xNewRow.Item("NumCertificado") = xCFDRow.Item("NumCertificado")
                        xNewRow.Item("CadenaOriginal") = xCFDRow.Item("CadenaOriginal")
                        xNewRow.Item("Uuid") = xCFDRow.Item("Uuid")
                        xNewRow.Item("TieneXml") = xCFDRow.Item("TieneXml")
                        xNewRow.Item("TienePdf") = xCFDRow.Item("TienePdf")
                        xNewRow.Item("CFDsAttachments") = xCFDRow.Item("CFDsAttachments")
                        xNewRow.Item("Procesado") = xCFDRow.Item("Procesado")
                        xNewRow.Item("ProcesadoMsg") = xCFDRow.Item("ProcesadoMsg")
                        xNewRow.Item("TextFile") = xCFDRow.Item("TextFile")
                        xDataTable.Rows.Add(xNewRow)

                        Try
                            If gGeneralConfig.ValidarSoloEnSAT Then
                                ' Direction and status come from the combo indices cast to enums,
                                ' so they follow what the combos show. ValidarSoloEnSAT chooses
                                ' which of the two service methods is called.
                                xResultsTable = xImportProxy.ValidateSATRequirementsWebService(CType(ImportDirectionComboBoxEdit.SelectedIndex, CLS_ComprobanteInfo.eCFDDirection), ImportedDirectoryButtonEdit.Text, CType(ImportStatusComboBoxEdit.SelectedIndex, FacturakService.eImportStatusCFD), xDataTable)
                            Else
                                xResultsTable = xImportProxy.ValidateSATRequirementsDetallado(CType(ImportDirectionComboBoxEdit.SelectedIndex, CLS_ComprobanteInfo.eCFDDirection), ImportedDirectoryButtonEdit.Text, CType(ImportStatusComboBoxEdit.SelectedIndex, FacturakService.eImportStatusCFD), xDataTable)
                            End If
                            ' The first row of the service result is copied back into every
                            ' m_ImportTable row with the same SourceFileName.
                            SaveBBValidado(xResultsTable, CStr(xNewRow.Item("SourceFileName")))

                            vPdfFile = String.Empty
                            ' Si el PDF es requerido y no existe, el comprobante se marca como inválido
                            If gGeneralConfig.IsPDFRequired Then
                                ' The PDF is looked for beside the XML, with the same base name.
                                ' Example: C:\in\A1.xml gives C:\in\A1.pdf.
                                vPdfFile = String.Format("{0}.pdf", IO.Path.Combine(IO.Path.GetDirectoryName(CStr(xNewRow.Item("SourceFileName"))), IO.Path.GetFileNameWithoutExtension(CStr(xNewRow.Item("SourceFileName")))))
                                If Not IO.File.Exists(vPdfFile) Then
                                    ' This overrides the EstatusFinal the service returned,
                                    ' because SaveBBValidado has already copied that result into
                                    ' the row.
                                    xCFDRow.Item("EstatusFinal") = False
                                    xCFDRow.Item("ResultadoValidacion") = "No existe el archivo PDF del comprobante"
                                End If
                            End If
                            xCFDRow.Item("CFDsInvalidos") = 0
                            ' xNewRow belongs to the temporary one-row table, so clearing its
                            ' CFDsAttachments does not touch m_ImportTable.
                            xNewRow.Item("CFDsAttachments") = DBNull.Value

                            ' Valid rows are copied to an FTP\RfcProveedor folder under the source
                            ' folder. Example: C:\in\A1.xml with RfcProveedor ABC goes to
                            ' C:\in\FTP\ABC\A1.xml. The PDF is copied only when vPdfFile exists,
                            ' and vPdfFile stays empty unless IsPDFRequired is set.
                            If CBool(xCFDRow.Item("EstatusFinal")) AndAlso ActivarFTP Then
                                xFilePath = CStr(xCFDRow.Item("SourceFileName"))
                                Dim xTargetDirectory As String = IO.Path.Combine(IO.Path.GetDirectoryName(CStr(xCFDRow.Item("SourceFileName"))), "FTP", CStr(xCFDRow.Item("RfcProveedor")))
                                CopyFileToDirectory(xFilePath, xTargetDirectory)
                                If IO.File.Exists(vPdfFile) Then
                                    ' The PDF path is the whole XML path upper-cased, with .XML
                                    ' replaced by .PDF, so the copied PDF gets an upper-case name
                                    ' such as A1.PDF.
                                    xFilePath = xFilePath.ToUpper().Replace(".XML", ".PDF")
                                    CopyFileToDirectory(xFilePath, xTargetDirectory)
                                End If
                            End If
                            Application.DoEvents()
                            ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                        Catch ex As Exception
                            ' A failure on one row marks only that row invalid, with the exception
                            ' text, and the loop continues.
                            xCFDRow("EstatusFinal") = False
                            xCFDRow("ResultadoValidacion") = ex.Message
                            xCFDRow("CFDsInvalidos") = 0
                            xNewRow("CFDsAttachments") = DBNull.Value
                        End Try
                    End If
                End If
                ' The last-row test is taken before MoveNext, so the final visible row is
                ' processed and then the loop ends.
                vIsFinishValidation = ImportCFDGrid.ValidateFilesGridView.IsLastVisibleRow

                ImportCFDGrid.ValidateFilesGridView.MoveNext()
                i += 1
            End While

            ' Runs only for one specific license serial and covers every table row, including rows
            ' the grid does not show. Rows whose RfcCliente equals the company's Rfc are rejected
            ' when the client name differs from RazonSocial after removing commas and periods.
            ' Example: 'Foo, S.A.' and 'Foo SA' both reduce to 'Foo SA' and pass, while 'Foo SA'
            ' against 'Bar SA' fails with a V_NOM_DIF message.
            If LORVAVEX.PROCNASA.GLOBAL.CONFIG.LicenseSerial = "LICENSE_SERIAL_PLACEHOLDER_1" Then
                Dim gCliente As New CLS_CompaniaBAL
                xCliente = gCliente.GetCompaniaInfo()
                For Each row As DataRow In m_ImportTable.Rows
                    If row.Item("RfcCliente") = xCliente.Rfc Then

                        If row.Item("NombreCliente").ToString.Replace(",", String.Empty).Replace(".", String.Empty) <> xCliente.RazonSocial.Replace(",", String.Empty).Replace(".", String.Empty) Then

                            If row.Table.Columns.Contains("CiaRegBaseAdmin") Then row.Item("CiaRegBaseAdmin") = False
                            row.Item("EstatusFinal") = False
                            row.Item("ResultadoValidacion") = "V_NOM_DIF: " + row.Item("NombreCliente") + "; " + xCliente.RazonSocial
                            row.Item("CFDsInvalidos") = 0
                        End If
                    End If
                Next
                ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
            End If

            m_SplashScreenManager.CloseWaitForm()
        End If
    End Sub

    ''' <summary>
    ''' Saves each visible grid row. For rows accepted by IsValidForImport_MultiRFC, it imports the
    ''' row, marks it validated and, when configured, sends it to the Guardata project, handles
    ''' cancellations, runs the configured internal validation and updates pending negotiations.
    ''' Every row then goes through ValidarContraElSATSinMsj. After each row, its values are copied
    ''' to all table rows with the same SourceFileName.
    ''' </summary>
    Private Sub SaveValidationResults()
        ImportCFDGrid.ValidateFilesGridView.MoveFirst()
        If gGeneralConfig Is Nothing Then
            gGeneralConfig = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
        End If

        Dim xGuardataProject As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
        xGuardataProject.LicenseServiceActive()
        Dim xSelectedProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = Nothing
        ' Without a positive IdGuardataProject, no project is read and cons stays empty.
        If gGeneralConfig.IdGuardataProject > 0 Then
            xSelectedProject = xGuardataProject.GetProject(gGeneralConfig.IdGuardataProject)
        End If
        Dim nuevo1 As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
        Dim cons As String = String.Empty

        ' The With block dereferences the project only inside the Nothing check, so an absent
        ' project leaves cons empty instead of failing.
        With xSelectedProject
            If Not xSelectedProject Is Nothing Then
                cons = SqlHelper.BuildSQLConnectionString(.EbookServer, .EbookUser, .EbookPassword, .EbookDatabase)
            End If
        End With

        Dim vIsFinishValidation As Boolean = False
        Dim vCFDRow As DataRow
        Dim i As Integer = 1
        Dim dv As DataView = DirectCast(ImportCFDGrid.ValidateFilesGridView.DataSource, DataView)
        ' TotalRows counts table rows that have a CustomersFiscalKey and serves only as the
        ' denominator in the caption; i advances only for rows that pass
        ' IsValidForImport_MultiRFC.
        Dim TotalRows As Integer = dv.Table.Select("CustomersFiscalKey is not null").Length

        m_SplashScreenManager.ShowWaitForm()
        ' Supplier information is loaded once before the loop, not once per row.
        m_ImportCFDBAL.LoadSupplierInfo()
        While Not vIsFinishValidation
            vCFDRow = ImportCFDGrid.ValidateFilesGridView.GetFocusedDataRow

            m_SplashScreenManager.SetWaitFormCaption(String.Format("Guardando registro {0} de {1}", i, TotalRows))
            m_SplashScreenManager.SetWaitFormDescription("Validación de Archivos ... ")
            Dim vFilePath As String = vCFDRow.Item("SourceFileName").ToString.Trim
            Dim vFullName As String = vCFDRow.Item("FullName").ToString.Trim
            Dim xNumeroUltimaNeegociacion As Integer = 0

            Try
                ' Everything up to the increment of i runs only for rows the BAL accepts for
                ' import. The internal validation and negotiation steps run even when
                ' ImportCFD_MultiRFC returns False.
                If m_ImportCFDBAL.IsValidForImport_MultiRFC(m_ImportCFDBAL.LoadComprobante(vFilePath, vFullName), vCFDRow, xNumeroUltimaNeegociacion) Then

                    If Not System.IO.File.Exists(vFilePath) Then
                        ' If the source file is missing, a file is written at that path holding
                        ' the UTF-8 bytes of the path text, so a file exists there before
                        ' ImportCFD_MultiRFC receives the path.
                        LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(vFilePath, New System.Text.UTF8Encoding().GetBytes(vFilePath))
                    End If

                    If m_ImportCFDBAL.ImportCFD_MultiRFC(vFilePath, vFullName, vCFDRow) Then

                        m_ImportCFDBAL.SetVerificationStatus(vCFDRow, eVerificationStatus.Validado, True, "XML Validado Correctamente")

                        ' Automatic sending needs the configuration, a positive IdGuardataProject
                        ' and IsAutomaticSending2Guardata; cons was built from that project above.
                        If Not gGeneralConfig Is Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                            Dim vUuid As String = CStr(vCFDRow.Item("Uuid"))
                            Dim vFechaEmision As Date = CDate(vCFDRow.Item("FechaComprobante"))

                            Dim xImportationBAL = New Business.Guardata.CLS_ImportationBAL(cons)

                            Dim vMsg As String = String.Empty

                            ' All three directions start the same import with the source path.
                            ' Only Recibidos records IsInGuardata, and only when Start returns an
                            ' empty message. Any other direction value leaves vMsg empty.
                            Select Case CFDDirection
                                Case CLS_ComprobanteInfo.eCFDDirection.Emitidos
                                    vMsg = xImportationBAL.Start(vCFDRow.Item("SourceFileName").ToString().Trim())
                                Case CLS_ComprobanteInfo.eCFDDirection.Recibidos
                                    vMsg = xImportationBAL.Start(vCFDRow.Item("SourceFileName").ToString().Trim())

                                    If String.IsNullOrEmpty(vMsg) Then
                                        SetIsInGuardata(CStr(vCFDRow.Item("Uuid")))
                                    End If

                                Case CLS_ComprobanteInfo.eCFDDirection.Nomina
                                    vMsg = xImportationBAL.Start(vCFDRow.Item("SourceFileName").ToString().Trim())
                            End Select

                            ' The Start message is appended to the validation result. The
                            ' CANCELADO test then runs on the whole combined text, upper-cased, so
                            ' earlier result text that contains the word also leads into
                            ' cancellation.
                            vCFDRow.Item("ResultadoValidacion") = vCFDRow.Item("ResultadoValidacion") & " " & vMsg
                            If vCFDRow.Item("ResultadoValidacion").ToString.Trim.ToUpper.Contains("CANCELADO") Then
                                Dim InvoicesBAL As New CLS_Invoices
                                InvoicesBAL.CancelarFacturaImportada(vUuid, vFechaEmision)
                                ' The imported invoice is cancelled locally first; the
                                ' project-side cancellation and the master-record update happen
                                ' only if GetSeCancelo reports success.
                                If InvoicesBAL.GetSeCancelo Then
                                    Dim nuevo2 As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
                                    Dim nuevo3 As New CLS_Interface2Guardata
                                    Select Case CFDDirection
                                        Case CLS_ComprobanteInfo.eCFDDirection.Emitidos
                                            nuevo3.StartCancelacion(vUuid, cons, m_SplashScreenManager, "Guardando Cancelación...", 1)
                                        Case CLS_ComprobanteInfo.eCFDDirection.Recibidos
                                            nuevo3.StartCancelacion(vUuid, cons, m_SplashScreenManager, "Guardando Cancelación Recibido...", 1)
                                        Case CLS_ComprobanteInfo.eCFDDirection.Nomina
                                            nuevo3.StartCancelacion(vUuid, cons, m_SplashScreenManager, "Guardando Cancelación Nomina...", 1)
                                    End Select

                                    Dim xGMaestra As New Business.CLS_gMaestraBAL
                                    Dim xgMaestraInfo As New CLS_gMaestraInfo
                                    ' The master record is looked up by Uuid in the project
                                    ' database; it is marked cancelled and a log entry is written
                                    ' only when a record with a positive ID exists.
                                    xgMaestraInfo = xGMaestra.GetEntityObjectsByUUID(CStr(vCFDRow.Item("Uuid")), cons)
                                    If (Not xgMaestraInfo Is Nothing) Then
                                        If xgMaestraInfo.ID > 0 Then
                                            xgMaestraInfo.Cancelado = True
                                            xgMaestraInfo.Informacion = "Comprobante Cancelado"
                                            xGMaestra.Save(xgMaestraInfo, Nothing, Nothing, cons)

                                            Business.CLS_BitacoraBAL.PushBitacora("SobreescribirInformacion", String.Format("Comprobante {0}-{1} cancelado", xgMaestraInfo.Serie, xgMaestraInfo.Folio), String.Empty, 0, "S", _
                                           xgMaestraInfo.Origen, String.Empty)

                                        End If
                                    End If

                                End If

                            End If
                        End If

                    End If

                    ' ValInterna is read as a one-based index into the stored procedures whose
                    ' names match sp_ProduFi%. Example: "2" runs the second procedure in that
                    ' list. NO, DESHABILITADO, empty or Nothing turn the step off. A non-numeric
                    ' value makes Convert.ToInt32 throw, and the outer Catch marks the row as
                    ' failed.
                    If (Not gGeneralConfig.ValInterna Is Nothing) AndAlso (gGeneralConfig.ValInterna <> "NO") AndAlso (gGeneralConfig.ValInterna <> "DESHABILITADO") AndAlso (gGeneralConfig.ValInterna <> String.Empty) Then
                        Dim vProcesoValInterna As New List(Of CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProceduresDbInfo)
                        vProcesoValInterna = New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProceduresDbBAL().GetEntityLists("sp_ProduFi%")

                        ' Define los parámetros de salida y de entrada de la función
                        Dim vDictInputParams As Hashtable = New Hashtable()
                        Dim vDictOutputParams As Hashtable = New Hashtable()

                        ' Define los parámetros de entrada requeridos
                        vDictInputParams.Add("@ComprobanteId", vCFDRow.Item("ComprobanteId"))

                        ' Define los parámetros de salida requeridos
                        vDictOutputParams.Add("@Output", 0)


                        ' Ejecuta el SP de validación interna configurado
                        SqlHelper.ExecuteStoredProcedure(("EXECUTE " & vProcesoValInterna.Item(Convert.ToInt32(gGeneralConfig.ValInterna) - 1).Name), vDictInputParams, vDictOutputParams, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 0)
                        ' A DBNull @Output is passed on as "NO"; any other output value goes to
                        ' the BAL together with the row's ComprobanteId.
                        m_ImportCFDBAL.ValInterna(If(IsDBNull(vDictOutputParams.Item("@Output")), "NO", vDictOutputParams.Item("@Output")), CLng(vCFDRow.Item("ComprobanteId")))

                    End If
                    'verifica si tiene negociación pendiente
                    Dim vTieneNegociacion As Object = m_ImportCFDBAL.ListasRFC(CStr(vCFDRow.Item("RfcProveedor")))
                    ' The items of ListasRFC's result are read as integers and joined into a comma
                    ' list; for example, 4 and 9 give "4,9". UpdInLista applies that list to this
                    ' ComprobanteId, and its errors are ignored, so the row still counts as saved.
                    If Not vTieneNegociacion Is Nothing AndAlso vTieneNegociacion.Count > 0 Then ' si es mayor a cero quiere decir que tiene una negociación pendiente
                        'proceder a llamar el metodo que invalidara todas esas facturas que estan pendientes
                        Dim lista As String = String.Empty
                        For Each vElemento As Integer In vTieneNegociacion
                            lista += IIf(lista.Length = 0, String.Empty, ",") + vElemento.ToString
                        Next

                        Try
                            m_ImportCFDBAL.UpdInLista(lista, CType(vCFDRow.Item("ComprobanteId"), Long))
                        Catch ex As Exception
                        End Try

                    End If
                    i = i + 1
                End If


                ' Runs for every row, accepted or not; any error, including one caused by a DBNull
                ' ComprobanteId in CStr, is ignored.
                Try
                    Dim nuevoinvoices As New CLS_Invoices
                    nuevoinvoices.ValidarContraElSATSinMsj(CStr(vCFDRow.Item("ComprobanteId")))
                Catch ex As Exception
                End Try

                ' Only for one specific license serial, SetEstatusIni is called for the row's
                ' ComprobanteId, with errors ignored.
                If LORVAVEX.PROCNASA.GLOBAL.CONFIG.LicenseSerial = "LICENSE_SERIAL_PLACEHOLDER_2" Then
                    Try
                        Dim BAComprob = New BusinessLayer.CLS_ComprobanteBAL
                        BAComprob.SetEstatusIni(Convert.ToInt32(vCFDRow.Item("ComprobanteId")))
                    Catch ex As Exception
                    End Try
                End If

            Catch ex As Exception
                ' Any failure in the row's save path that is not caught earlier is recorded on the
                ' row as a failed verification with the error text, and the loop continues.
                m_ImportCFDBAL.SetVerificationStatus(vCFDRow, eVerificationStatus.Validado, False, String.Format("Se genero el siguiente error al guardar información del Comprobante Fiscal Digital: {0}", ex.Message))
            Finally

                ' Advancing happens in Finally, so a failing row cannot stall the loop. The row's
                ' current values are then copied to every table row with the same SourceFileName,
                ' which includes the row itself.
                vIsFinishValidation = ImportCFDGrid.ValidateFilesGridView.IsLastVisibleRow
                ImportCFDGrid.ValidateFilesGridView.MoveNext()
                System.Windows.Forms.Application.DoEvents()
                SaveBBValidado(New DataRow() {vCFDRow}.CopyToDataTable(), vFilePath)
            End Try
        End While


        m_SplashScreenManager.CloseWaitForm()
    End Sub

    ''' <summary>
    ''' Marks the stored comprobante with this Uuid as IsInGuardata and saves it; both calls receive
    ''' the same connection argument. A missing record is ignored. Errors are rethrown with a
    ''' wrapped message, which reaches the per-row Catch in SaveValidationResults.
    ''' </summary>
    Private Sub SetIsInGuardata(ByVal Uuid As String)
        Try
            Dim BAComprobante As New BusinessLayer.CLS_ComprobanteBAL

            Dim nuevoComrobante As CLS_ComprobanteInfo
            nuevoComrobante = BAComprobante.GetComprobante(Uuid, "CONNECTION_STRING")
            If Not nuevoComrobante Is Nothing Then
                nuevoComrobante.IsInGuardata = True
                BAComprobante.Save(nuevoComrobante, "CONNECTION_STRING")
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("El mensaje en ExtractUUID es: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the values in dv's first row into every m_ImportTable row whose SourceFileName equals
    ''' vFilePath. Single quotes are doubled for the Select filter, so a'b.xml becomes 'a''b.xml',
    ''' and a Nothing path filters on the empty string. TextFile, CFDsValidado and CFDsWithLetter
    ''' are not copied, so they keep their table values. dv needs at least one row whenever a match
    ''' exists.
    ''' </summary>
    Private Sub SaveBBValidado(ByVal dv As DataTable, ByVal vFilePath As String)
        If Not dv Is Nothing Then
            Dim dt As DataRow() = m_ImportTable.Select(String.Format("SourceFileName = '{0}'", If(vFilePath, String.Empty).Replace("'", "''")))

            For Each row As DataRow In dt
                row.Item("CustomersFiscalKey") = dv.Rows(0).Item("CustomersFiscalKey")
                row.Item("CustomersBusinessName") = dv.Rows(0).Item("CustomersBusinessName")
                row.Item("SuppliersFiscalKey") = dv.Rows(0).Item("SuppliersFiscalKey")
                row.Item("SuppliersBusinessName") = dv.Rows(0).Item("SuppliersBusinessName")
                row.Item("EntityId") = dv.Rows(0).Item("EntityId")
                row.Item("CiaRegBaseAdmin") = dv.Rows(0).Item("CiaRegBaseAdmin")
                row.Item("EstatusFinal") = dv.Rows(0).Item("EstatusFinal")
                row.Item("ResultadoValidacion") = dv.Rows(0).Item("ResultadoValidacion")
                row.Item("FullName") = dv.Rows(0).Item("FullName")
                row.Item("CFDsInvalidos") = dv.Rows(0).Item("CFDsInvalidos")
                row.Item("FechaComprobante") = dv.Rows(0).Item("FechaComprobante")
                row.Item("RfcProveedor") = dv.Rows(0).Item("RfcProveedor")
                row.Item("NombreProveedor") = dv.Rows(0).Item("NombreProveedor")
                row.Item("CFDsTotal") = dv.Rows(0).Item("CFDsTotal")
                row.Item("RfcCliente") = dv.Rows(0).Item("RfcCliente")
                row.Item("NombreCliente") = dv.Rows(0).Item("NombreCliente")
                row.Item("NumCertificado") = dv.Rows(0).Item("NumCertificado")
                row.Item("CadenaOriginal") = dv.Rows(0).Item("CadenaOriginal")
                row.Item("Uuid") = dv.Rows(0).Item("Uuid")
                row.Item("TieneXml") = dv.Rows(0).Item("TieneXml")
                row.Item("TienePdf") = dv.Rows(0).Item("TienePdf")
                row.Item("CFDsAttachments") = dv.Rows(0).Item("CFDsAttachments")
                row.Item("Procesado") = dv.Rows(0).Item("Procesado")
                row.Item("ProcesadoMsg") = dv.Rows(0).Item("ProcesadoMsg")
            Next
        End If
    End Sub

    Private Function ExtractUUID(ByVal Uuid As String) As String
        Return Nothing
    End Function
#End Region

#Region "+ + METODOS UTILITARIOS + +"
    ''' <summary>
    ''' Carga los archivos a procesar del directorio
    ''' </summary>
    ''' <param name="InputDirectory"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadFilesFromDirectory(ByVal InputDirectory As String) As Boolean
        ' Adds every *.xml file directly inside InputDirectory and skips files whose
        ' SourceFileName is already in the table, so loading the same folder again adds no
        ' duplicates. A missing folder throws; on success it returns True. All errors are rethrown
        ' with a wrapped message, and the wait form is closed in Finally.
        Try
            If Not String.IsNullOrEmpty(InputDirectory) AndAlso IO.Directory.Exists(InputDirectory) Then
                ' GetFiles searches only the top folder; as with any three-letter extension
                ' pattern in .NET, *.xml also matches longer extensions that begin with .xml.
                Dim xFiles As String() = IO.Directory.GetFiles(InputDirectory, "*.xml")

                If Not xFiles Is Nothing Then
                    If xFiles.Length > 0 Then
                        m_SplashScreenManager.ShowWaitForm()
                        Dim xItemNumber As Integer = 1
                        For Each vFile As String In xFiles
                            m_SplashScreenManager.SetWaitFormCaption(String.Format("Cargando Archivo {0} de {1}", xItemNumber, xFiles.Length))
                            m_SplashScreenManager.SetWaitFormDescription(vFile & "... ")
                            Dim xNewRow As DataRow
                            ' The filter doubles single quotes, so paths containing them still
                            ' form a valid Select expression.
                            Dim xSelectCommand As String = String.Format("{0}='{1}'", "SourceFileName", vFile.Replace("'", "''"))
                            Dim xFileInfoRow As DataRow() = m_ImportTable.Select(xSelectCommand)
                            If Not xFileInfoRow Is Nothing AndAlso xFileInfoRow.Length = 0 Then
                                Dim xFileInfo As New IO.FileInfo(vFile)
                                If xFileInfo.Exists Then
                                    xNewRow = m_ImportTable.NewRow
                                    xNewRow.Item("SourceFileName") = vFile

                                    If m_ImportTable.Columns.Contains("FileName") Then
                                        xNewRow.Item("FileName") = xFileInfo.Name
                                    End If

                                    xNewRow.Item("TextFile") = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL.ReadTextFile(xFileInfo.FullName, Nothing)
                                    m_ImportTable.Rows.Add(xNewRow)
                                End If
                            End If
                            xItemNumber += 1
                        Next
                    End If
                End If
            Else
                Throw New Exception("El directorio de entrada no existe o la ruta es inválida")
            End If
            LoadFilesFromDirectory = True
        Catch ex As Exception
            Dim vErrorMsg As String = String.Format("Se genero el siguiente error al cargar archivos: {0}", ex.Message)
            Console.WriteLine(vErrorMsg)
            Throw New Exception(vErrorMsg)
        Finally
            If m_SplashScreenManager.IsSplashFormVisible Then m_SplashScreenManager.CloseWaitForm()
        End Try
    End Function

    ''' <summary>
    ''' Copies FileName into TargetDirectory under the same name, creating the folder if needed and
    ''' replacing any existing target file. Nothing happens when the target folder is empty or the
    ''' source is missing. Copying a file onto itself is skipped by the case-insensitive path
    ''' comparison. Errors are rethrown with a wrapped message.
    ''' </summary>
    Public Sub CopyFileToDirectory(ByVal FileName As String, ByVal TargetDirectory As String)
        Try
            If (Not String.IsNullOrEmpty(TargetDirectory)) And IO.File.Exists(FileName) Then
                Dim xFileInfo As New IO.FileInfo(FileName)
                If Not IO.Directory.Exists(TargetDirectory) Then
                    'Se asegura de que exista la carpeta donde se creara
                    IO.Directory.CreateDirectory(TargetDirectory)
                End If
                'Genera el nombre del archivo a crear
                Dim vTargetFileName As String = IO.Path.Combine(TargetDirectory, xFileInfo.Name)


                'Si el destino es distinto del origen, se reemplaza el archivo existente
                If String.Compare(FileName, vTargetFileName, True) <> 0 Then

                    If IO.File.Exists(vTargetFileName) Then
                        IO.File.Delete(vTargetFileName)
                    End If
                    IO.File.Copy(FileName, vTargetFileName)

                End If
            End If
        Catch ex As Exception
            Dim vErrorMsg As String = String.Format("Se genero el siguiente error al Copiar el archivo a una carpeta: {0}", ex.Message)
            Console.WriteLine(vErrorMsg)
            Throw New Exception(vErrorMsg)
        End Try
    End Sub
#End Region
End Class
