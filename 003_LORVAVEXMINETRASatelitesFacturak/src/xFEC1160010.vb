' Loads every sheet of a spreadsheet into one DataTable and shows it in a DevExpress grid. For
' each distinct value of the configured code column, it switches the global database connections
' to that company's project and saves one supplier record per row, copying cell values onto
' supplier properties by reflection. Interactive use goes LoadExcelFile → LoadAndBindExcelFile →
' ImportFromOnDemand, which hands _ReadingTable to a BackgroundWorker whose DoWork calls
' CreateDocumentsFromReadingTable and marshals row messages, progress and completion back to the
' UI. When IsAutomatic is set before Load, PendientesporRecibirPorCFDOXML instead processes every
' spreadsheet in the input directory on the UI thread, moves each file to an Imported or Invalid
' subfolder, and closes the form. Both paths share _ConfigInputRows, _ConfigMultiCompany and
' _ReadingTable, and write each row's outcome into its Msg column.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_MultiCompanyConfigInfo
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Clientes.ValroNor.CLS_NHConfig_Info
Imports System.Reflection

''' <summary>
''' Every button handler checks _worker.IsBusy first and then the shared bEnableEvents flag, so at
''' most one load, column, import or export operation is in progress at a time.
''' </summary>
Public Class xFEC1160010

