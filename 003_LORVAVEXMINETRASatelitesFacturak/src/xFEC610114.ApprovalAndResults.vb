' Runs a review and approval session for imported CFD XML files in a ribbon form. InitData must
' run first: it builds a CLS_ImportCFDBALVilla, loads files from a directory into its table and
' binds that table to the grid. The ribbon handlers then act on that shared table and on the
' selection helper. They approve the whole session, delete checked invalid rows, print the grid,
' or pick the import folder, and two helpers mail results to suppliers or to an administrator.
' Every handler checks and toggles bEnableEvents, and ModoBatch decides whether outcomes appear as
' dialogs or go to the event log.
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports LORVAVEX.MINETRA.CFDLib
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.PROCNASA.BusinessLayer

Partial Public Class xFEC610114
    Inherits eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager

#Region "Atributos y propiedades"

    Private ImportCFDXtraGrid As XtraImportCFDGrid
    ''' <summary>
    ''' Holds the checked rows for DeleteInvalidSelection, and is cleared after every delete
    ''' attempt, successful or not.
    ''' </summary>
    Private GridSelection As Common.GridCheckMarksSelection

    ''' <summary>
    ''' Replaced by a new instance on every InitData call, and is Nothing until the first call,
    ''' which is why SetButtons tests it before reading its table.
    ''' </summary>
    Private ImportCFDBAL As CLS_ImportCFDBALVilla
    ''' <summary>
    ''' Copied from gv_ImportCFD in InitData, and used both to delete invalid rows and to send
    ''' results to suppliers.
    ''' </summary>
    Dim mCLS_ImportCFD As CLS_ImportCFD

    ''' <summary>
    ''' The same DataTable object as ImportCFDBAL.ImportCFDXMLTable, so edits through either
    ''' reference show in the grid.
    ''' </summary>
    Private DT As DataTable

    ''' <summary>
    ''' Set to True only after a save that raised no exception, and reset to False by SetButtons
    ''' once the grid has no rows.
    ''' </summary>
    Private mCorreosEnviados As Boolean

    ''' <summary>
    ''' Copied from AutoProcess in InitData; when True, information dialogs are suppressed and most
    ''' errors go to the event log instead.
    ''' </summary>
    Private ModoBatch As Boolean

