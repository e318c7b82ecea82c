' Drives a desktop workflow that loads CFD XML files into a DataTable, validates them, imports
' them, sends acknowledgments to suppliers and results to an administrator, and then saves and
' finishes the session. One table object is shared three ways: ImportTable,
' ImportCFDBAL.ImportCFDXMLTable and the grid's DataSource, so rows added by any path are seen by
' the others. InitData must run before the toolbar handlers, because it creates ImportCFDBAL and
' that table. Every handler uses bEnableEvents as a reentrancy gate and turns it off while it
' works. AutoProcess switches the form to unattended mode, where most message boxes are skipped
' and a save is triggered instead of a prompt.
Imports LORVAVEX.PROCNASA.BusinessFacade
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.DataLayer
Imports LORVAVEX.MINETRA.Common.BusinessFacade
Imports LORVAVEX.MINETRA.Common.DataAccessLayer
Imports LORVAVEX.MINETRA.Security.BusinessFacade
Imports LORVAVEX.MINETRA.Security.DataAccessLayer
Imports LORVAVEX.MINETRA.BusinessFacade
Imports LORVAVEX.MINETRA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.eFacturas32

Public Class xFEC610013

#Region "Private members"
    ''' <summary>
    ''' Replaced by a new instance on every InitData call, built from the current direction, the
    ''' directory text box and the status index; its ImportCFDXMLTable becomes ImportTable.
    ''' </summary>
    Private ImportCFDBAL As CLS_ImportCFDBAL
    ''' <summary>
    ''' Created once in the Load handler and used here only to send results to suppliers; the
    ''' recover-invalid handler builds its own CLS_ImportCFD instead.
    ''' </summary>
    Private ImportCFDProcess As CLS_ImportCFD
    ''' <summary>
    ''' Same object as ImportCFDBAL.ImportCFDXMLTable and bound as the grid DataSource, so rows
    ''' added by the load handlers appear in the grid and are processed by the business layer
    ''' without copying.
    ''' </summary>
    Private ImportTable As System.Data.DataTable
    ''' <summary>
    ''' Set to True only after SaveAndFinishSesion returns without error; RefreshButtons sets it
    ''' back to False when the grid is empty, so a later load prompts again on close.
    ''' </summary>
    Private SessionSaved As Boolean
    ''' <summary>
    ''' Read as an integer in InitData to pick the direction combo item, and compared with Recibido
    ''' in RefreshButtons to decide whether the acknowledgment button can be enabled.
    ''' </summary>
    Private mCFDDirection As CLS_ComprobanteInfo.eCFDDirection
    Private mCFDImportStatus As eImportStatusCFD

#End Region

#Region "Public properties"
    ''' <summary>
    ''' Must be set before the form loads, because InitData passes it to the CLS_ImportCFDBAL
    ''' constructor and uses it as a combo index.
    ''' </summary>
    Public Property CFDDirection() As CLS_ComprobanteInfo.eCFDDirection
        Get
            Return Me.mCFDDirection
        End Get
        Set(ByVal value As CLS_ComprobanteInfo.eCFDDirection)
            Me.mCFDDirection = value
        End Set
    End Property

    Public Property CFDImportStatus() As eImportStatusCFD
        Get
            Return Me.mCFDImportStatus
        End Get
        Set(ByVal value As eImportStatusCFD)
            Me.mCFDImportStatus = value
        End Set
    End Property
    ''' <summary>
    ''' When True, the Load handler can start the import pipeline by itself, message boxes are
    ''' suppressed in most paths, and FormClosing saves without asking.
    ''' </summary>
    Private mAutoProcess As Boolean = False
    Public Property AutoProcess() As Boolean
        Get
            Return Me.mAutoProcess
        End Get
        Set(ByVal value As Boolean)
            Me.mAutoProcess = value
        End Set
    End Property

#End Region

#Region "Private methods"
    ''' <summary>
    ''' Runs only when the session is unsaved and the grid has rows. It triggers the save button
    ''' when there are no pending changes, when there are changes in auto mode, or when the user
    ''' answers Yes. Answering No cancels the close. PerformClick does nothing while bEnableEvents
    ''' is False, so a close started from inside another handler does not save here.
    ''' </summary>
    Private Sub xFEC610013_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ChangesTable As System.Data.DataTable

        If Not Me.SessionSaved AndAlso Me.XtraGridImportCFD.ValidateFilesGridView.RowCount > 0 Then

            ' GetChanges returns Nothing when the table has no added, modified or deleted rows,
            ' which is why the Nothing branch below goes straight to the save click.
            ChangesTable = CType(Me.XtraGridImportCFD.ValidatedFilesGridControl.DataSource, System.Data.DataTable).GetChanges()

            If Not ChangesTable Is Nothing Then
                If ChangesTable.Rows.Count > 0 Then
                    If Me.AutoProcess = False Then
                        ' The Yes answer runs the save handler before the form closes; only No
                        ' keeps the form open.
                        If MessageBox.Show(String.Format("La información no ha sido guardada, desea continuar sin almacenar los resultados del proceso?" & vbNewLine & "Haga click en '{0}' para guardar los resultados", Me.BarButtonItemClose.Caption), "Confirmar proceso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            e.Cancel = True
                        Else
                            Me.BarButtonItemClose.PerformClick()
                        End If
                    Else
                        Me.BarButtonItemClose.PerformClick()
                    End If
                Else
                    Me.BarButtonItemClose.PerformClick()
                End If
            Else
                Me.BarButtonItemClose.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' bStart makes the body run only on the first Load. The steps are: load the FacturaK
    ''' configuration, create the process object, fill the status combo from the enum names, load
    ''' the data for index 0, and in auto mode possibly start the pipeline.
    ''' </summary>
    Private Sub ModuleBaseForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim statusArray As String()
        Dim statusName As String

        If Me.bStart Then

            Me.bStart = False

            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                ' Shows the form's own Name property in the status bar item.
                Me.FormNameBarStaticItem.Caption = Name
                ' Showing the form and pumping messages lets it paint before the slower
                ' configuration and data loading below.
                Me.Show() : Application.DoEvents()

                Try

                    'Configuracion para facturak
                    gInterfaseBetaConfig = New CLS_InterfaseBetaConfigBAL().LoadConfiguration()
                    Me.ImportCFDProcess = New CLS_ImportCFD

                    ' Enum.GetNames returns the names in order of their underlying values, so each
                    ' combo position lines up with that order. The recover-invalid handler later
                    ' compares the combo's text with an enum name.
                    statusArray = System.Enum.GetNames(GetType(eImportStatusCFD))
                    For Each statusName In statusArray

                        Me.ComboBoxStatus.Properties.Items.Add(statusName)

                    Next
                    ' Index 0 is also the position at which SimpleButton1 disables
                    ' BarButtonItemSendAll.
                    Me.ComboBoxStatus.SelectedIndex = 0
                    ' InitData sets bEnableEvents back to True in its Finally block. That is what
                    ' lets the PerformClick below run its handler even though Load disabled events
                    ' above.
                    Me.InitData(Me.ComboBoxStatus.SelectedIndex)

                    If Me.AutoProcess Then

                        If Not gInterfaseBetaConfig Is Nothing Then

                            If gInterfaseBetaConfig.AutoStart Then

                                ' BarButtonItemValidate is handled by
                                ' BarButtonItemImport_ItemClick, which runs the whole validate,
                                ' import, notify and save sequence.
                                Me.BarButtonItemValidate.PerformClick()

                            End If
                        Else
                            ' Without the FacturaK configuration, auto mode cannot start. The form
                            ' warns and closes during its own Load.
                            MessageBox.Show("No existe configuración para iniciar la interface segura de facturak, consulte con el área de sistemas", "Inicio Automático", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Me.Close()
                        End If
                    End If

                Catch ex As Exception
                    MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar realizar la carga del módulo:{0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemLoad. Each file picked in the multi-select dialog that still exists on
    ''' disk becomes a new row holding its full path, its short name if that column exists, and its
    ''' contents as returned by ReadTextFile. Unlike LoadFilesFromDirectory, this path does not
    ''' check for paths already in the table.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLoad.ItemClick
        Dim FileNames As String()

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Seleccione los archivos a cargar ")
                FileNames = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Cargar CFDs a importar", String.Empty, "Archivos CFD (xml)|*.xml|Documentos formato texto (*.txt)|*.txt|Todos los archivos (*.*)|*.*", True)

                For Each FileName As String In FileNames

                    If Not String.IsNullOrEmpty(FileName) Then

                        Dim FileData As System.IO.FileInfo = New System.IO.FileInfo(FileName)
                        If FileData.Exists Then

                            Dim NewRow As System.Data.DataRow = Me.ImportTable.NewRow
                            NewRow(Me.Columns.DirectoryFileNameCFD.ToString) = FileName
                            ' The short-name column is written only when the table has it, so a
                            ' table without FileNameCFD still accepts the row.
                            If Me.ImportTable.Columns.Contains(Me.Columns.FileNameCFD.ToString) Then
                                NewRow(Me.Columns.FileNameCFD.ToString) = FileData.Name
                            End If

                            NewRow(Me.Columns.FileReadedBinary.ToString) = CLS_ImportCFDBAL.ReadTextFile(FileName, Nothing)

                            Me.ImportTable.Rows.Add(NewRow)

                        End If

                    End If

                Next

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar cargar los archivos:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles BarButtonItemLoadFile. It lets the user pick a folder and hands it to
    ''' LoadFilesFromDirectory. An empty result from the folder picker loads nothing.
    ''' </summary>
    Private Sub BarButtonItemLoadDirectory_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemLoadFile.ItemClick
        Dim Directory As String
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Directory = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath()
                Me.SetProgramMessage("Seleccione los archivos a cargar ")
                If Not String.IsNullOrEmpty(Directory) Then
                    Me.LoadFilesFromDirectory(Directory)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar cargar los archivos de un directorio:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemValidate and runs the full pipeline in order: validate, ImportCFDs,
    ''' supplier notification, administrator notification, then a save through the close button. It
    ''' skips straight to the close check when ImportCFDBAL or its table is missing or empty.
    ''' </summary>
    Private Sub BarButtonItemImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemValidate.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not Me.ImportCFDBAL Is Nothing Then

                    If (Not Me.ImportCFDBAL.ImportCFDXMLTable Is Nothing) AndAlso (Me.ImportCFDBAL.ImportCFDXMLTable.Rows.Count > 0) Then
                        Me.SetProgramMessage("Preparando la importación de archivos")
                        ' Validate picks between local SAT validation and per-row web service
                        ' validation, depending on the general configuration.
                        Me.Validate()

                        Me.SetProgramMessage("Importando los archivos seleccionados")

                        Me.ImportCFDBAL.ImportCFDs()

                        Me.SetProgramMessage("Enviado la confirmación a los proveedores")

                        ' Passing False suppresses the sent-count messages. In auto mode the
                        ' "nothing pending" question is skipped as well.
                        Me.ImportResultsToSuppliers(False)

                        Me.SetProgramMessage("Enviado la confirmación a los proveedores  como administrador")

                        Me.ImportResultsToAdmin(False)
                        ' The save handler ignores clicks while bEnableEvents is False, so events
                        ' are re-enabled around PerformClick and then disabled again for the rest
                        ' of this handler.
                        Me.bEnableEvents = True
                        Me.BarButtonItemClose.PerformClick()
                        Me.bEnableEvents = False

                    End If

                End If
                ' Runs whether or not any rows were imported. By this point a successful save has
                ' already set SessionSaved, so FormClosing does not prompt.
                If Not gInterfaseBetaConfig Is Nothing Then
                    If gInterfaseBetaConfig.CloseWhenFinish Then
                        Me.Close()
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar guardar los cambios:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemImport and only validates. It centers and shows the progress control,
    ''' runs Validate, and refreshes button states. The Finally block hides the control again even
    ''' when validation throws.
    ''' </summary>
    Private Sub BarButtonItemValidate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemImport.ItemClick
        If Me.bEnableEvents Then

            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                If Not Me.ImportTable Is Nothing AndAlso Me.ImportTable.Rows.Count > 0 Then

                    Me.RelocateProgressControl()
                    Me.ProcessProgressControl.Visible = True
                    Me.SetProgramMessage("Enviando archivos a procesar [Web Service]")
                    Me.Validate()
                    Me.RefreshButtons()
                    If Not Me.mAutoProcess Then
                        MessageBox.Show("La validación de los archivos ha concluido", "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else
                    If Not Me.mAutoProcess Then
                        MessageBox.Show("Debe existir al menos un archivo a validar")
                    End If
                End If
            Catch ex As Exception
                ' The composite format puts a line break (argument 1) before and after the message
                ' (argument 0), followed by the stack trace (argument 2).
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar validar los archivos a importar:{1}{0}{1}{2}", ex.Message, vbNewLine, ex.StackTrace))
            Finally
                Me.ProcessProgressControl.Visible = False
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemAcuse. It imports through the business layer behind a wait form and
    ''' reports the count that ImportCFDs returns. The wait form is closed in Finally only if it is
    ''' showing, so a failure before it opens is also handled.
    ''' </summary>
    Private Sub BarButtonItemSendAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAcuse.ItemClick
        Dim ImportedCount As Integer
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Preparando paquete para su envio")
                Me.SplashScreenManager1.ShowWaitForm()
                Me.SplashScreenManager1.SetWaitFormCaption("Importando archivos")
                Me.SplashScreenManager1.SetWaitFormDescription("Importando los archivos a través de Web Service")
                ImportedCount = Me.ImportCFDBAL.ImportCFDs

                Me.RefreshButtons()
                ' Refreshes the grid so that status columns changed by ImportCFDs are redrawn.
                Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()

                If ImportedCount > 0 Then

                    If Not Me.mAutoProcess Then
                        MessageBox.Show(String.Format("Se han procesado '{0}' archivos CFD", ImportedCount), "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else
                    If Not Me.mAutoProcess Then
                        MessageBox.Show("No hay archivos a importar")
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar importar los archivos 'CFD' al sistema Facturak:{0}", ex.Message))
            Finally
                If Me.SplashScreenManager1.IsSplashFormVisible Then
                    Me.SplashScreenManager1.CloseWaitForm()
                End If
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ComboBoxImportDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.RefreshButtons()
    End Sub

    ''' <summary>
    ''' Keeps the progress control near the middle after the user finishes resizing.
    ''' </summary>
    Private Sub xFEC610013_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.RelocateProgressControl()
    End Sub

    ''' <summary>
    ''' Reloads the grid for the selected status index. The button handled by the recover-invalid
    ''' code is enabled for every status except position 0.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Me.InitData(Me.ComboBoxStatus.SelectedIndex)

        If Me.ComboBoxStatus.SelectedIndex = 0 Then
            Me.BarButtonItemSendAll.Enabled = False
        Else
            Me.BarButtonItemSendAll.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemSent and prints the focused row's validation. The cursor is reset in
    ''' Finally even though this handler never sets the wait cursor.
    ''' </summary>
    Private Sub BarButtonItemPrintRow_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSent.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Try
                'Imprime la linea
                Me.XtraGridImportCFD.PrintRowValidation()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles BarButtonItemAcknowledgment and sends supplier acknowledgments with messages on, so
    ''' the user sees how many were sent or that none were.
    ''' </summary>
    Private Sub BarButtonItemSendImported_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAcknowledgment.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.ImportResultsToSuppliers(True)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar enviar los acuses:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemClose. It is also clicked from FormClosing and from the import
    ''' pipeline. It calls SaveAndFinishSesion and marks the session as saved only when that call
    ''' does not throw, then redraws the grid.
    ''' </summary>
    Private Sub BarButtonItemSaveAndFinish_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Guardando y finalizando la sesión")
                Me.ImportCFDBAL.SaveAndFinishSesion()
                Me.SessionSaved = True
                If Not Me.mAutoProcess Then
                    MessageBox.Show("La validación de los archivos ha sido terminada satisfactoriamente", "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()

                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al intentar salvar los archivos:{1}{0}{1}{2}", ex.Message, vbNewLine, ex.StackTrace))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemSendAll. It acts only when the table has rows and the status combo
    ''' shows ImportedPrevalidateStatusCode. The checked rows are passed to DeleteInvalidSelection,
    ''' and the returned count chooses the message. The checkmarks are cleared in Finally, even on
    ''' error.
    ''' </summary>
    Private Sub BarButtonItemRecoverInvalidRows_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSendAll.ItemClick
        Dim InvalidStatus As eImportStatusCFD

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Recuperando registros invalidos")

                If Not Me.ImportTable Is Nothing Then

                    If Me.ImportTable.Rows.Count > 0 Then
                        InvalidStatus = eImportStatusCFD.ImportedPrevalidateStatusCode
                        ' EditValue holds the combo text, which is an enum name added in Load, so
                        ' the comparison is by name rather than by index.
                        If Me.ComboBoxStatus.EditValue = InvalidStatus.ToString() Then
                            If New CLS_ImportCFD().DeleteInvalidSelection(Me.ImportCFDBAL.ImportCFDXMLTable, Me.CheckMarksSelectionGrid, Me.ProcessProgressControl) > 0 Then

                                If Not Me.mAutoProcess Then MessageBox.Show("Los registros han sido actualizados satisfactoriamente", "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Else
                                If Not Me.mAutoProcess Then MessageBox.Show("No existen registros a actualizar", "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If
                    End If

                End If

                Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al recuperar los archivos invalidos:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
                Me.CheckMarksSelectionGrid.ClearSelection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles BarButtonItemAcknowledgmentTimbre and opens a print preview of the whole
    ''' validated-files grid.
    ''' </summary>
    Private Sub BarButtonItemShowPrintPreview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAcknowledgmentTimbre.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                'Imprime las validaciones
                Me.XtraGridImportCFD.ValidatedFilesGridControl.ShowPrintPreview()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar mostrar la vista previa:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Replaces the directory text with the picked folder. The next InitData passes this text to
    ''' CLS_ImportCFDBAL, and Validate sends it to the web service.
    ''' </summary>
    Private Sub TextEditDirectory_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TextEditDirectory.ButtonClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.TextEditDirectory.Text = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar seleccionar el folder:{0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every action button is first enabled when the grid has data rows. The two acknowledgment
    ''' buttons are then narrowed using the business table. For example, three rows that all have
    ''' AcknowledgmentSent = True leave the Acuse button disabled. The Acknowledgment button also
    ''' needs the Recibido direction and at least one row with TimbreAcknowledgmentSent = False.
    ''' </summary>
    Private Sub RefreshButtons()
        Me.BarButtonItemImport.Enabled = Me.XtraGridImportCFD.ValidateFilesGridView.DataRowCount > 0
        Me.BarButtonItemAcuse.Enabled = Me.XtraGridImportCFD.ValidateFilesGridView.DataRowCount > 0
        Me.BarButtonItemAcknowledgment.Enabled = Me.XtraGridImportCFD.ValidateFilesGridView.DataRowCount > 0
        Me.BarButtonItemAcknowledgmentTimbre.Enabled = Me.XtraGridImportCFD.ValidateFilesGridView.DataRowCount > 0
        Me.BarButtonItemClose.Enabled = Me.XtraGridImportCFD.ValidateFilesGridView.DataRowCount > 0

        If Not Me.ImportCFDBAL Is Nothing AndAlso Not Me.ImportCFDBAL.ImportCFDXMLTable Is Nothing Then
            ' CurrentRows leaves deleted rows out of the count.
            Dim PendingAcuseRows() As System.Data.DataRow = Me.ImportCFDBAL.ImportCFDXMLTable.Select("AcknowledgmentSent = False", String.Empty, System.Data.DataViewRowState.CurrentRows)
            Me.BarButtonItemAcuse.Enabled = Not PendingAcuseRows Is Nothing AndAlso PendingAcuseRows.Length > 0

            Dim PendingReceptionRows() As System.Data.DataRow = Me.ImportCFDBAL.ImportCFDXMLTable.Select("TimbreAcknowledgmentSent = False", String.Empty, System.Data.DataViewRowState.CurrentRows)
            Me.BarButtonItemAcknowledgment.Enabled = Me.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido AndAlso Not PendingReceptionRows Is Nothing AndAlso PendingReceptionRows.Length > 0
        End If

        ' RowCount counts the grid's visible rows, including group rows, while DataRowCount above
        ' counts data rows only.
        If Me.XtraGridImportCFD.ValidateFilesGridView.RowCount = 0 Then
            Me.SessionSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Rows whose AcknowledgmentSentNotified is False count as pending. With none pending, an
    ''' interactive user is asked whether to send anyway, while auto mode skips sending. When
    ''' sending happens, the whole table is passed, not just the pending rows. Errors are swallowed,
    ''' and a message is shown only in interactive mode.
    ''' </summary>
    Private Sub ImportResultsToSuppliers(ByVal ShowMessage As Boolean)
        Dim PendingRows() As System.Data.DataRow
        Dim SendResults As Boolean

        Try
            Me.SetProgramMessage("Enviando los acuses a los proveedores")
            PendingRows = Me.ImportCFDBAL.ImportCFDXMLTable.Select("AcknowledgmentSentNotified = False", String.Empty, System.Data.DataViewRowState.CurrentRows)
            SendResults = False

            If Not PendingRows Is Nothing AndAlso PendingRows.Length > 0 Then
                SendResults = True
            ElseIf Not Me.mAutoProcess AndAlso MessageBox.Show("No existen registros pendientes de envío, desea enviar los resultados de todas formas?", "Confirmar proceso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                SendResults = True
            End If

            If (Not PendingRows Is Nothing AndAlso PendingRows.Length > 0) OrElse SendResults Then
                Dim SentCount As Integer = Me.ImportCFDProcess.SendResultsToSuppliers(Me.ImportCFDBAL.ImportCFDXMLTable)
                Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()

                ' ShowMessage is True only from the acknowledgment button; the import pipeline
                ' passes False.
                If ShowMessage Then
                    If SentCount > 0 Then
                        If Not Me.mAutoProcess Then
                            MessageBox.Show(String.Format("Se han enviado '{0}' acuses para su recepción", SentCount), "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    ElseIf Not Me.mAutoProcess Then
                        MessageBox.Show("No hay acuses para enviar")
                    End If
                End If
            End If
        Catch ex As Exception
            If Not Me.mAutoProcess Then
                MessageBox.Show(String.Format("Ocurrió el siguiente error al enviar los resultados a los proveedores:{0}", ex.Message))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pending-row and confirmation rules as ImportResultsToSuppliers, but sends
    ''' to the address in gInterfaseBetaConfig.EmailForResults through the business layer. When that
    ''' configuration is missing, the exception lands in the Catch block below. In auto mode the
    ''' error is written to the Application event log as an Information entry instead of being
    ''' shown.
    ''' </summary>
    Private Sub ImportResultsToAdmin(ByVal ShowMessage As Boolean)
        Dim PendingRows() As System.Data.DataRow
        Dim SendResults As Boolean

        Try
            Me.SetProgramMessage("Enviando los resultados al administrador")
            PendingRows = Me.ImportCFDBAL.ImportCFDXMLTable.Select("AcknowledgmentSentNotified = False", String.Empty, System.Data.DataViewRowState.CurrentRows)
            SendResults = False

            If Not PendingRows Is Nothing AndAlso PendingRows.Length > 0 Then
                SendResults = True
            ElseIf Not Me.mAutoProcess AndAlso MessageBox.Show("No existen registros pendientes de envío, desea enviar los resultados de todas formas?", "Confirmar proceso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                SendResults = True
            End If

            If (Not PendingRows Is Nothing AndAlso PendingRows.Length > 0) OrElse SendResults Then
                Dim SentCount As Integer = Me.ImportCFDBAL.SendResultsToAdmin(gInterfaseBetaConfig.EmailForResults, False)
                Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()

                If ShowMessage Then
                    If SentCount > 0 Then
                        If Not Me.mAutoProcess Then
                            MessageBox.Show(String.Format("Se han enviado '{0}' acuses para su recepción", SentCount), "Importar archivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    ElseIf Not Me.mAutoProcess Then
                        MessageBox.Show("No hay acuses para enviar")
                    End If
                End If
            End If
        Catch ex As Exception
            If Not Me.mAutoProcess Then
                MessageBox.Show(String.Format("Ocurrió el siguiente error al enviar los resultados al administrador:{0}", ex.Message))
            Else
                CLS_EventLog.WriteToEventLog(String.Format("Ocurrió el siguiente error al enviar los resultados al administrador:{0}", ex.Message), "eFacturasWinForms", System.Diagnostics.EventLogEntryType.Information, "Application")
            End If
        End Try
    End Sub
#End Region

#Region "Form constructor"
    ''' <summary>
    ''' BringToFront calls set the z-order: the top layout first, then the grid docked to fill the
    ''' rest of the form, and last the progress control. The progress control therefore sits above
    ''' the grid whenever it is made visible.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.Controls.Add(Me.LayoutControlTop)
        Me.LayoutControlTop.BringToFront()
        Me.XtraGridImportCFD = New XtraImportCFDGrid With {.Dock = DockStyle.Fill}
        Me.Controls.Add(Me.XtraGridImportCFD)
        Me.XtraGridImportCFD.BringToFront()
        Me.ProcessProgressControl.BringToFront()
    End Sub

#End Region

#Region "Forms Method"

    ''' <summary>
    ''' Places the progress control's top-left corner 30 pixels above and left of the form's center.
    ''' Width / 2 is a Double that is rounded when stored into the Integer X. For example, a width
    ''' of 801 gives 400.5 - 30 = 370.5, which banker's rounding turns into 370; an 800 by 600 form
    ''' gives (370, 270). Forms of 60 pixels or less in either dimension leave the control where it
    ''' is.
    ''' </summary>
    Public Sub RelocateProgressControl()
        Dim bounds As System.Drawing.Point
        Dim PXY As System.Drawing.Point

        If Me.Width > 60 AndAlso Me.Height > 60 Then
            PXY.X = (Me.Width / 2) - 30

            PXY.Y = (Me.Height / 2) - 30
            bounds = PXY

            Me.ProcessProgressControl.Location = bounds
        End If

    End Sub

    ''' <summary>
    ''' Id is the status combo index. It is called from Load and SimpleButton1 and rebuilds
    ''' everything for that status: the direction combo, the cached general configuration, a new
    ''' CLS_ImportCFDBAL, the grid binding, files from the configured input folder, and the progress
    ''' bindings. Its Finally block re-enables events and hides the progress control, and callers
    ''' rely on that.
    ''' </summary>
    Public Sub InitData(ByVal Id As Integer)
        Dim enumDirection() As String = CLS_ComprobanteInfo.DirectionNames
        Dim I As Integer
        Dim E As String
        Try
            ' On the first call ImportCFDBAL is still Nothing, so only the grid row-count rules
            ' apply to the buttons.
            Me.RefreshButtons()
            I = 0
            Me.ImportDirectionComboBoxEdit.Properties.Items.Clear()
            For Each E In enumDirection

                Me.ImportDirectionComboBoxEdit.Properties.Items.Add(E)
                I += 1
            Next
            ' The enum is used as its integer value, so the selected item is the one at that
            ' position in DirectionNames.
            Me.ImportDirectionComboBoxEdit.SelectedIndex = Me.CFDDirection
            Me.SetProgramMessage("Consultando configuración")

            ' The general configuration is loaded once and kept in the shared global; later calls
            ' reuse it.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            End If

            Me.TextEditDirectory.Text = gGeneralConfig.ImportedDirectory

            Me.SetProgramMessage("Consultando archivos a importar")

            'Instanciamos la clase que interactúa con la solicitud de interfase
            Me.ImportCFDBAL = New CLS_ImportCFDBAL(Me.CFDDirection, Me.TextEditDirectory.Text, Id)

            Me.ImportTable = Me.ImportCFDBAL.ImportCFDXMLTable
            'Cargamos los permanentes en el gridcontrol principal

            Me.XtraGridImportCFD.ValidatedFilesGridControl.DataSource = Me.ImportTable

            ' Uses the business layer's own loader, not this form's LoadFilesFromDirectory, and
            ' only when the configured input folder exists.
            If IO.Directory.Exists(gGeneralConfig.ImportInputDirectory) Then
                Me.ImportCFDBAL.LoadFilesFromDirectory(gGeneralConfig.ImportInputDirectory)
            End If

            'Agregamos los binddings script
            Me.ProcessProgressControl.DataBindings.Clear()
            Me.ProcessProgressControl.DataBindings.Add("Value", Me.ImportCFDBAL.ProgressTable, "Value")
            Me.ProcessProgressControl.DataBindings.Add("Message", Me.ImportCFDBAL.ProgressTable, "Title")
            Me.ProcessProgressControl.DataBindings.Add("MaxValue", Me.ImportCFDBAL.ProgressTable, "MaxValue")

        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error al intentar la carga de inicio de pantalla 'InitData':{0}", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            Me.bEnableEvents = True
            Me.Cursor = Cursors.Default
            Me.ProcessProgressControl.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' When web validation is off in the configuration, the business layer validates every row
    ''' locally and returns. Otherwise the grid is walked from its first visible row. Each data row
    ''' belonging to ImportTable is copied into a one-row table and sent to the web service, and the
    ''' result is merged back by file name. A failure on one row is recorded on that row and does
    ''' not stop the loop.
    ''' </summary>
    Public Sub Validate()

        If gGeneralConfig Is Nothing Then
            gGeneralConfig = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        End If
        If Not gGeneralConfig.ValidateXMLforWebService Then
            'Validamos los permanentes de forma normal
            Me.ImportCFDBAL.ValidateSATRequirements()
            Exit Sub
        End If
        Dim FacturakService As CLS_FacturakServiceProxy
        Dim ResultValidation As System.Data.DataTable
        Dim NewRow As System.Data.DataRow
        Dim DrowOlper As System.Data.DataRow
        Dim ValidationTable As System.Data.DataTable

        If Me.XtraGridImportCFD.ValidateFilesGridView.RowCount > 0 Then
            'Cargamos el nombre del servicio activo
            FacturakService = New CLS_FacturakServiceProxy
            FacturakService.ActiveService = FacturakService.FacturakServiceActive()

            ' The loop moves the grid focus, so rows are processed in the grid's visible sort and
            ' filter order.
            Me.XtraGridImportCFD.ValidateFilesGridView.MoveFirst()

            Me.SplashScreenManager1.ShowWaitForm()
            Dim ended As Boolean = False
            Dim Numerofila As Integer = 1
            While Not ended
                DrowOlper = Me.XtraGridImportCFD.ValidateFilesGridView.GetFocusedDataRow()
                If Not DrowOlper Is Nothing Then
                    ' GetFocusedDataRow gives Nothing for group rows, and the table check skips
                    ' any row that does not come from ImportTable, so those rows are passed over
                    ' but still counted in Numerofila.
                    If DrowOlper.Table IsNot Nothing AndAlso DrowOlper.Table Is Me.ImportTable Then

                        Me.SplashScreenManager1.SetWaitFormCaption(String.Format("Ejecutando validación {0} de {1}", Numerofila, Me.XtraGridImportCFD.ValidateFilesGridView.RowCount))
                        Me.SplashScreenManager1.SetWaitFormDescription("Obteniendo resultado de validación por WebService")
                        'Validamos la fila actual a travéz de una función del ws

                        ValidationTable = Me.ImportTable.Clone
                        NewRow = ValidationTable.NewRow

                        NewRow(Me.Columns.ImportCFDId.ToString) = DrowOlper(Me.Columns.ImportCFDId.ToString) 'ID del registro a reemplazar
                        NewRow(Columns.ProgressHorizontal.ToString) = DrowOlper(Columns.ProgressHorizontal.ToString) 'ID del registro a reemplazar
                        NewRow(Me.Columns.PathDirectoryOrigin.ToString) = DrowOlper(Me.Columns.PathDirectoryOrigin.ToString) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.DirectoryFileNameCFD.ToString) = DrowOlper(Me.Columns.DirectoryFileNameCFD.ToString) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.FileNameCFD.ToString) = DrowOlper(Me.Columns.FileNameCFD.ToString) 'Campo a editar para enviar al servicio web

                        NewRow(Me.Columns.TypeCFD.ToString()) = DrowOlper(Me.Columns.TypeCFD.ToString()) 'Campo a editar para enviar al servicio web

                        NewRow(Me.Columns.CFD_Emisor_External_Id.ToString) = DrowOlper(Me.Columns.CFD_Emisor_External_Id.ToString) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.CFD_Emisor_Accounting_Id.ToString) = DrowOlper(Me.Columns.CFD_Emisor_Accounting_Id.ToString) 'Campo a editar para enviar al servicio web

                        NewRow(Me.Columns.CFD_Status_Code.ToString()) = DrowOlper(Me.Columns.CFD_Status_Code.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.Comparacion_Bien.ToString) = DrowOlper(Me.Columns.Comparacion_Bien.ToString) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.Validaciones.ToString) = DrowOlper(Me.Columns.Validaciones.ToString) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.CFD_IMPORT_STATUS_CODE.ToString()) = DrowOlper(Me.Columns.CFD_IMPORT_STATUS_CODE.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.CFD_IMPORT_STATUS_DESC.ToString()) = DrowOlper(Me.Columns.CFD_IMPORT_STATUS_DESC.ToString()) 'Campo a editar para enviar al servicio web

                        NewRow(Me.Columns.AcknowledgmentSatus.ToString()) = DrowOlper(Me.Columns.AcknowledgmentSatus.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.AcknowledgmentSent.ToString()) = DrowOlper(Me.Columns.AcknowledgmentSent.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.AcknowledgmentSentNotified.ToString()) = DrowOlper(Me.Columns.AcknowledgmentSentNotified.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.TimbreAcknowledgmentSent.ToString()) = DrowOlper(Me.Columns.TimbreAcknowledgmentSent.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.TimbreAcknowledgmentSentNotified.ToString()) = DrowOlper(Me.Columns.TimbreAcknowledgmentSentNotified.ToString()) 'Campo a editar para enviar al servicio web
                        NewRow(Me.Columns.FileReadedBinary.ToString) = DrowOlper(Me.Columns.FileReadedBinary.ToString) 'Campo a editar para enviar al servicio web
                        ValidationTable.Rows.Add(NewRow)
                        'Enviamos la información al servicio a través de las funciones de validación
                        Try
                            ' The direction and status are sent as combo indexes, together with
                            ' the directory text, just as InitData used them.
                            ResultValidation = FacturakService.ValidateSATRequirementsWebService(Me.ImportDirectionComboBoxEdit.SelectedIndex, Me.TextEditDirectory.Text, Me.ComboBoxStatus.SelectedIndex, ValidationTable)

                            'Si el resultado de la validación fue positivo actualizamos el progreso actual
                            Me.ActualizarDatos(ResultValidation, NewRow(Me.Columns.FileNameCFD.ToString))
                            System.Windows.Forms.Application.DoEvents()
                            Me.XtraGridImportCFD.ValidatedFilesGridControl.RefreshDataSource()
                        Catch ex As Exception
                            ' The flags are set on the original grid row, so the user sees which
                            ' file failed and why while the loop continues.
                            DrowOlper(Me.Columns.AnyFailValidation.ToString) = True
                            DrowOlper(Me.Columns.AnyFailMessage.ToString) = ex.Message
                        End Try

                    End If
                End If
                ' IsLastVisibleRow is read before MoveNext, so the last row is processed before
                ' the loop ends.
                ended = Me.XtraGridImportCFD.ValidateFilesGridView.IsLastVisibleRow
                Me.XtraGridImportCFD.ValidateFilesGridView.MoveNext()
                Numerofila += 1
            End While
            Me.SplashScreenManager1.CloseWaitForm()
        End If

    End Sub

    ''' <summary>
    ''' Copies the first result row onto every ImportTable row with the same short file name, so two
    ''' loaded files with equal names in different folders both receive the same result. An empty
    ''' result table makes Rows(0) throw, and Validate's catch marks the row as failed.
    ''' </summary>
    Private Sub ActualizarDatos(ByVal ResultDataFromSql As System.Data.DataTable, ByVal strFileName As String)
        If Not ResultDataFromSql Is Nothing Then

            ' Single quotes are doubled for the filter syntax. For example, O'Brien.xml becomes
            ' [FileNameCFD]='O''Brien.xml'. A Nothing name is treated as empty.
            Dim olped() As System.Data.DataRow = Me.ImportTable.Select(String.Format("[{0}]='{1}'", Columns.FileNameCFD.ToString, If(strFileName, String.Empty).Replace("'", "''")))

            For Each Nd As System.Data.DataRow In olped

                Nd(Me.Columns.PathDirectoryOrigin.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.PathDirectoryOrigin.ToString)
                Nd(Me.Columns.DirectoryFileNameCFD.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.DirectoryFileNameCFD.ToString)
                Nd(Me.Columns.FileNameCFD.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.FileNameCFD.ToString)
                Nd(Me.Columns.CFD_Emisor_External_Id.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.CFD_Emisor_External_Id.ToString)
                Nd(Me.Columns.CFD_Emisor_Accounting_Id.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.CFD_Emisor_Accounting_Id.ToString)
                Nd(Me.Columns.CFD_Status_Code.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.CFD_Status_Code.ToString)
                Nd(Me.Columns.Comparacion_Bien.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.Comparacion_Bien.ToString)
                Nd(Me.Columns.Validaciones.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.Validaciones.ToString)
                Nd(Me.Columns.CFD_IMPORT_STATUS_CODE.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.CFD_IMPORT_STATUS_CODE.ToString)
                Nd(Me.Columns.CFD_IMPORT_STATUS_DESC.ToString) = ResultDataFromSql.Rows(0)(Me.Columns.CFD_IMPORT_STATUS_DESC.ToString)

                Nd(Me.Columns.AcknowledgmentSatus.ToString()) = ResultDataFromSql.Rows(0)(Me.Columns.AcknowledgmentSatus.ToString())
                Nd(Me.Columns.AcknowledgmentSent.ToString()) = ResultDataFromSql.Rows(0)(Me.Columns.AcknowledgmentSent.ToString())
                Nd(Me.Columns.AcknowledgmentSentNotified.ToString()) = ResultDataFromSql.Rows(0)(Me.Columns.AcknowledgmentSentNotified.ToString())
                Nd(Me.Columns.TimbreAcknowledgmentSent.ToString()) = ResultDataFromSql.Rows(0)(Me.Columns.TimbreAcknowledgmentSent.ToString())
                Nd(Me.Columns.TimbreAcknowledgmentSentNotified.ToString()) = ResultDataFromSql.Rows(0)(Me.Columns.TimbreAcknowledgmentSentNotified.ToString())
            Next
        End If
    End Sub

    Private Function FileExistsValidation(ByVal FileName As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one row for each top-level *.xml file in the folder whose full path is not already in
    ''' DirectoryFileNameCFD. It returns True on success. A missing folder or any other error is
    ''' rethrown with a wrapping message, so the directory error arrives prefixed by the outer text.
    ''' </summary>
    Public Function LoadFilesFromDirectory(ByVal InputDirectory As String) As Boolean
        'Agregamos una a una las nuevas filas en la tabla cuando el archivo no existe en la tabla actual

        Dim FileList() As String
        Dim currentFile As Integer
        Dim OLDero() As System.Data.DataRow
        Dim strNewRow As System.Data.DataRow

        Try
            If Not String.IsNullOrEmpty(InputDirectory) AndAlso IO.Directory.Exists(InputDirectory) Then

                ' GetFiles searches only the top directory. With a three-letter extension pattern,
                ' .NET also matches longer extensions that start with xml.
                FileList = IO.Directory.GetFiles(InputDirectory, "*.xml")

                If Not FileList Is Nothing Then

                    If FileList.Length > 0 Then

                        Me.SplashScreenManager1.ShowWaitForm()
                        currentFile = 1
                        For Each currentFileName As String In FileList

                            Me.SplashScreenManager1.SetWaitFormCaption(String.Format("Cargando archivo {0} de {1}", currentFile, FileList.Length))
                            Me.SplashScreenManager1.SetWaitFormDescription(currentFileName & ", leyendo y cargando los datos")

                            ' Duplicates are detected by full path, with quotes doubled for the
                            ' filter expression, so the same name in another folder is still
                            ' added.
                            OLDero = Me.ImportTable.Select(String.Format("{0}='{1}'", Me.Columns.DirectoryFileNameCFD.ToString, currentFileName.Replace("'", "''")))
                            If OLDero IsNot Nothing AndAlso OLDero.Length = 0 Then

                                'Cargamos el archivo XML en la tabla
                                Dim PathFileXML = New System.IO.FileInfo(currentFileName)

                                If PathFileXML.Exists Then

                                    strNewRow = Me.ImportTable.NewRow
                                    strNewRow(Me.Columns.DirectoryFileNameCFD.ToString) = currentFileName

                                    If Me.ImportTable.Columns.Contains(Me.Columns.FileNameCFD.ToString) Then
                                        strNewRow(Me.Columns.FileNameCFD.ToString) = PathFileXML.Name
                                    End If

                                    strNewRow(Me.Columns.FileReadedBinary.ToString) = CLS_ImportCFDBAL.ReadTextFile(PathFileXML.FullName, Nothing)

                                    Me.ImportTable.Rows.Add(strNewRow)

                                End If

                            End If
                            ' The counter advances for skipped files too, so the caption counts
                            ' every file found.
                            currentFile += 1
                        Next

                    End If
                End If

            Else
                Throw New System.Exception("El directorio de archivos no pudo ser encontrado o no existe")

            End If
            LoadFilesFromDirectory = True

        Catch ex As Exception
            Dim ErrorStr As String = String.Format("Ocurrió un error al intentar leer los archivos desde el directorio original:{0}", ex.Message)
            Console.WriteLine(ErrorStr)
            Throw New System.Exception(ErrorStr)
        Finally
            ' The wait form is closed here even when an exception is being rethrown.
            If Me.SplashScreenManager1.IsSplashFormVisible Then
                Me.SplashScreenManager1.CloseWaitForm()
            End If

        End Try

    End Function

#End Region

End Class