#Region " Atributos "

    ''' <summary>
    ''' Import settings read through CLS_NHConfig_Info.LoadConfig: InputDirectory, FirstRow,
    ''' CodeField, MultiCompanyGroup and the BindingFieldsList that maps sheet column names to
    ''' supplier property names; reloaded after the column dialog closes.
    ''' </summary>
    Private _ConfigInputRows As GeneralConfig
    ''' <summary>
    ''' Resolves an RFC within a company group to a project id in ChangeConfig99Connection(String).
    ''' </summary>
    Private _ConfigMultiCompany As CLS_MultiCompanyConfigInfo
    ''' <summary>
    ''' Merged rows of all sheets of the last loaded file plus a Msg column; replaced, with the old
    ''' table disposed, on every load, and passed to the worker as its argument.
    ''' </summary>
    Private _ReadingTable As DataTable
    ''' <summary>
    ''' Created once in Load with cancellation and progress reporting enabled; ImportFromOnDemand
    ''' both starts it and requests its cancellation.
    ''' </summary>
    Private _worker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Path of the last loaded file, used only to name the file in the missing code column error.
    ''' </summary>
    Private _xmlExcelPath As String
    ''' <summary>
    ''' Backing field for IsAutomatic; it must be set before the form loads, because Load reads it
    ''' to decide whether to queue the unattended run.
    ''' </summary>
    Private _automatic As Boolean

#End Region

#Region " Eventos (Propiedades/Métodos) "

    ''' <summary>
    ''' Delegates matching RowAddMessage, GridFocusRowHandle and GridRefresh, so each of those
    ''' methods can re-invoke itself on the UI thread through Control.Invoke.
    ''' </summary>
    Public Delegate Sub DelSetMessage(ByVal CurrentRow As DataRow, ByVal Msg As String)
    Public Delegate Sub DelFocusRowHandle(ByVal index As Integer)
    Public Delegate Sub DelGridRefresh()

#End Region

#Region " Propiedades "

    Public Property IsAutomatic As Boolean
        Get
            Return _automatic
        End Get
        Set(value As Boolean)
            _automatic = value
        End Set
    End Property

#End Region

#Region " Rutinas de eventos "

    ''' <summary>
    ''' Loads both configurations before CheckColumns, which needs BindingFieldsList to color the
    ''' grid columns; a failure here is reported only in interactive mode.
    ''' </summary>
    Private Sub xFEC1160010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormNameBarStaticItem.Caption = Me.Name

            Me._ConfigInputRows = CLS_NHConfig_Info.LoadConfig()
            Me._ConfigMultiCompany = CLS_MultiCompanyConfigInfo.LoadConfig()

            CheckColumns()

            ' Runs on the UI thread once Load has returned (a form can't close inside its own Load),
            ' and ends by closing the form.
            If Me.IsAutomatic Then
                Me.BeginInvoke(New MethodInvoker(AddressOf PendientesporRecibirPorCFDOXML))
            End If

            'Assign the event handles we created
            _worker = New ComponentModel.BackgroundWorker
            ' The three handlers are attached once here; DoWork runs on a pool thread, while
            ' ProgressChanged and RunWorkerCompleted are raised on the UI thread because
            ' RunWorkerAsync is called from it.
            With _worker
                .WorkerSupportsCancellation = True
                .WorkerReportsProgress = True
                AddHandler .DoWork, AddressOf Me.DoWork
                AddHandler .ProgressChanged, AddressOf Me.ProgressChanged
                AddHandler .RunWorkerCompleted, AddressOf Me.RunWorkerCompleted
            End With

        Catch ex As Exception
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo inicializar el formulario. {0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a file, starting in the configured input directory only when that
    ''' directory exists, and loads it behind a wait form; on error the wait form is closed before
    ''' the message box so the box is not hidden behind it.
    ''' </summary>
    Private Sub LoadExcelFile(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        If _worker.IsBusy Then
            If Not Me.IsAutomatic Then MessageBox.Show("Se está ejecutando otra transacción. Debe esperar que finalice.", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If

        ' bEnableEvents works as a reentry guard: it is cleared for the whole handler and restored
        ' in Finally, so a click that arrives while the dialog or the load is still running
        ' returns at once.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        MyClass.Cursor = Cursors.WaitCursor

        Dim SPM As DevExpress.XtraSplashScreen.SplashScreenManager
        SPM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me,
                                                                  GetType(LORVAVEX.MINETRA.WinForms.WaitForm1),
                                                                  False, True)
        Dim rd As OpenFileDialog

        Try
            rd = New OpenFileDialog
            If Me._ConfigInputRows IsNot Nothing AndAlso
                Not String.IsNullOrWhiteSpace(Me._ConfigInputRows.InputDirectory) AndAlso
                IO.Directory.Exists(Me._ConfigInputRows.InputDirectory) Then
                rd.InitialDirectory = Me._ConfigInputRows.InputDirectory
            End If

            If rd.ShowDialog() = DialogResult.OK Then
                SPM.ShowWaitForm()
                SPM.SetWaitFormCaption("Cargando Archivo excel")
                SPM.SetWaitFormDescription("Por favor espere una momento, se está procesando el archivo...")

                Me.LoadAndBindExcelFile(rd.FileName)

            End If

        Catch ex As Exception
            If SPM.IsSplashFormVisible Then SPM.CloseWaitForm()
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo abrir el archivo, actualice la página e inténtelo nuevamente.{0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The success path never closes the wait form, so it is closed here; the
            ' IsSplashFormVisible check avoids a second close after the Catch already did it.
            If SPM.IsSplashFormVisible Then SPM.CloseWaitForm()
            SPM.Dispose()
            MyClass.Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Doubles as start and cancel button: while the worker runs, answering Yes requests
    ''' cancellation, which CreateDocumentsFromReadingTable polls between codes and between rows.
    ''' Otherwise a loaded, non-empty table is required.
    ''' </summary>
    Private Sub ImportFromOnDemand(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        If _worker.IsBusy AndAlso Not Me.IsAutomatic Then
            If MessageBox.Show("Se está ejecutando otra transacción. Desea cancelarla?", "Cancelar importación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                _worker.CancelAsync()
            End If
            Return
        End If

        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False

        Try
            Dim strMsg As String

            If _ReadingTable Is Nothing OrElse _ReadingTable.Rows.Count <= 0 Then
                If Not Me.IsAutomatic Then MessageBox.Show("No existen datos desde donde se podrá importar y crear los documentos", "Creación de Documentos", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' CheckColumns also recolors the columns; its result only chooses the confirmation
            ' text, and a Yes starts the worker in either case.
            If Me.CheckColumns() Then
                strMsg = "No se importarán los datos, pero se permitirá visualizar la información"
            Else
                strMsg = String.Format("Se importarán {0}, ¿Desea continuar?", "procesos")
            End If

            If Me.IsAutomatic OrElse MessageBox.Show(strMsg, "Creación de Documentos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The table travels as the worker argument; switching the caption lets the next
                ' click on this button cancel, and RunWorkerCompleted restores it.
                _worker.RunWorkerAsync(_ReadingTable)
                BarButtonItem1.LargeImageIndex = 0
                BarButtonItem1.Caption = "Cancelar importación"
            End If

        Catch ex As Exception
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo procesar la información, verifique y vuelva a intentarlo.{0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Sends the current grid field names to the xFEC1170010 dialog, then reloads both
    ''' configurations through LoadConfig and recolors the columns, so mapping changes apply to the
    ''' next import without reloading the file.
    ''' </summary>
    Private Sub ManageColumns(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        If _worker.IsBusy Then
            If Not Me.IsAutomatic Then MessageBox.Show("Se está ejecutando otra transacción. Debe esperar que finalice.", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If

        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False

        MyClass.Cursor = Cursors.WaitCursor

        Try
            Dim ListFields As List(Of String)
            Dim ds As xFEC1170010

            ListFields = New List(Of String)

            For Each column As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
                ListFields.Add(column.FieldName)
            Next

            ds = New xFEC1170010 With {
                .BindingFieldsList = ListFields,
                .ShowInTaskbar = False
            }
            ds.ShowDialog()
            ds.Dispose()
            ds = Nothing

            Me._ConfigInputRows = CLS_NHConfig_Info.LoadConfig()
            Me._ConfigMultiCompany = CLS_MultiCompanyConfigInfo.LoadConfig()

            Me.CheckColumns()

        Catch ex As Exception
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo administrar las columnas, verifique y vuelva a intentarlo.{0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            MyClass.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Paints rows whose Msg text contains the given phrase with a gradient from a red tone to
    ''' bisque. For a row with no Msg value, CStr or Contains throws, and the empty Catch leaves
    ''' that row with its default style.
    ''' </summary>
    Private Sub GridView1_RowStyle(ByVal sender As System.Object, ByVal e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim Cancelado As String

        Try

            Cancelado = CStr(GridView1.GetRowCellValue(e.RowHandle, "Msg"))

            If Cancelado.Contains("No se creará el Documento") Then
                e.Appearance.BackColor = Color.FromArgb(255, 64, 57)

                e.Appearance.BackColor2 = Color.Bisque
            End If
        Catch
        End Try
    End Sub


    ' iniciar el trabajo
    Public Sub DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs)
        ' Runs on the worker thread: the Boolean from CreateDocumentsFromReadingTable becomes
        ' e.Result, an exception it throws reaches RunWorkerCompleted as e.Error, and passing e
        ' lets it set e.Cancel.
        With e
            Dim ReadingTable As DataTable = CType(.Argument, DataTable)
            .Result = MyClass.CreateDocumentsFromReadingTable(ReadingTable, CType(sender, ComponentModel.BackgroundWorker), e)
        End With
    End Sub

    Public Sub ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs)
        Try
            ' Raised on the UI thread, so the bar can be set directly; values are the 0 to 100
            ' percentages computed in CreateDocumentsFromReadingTable.
            ProgressBarControl1.EditValue = e.ProgressPercentage
        Catch ex As Exception
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo generar la barra de progreso. {0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reports error, cancellation or success only in interactive mode; the Finally always puts the
    ''' button back into its Importar state so the next click starts a new run.
    ''' </summary>
    Public Sub RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not Me.IsAutomatic Then
                If e.Error IsNot Nothing Then
                    MessageBox.Show(e.Error.Message, MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    If e.Cancelled Then
                        MessageBox.Show("Transferencia cancelada por el usuario", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        MessageBox.Show("Finalizó el proceso", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                End If
            End If
        Catch ex As Exception
            If Not Me.IsAutomatic Then MessageBox.Show(String.Format("No se pudo generar los procesos. {0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            BarButtonItem1.LargeImageIndex = 1
            BarButtonItem1.Caption = "Importar"
        End Try
    End Sub

    ''' <summary>
    ''' Hands the grid control to CLS_Excel.ExportAndOpenExcelFile; the export is refused while the
    ''' worker is busy, like every other button.
    ''' </summary>
    Private Sub ExportGrid(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        If _worker.IsBusy Then
            If Not Me.IsAutomatic Then MessageBox.Show("Se está ejecutando otra transacción. Debe esperar que finalice.", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If

        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        MyClass.Cursor = Cursors.WaitCursor

        Try
            LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)

        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo exportar el grid. {0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            MyClass.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    Private Sub xFEC1160010_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the grid when the form closes; the automatic run reaches this through the
        ' Me.Close at the end of PendientesporRecibirPorCFDOXML.
        Me.GridControl1.Dispose()
    End Sub

    '------------------------------------------------------------------------------


#End Region

#Region " Threading para cargar coumnas del GridView1 "

    ''' <summary>
    ''' Writes a status text into the row's Msg column. From the worker thread it marshals
    ''' synchronously with Invoke, because the row belongs to the table bound to the grid. On the
    ''' automatic path it is already on the UI thread and writes directly.
    ''' </summary>
    Public Sub RowAddMessage(ByVal CurrentRow As DataRow, ByVal Msg As String)
        If Me.InvokeRequired Then
            Me.Invoke(New DelSetMessage(AddressOf RowAddMessage), CurrentRow, Msg)
        Else
            If CurrentRow IsNot Nothing Then
                CurrentRow("Msg") = Msg
            End If
        End If
    End Sub 'RowAddMessage

    'Métodos
    Public Sub GridFocusRowHandle(ByVal index As Integer)
        ' Same Invoke pattern as RowAddMessage, used to move the grid focus to a row handle.
        If Me.InvokeRequired Then
            Me.Invoke(New DelFocusRowHandle(AddressOf GridFocusRowHandle), index)
        Else
            Me.GridView1.FocusedRowHandle = index
        End If
    End Sub

    ''' <summary>
    ''' Same Invoke pattern, used to repaint the grid control.
    ''' </summary>
    Public Sub GridRefresh()
        If Me.InvokeRequired Then
            Me.Invoke(New DelGridRefresh(AddressOf GridRefresh))
        Else
            Me.GridControl1.Refresh()
        End If

    End Sub

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Returns True only when every grid column except Msg has a BindingFieldsList entry whose
    ''' BindingFieldName equals the column's field name, so a grid with no columns returns True.
    ''' Unmapped columns get a translucent grey background and mapped ones translucent white. When
    ''' the configuration or its list is Nothing, the exception is swallowed and the result is
    ''' False.
    ''' </summary>
    Private Function CheckColumns() As Boolean
        Try
            Dim bResult As Boolean = True

            For Each ColumnToCheck As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
                'la columna de mensajes no se revisa
                If ColumnToCheck.FieldName = "Msg" Then Continue For

                'revisamos si el campo NO aparece en las configuraciones
                If Me._ConfigInputRows.BindingFieldsList.Find(Function(m) m.BindingFieldName = ColumnToCheck.FieldName) Is Nothing Then
                    ColumnToCheck.AppearanceCell.BackColor = Color.FromArgb(127, 190, 190, 190)
                    bResult = False
                Else
                    ColumnToCheck.AppearanceCell.BackColor = Color.FromArgb(127, Color.White)
                End If
            Next

            Return bResult
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Unattended run queued by Load. It hides the form to the tray, then loads each .xls and .xlsx
    ''' file at the top level of InputDirectory and calls CreateDocumentsFromReadingTable without a
    ''' worker, so no progress is reported and cancellation is never checked. Everything runs on the
    ''' UI thread, which stays blocked until the last file is done.
    ''' </summary>
    Private Sub PendientesporRecibirPorCFDOXML()
        Try
            Me.Visible = False
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.WindowState = FormWindowState.Minimized

            Me.NotifyIcon1.Visible = True
            Me.NotifyIcon1.BalloonTipTitle = "Notificación"
            Me.NotifyIcon1.BalloonTipText = "Esta transacción puede tomar varios minutos"
            Me.NotifyIcon1.ShowBalloonTip(3000)

            Try
                PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("{0} [{1}] -- {2}", Me.Name, Me.Text, "Creación de documentos"))
            Catch
            End Try

            ' A missing directory setting aborts the whole run through the outer Catch, and the
            ' Finally still logs and closes the form.
            If Me._ConfigInputRows Is Nothing OrElse String.IsNullOrWhiteSpace(Me._ConfigInputRows.InputDirectory) Then
                Throw New Exception("No se ha definido el directorio de donde se importarán los archivos")
            End If

            Dim lstFiles As New List(Of String)
            lstFiles.AddRange(IO.Directory.GetFiles(Me._ConfigInputRows.InputDirectory, "*.xls", IO.SearchOption.TopDirectoryOnly))
            '"*.xls" también devuelve los archivos con extensión de más letras, como .xlsx
            lstFiles.AddRange(IO.Directory.GetFiles(Me._ConfigInputRows.InputDirectory, "*.xlsx", IO.SearchOption.TopDirectoryOnly).Where(Function(f) Not lstFiles.Contains(f)).ToArray())

            ' Processed files go to Imported and failed ones to Invalid, both inside the input
            ' directory; because only the top directory is searched, moved files are not picked up
            ' again on a later run.
            Dim imported As String = IO.Path.Combine(Me._ConfigInputRows.InputDirectory, "Imported")
            Dim invalid As String = IO.Path.Combine(Me._ConfigInputRows.InputDirectory, "Invalid")

            If lstFiles IsNot Nothing AndAlso lstFiles.Count > 0 Then
                For Each fileByConfig As String In lstFiles
                    Try
                        Me.LoadAndBindExcelFile(fileByConfig)
                        ' LoadAndBindExcelFile sets _ReadingTable to Nothing when its sheet loop
                        ' fails and throws when the workbook cannot be read; both cases end in the
                        ' per-file Catch below.
                        If Me._ReadingTable Is Nothing Then
                            'Excepción obligatoria.
                            Throw New Exception(String.Format("No se han encontrado datos para crear la notificación para el archivo {0}", fileByConfig))
                        End If

                        ' The Boolean result is not checked: a False return, when no RFC column is
                        ' mapped, still moves the file to Imported. Only a thrown exception sends
                        ' the file to Invalid.
                        CreateDocumentsFromReadingTable(_ReadingTable, Nothing, Nothing)

                        Try
                            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("{0} [{1}] -- {2}", Me.Name, Me.Text, String.Format("Importación automática completada para el archivo ""{0}""", fileByConfig)))
                        Catch
                        End Try

                        Try
                            Dim sImportedFolder As String = imported
                            If Not IO.Directory.Exists(sImportedFolder) Then IO.Directory.CreateDirectory(sImportedFolder)
                            Dim strFileName As String = IO.Path.Combine(sImportedFolder, IO.Path.GetFileName(fileByConfig))

                            ' An earlier file with the same name in Imported is replaced first,
                            ' because File.Move throws when the target already exists.
                            If IO.File.Exists(strFileName) Then IO.File.Delete(strFileName)
                            IO.File.Move(fileByConfig, strFileName)
                            ' Besides the moved original, the processed table including its Msg
                            ' results is saved as a new workbook named after the original plus a
                            ' timestamp, e.g. data.xls_yyyy-MM-dd-HH-mm-ss.xlsx; errors in moving
                            ' or saving are swallowed so they cannot send the file to Invalid.
                            strFileName = IO.Path.Combine(sImportedFolder, String.Format("{0}_{1}.xlsx", IO.Path.GetFileName(fileByConfig), Now.ToString("yyyy-MM-dd-HH-mm-ss")))
                            PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(_ReadingTable, strFileName)
                        Catch
                        End Try


                    Catch ex As Exception
                        'Mecanismo para tratar las excepciones por ejecución desatendida.
                        Try
                            ' A failed file is logged and moved to Invalid, and the loop continues
                            ' with the next file.
                            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("{0} [{1}] -- {2}", Me.Name, Me.Text, ex.Message))
                        Catch
                        End Try

                        Try
                            Dim sInvalidFolder As String = invalid
                            If Not IO.Directory.Exists(sInvalidFolder) Then IO.Directory.CreateDirectory(sInvalidFolder)
                            Dim strFileName As String = IO.Path.Combine(sInvalidFolder, IO.Path.GetFileName(fileByConfig))

                            If IO.File.Exists(strFileName) Then IO.File.Delete(strFileName)
                            IO.File.Move(fileByConfig, strFileName)
                        Catch
                        End Try
                    End Try
                Next
            End If
            Me.NotifyIcon1.BalloonTipTitle = "Notificación"
            Me.NotifyIcon1.BalloonTipText = "Finalizó el proceso"
            Me.NotifyIcon1.ShowBalloonTip(3000)

        Catch ex As Exception
            Try
                PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("{0} [{1}] -- {2}", Me.Name, Me.Text, ex.Message))
            Catch
            End Try

            Me.NotifyIcon1.BalloonTipTitle = "Notificación"
            Me.NotifyIcon1.BalloonTipText = "No se pudo validar los documento por recibir."
            Me.NotifyIcon1.ShowBalloonTip(3000)
        Finally
            Try
                PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("{0} [{1}] -- {2}", Me.Name, Me.Text, "Finalizó el proceso"))
            Catch
            End Try
            ' Blocks for the same 3000 ms used as the balloon timeout before the tray icon is
            ' hidden and the form closes.
            System.Threading.Thread.Sleep(3000)

            Me.NotifyIcon1.Visible = False
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads every sheet through CLS_Excel.GetExcelDataSet, removes fully empty rows, promotes a
    ''' configured row to column headers, adds Msg and merges each sheet into a fresh _ReadingTable.
    ''' Errors in a single sheet are swallowed and that sheet is skipped. An error reading the
    ''' workbook is rethrown with a prefixed message.
    ''' </summary>
    Private Sub LoadAndBindExcelFile(ByVal Path As String)
        Try
            Me._xmlExcelPath = Path

            ' The progress bar is reset here as well, so this method has to run on the UI thread,
            ' as both callers do.
            Me.ProgressBarControl1.EditValue = 0

            If Me._ReadingTable IsNot Nothing Then
                Me._ReadingTable.Dispose()
            End If

            Me._ReadingTable = Nothing
            Me._ReadingTable = New DataTable
            ' If the data set is Nothing or has no sheets, _ReadingTable stays an empty table and
            ' the grid is left as it was.
            Dim _ExcelDataSet As DataSet = PROCNASA.BusinessLayer.CLS_Excel.GetExcelDataSet(Path)
            If _ExcelDataSet IsNot Nothing Then
                If _ExcelDataSet.Tables.Count > 0 Then
                    'limpiamos el grid para que cargue las nuevas columnas
                    GridView1.Columns.Clear()

                    Try
                        For Each _table As DataTable In _ExcelDataSet.Tables
                            'hay que colocar un try/catch porque por columnas repetidas y 
                            'otras está generando error 
                            Try
                                'buscamos y eliminamos la información basura
                                Try
                                    ' Builds one filter that requires every column to be NULL,
                                    ' e.g. for columns A and B: [A] IS NULL AND [B] IS NULL, so
                                    ' only completely empty rows are deleted.
                                    Dim stmtFilter As String = String.Empty
                                    With _table
                                        For Each ColumnForStmt As DataColumn In .Columns
                                            If Not String.IsNullOrWhiteSpace(stmtFilter) Then
                                                stmtFilter &= " AND "
                                            End If
                                            stmtFilter &= String.Format("[{0}] IS NULL", ColumnForStmt.ColumnName)
                                        Next

                                        Dim rows() As DataRow = .Select(stmtFilter)
                                        If rows IsNot Nothing AndAlso rows.Count > 0 Then
                                            For Each RowToDelete As DataRow In rows
                                                RowToDelete.Delete()
                                            Next
                                        End If
                                    End With
                                Catch
                                End Try

                                'actualizamos las cabeceras de las columnas
                                'de acuerdo al número de fila de las configuraciones
                                Dim intRowIndex As Integer = 1
                                ' When FirstRow is above 1, header text is read from the row at
                                ' index FirstRow - 2. For FirstRow = 4, intRowIndex = 2: names
                                ' come from Rows(2), blank cells keep the existing column name,
                                ' and the loop then calls Delete on Rows(0) three times.
                                If Me._ConfigInputRows IsNot Nothing AndAlso Me._ConfigInputRows.FirstRow > 1 Then
                                    intRowIndex = Me._ConfigInputRows.FirstRow - 2
                                    Dim idx As Integer = 0

                                    ' On this path an empty sheet is skipped entirely, so it adds
                                    ' no rows and no Msg column.
                                    If _table.Columns.Count <= 0 OrElse _table.Rows.Count <= 0 Then Continue For

                                    Dim drHeader As DataRow = _table.Rows.Item(intRowIndex)

                                    For Each dc As DataColumn In _table.Columns
                                        ' Renaming to a name another column already has throws,
                                        ' and the sheet-level Catch then skips the whole sheet.
                                        If Not String.IsNullOrWhiteSpace(drHeader(idx).ToString()) Then dc.ColumnName = CStr(drHeader(idx))
                                        idx += 1
                                    Next

                                    For i = 0 To intRowIndex
                                        _table.Rows(0).Delete()
                                    Next
                                End If

                                'creamos la columna msg donde se mostrará los mensajes de proceso
                                _table.Columns.Add("Msg", GetType(String))

                                ' Merge adds columns that _ReadingTable lacks and appends the
                                ' rows, so sheets with different headers widen the table instead
                                ' of sharing columns.
                                _ReadingTable.Merge(_table)
                            Catch
                            End Try
                        Next

                    Catch ex As Exception
                        ' Only a failure of the sheet loop itself reaches this Catch;
                        ' _ReadingTable becomes Nothing, which the automatic caller treats as a
                        ' file without data.
                        If Me.IsAutomatic Then
                            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile(String.Format("No se podrá mostrar información debido al siguiente error. {0}", ex.Message))
                        Else
                            MessageBox.Show(String.Format("No se podrá mostrar información debido al siguiente error. {0}", ex.Message), MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If

                        If Me._ReadingTable IsNot Nothing Then
                            Me._ReadingTable.Dispose()
                            Me._ReadingTable = Nothing
                        End If
                    End Try

                    If Not Me.IsAutomatic Then
                        ' Only the interactive path binds the grid; in automatic mode the grid
                        ' stays unbound with its columns cleared, so the CheckColumns call below
                        ' has nothing to color.
                        Me.GridControl1.DataSource = Me._ReadingTable
                    End If

                    ' Msg stays in the table but is hidden in the grid; its text still drives the
                    ' row colors in GridView1_RowStyle.
                    Dim colMessage As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns.ColumnByFieldName("Msg")
                    If colMessage IsNot Nothing Then
                        colMessage.Visible = False
                    End If

                    If Not Me.IsAutomatic Then Me.GridView1.BestFitColumns()

                    CheckColumns()

                End If
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("No se pudo cargar el archivo excel a la grilla. {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Groups rows by their CodeField value, and for each distinct value switches the global
    ''' connections to the matching company project, runs CheckAndCreateTable and saves one supplier
    ''' per row, found through the row's RFC column. Rows with a blank code get a message and are
    ''' counted as done. A failure for one row or one code goes into Msg and processing continues.
    ''' Returns False only when no RFC column is mapped and present; validation errors are rethrown
    ''' wrapped. worker and e are Nothing on the automatic path.
    ''' </summary>
    Private Function CreateDocumentsFromReadingTable(ByRef ReadingTable As DataTable, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        Try

            Dim rowIndex As DataRow
            Dim SupplierInfoObj As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo
            Dim RfcBindingField As BindingField
            Dim strRfcField As String
            Dim UniqueRfcCollection As List(Of String)
            Dim rfcIndex As Integer
            Dim currentRfc As String = Nothing
            Dim CurrentRow As DataRow = Nothing

            If ReadingTable Is Nothing Then Throw New Exception("La tabla de lectura está vacía")
            If Me._ConfigInputRows Is Nothing Then Throw New Exception("No se ha definido las columnas de cada campo en la importación")
            If String.IsNullOrWhiteSpace(Me._ConfigInputRows.CodeField) Then Throw New Exception("No se ha definido el campo de búsqueda en los documentos")

            'buscamos si la columna "por buscar" fue importada
            If (Not ReadingTable.Columns.Contains(Me._ConfigInputRows.CodeField)) Then
                Throw New Exception(String.Format("El archivo o la hoja de cálculo ""{1}"" no tiene el código ""{0}"" por el cuál se podrá buscar el ""Proveedor""", Me._ConfigInputRows.CodeField, Me._xmlExcelPath))
            End If

            'buscamos si el campo rfc fue definido y si su columna fue importada
            RfcBindingField = Me._ConfigInputRows.BindingFieldsList.Find(Function(m) m.FieldName = "strRFC")
            strRfcField = Nothing
            If RfcBindingField IsNot Nothing Then
                strRfcField = If(ReadingTable.Columns.Contains(RfcBindingField.BindingFieldName), RfcBindingField.BindingFieldName, Nothing)
            End If

            ' Without a mapped strRFC column no supplier can be looked up, so nothing is saved and
            ' no row receives a message.
            If strRfcField Is Nothing Then
                If Not Me.IsAutomatic Then MessageBox.Show("El ""Proveedor"" no se creará automáticamente", MyClass.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If

            'los documentos serán recuperados por código
            UniqueRfcCollection = New List(Of String)
            rfcIndex = 0

            For Each rowIndex In ReadingTable.Rows
                ' rfcIndex counts rows with a non-blank code, not distinct codes; each code is
                ' kept once in UniqueRfcCollection, in first-seen order.
                currentRfc = rowIndex(Me._ConfigInputRows.CodeField).ToString

                If Not String.IsNullOrWhiteSpace(currentRfc) Then
                    If Not UniqueRfcCollection.Contains(currentRfc) Then
                        UniqueRfcCollection.Add(currentRfc)
                    End If

                    rfcIndex += 1
                Else
                    Me.RowAddMessage(rowIndex, "No se creará el documento temporal porque no se ha asignado a un rfc")
                End If
            Next

            'los registros sin código se cuentan como procesados
            Dim currentIndex As Integer = ReadingTable.Rows.Count - rfcIndex

            'calculamos el avance por registro
            Dim _step As Double = If(ReadingTable.Rows.Count <= 0, 0, 100 / ReadingTable.Rows.Count)

            ' Progress example: 200 rows of which 40 have no code give _step = 0.5 and a starting
            ' currentIndex of 40, so the first coded row reports CInt(41 * 0.5) = 20 and the last
            ' reports 100.
            For Each rfc As String In UniqueRfcCollection
                Try
                    'trate de revisar si la notificación se librerá o no 
                    If worker IsNot Nothing AndAlso worker.CancellationPending AndAlso e IsNot Nothing Then
                        ' Cancellation needs both the worker and e, so it only applies on the
                        ' BackgroundWorker path.
                        e.Cancel = True
                        Exit For
                    End If

                    'buscamos que se haya modificado y cargamos la configuración de la empresa
                    If ChangeConfig99Connection(rfc) Then
                        ' ChangeConfig99Connection(String) throws when no project is configured
                        ' for the code, and the Catch below then marks every row with that code. A
                        ' False result silently skips these rows, with no message and no progress.
                        Me.CheckAndCreateTable()
                        'obtenemos todas las notificaciones de ese rfc
                        Dim ListOfNotificationByRfc As DataRow() = ReadingTable.Select(String.Format("{0} = '{1}'",
                                                                                                                                  Me._ConfigInputRows.CodeField,
                                                                                                                                  rfc.Replace("'", "''")))
                        ' The Select above quotes the code and doubles single quotes, e.g. AB'C
                        ' becomes 'AB''C', so the filter stays a valid string literal.
                        Dim entity_bo As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL
                        For Each CurrentRow In ListOfNotificationByRfc

                            'trate de revisar si la notificación se libería o no 
                            If worker IsNot Nothing AndAlso worker.CancellationPending AndAlso e IsNot Nothing Then
                                e.Cancel = True
                                ' Exit For leaves only this row loop; the check at the top of the
                                ' code loop then ends the outer loop on its next pass.
                                Exit For
                            End If

                            Try

                                If String.IsNullOrWhiteSpace(CurrentRow(strRfcField).ToString) Then
                                    ' A blank RFC cell fails the row into the per-row Catch, which
                                    ' stores the error text in Msg.
                                    Throw New Exception("El RFC de la fila es nulo o vacio, %s")
                                End If

                                ' Looks up the supplier by the row's RFC in the database just
                                ' selected; when none exists a new object is filled and saved
                                ' instead, and Estatus stays empty.
                                SupplierInfoObj = entity_bo.GetEntityObjectByRfc(CurrentRow(strRfcField).ToString)
                                Dim Estatus As String = String.Empty

                                If SupplierInfoObj Is Nothing Then
                                    SupplierInfoObj = New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo
                                Else
                                    'realmente el registro existe
                                    Estatus = "actualizado"
                                End If

                                With SupplierInfoObj
                                    .ValInterna = String.Empty
                                End With

                                ' For each public property of CLS_SupplierInfo except Columnas,
                                ' the binding whose FieldName equals the property name gives the
                                ' sheet column to read. Properties without a binding, bindings to
                                ' columns absent from the table, and DBNull cells leave the
                                ' property unchanged. SetValue does no conversion, so a cell whose
                                ' type differs from the property type throws and fails the whole
                                ' row.
                                Dim Properties As PropertyInfo() = GetType(CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo).GetProperties

                                For Each Proyecto As PropertyInfo In Properties
                                    If _ConfigInputRows.BindingFieldsList Is Nothing OrElse Proyecto.Name = "Columnas" Then Continue For

                                    Dim FieldBinding As BindingField = _ConfigInputRows.BindingFieldsList.Find(Function(m) m.FieldName = Proyecto.Name)
                                    If FieldBinding Is Nothing OrElse String.IsNullOrWhiteSpace(FieldBinding.BindingFieldName) OrElse Not CurrentRow.Table.Columns.Contains(FieldBinding.BindingFieldName) Then Continue For

                                    Dim CellValue As Object = CurrentRow(FieldBinding.BindingFieldName)
                                    If CellValue Is Nothing OrElse CellValue.Equals(DBNull.Value) Then Continue For

                                    Proyecto.SetValue(SupplierInfoObj, CellValue)
                                Next

                                entity_bo.Save(SupplierInfoObj)
                                Me.RowAddMessage(CurrentRow, "El ""Proveedor"" temporal ha sido " & Estatus)
                            Catch ex As Exception
                                'como si falló, pasamos al siguiente y actualizamos el mensaje
                                Me.RowAddMessage(CurrentRow, String.Format("Hubo inconvenientes creando el aviso. El error encontrado fue: {0}", ex.Message))
                            End Try

                            ' Progress advances once per processed row, whether the save succeeded
                            ' or failed.
                            currentIndex += 1
                            If worker IsNot Nothing Then
                                worker.ReportProgress(CInt(currentIndex * _step))
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Reached when resolving the project or preparing the table fails; every row
                    ' with this code gets the error text and its share of progress.
                    Dim ListOfNotificationByRfc As DataRow() = ReadingTable.Select(String.Format("{0} = '{1}'",
                                                                                                                                  Me._ConfigInputRows.CodeField,
                                                                                                                                  rfc.Replace("'", "''")))
                    For Each CurrentRow In ListOfNotificationByRfc
                        Me.RowAddMessage(CurrentRow, String.Format("Hubo inconvenientes creando el aviso. El error encontrado fue: {0}", ex.Message))
                        currentIndex += 1
                        If worker IsNot Nothing Then
                            worker.ReportProgress(CInt(currentIndex * _step))
                        End If
                    Next
                End Try
            Next
            If worker IsNot Nothing Then
                ' A final 100 is reported even after cancellation; e.Cancel still makes
                ' RunWorkerCompleted treat the run as cancelled.
                worker.ReportProgress(100)
            End If
            Return True

        Catch ex As Exception
            ' On the worker path this wrapped exception becomes e.Error; on the automatic path it
            ' sends the file to Invalid.
            Throw New Exception(String.Format("No se pudieron generar las notificaciones. {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Resolves a project id first from the local system database and, if it is not there, from the
    ''' license service. It then rewrites the process-wide PROCNASA.GLOBAL.CONFIG project data and
    ''' connection strings, so later data access anywhere in the process uses that project's
    ''' databases. Ids of 0 or less, a project not found, and any exception, which is swallowed, all
    ''' return False.
    ''' </summary>
    Public Function ChangeConfig99Connection(ByVal ProjectId As Integer) As Boolean
        Try
            If ProjectId > 0 Then
                'buscamos la proyecto en bd Licence
                Dim LicenseClient As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                LicenseClient.LicenseServiceActive()

                'buscamos si el proyecto está en el sistema
                Dim ProyectInfoObj As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(ProjectId)

                'si el proyecto no está en la B.D. lo buscamos en la bd Licence
                If ProyectInfoObj Is Nothing Then
                    ProyectInfoObj = LicenseClient.GetProject(ProjectId)
                End If
                'si existe el proyecto
                If ProyectInfoObj IsNot Nothing AndAlso ProyectInfoObj.Id > 0 Then
                    'actualizamos las configuraciones del sistema en mem.
                    With PROCNASA.GLOBAL.CONFIG
                        .ProjectName = ProyectInfoObj.ConfigurationName
                        .LicenseSerial = ProyectInfoObj.LicenseSerial
                        .LicenseObjectId = ProyectInfoObj.LicenseObjectId
                        .ProjectCode = CStr(ProyectInfoObj.Id)
                        .SystemConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProyectInfoObj.EbookServer, ProyectInfoObj.EbookUser, ProyectInfoObj.EbookPassword, ProyectInfoObj.EbookDatabase)
                        .EstuderConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProyectInfoObj.EstuderServer, ProyectInfoObj.EstuderUser, ProyectInfoObj.EstuderPassword, ProyectInfoObj.EstuderDatabase)
                        .PassConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(ProyectInfoObj.PasswordServer, ProyectInfoObj.PasswordUser, ProyectInfoObj.PasswordPassword, ProyectInfoObj.PasswordDatabase)
                        ' The CONN_STRING values mirror the three built strings: SIST takes the
                        ' Estuder one, PASS the Password one and BOOK the eBook one.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                    End With

                    Return True
                End If
            End If
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Finds the project for a code within the configured MultiCompanyGroup. Unlike the Integer
    ''' overload, a project id of 0 or less throws here, so the caller records the reason on every
    ''' row with that code instead of skipping them. The final call passes an Integer and binds to
    ''' the Public overload, not back to this one.
    ''' </summary>
    Private Function ChangeConfig99Connection(ByVal rfc As String) As Boolean
        Dim EmpresaFound As ProjectConfigInfo = Me._ConfigMultiCompany.FindProyectConfig(rfc, Me._ConfigInputRows.MultiCompanyGroup)
        If EmpresaFound.ProjectId <= 0 Then
            Throw New Exception(String.Format("No existe una empresa asociada al proyecto '{0}', por favor ingrese a la configuración de empresa y busque el proyecto, agréguelo y complete las configuraciones", EmpresaFound.ProjectId))
        End If
        Return ChangeConfig99Connection(EmpresaFound.ProjectId)
    End Function

    ''' <summary>
    ''' Builds a T-SQL batch guarded by IF NOT EXISTS on sys.tables for tCFDO_Supplier and runs it
    ''' on the SystemConnectionString that ChangeConfig99Connection just set. The result is True
    ''' only when ExecuteNonQuery returns a nonzero count. Failures are rethrown wrapped, which
    ''' fails every row of the current code.
    ''' </summary>
    Private Function CheckAndCreateTable() As Boolean
        Try
            Dim sSQLTable As New System.Text.StringBuilder("IF NOT EXISTS (SELECT tbl.name FROM sys.tables AS  tbl WHERE tbl.name IN('tCFDO_Supplier')) ")
            sSQLTable.AppendLine()
            sSQLTable.AppendLine("    EXEC('  ")
            sSQLTable.AppendLine("    ')")
            Return PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sSQLTable.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString) <> 0
        Catch ex As Exception
            Throw New Exception(String.Format("No se pudo crear la tabla de notificación. {0}", ex.Message))
        End Try
    End Function

#End Region

End Class
