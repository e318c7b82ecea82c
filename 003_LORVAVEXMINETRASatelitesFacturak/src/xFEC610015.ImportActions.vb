' Imports CFD XML files in batches. Files are read into ImportTable from a file dialog or a chosen
' folder. Ribbon buttons then validate them, relate them through LoadFiles, build the summaries,
' and save and finish the import session. Every ribbon handler uses the shared bEnableEvents flag
' as a re-entrancy guard: it runs only when the flag is True, lowers it, and restores it together
' with the cursor and status message in Finally. Handlers that end by saving raise the flag just
' around ClearResult_Boton.PerformClick, so the clear handler's own guard does not skip it.
' AutoProcess suppresses most confirmation and result message boxes, and lets Load start
' processing by itself when the global configuration asks for it.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports DevExpress.XtraBars
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports System.IO
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class xFEC610015
    Inherits eBookGeneralRibbonForm

#Region "Codigo para TAB 1"
    Friend WithEvents H As CachedRpt_Fctrk_CFDsListado
    ''' <summary>
    ''' Progress control that RelocateProgressControl places before it is shown by ValidateFiles,
    ''' ValidateAndLoad, ResetValidation and LoadFiles. Only ValidateFiles and ValidateAndLoad hide
    ''' it again in Finally. It is also handed to DeleteInvalidSelection.
    ''' </summary>
    Friend WithEvents xpcProgress As XtraProgressControl
    ''' <summary>
    ''' Ribbon button handled by LoadFiles_Boton_ItemClick, which loads only when some row has the
    ''' Valid status.
    ''' </summary>
    Friend WithEvents bbiLoadFiles As BarButtonItem
    ''' <summary>
    ''' Ribbon button handled by ValicCFD_Buton_ItemClick, which validates, loads and then clears
    ''' the result in one pass.
    ''' </summary>
    Friend WithEvents bbiValidateAndLoad As BarButtonItem
    ''' <summary>
    ''' ssmWaitForm manages the wait form that the load and reset buttons close when finished.
    ''' </summary>
    Private WithEvents ssmWaitForm As SplashScreenManager
    ''' <summary>
    ''' ValidatedFilesSelection holds the check-mark selection on the validated files view and is created during Load.
    ''' </summary>
    Private ValidatedFilesSelection As GridCheckMarksSelection

    ''' <summary>
    ''' ImportSession is the import session whose table is used by the database import and which ClearResult
    ''' saves and finishes.
    ''' </summary>
    Private ImportSession As CLS_ImportCFDBAL
    Private ImportCFDProcess As CLS_ImportCFD
    ''' <summary>
    ''' ImportTable holds one row per file, with its path, optional reference and XML content.
    ''' </summary>
    Private ImportTable As System.Data.DataTable
    ''' <summary>
    ''' SessionSaved is True once results were cleared, and FormClosing then skips its prompt and clean-up.
    ''' </summary>
    Private SessionSaved As Boolean
    ''' <summary>
    ''' LoadingFiles is True while files are being loaded through the validate-and-load or load buttons.
    ''' </summary>
    Private LoadingFiles As Boolean
    Private mCFDDirection As CLS_ComprobanteInfo.eCFDDirection
    Private mCFDImportStatus As eImportStatusCFD
    ''' <summary>
    ''' Backs AutoProcess. When True, most message boxes are skipped, FormClosing clears without
    ''' asking, and Load presses LoadFilesTab if the configuration's AutoStart is set.
    ''' </summary>
    Private mAutoProcess As Boolean
    Private mPath As String
    Private mSucursal As Int32


    ''' <summary>
    ''' CFDDirection, CFDImportStatus, AutoProcess, Path and Sucursal are pass-through properties
    ''' over their m-prefixed fields. Their setters do no validation and raise no events.
    ''' </summary>
    Public Property CFDDirection() As CLS_ComprobanteInfo.eCFDDirection
        Get
            Return Me.mCFDDirection
        End Get
        Set(value As CLS_ComprobanteInfo.eCFDDirection)
            mCFDDirection = value
        End Set
    End Property

    Public Property CFDImportStatus() As eImportStatusCFD
        Get
            Return Me.mCFDImportStatus
        End Get
        Set(value As eImportStatusCFD)
            mCFDImportStatus = value
        End Set
    End Property

    Public Property AutoProcess() As Boolean
        Get
            Return Me.mAutoProcess
        End Get
        Set(value As Boolean)
            mAutoProcess = value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return Me.mPath
        End Get
        Set(value As String)
            mPath = value
        End Set
    End Property

    Public Property Sucursal() As Int32
        Get
            Return Me.mSucursal
        End Get
        Set(value As Int32)
            mSucursal = value
        End Set
    End Property

    Private Sub xfecCFDImportGridBase_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' SessionSaved becomes True only after ClearResult has saved and finished the session. Once
        ' results are cleared, the form closes without asking or saving again.
        If Not Me.SessionSaved Then
            ' With an empty grid nothing more happens. With rows, the result is cleared unless the
            ' user answers No. If Close is called from a handler that has lowered bEnableEvents,
            ' as Load does, the clear click is ignored by the clear handler's guard.
            If Me.ImportCFDGrid.ValidateFilesGridView.RowCount > 0 Then
                ' GetChanges returns Nothing when no row was added, edited or deleted since the
                ' last AcceptChanges, so the prompt appears only when there are pending changes.
                Dim oChanges As System.Data.DataTable = CType(Me.ImportCFDGrid.ValidatedFilesGridControl.DataSource, System.Data.DataTable).GetChanges
                If Not oChanges Is Nothing Then
                    If oChanges.Rows.Count > 0 Then
                        If Not Me.mAutoProcess Then
                            If MessageBox.Show(String.Format("Desea salir de la interface {0} ?", Me.ClearResult_Boton.Caption), "Descartar Resultado ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                        ' Both a Yes answer and AutoProcess reach this line. Exit Sub keeps the
                        ' clear from running a second time below.
                        Me.ClearResult_Boton.PerformClick()
                        Exit Sub
                    End If
                End If
                ' With rows but no pending changes, the result is still cleared, just without
                ' asking.
                Me.ClearResult_Boton.PerformClick()
            End If
        End If
    End Sub ' xfecCFDImportGridBase_FormClosing

    Private Sub xfecCFDImportGridBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' bStart makes this body run at most once per form instance. bEnableEvents stays False
        ' until Finally, so handlers triggered while the combo and grid are filled return at their
        ' guard.
        If Me.bStart = True Then
            Me.bStart = False
            If bEnableEvents = True Then 'evita que se disparen todos los eventos mientras se esta cargando la configuracion
                Me.bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Me.FormNameBarStaticItem.Caption = Me.Name
                Try
                    'Inicializando Clases
                    ImportCFDProcess = New CLS_ImportCFD
                    ' The configuration goes into the shared MOD_General.gInterfaseBetaConfig. The
                    ' database import reads it later for CloseWhenFinish, and a Nothing result is
                    ' treated below as missing setup.
                    MOD_General.gInterfaseBetaConfig = (New CLS_InterfaseBetaConfigBAL).LoadConfiguration
                    ' Enum.GetNames returns the names ordered by value, so index 0, which is
                    ' passed to InitData, is the lowest-valued status. ClearInvalidResult compares
                    ' the combo's text with a status name, so the combo must hold names, not
                    ' numbers.
                    Dim lStatusCFDList As String() = System.Enum.GetNames(GetType(eImportStatusCFD))
                    For Each lStatus As String In lStatusCFDList
                        Me.ImportStatus_ComboBox.Properties.Items.Add(lStatus)
                    Next
                    Me.ImportStatus_ComboBox.SelectedIndex = 0
                    Me.InitData(Me.ImportStatus_ComboBox.SelectedIndex)
                    ' The check-mark selection is attached only after InitData has prepared the
                    ' grid. ClearInvalidResult passes it to DeleteInvalidSelection and clears it
                    ' afterwards.
                    Me.ValidatedFilesSelection = New GridCheckMarksSelection(Me.ImportCFDGrid.ValidateFilesGridView)
                    If Me.mAutoProcess Then
                        If MOD_General.gInterfaseBetaConfig IsNot Nothing Then
                            If MOD_General.gInterfaseBetaConfig.AutoStart Then
                                ' This click happens while bEnableEvents is still False.
                                Me.LoadFilesTab.PerformClick()
                            End If
                        Else
                            ' The missing-configuration message and close happen only when
                            ' AutoProcess is on. Without AutoProcess, a Nothing configuration is
                            ' not reported here.
                            MessageBox.Show("Debe configurar como mínimo la ruta de donde se deben cargar los archivos", "Error de Configuracion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Me.Close()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("Sucedió un error al cargar éste módulo. {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub 'xfecCFDImportGridBase_Load

    Private Sub NewFilesFromDirectory_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Importando Archivos")
                Dim lNewFiles() As String = CLS_FileAccess.PerformOpenFileDialog("Seleccione archivos de facturas En Lote", System.Environment.SpecialFolder.MyDocuments, , True)
                ' Blank entries and paths that no longer exist are skipped without a message.
                For Each lFile As String In lNewFiles
                    If Not String.IsNullOrEmpty(lFile) Then
                        Dim lInfo As New FileInfo(lFile)
                        If lInfo.Exists Then
                            Dim oRow As System.Data.DataRow = Me.ImportTable.NewRow
                            oRow("CFD_XMLFILE") = lFile
                            If Me.ImportTable.Columns.Contains("CFD_REFERENCE") Then
                                oRow("CFD_REFERENCE") = lInfo.Name
                            End If
                            ' The whole file text is stored in the row. If reading one file
                            ' throws, the loop stops, and the rows added before it stay in
                            ' ImportTable.
                            oRow("CFD_XML") = CLS_ImportCFDBAL.ReadTextFile(lFile)
                            Me.ImportTable.Rows.Add(oRow)
                        End If
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al obtener los archivos. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub  ' NewFilesFromDirectory_Boton_ItemClick

    Private Sub LoadFilesFromDirectory_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles xBarButtonItem21.ItemClick

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' SelectPath runs before the status message is set. An empty or Nothing path skips
                ' loading entirely.
                Dim lPath As String = CLS_Directory.SelectPath
                Me.SetProgramMessage("Importando Archivos")
                If Not String.IsNullOrEmpty(lPath) Then
                    LoadFilesFromDirectory(lPath)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al obtener los archivos. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub  ' LoadFilesFromDirectory_Boton_ItemClick

    Private Sub ImportCFDFromDB_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles xBarButtonItem20.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Nothing is imported unless ImportSession exists and its XML table has rows. The
                ' CloseWhenFinish check below runs either way.
                If Not ImportSession Is Nothing AndAlso
                        Not ImportSession.ImportCFDXMLTable Is Nothing AndAlso
                        ImportSession.ImportCFDXMLTable.Rows.Count > 0 Then
                    Me.SetProgramMessage("1/3 Validando Archivos")
                    ' Form.Validate validates the focused control, so pending edits are checked
                    ' before the session reads its table.
                    Me.Validate()
                    Me.SetProgramMessage("2/3 Relacionando Archivos")
                    ImportSession.ImportCFDs()
                    Me.SetProgramMessage("3/3 Recuperando Resultados")
                    Me.ShowSummaryPages(False)
                    Me.SetProgramMessage("3/3 Recuperando el Resumen")
                    Me.TopInformationPanel(False)
                    ' The guard is raised only for the clear click, which saves and finishes the
                    ' session and sets SessionSaved. It is then lowered again for the close check,
                    ' and Finally restores it.
                    Me.bEnableEvents = True
                    Me.ClearResult_Boton.PerformClick()
                    Me.bEnableEvents = False
                End If

                ' When the clear above succeeded, SessionSaved is True, so FormClosing closes
                ' without prompting or clearing again.
                If MOD_General.gInterfaseBetaConfig IsNot Nothing AndAlso MOD_General.gInterfaseBetaConfig.CloseWhenFinish Then
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al Cargar los Archivos. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub  ' ImportCFDFromDB_Boton_ItemClick

    Private Sub ValidateFiles_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ForzarRegeneracion.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Follows the same first steps as the database import, but works on ImportTable
                ' through LoadFiles. It ends with ComputeResults instead of clearing, so the
                ' session is not saved here.
                If Not Me.ImportTable Is Nothing AndAlso
                   Me.ImportTable.Rows.Count > 0 Then
                    ' The progress control is placed before it is shown, and Finally hides it on
                    ' every exit.
                    Me.RelocateProgressControl()
                    Me.xpcProgress.Visible = True
                    Me.SetProgramMessage("1/3 Validando Archivos")
                    Me.Validate()
                    Me.SetProgramMessage("2/3 Relacionando Archivos")
                    Me.LoadFiles()
                    Me.SetProgramMessage("3/3 Recuperando Resultados")
                    Me.ShowSummaryPages(False)
                    Me.SetProgramMessage("3/3 Recuperando el Resumen")
                    Me.TopInformationPanel(False)
                    Me.ComputeResults()

                ElseIf Not Me.mAutoProcess Then
                    ' With AutoProcess on, an empty table ends without a message.
                    MessageBox.Show("No se encontraron elementos para validar")

                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al cargar los archivos. {0}", ex.Message, "Error Interno de la Aplicacion Cliente", ex.StackTrace))
            Finally
                Me.xpcProgress.Visible = False
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ValicCFD_Buton_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiValidateAndLoad.ItemClick

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not Me.ImportTable Is Nothing AndAlso
                   Me.ImportTable.Rows.Count > 0 Then
                    Me.RelocateProgressControl()
                    Me.xpcProgress.Visible = True
                    ' LoadingFiles is raised around this LoadFiles call, as in LoadFiles_Boton.
                    ' ResetValidation and ValidateFiles do not raise it.
                    Me.LoadingFiles = True
                    Me.SetProgramMessage("1/3 Validando Archivos")
                    Me.Validate()
                    Me.SetProgramMessage("2/3 Relacionando Archivos")
                    Me.LoadFiles()
                    ' Unlike ValidateFiles, this path skips the summaries and clears at once,
                    ' which saves and finishes the session. The guard is raised only so the clear
                    ' handler runs.
                    Me.bEnableEvents = True
                    Me.ClearResult_Boton.PerformClick()
                    Me.bEnableEvents = False
                    Me.LoadingFiles = False
                ElseIf Not Me.mAutoProcess Then
                    MessageBox.Show("No se encontraron elementos para validar")

                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al cargar los archivos. {0}", ex.Message, "Error Interno de la Aplicacion Cliente", ex.StackTrace))
            Finally
                Me.xpcProgress.Visible = False
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ResetValidation_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Refrescar.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not Me.ImportTable Is Nothing AndAlso Me.ImportTable.Rows.Count > 0 Then
                    Me.RelocateProgressControl()
                    Me.xpcProgress.Visible = True
                    ' Reruns LoadFiles without Form.Validate, then refreshes the grid so the
                    ' changed statuses show.
                    Me.SetProgramMessage("1/2 Validando Archivos")
                    Me.LoadFiles()
                    Me.ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                    If Not Me.mAutoProcess Then
                        MessageBox.Show("Proceso Terminado", "Resultado Limpio", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                ElseIf Not Me.mAutoProcess Then
                    MessageBox.Show("No se encontraron elementos para validar")
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedió un error al validar los archivos. {0}", ex.Message))
            Finally
                ' This handler and LoadFiles_Boton close the splash wait form on exit instead of
                ' hiding xpcProgress.
                If Me.ssmWaitForm.IsSplashFormVisible Then Me.ssmWaitForm.CloseWaitForm()
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub ' ResetValidation_Boton_ItemClick

    Private Sub LoadFiles_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiLoadFiles.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Not Me.ImportTable Is Nothing AndAlso Me.ImportTable.Rows.Count > 0 Then
                    ' The Select runs on the DataView's whole Table, so rows hidden by the view's
                    ' current filter also count. The expression compares CFD_IMPORTSTATUS with the
                    ' integer value of eImportStatusCFD.Valid. Check marks are not looked at here.
                    If CType(CType(Me.ImportCFDGrid.ValidateFilesGridView, BaseView).DataSource, DataView).Table.Select("CFD_IMPORTSTATUS = " & CInt(eImportStatusCFD.Valid)).Length > 0 Then
                        Me.RelocateProgressControl()
                        Me.xpcProgress.Visible = True
                        Me.SetProgramMessage("Cargando Archivos Seleccionados")
                        Me.LoadingFiles = True
                        Me.LoadFiles()
                        Me.ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                        If Not Me.mAutoProcess Then
                            MessageBox.Show("Proceso Terminado", "Resultado Limpio", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        ' This message is shown even in AutoProcess mode, unlike the other
                        ' messages in this handler.
                        MessageBox.Show("Debe seleccionar Comprobantes para importar.")
                    End If
                ElseIf Not Me.mAutoProcess Then
                    MessageBox.Show("No se encontraron elementos para validar")
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedió un error al validar los archivos. {0}", ex.Message))
            Finally
                ' LoadingFiles is reset here on every exit, including after an error.
                Me.LoadingFiles = False
                If Me.ssmWaitForm.IsSplashFormVisible Then Me.ssmWaitForm.CloseWaitForm()
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub ' LoadFiles_Boton_ItemClick

    Private Sub VerifyInterfaseData_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Regenerar.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Reloads supplier data into the session and updates it, then shows the summary
                ' pages with True, where the import paths pass False. An error from any step is
                ' reported by the Catch, and the remaining steps are skipped.
                Me.ImportSession.LoadSupplierInfo()
                Me.ImportSession.Update()
                Me.ShowSummaryPages(True)
                Me.TopInformationPanel(False)

            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedió un error al Verificar los Datos Generales. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub ' VerifyInterfaseData_Boton_ItemClick

    Private Sub ClearResult_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ClearResult_Boton.ItemClick
        ' When another handler calls PerformClick while bEnableEvents is False, this body is
        ' skipped and nothing is saved. That is why callers raise the flag first.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Limpiando Resultado")
                ' SessionSaved is set only after the save returns. If the save throws, closing the form
                ' will try to clear again.
                Me.ImportSession.SaveAndFinishSesion()
                Me.SessionSaved = True
                If Not Me.mAutoProcess Then
                    ' With AutoProcess on, the clear finishes silently.
                    MessageBox.Show("Se Limpio el Resultado", "Resultado Limpio", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Me.ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                ' DoEvents lets the refreshed grid repaint before the cursor is restored.
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al procesar la solicitud. {0}", ex.Message, "Error Interno de la Aplicacion Cliente", ex.StackTrace))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ClearInvalidResult_Boton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Eliminar.ItemClick
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Descartando Comprobantes Inválidos")
                ' A new CLS_ImportCFD instance is created for each click to perform the delete.
                Dim lOper As CLS_ImportCFD = New CLS_ImportCFD
                If Not Me.ImportTable Is Nothing AndAlso Me.ImportTable.Rows.Count > 0 Then
                    ' Deletion runs only when the combo shows the Invalid status name, as filled
                    ' from Enum.GetNames in Load. With any other status, nothing is deleted and no
                    ' message appears.
                    If Me.ImportStatus_ComboBox.EditValue = eImportStatusCFD.Invalid.ToString() Then
                        ' DeleteInvalidSelection receives ImportTable, the check-mark selection
                        ' and the progress control, and returns how many rows it removed. Zero
                        ' leads to the "nothing deleted" message.
                        Dim lTOTAL As Int32 = lOper.DeleteInvalidSelection(Me.ImportTable, Me.ValidatedFilesSelection, Me.xpcProgress)
                        If lTOTAL > 0 Then
                            If Not Me.mAutoProcess Then
                                MessageBox.Show("Se eliminaron los elementos inválidos.", "Resultado Limpio", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            If Not Me.mAutoProcess Then
                                MessageBox.Show("No se logro eliminar ningun elemento.", "Resultado Limpio", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
                ' The grid is refreshed even when nothing was deleted or the status filter was not
                ' Invalid.
                Me.ImportCFDGrid.ValidatedFilesGridControl.RefreshDataSource()
                Application.DoEvents()
            Catch ex As Exception
                MessageBox.Show(String.Format("Sucedio un error al procesar la solicitud. {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
                ' Check marks are cleared on every exit, whether rows were deleted, nothing
                ' matched or an error occurred.
                Me.ValidatedFilesSelection.ClearSelection()
            End Try
        End If
    End Sub

#End Region


End Class