#End Region

    ''' <summary>
    ''' Saves and closes the import session in one call. Clearing bEnableEvents at the start and
    ''' restoring it in Finally makes any click that arrives during the work exit at once.
    ''' </summary>
    Private Sub Facturar_Click(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles AprobarArchivosBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False

        Cursor = Cursors.WaitCursor

        Dim bitacora As New CLS_Bitacora()
        Try
            SetProgramMessage("Enviando los comprobantes a timbrar...")

            ' A log entry is written before and after the save, so a log with only the first entry
            ' shows that SaveAndFinishSesion threw.
            bitacora.PushBitacora(99, CLS_BitacoraInfo.eType.Information, "Guardando aprobación de archivos XML")

            ImportCFDBAL.SaveAndFinishSesion()

            bitacora.PushBitacora(99, CLS_BitacoraInfo.eType.Information, "Aprobación de archivos XML guardada")

            mCorreosEnviados = True

            If Not ModoBatch Then
                MessageBox.Show("Proceso realizado exitosamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ValidatedFilesGridControl.RefreshDataSource()

            ' DoEvents lets the grid repaint while bEnableEvents is still False, so clicks pumped
            ' here are ignored by every guarded handler.
            Application.DoEvents()
        Catch ex As Exception
            ' In batch mode no dialog can be answered, so the error is recorded through PutInEvent
            ' instead.
            If ModoBatch Then
                PutInEvent(String.Format("Ocurrió el siguiente error al generar facturas del cliente Nortia: {0}", ex.Message))
            Else
                MessageBox.Show(String.Format("Ocurrió el siguiente error al generar facturas del cliente Nortia: {0}", ex.Message, vbCrLf, ex.StackTrace))
            End If
        Finally
            ' Runs on success and on failure alike, clearing the status text and giving input and
            ' the cursor back.
            SetProgramMessage(String.Empty)

            bEnableEvents = True
            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Deletes checked rows only when the status combo shows the Invalido status. With any other
    ''' status, or a missing or empty table, nothing is deleted and no message is shown.
    ''' </summary>
    Private Sub EliminarInvalidos_ItemClick(sender As Object, e As ItemClickEventArgs)
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            SetProgramMessage("Eliminando los comprobantes inválidos seleccionados...")

            If Not DT Is Nothing Then
                If DT.Rows.Count > 0 Then
                    Dim Status As eImportStatusCFD = eImportStatusCFD.Invalido

                    ' EditValue is compared with the enum member's name as text, so the combo must
                    ' hold that exact name for this branch to run.
                    If ImportStatusComboBoxEdit.EditValue = Status.ToString() Then
                        ' The returned count picks the message: for example, 3 deleted rows give
                        ' the "eliminados" message, and 0 gives "No se eliminó".
                        If mCLS_ImportCFD.DeleteInvalidSelection(DT, GridSelection, XtraProgressControl) > 0 Then
                            If Not ModoBatch Then
                                MessageBox.Show("Los comprobantes seleccionados fueron eliminados", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            If Not ModoBatch Then
                                MessageBox.Show("No se eliminó ningún comprobante", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            End If

            ValidatedFilesGridControl.RefreshDataSource()

            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(String.Format("Se encontró el siguiente error al eliminar los comprobantes: {0}", ex.Message))
        Finally
            SetProgramMessage(String.Empty)

            bEnableEvents = True
            Cursor = Cursors.Default

            ' Clearing in Finally means the next delete starts with no checked rows, even after an
            ' exception.
            GridSelection.ClearSelection()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the grid's print preview under the usual event guard; in batch mode any error is
    ''' dropped silently.
    ''' </summary>
    Private Sub ValidatedFilesGridControl_ImportCFDGridPrintButtonsItemClick(sender As Object, e As ItemClickEventArgs) Handles PrintListBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            ValidatedFilesGridControl.ShowPrintPreview()
        Catch ex As Exception
            If Not ModoBatch Then
                MessageBox.Show(String.Format("Se encontró el siguiente error al tratar de imprimir: {0}", ex.Message))
            End If
        Finally
            SetProgramMessage(String.Empty)

            bEnableEvents = True
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnPath_ButtonClick(sender As System.Object, e As ButtonPressedEventArgs)
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False
        Cursor = Cursors.WaitCursor

        Try
            ' The chosen path only fills the text box; InitData later reads this text as the
            ' directory for the business object.
            ImportDirectoryTextEdit.Text = CLS_Directory.SelectPath()
        Catch ex As Exception
            If Not ModoBatch Then
                Call MessageBox.Show(String.Format("Se encontró el siguiente error al tratar de selecionar el directorio: {0}", ex.Message))
            End If
        Finally
            SetProgramMessage(String.Empty)

            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Attached to both Load and FormClosing, so button states are recomputed from the current grid
    ''' rows on each.
    ''' </summary>
    Private Sub xFEC610114_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing, MyBase.Load
        SetButtons()
    End Sub

    Private Sub xFEC610114_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        RelocateProgressControl()
    End Sub

    Private Sub ImportDirectionComboBoxEdit_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The selected index is passed to InitData as Id, which rebuilds the session; the approve
        ' button is set afterwards, so it overrides the state SetButtons computed inside InitData.
        InitData(ImportDirectionComboBoxEdit.SelectedIndex)


        If ImportDirectionComboBoxEdit.SelectedIndex = 0 Then
            AprobarArchivosBarButtonItem.Enabled = False
        Else
            AprobarArchivosBarButtonItem.Enabled = True
        End If
    End Sub

    Private Sub RemoveAllItemsBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles RemoveAllItemsBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False

        Try
            ValidatedFilesGridControl.PrintRowValidation()
        Catch ex As Exception
            If Not ModoBatch Then
                MessageBox.Show(ex.Message)
            End If

        Finally
            SetProgramMessage(String.Empty)
            Cursor = Cursors.Default

            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' First enables six buttons whenever the grid has data rows. Then, if a table exists, approval
    ''' and stamping are narrowed by the Error column. For example, 5 rows that all have Error = 0
    ''' leave approve disabled.
    ''' </summary>
    Private Sub SetButtons()
        RemoveAllItemsBarButtonItem.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0
        AprobarArchivosBarButtonItem.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0
        VerXMLBarButtonItem.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0
        ImprimirBarButtonItem.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0
        CancelarBarButtonItem.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0
        TimbrarBBCButton.Enabled = ValidatedFilesGridControl.ValidateFilesGridView.DataRowCount > 0

        If Not ImportCFDBAL Is Nothing AndAlso Not ImportCFDBAL.ImportCFDXMLTable Is Nothing Then
            ' CurrentRows leaves out deleted rows, so rows removed by DeleteInvalidSelection no
            ' longer count toward the filter.
            Dim dr1() As DataRow = ImportCFDBAL.ImportCFDXMLTable.Select("Error = 1", String.Empty, DataViewRowState.CurrentRows)
            AprobarArchivosBarButtonItem.Enabled = (Not dr1 Is Nothing) AndAlso (dr1.Length > 0)

            Dim dr2() As DataRow = ImportCFDBAL.ImportCFDXMLTable.Select("Error = 2", String.Empty, DataViewRowState.CurrentRows)
            ' Stamping also requires the Recibido direction; any other direction disables it even
            ' if rows have Error = 2.
            TimbrarBBCButton.Enabled = (CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido) AndAlso (Not dr2 Is Nothing) AndAlso (dr2.Length > 0)
        End If


        ' RowCount being 0 means the view shows nothing, and only then is the sent-mail flag
        ' reset.
        If ValidatedFilesGridControl.ValidateFilesGridView.RowCount = 0 Then
            mCorreosEnviados = False
        End If

    End Sub

    ''' <summary>
    ''' Select() with no filter returns every current row, so the question is only asked when the
    ''' table is empty. For example, 3 rows send at once, while 0 rows in interactive mode ask first
    ''' and 0 rows in batch mode send nothing.
    ''' </summary>
    Private Sub MandarResultaDos(ByVal MostrarMensajeResultado As Boolean)
        Dim MandarResultado As Boolean

        Try
            SetProgramMessage("Revisando registros seleccionados...")
            Dim dr() As DataRow = ImportCFDBAL.ImportCFDXMLTable.Select()

            MandarResultado = False
            If Not dr Is Nothing AndAlso dr.Length > 0 Then
                MandarResultado = True
            Else
                If (Not ModoBatch) Then
                    If (MessageBox.Show("¿Desea enviar los resultados de todos los archivos pendientes?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                        MandarResultado = True
                    End If
                End If
            End If

            If (Not dr Is Nothing AndAlso dr.Length > 0) OrElse (MandarResultado) Then
                Dim CorreosEnviadosAprovados As Integer

                ' Results go to suppliers through mCLS_ImportCFD, and the returned count decides
                ' which message, if any, is shown.
                CorreosEnviadosAprovados = mCLS_ImportCFD.SendResultsToSuppliers(ImportCFDBAL.ImportCFDXMLTable)

                ValidatedFilesGridControl.RefreshDataSource()
                If MostrarMensajeResultado Then
                    If CorreosEnviadosAprovados > 0 Then
                        If (Not ModoBatch) Then
                            MessageBox.Show(String.Format("Se enviaron {0} mensajes a los proveedores.", CorreosEnviadosAprovados), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If (Not ModoBatch) Then
                            MessageBox.Show("No se encontraron archivos pendientes para enviar resultados")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If (Not ModoBatch) Then
                MessageBox.Show(String.Format("La operación se canceló a causa del siguiente error: {0}", ex.Message))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same send decision as MandarResultaDos, but mails the administrator address held in
    ''' gInterfaseBetaConfig.EmailForResults through the business object.
    ''' </summary>
    Private Sub MandarResultado(ByVal MostrarMensajeResultado As Boolean)

        Dim EnviarResultado As Boolean

        Try
            SetProgramMessage("Revisando registros seleccionados...")
            Dim dr() As DataRow = ImportCFDBAL.ImportCFDXMLTable.Select()

            EnviarResultado = False
            If Not dr Is Nothing AndAlso dr.Length > 0 Then
                EnviarResultado = True
            Else
                If (Not ModoBatch) Then
                    If (MessageBox.Show("¿Desea enviar los resultados de todos los archivos pendientes?", "Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                        EnviarResultado = True
                    End If
                End If
            End If

            If (Not dr Is Nothing AndAlso dr.Length > 0) OrElse (EnviarResultado) Then
                Dim CorreosEnviadosAprovados As Integer

                SetProgramMessage("Enviando mensaje de correo a Administración...")
                'El mensaje se enviará al administrador
                CorreosEnviadosAprovados = ImportCFDBAL.SendResultsToAdmin(gInterfaseBetaConfig.EmailForResults, False)

                ValidatedFilesGridControl.RefreshDataSource()
                If MostrarMensajeResultado Then
                    If CorreosEnviadosAprovados > 0 Then
                        If (Not ModoBatch) Then
                            MessageBox.Show(String.Format("Se enviaron {0} mensajes al Administrador.", CorreosEnviadosAprovados), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If (Not ModoBatch) Then
                            MessageBox.Show("No se encontraron archivos pendientes para enviar resultados")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

            If (Not ModoBatch) Then
                MessageBox.Show(String.Format("La operación se canceló a causa del siguiente error: {0}", ex.Message))
            Else
                ' In batch mode the failure is written to the Windows event log as an Error entry,
                ' since no dialog can be shown.
                CLS_EventLog.WriteToEventLog(String.Format("Error al enviar los resultados al administrador: {0}", ex.Message), "", EventLogEntryType.Error, "0")
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Puts the panel's top-left corner 30 px up and left of the form's centre; for example, an
    ''' 800x600 form gives (370, 270). Forms 60 px or smaller in either dimension are skipped so the
    ''' point cannot go negative.
    ''' </summary>
    Public Sub RelocateProgressControl() Implements IShowOrHideSplashScreenManager.RelocateProgressControl
        If Width > 60 AndAlso Height > 60 Then
            Dim point As New Point(CInt(Width / 2 - 30), CInt(Height / 2 - 30))
            ProgressPanel1.Location = point
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the session. It refills the direction combo, loads the general configuration if
    ''' needed, creates the business object, and shares its table with the form and global fields.
    ''' It then loads files and rebinds the progress properties. Its Finally sets bEnableEvents to
    ''' True, which is what lets the guarded handlers run after loading.
    ''' </summary>
    Public Sub InitData(Id As Integer)
        Try
            SetButtons()


            Dim sNames() As String
            sNames = CLS_ComprobanteInfo.DirectionNames

            ImportDirectionComboBoxEdit.Properties.Items.Clear()

            For i As Integer = 0 To sNames.Length - 1
                Dim strName As String = sNames(i)
                ImportDirectionComboBoxEdit.Properties.Items.Add(strName)
            Next

            ' The CFDDirection enum value is used as a position in the list, so DirectionNames
            ' must list directions in enum order.
            ImportDirectionComboBoxEdit.SelectedIndex = CFDDirection

            SetProgramMessage("Cargando información de la empresa...")
            ' The configuration is loaded only when the global is Nothing, and then reused on
            ' later calls.
            If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()

            ImportDirectoryTextEdit.Text = gGeneralConfig.ImportedDirectory

            SetProgramMessage("Buscando archivos de interfases...")

            ImportCFDBAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBALVilla(CFDDirection, ImportDirectoryTextEdit.Text, Id)
            ImportCFDBAL.ActivarFTP = ActivarFTP
            DT = ImportCFDBAL.ImportCFDXMLTable
            ' The same business object is assigned to several fields and globals, so code
            ' elsewhere that reads them sees this session.
            gv_importCFDBAL = ImportCFDBAL : m_CLS_ImportCFDBALVilla = ImportCFDBAL : ImportCFDXMLBAL = ImportCFDBAL : CLS_facade = ImportCFDBAL
            gv_CFDFilesTable = DT : m_dtGrid = DT : ImportCFDXMLTable = DT : Products_DataTable = DT : mCLS_ImportCFD = gv_ImportCFD
            ' One AutoProcess value drives ModoBatch and the other two flags, so they always match
            ' after InitData.
            ModoBatch = AutoProcess : m_HideConfirmMessages = AutoProcess : m_IsAutomaticExecution = AutoProcess : m_CFDDirection = CFDDirection

            ValidatedFilesGridControl.DataSource = DT

            ' A non-empty Path wins over the configured input directory. If the chosen directory
            ' does not exist, no files are loaded and the grid shows the table as the constructor
            ' left it.
            If Directory.Exists(IIf(Path <> String.Empty, Path, gGeneralConfig.ImportInputDirectory)) Then
                ImportCFDBAL.LoadFilesFromDirectory(IIf(Path <> String.Empty, Path, gGeneralConfig.ImportInputDirectory))
            End If

            ' Existing bindings are removed first because WinForms throws if a second binding is
            ' added for a property that is already bound, which would happen on the second
            ' InitData call.
            If ValidatedFilesGridControl.DataBindings("FileNameShown") IsNot Nothing Then ValidatedFilesGridControl.DataBindings.Remove(ValidatedFilesGridControl.DataBindings("FileNameShown"))
            If ValidatedFilesGridControl.DataBindings("FileSizeShown") IsNot Nothing Then ValidatedFilesGridControl.DataBindings.Remove(ValidatedFilesGridControl.DataBindings("FileSizeShown"))
            If ValidatedFilesGridControl.DataBindings("Progress") IsNot Nothing Then ValidatedFilesGridControl.DataBindings.Remove(ValidatedFilesGridControl.DataBindings("Progress"))
            ' The grid properties follow the current row of ProgressTable, so progress updates
            ' from the business object show without any explicit refresh.
            ValidatedFilesGridControl.DataBindings.Add("FileNameShown", ImportCFDBAL.ProgressTable, "Nombre")

            ValidatedFilesGridControl.DataBindings.Add("FileSizeShown", ImportCFDBAL.ProgressTable, "Tamaño")

            ValidatedFilesGridControl.DataBindings.Add("Progress", ImportCFDBAL.ProgressTable, "Progress")

        Catch ex As Exception
            If ModoBatch Then
                PutInEvent(String.Format("Se presentó el siguiente error al cargar los comprobantes de la sesión de importación: {0}", ex.Message))
            Else
                MessageBox.Show(String.Format("Se presentó el siguiente error al cargar los comprobantes de la sesión de importación: {0}", ex.Message))
            End If
        Finally
            SetProgramMessage(String.Empty)

            bEnableEvents = True
            Cursor = Cursors.Default
        End Try


    End Sub

End Class
