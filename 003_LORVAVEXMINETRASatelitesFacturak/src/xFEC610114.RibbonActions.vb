' Gathers XML files into gv_CFDFilesTable, then validates, processes and imports them, and can
' send emails to suppliers and a results email depending on flags in gInterfaseBetaConfig. The
' Load handler loads that configuration, fills the type combo and, in AutoProcess mode, may start
' processing by clicking a button itself. Every ribbon handler follows one pattern: it runs only
' while bEnableEvents is True, clears it for its duration so other clicks cannot re-enter, and
' restores it, the cursor and the status message in Finally. Caught errors go to ShowMessage when
' AutoProcess is set and to a message box otherwise, so unattended runs do not stop on a dialog.
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.Satelites
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms

Partial Public Class xFEC610114
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager

    ''' <summary>
    ''' Shown only while ReadFiles runs in the processing handlers, after RelocateProgressControl
    ''' has positioned it, and hidden again in their Finally blocks.
    ''' </summary>
    Friend WithEvents XtraProgressControl As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents btn_Load As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btn_Process As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Holds the wait form opened and closed by
    ''' ChangeShowOrHideSplashScreenManagerForImportProcess; the validate and selected-file handlers
    ''' also close it in Finally so it never outlives their run.
    ''' </summary>
    Private WithEvents MainSplashScreenManager As SplashScreenManager

#Region "Global Objects Declarations"
    Dim gv_Grid As XtraImportCFDGrid
    Dim gv_CheckMarksSelection As WinForms.Common.GridCheckMarksSelection
    Dim gv_importCFDBAL As CLS_ImportCFDBALVilla
    Dim gv_ImportCFD As CLS_ImportCFD

    ''' <summary>
    ''' File list built by btn_Load_ItemClick with FilePath, optional FileName and Bytes columns;
    ''' the processing handlers refuse to run while it is Nothing or has no rows.
    ''' </summary>
    Dim gv_CFDFilesTable As DataTable
    Dim gv_IsClosingForm As Boolean
    ''' <summary>
    ''' Set to True for the length of a ReadFiles run in ProcessFiles_ItemClick and
    ''' ProcessSelectedFiles_ItemClick, and back to False afterwards.
    ''' </summary>
    Dim gv_CancelProcess As Boolean
    ''' <summary>
    ''' iStart and iEnd only feed the wait form caption here, so whatever they hold when the wait
    ''' form opens is what the user sees.
    ''' </summary>
    Dim iStart As Integer
    Dim iEnd As Integer
#End Region
    ''' <summary>
    ''' The bStart check makes the setup run once even if Load fires again; bEnableEvents stays
    ''' False until Finally so no ribbon handler can run against half-built state.
    ''' </summary>
    Private Sub init(sender As Object, e As EventArgs) Handles MyBase.Load
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name

                Try
                    gv_ImportCFD = New CLS_ImportCFD
                    ' Loaded before anything reads it, because the AutoProcess branch below and
                    ' every later handler consult gInterfaseBetaConfig; an exception here skips
                    ' the rest of the setup and goes to the Catch.
                    gInterfaseBetaConfig = New CLS_InterfaseBetaConfigBAL().LoadConfiguration()
                    'Llenado de ComboBox para seleccion de tipo(s) de archivo a cargar:
                    For Each s As String In [Enum].GetNames(GetType(eImportStatusCFD))
                        ' The combo lists the eImportStatusCFD names in declaration order, so
                        ' index 0 (selected next) is the first enum member, and InitData receives
                        ' that same index.
                        TipoComboBoxEdit.Properties.Items.Add(s)
                    Next
                    TipoComboBoxEdit.SelectedIndex = 0
                    InitData(TipoComboBoxEdit.SelectedIndex)

                    ' Adds check-mark selection to ValidateFilesGridView;
                    ' ProcessSelectedFiles_ItemClick later reads checked rows through the table's
                    ' Selected column.
                    gv_CheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(XtraImportCFDGrid1.ValidateFilesGridView)

                    If AutoProcess Then
                        If gInterfaseBetaConfig IsNot Nothing Then
                            If gInterfaseBetaConfig.AutoStart Then
                                ' Unattended start: the click is made here, while bEnableEvents is
                                ' still False, so whatever handler the button triggers sees the
                                ' guard as closed.
                                btn_StartProcess.PerformClick()
                            End If
                        Else
                            ' A missing configuration is fatal in AutoProcess mode, and this
                            ' message box appears even then, before the form closes.
                            MessageBox.Show("Error al leer la configuración de aplicación.", "Error al importar", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Close()
                        End If
                    End If
                Catch ex As Exception
                    If AutoProcess Then
                        ShowMessage(String.Format("Error al iniciar la forma: {0}", ex.Message))
                    Else
                        MessageBox.Show(String.Format("Error al iniciar la forma: {0}", ex.Message))
                    End If
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub
    Private Sub xFEC610114_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not gv_IsClosingForm Then
            ' Only a grid with rows is checked; GetChanges returns Nothing when no row was added,
            ' edited or deleted, which the next condition handles.
            If XtraImportCFDGrid1.ValidateFilesGridView.RowCount > 0 Then
                Dim modifiedTable As DataTable = CType(XtraImportCFDGrid1.ValidatedFilesGridControl.DataSource, DataTable).GetChanges()
                ' AndAlso short-circuits, so the question is only asked for a changed table
                ' outside AutoProcess mode; answering No cancels the close.
                If modifiedTable IsNot Nothing AndAlso modifiedTable.Rows.Count > 0 AndAlso Not AutoProcess AndAlso
                        MessageBox.Show(String.Format("Cierra {0} sin continuar con el proceso de validación?", ReadFilesRibbonPageGroup.ItemLinks.Item(2).Item.Caption), "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    e.Cancel = True
                Else
                    ' Every other outcome, including an unchanged table or a Yes answer, clicks
                    ' the third link of ReadFilesRibbonPageGroup (index 2 is zero-based) before
                    ' the form closes, whose caption is the one quoted in the question.
                    ReadFilesRibbonPageGroup.ItemLinks.Item(2).Item.PerformClick()
                End If
            End If
        End If
    End Sub
#Region "Ribbon actions"
    Private Sub btn_Load_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Obteniendo archivos para importar...")
                Dim files As String() = Common.Classes.CLS_FileAccess.PerformOpenFileDialog("Selecciona Archivos ...", "XML Files (*.xml)|*.xml", , True)
                Dim fileName As String
                For fileIndex = 0 To files.Length - 1
                    fileName = files(fileIndex)
                    ' A path over 250 characters is cut to its first 150 characters plus its last
                    ' four, e.g. a 300-character "...\factura.xml" becomes 154 characters ending
                    ' in ".xml"; the file is moved only when that target does not exist, otherwise
                    ' the long name is kept.
                    If fileName.Length > 250 Then
                        Dim newFileName As Object
                        newFileName = String.Concat(fileName.Substring(0, 150), fileName.Substring(fileName.Length - 4, 4))
                        Dim file As New IO.FileInfo(newFileName)
                        If Not file.Exists Then
                            IO.File.Move(fileName, newFileName)
                            fileName = newFileName
                        End If
                    End If
                    ' Removes "$" from the file name part only: "C:\in\a$b.xml" is renamed on disk
                    ' to "ab.xml" in the same folder, and fileName is rebuilt as "C:\in\ab.xml" so
                    ' the row points at the renamed file.
                    If fileName.Contains("$") Then
                        Dim fileOnlyName = My.Computer.FileSystem.GetName(fileName)
                        My.Computer.FileSystem.RenameFile(fileName, fileOnlyName.Replace("$", String.Empty))
                        fileName = IO.Path.Combine(IO.Path.GetDirectoryName(fileName), fileOnlyName.Replace("$", String.Empty))
                    End If
                    If Not String.IsNullOrEmpty(fileName) Then
                        Dim file As New IO.FileInfo(fileName)
                        ' Files that no longer exist after the renames are skipped silently
                        ' instead of adding a row that ReadTextFile could not read.
                        If file.Exists Then
                            ' gv_CFDFilesTable must already exist with FilePath and Bytes columns;
                            ' a Nothing table or a missing column raises, and the Catch reports it
                            ' for the whole batch, keeping rows added before the failure.
                            Dim largeRowInfo As DataRow = gv_CFDFilesTable.NewRow()
                            largeRowInfo.Item("FilePath") = fileName
                            ' FileName is optional because not every table layout has that column.
                            If gv_CFDFilesTable.Columns.Contains("FileName") Then
                                largeRowInfo.Item("FileName") = file.Name
                            End If
                            largeRowInfo.Item("Bytes") = CLS_ImportCFDBAL.ReadTextFile(fileName, Nothing)
                            gv_CFDFilesTable.Rows.Add(largeRowInfo)
                        End If
                    End If
                Next
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                End If
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub cmdSeleccionaDirectorio_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim selectedPath As String = Common.Classes.CLS_Directory.SelectPath
                Dim dir As String
                SetProgramMessage("Obteniendo archivos del folder...")
                dir = selectedPath
                ' An empty path, as when no folder is chosen, leaves the table untouched.
                If Not String.IsNullOrEmpty(dir) Then
                    LoadFilesFromDirectory(dir)
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                End If
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub btn_Process_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Import runs only when gv_importCFDBAL holds a non-empty ImportCFDXMLTable;
                ' otherwise the handler skips straight to the CloseWhenFinish check.
                If gv_importCFDBAL IsNot Nothing AndAlso gv_importCFDBAL.ImportCFDXMLTable IsNot Nothing AndAlso gv_importCFDBAL.ImportCFDXMLTable.Rows.Count > 0 Then
                    SetProgramMessage("Validaciones finales de campos...")
                    ' Runs validation on the active control so a pending grid edit is raised
                    ' before ImportCFDs reads the table.
                    Me.Validate()
                    SetProgramMessage("Procesando base contra información procesada del CFD...")
                    gv_importCFDBAL.ImportCFDs()
                    If gInterfaseBetaConfig IsNot Nothing Then
                        If gInterfaseBetaConfig.SendResultsToSuppliers Then
                            SetProgramMessage("Enviando correos de resultados a proveedores...")
                            SendEmailsToSuppliers(False)
                        End If
                        If gInterfaseBetaConfig.SendResultEmail Then
                            SetProgramMessage("Enviando correo con resultados...")
                            SendResultEmail(False)
                        End If
                    End If
                    ' bEnableEvents is opened briefly because the clicked link's handler checks it
                    ' and would otherwise do nothing; it is closed again so the Finally below
                    ' restores it once.
                    bEnableEvents = True
                    ReadFilesRibbonPageGroup.ItemLinks.Item(2).Item.PerformClick()
                    bEnableEvents = False
                End If
                ' Closing depends only on CloseWhenFinish, so with that flag set the form closes
                ' even when nothing was imported.
                If gInterfaseBetaConfig IsNot Nothing AndAlso gInterfaseBetaConfig.CloseWhenFinish Then
                    Close()
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al cargar los archivos: {0}", ex.Message))
                End If
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region
#Region "ImportDocumentsGridXMLRibbonPageGroup"
    Private Sub btn_RelateXMLErrorEmptyProductData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Needs files from the load step; without them only interactive users get the
                ' hint, and AutoProcess runs return quietly.
                If gv_CFDFilesTable IsNot Nothing AndAlso gv_CFDFilesTable.Rows.Count > 0 Then
                    RelocateProgressControl()
                    XtraProgressControl.Visible = True
                    SetProgramMessage("Cargando archivos XML a la grid para insertar cabeceras...")
                    Validate()
                    SetProgramMessage("Obteniendo resultados de perfil de configuración...")
                    ReadFiles()
                    If gInterfaseBetaConfig IsNot Nothing Then
                        If gInterfaseBetaConfig.SendResultsToSuppliers Then
                            SetProgramMessage("Enviando correos de resultados a proveedores...")
                            SendEmailsToSuppliers(False)
                        End If
                        If gInterfaseBetaConfig.SendResultEmail Then
                            SetProgramMessage("Enviando correo con resultados...")
                            SendResultEmail(False)
                        End If
                    End If
                Else
                    If Not AutoProcess Then
                        MessageBox.Show("Para importar archivos, primero debe ejecutar el paso: Paso 1: Leer archivos.")
                    End If
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ' This handler adds the stack trace to the error text, on a new line after the
                    ' message.
                    ShowMessage(String.Format("Ocurrió un error al cargar los archivos: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al cargar los archivos: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                End If
            Finally
                XtraProgressControl.Visible = False
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub ProcessFiles_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_Process.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If gv_CFDFilesTable IsNot Nothing AndAlso gv_CFDFilesTable.Rows.Count > 0 Then
                    RelocateProgressControl()
                    XtraProgressControl.Visible = True
                    ' Raised before ReadFiles and cleared only after the whole sequence, including
                    ' the emails and the link click, completes.
                    gv_CancelProcess = True
                    SetProgramMessage("Cargando archivos XML a la grid para insertar cabeceras...")
                    Validate()
                    SetProgramMessage("Obteniendo resultados de perfil de configuración...")
                    ' Emails are sent only after ReadFiles completes, and each kind has its own
                    ' flag; a Nothing configuration sends neither.
                    ReadFiles()
                    If gInterfaseBetaConfig IsNot Nothing Then
                        If gInterfaseBetaConfig.SendResultsToSuppliers Then
                            SetProgramMessage("Enviando correos de resultados a proveedores...")
                            SendEmailsToSuppliers(False)
                        End If
                        If gInterfaseBetaConfig.SendResultEmail Then
                            SetProgramMessage("Enviando correo con resultados...")
                            SendResultEmail(False)
                        End If
                    End If
                    ' Same temporary reopening of bEnableEvents as in btn_Process_ItemClick, so
                    ' the third ReadFilesRibbonPageGroup link really runs.
                    bEnableEvents = True
                    ReadFilesRibbonPageGroup.ItemLinks.Item(2).Item.PerformClick()
                    bEnableEvents = False
                    gv_CancelProcess = False
                ElseIf Not AutoProcess Then
                    MessageBox.Show("Para importar archivos, primero debe ejecutar el paso: Paso 1: Leer archivos.")
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al procesar los archivos: {0}", ex.Message))
                Else
                    ' Interactive users see the stack trace; AutoProcess output keeps only the
                    ' message.
                    MessageBox.Show(String.Format("Ocurrió un error al procesar los archivos: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                End If
            Finally
                XtraProgressControl.Visible = False
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub ValidateFiles_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If gv_CFDFilesTable IsNot Nothing AndAlso gv_CFDFilesTable.Rows.Count > 0 Then
                    RelocateProgressControl()
                    XtraProgressControl.Visible = True
                    SetProgramMessage("Validando archivos...")
                    ReadFiles()
                    ' Refreshes the grid so results written to its data source by ReadFiles become
                    ' visible.
                    XtraImportCFDGrid1.ValidatedFilesGridControl.RefreshDataSource()
                    If Not AutoProcess Then
                        MessageBox.Show("Proceso terminado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    If Not AutoProcess Then
                        MessageBox.Show("No ha seleccionado archivos a validar")
                    End If
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al validar los archivos: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al validar los archivos: {0}", ex.Message))
                End If
            Finally
                ' A wait form still open after ReadFiles, such as one left by an exception, is
                ' closed here so it does not outlive the run.
                If MainSplashScreenManager.IsSplashFormVisible Then
                    MainSplashScreenManager.CloseWaitForm()
                End If
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub ProcessSelectedFiles_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btn_Load.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If gv_CFDFilesTable IsNot Nothing AndAlso gv_CFDFilesTable.Rows.Count > 0 Then
                    ' Select runs on the DataView's whole underlying table, so checked rows hidden
                    ' by a grid filter still count; a data source that is not a DataView raises
                    ' InvalidCastException, reported by the Catch.
                    If CType(XtraImportCFDGrid1.ValidateFilesGridView.DataSource, DataView).Table.Select("Selected = True").Length > 0 Then
                        RelocateProgressControl()
                        XtraProgressControl.Visible = True
                        SetProgramMessage("Procesando archivos seleccionados...")
                        gv_CancelProcess = True
                        ReadFiles()
                        XtraImportCFDGrid1.ValidatedFilesGridControl.RefreshDataSource()
                        If Not AutoProcess Then
                            MessageBox.Show("Proceso terminado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If Not AutoProcess Then
                            MessageBox.Show("No ha marcado archivos para procesar")
                        End If
                    End If
                ElseIf Not AutoProcess Then
                    MessageBox.Show("No ha seleccionado archivos a validar")
                End If
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al validar los archivos: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al validar los archivos: {0}", ex.Message))
                End If
            Finally
                ' Cleared in Finally, so an exception in ReadFiles still leaves gv_CancelProcess
                ' False afterwards.
                gv_CancelProcess = False
                If MainSplashScreenManager.IsSplashFormVisible Then
                    MainSplashScreenManager.CloseWaitForm()
                End If
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub UpdateSupplierInfo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Reloads supplier data, saves it through Update, then sends both emails without
                ' checking gInterfaseBetaConfig, unlike the processing handlers; gv_importCFDBAL
                ' must already be set, otherwise the Catch reports the error.
                gv_importCFDBAL.LoadSupplierInfo()
                gv_importCFDBAL.Update()
                SendEmailsToSuppliers(True)
                SendResultEmail(False)
            Catch ex As Exception
                If AutoProcess Then
                    ShowMessage(String.Format("Ocurrió un error al actualizar la información de proveedores: {0}", ex.Message))
                Else
                    MessageBox.Show(String.Format("Ocurrió un error al actualizar la información de proveedores: {0}", ex.Message))
                End If
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
#End Region

#Region "Watch Folder"

    Public Property directorioBase As String
    Public Property CFDDirection As Facturak.BusinessLayer.CLS_ComprobanteInfo.eCFDDirection Implements IShowOrHideSplashScreenManager.CFDDirection

    Public Property CFDImportStatus As eImportStatusCFD Implements IShowOrHideSplashScreenManager.CFDImportStatus

    ''' <summary>
    ''' When True, caught errors go to ShowMessage instead of message boxes, informational dialogs
    ''' are skipped, and the close question is never asked.
    ''' </summary>
    Public Property AutoProcess As Boolean Implements IShowOrHideSplashScreenManager.AutoProcess
    Public Property Path As String Implements IShowOrHideSplashScreenManager.Path

    ''' <summary>
    ''' Opening is skipped if a wait form is already visible, so a second call with True keeps the
    ''' old caption; e.g. iStart 1 and iEnd 50 give "Procesando items 1 al 50...". Closing is
    ''' likewise a no-op when nothing is shown.
    ''' </summary>
    Public Sub ChangeShowOrHideSplashScreenManagerForImportProcess(Show As Boolean) Implements IShowOrHideSplashScreenManager.ChangeShowOrHideSplashScreenManagerForImportProcess
        If Show Then
            If Not MainSplashScreenManager.IsSplashFormVisible Then
                MainSplashScreenManager.ShowWaitForm()
                MainSplashScreenManager.SetWaitFormCaption(String.Format("Procesando items {0} al {1}...", iStart, iEnd))
                MainSplashScreenManager.SetWaitFormDescription("Espere por favor...")
            End If
        Else
            If MainSplashScreenManager.IsSplashFormVisible Then
                MainSplashScreenManager.CloseWaitForm()
            End If
        End If
    End Sub

#End Region
End Class
