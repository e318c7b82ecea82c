' Loads, edits and saves the cancellation settings held in CancelacionConfigInfo through the
' form's event handlers. On load the object is read or created from a per-project XML file, then
' FillControls binds the hours and projects grids directly to its lists. The add, remove and edit
' handlers therefore change the object in place, and Guardar writes it back to the same file name.
' The bEnableEvents flag gates the project and email handlers, and each of their Finally blocks
' sets it back to True.
Imports LORVAVEX.PROCNASA.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects

Partial Public Class CancelacionConfigForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' A caller may set this before the form loads, but Load replaces it with the result of
    ''' LoadOrSaveFromFile called on that instance.
    ''' </summary>
    Public Property CancelacionConfigInfo As CLS_CancelacionConfig_Info

    Private Sub xCNC100010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            'Asignar nombre al BarStaticItem del form
            FormNameBarStaticItem.Caption = Me.Name

            'Inicializar datos
            HoraDiariaTimeEdit.EditValue = Now

            ' An instance must exist here because the next step calls an instance method on it;
            ' otherwise the exception would end Load in the Catch below.
            If CancelacionConfigInfo Is Nothing Then
                CancelacionConfigInfo = New CLS_CancelacionConfig_Info()
            End If


            ' The file name comes from ProjectId, e.g. ProjectId 7 gives "CancelacionConfig7.xml".
            ' Guardar builds the same name, so the two format strings must stay identical.
            CancelacionConfigInfo = CancelacionConfigInfo.LoadOrSaveFromFile(String.Format("CancelacionConfig{0}.xml", ProjectId))

            'Implemetar la carga de los datos
            FillControls()


            LoadProjectsFromLicense()



            'Contraer el panel de configuración
            SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
            ' The configuration panel (Panel2) starts collapsed each time the form opens.
            SplitContainerControl1.Collapsed = True

            'Deshabilitar controles        
            DisableControls()

        Catch ex As Exception
            ' Any failure here is only reported, and the form stays open with whatever controls
            ' were filled before the error.
            MessageBox.Show(String.Format("xCNC100010_Load: {0}", ex.Message), "Información!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub GuardarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GuardarBarButtonItem.ItemClick
        Try

            ' Nothing is read or written unless FormIsValid passes, and in that case the form
            ' stays open.
            If FormIsValid() Then

                'Escribir los datos
                ReadControls()
                ' ReadControls must run first so the object holds the controls' current values
                ' before it is written to the file name used in Load.
                Dim bResult = CancelacionConfigInfo.SaveToFile(String.Format("CancelacionConfig{0}.xml", ProjectId))
                MessageBox.Show($"Configuración guardada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The form closes only after the save call and the confirmation message.
                Me.Close()


            End If
        Catch ex As Exception
            MessageBox.Show($"GuardarBarButtonItem_ItemClick: {ex.Message} ")
        End Try

    End Sub

    Private Sub AgregarSimpleButton_Click(sender As Object, e As EventArgs) Handles AgregarSimpleButton.Click
        Try

            ' Duplicates are detected by comparing short time strings, so only the hour and minute
            ' matter. For example, 08:30:15 and 08:30:50 both match an existing 08:30.
            For Each hora In CancelacionConfigInfo.DailyHours
                Dim strHora = hora.Hour.ToShortTimeString()
                If hora.Hour.ToShortTimeString() = HoraDiariaTimeEdit.Time.ToShortTimeString() Then
                    MessageBox.Show($"La hora ya ha sido agregada!", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next

            ' Converting the short time string back with CDate drops the seconds, so stored hours
            ' match the comparison above.
            Dim newHour = New CancelacionConfigDailyHours() With {
                .Hour = CDate(HoraDiariaTimeEdit.Time.ToShortTimeString())
                }
            ' The grid's DataSource is CancelacionConfigInfo.DailyHours (set in FillControls), so
            ' this adds the hour to the config object itself.
            TryCast(HorasGridControl.DataSource, List(Of CancelacionConfigDailyHours)).Add(newHour)
            ' A plain List raises no change notifications, so the grid must be refreshed to show
            ' the new row.
            HorasGridControl.RefreshDataSource()

        Catch ex As Exception
            MessageBox.Show($"AgregarSimpleButton_Click: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    Private Sub QuitarHoraSimpleButton_Click(sender As Object, e As EventArgs) Handles QuitarHoraSimpleButton.Click
        Try


            'Remueve el elemento del datasource
            Dim fullSelected As Integer() = GridView1.GetSelectedRows()

            ' DeleteSelectedRows removes the rows from the bound list, which is the config
            ' object's DailyHours.
            If fullSelected IsNot Nothing AndAlso fullSelected.Count() > 0 Then
                GridView1.DeleteSelectedRows()
            Else
                MessageBox.Show($"Debe seleccionar una hora para eliminar!", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        Catch ex As Exception
            MessageBox.Show($"QuitarHoraSimpleButton_Click: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub GridView1_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        Try
            ' Fires when a cell edit in the hours grid is committed; an empty value is rejected
            ' and the editor stays open with the error text.
            If e.Value Is Nothing Then
                e.Valid = False
                e.ErrorText = "No se ha definido la hora."
                Exit Sub
            End If

            ' Every stored hour is compared, including the row being edited, so confirming a row
            ' with its unchanged time is also rejected.
            For Each fullHour In CancelacionConfigInfo.DailyHours
                If fullHour IsNot Nothing Then
                    If CDate(e.Value).ToShortTimeString() = fullHour.Hour.ToShortTimeString() Then
                        e.Valid = False
                        e.ErrorText = "Ya existe esta hora."
                        Exit Sub
                    End If

                End If

            Next

        Catch ex As Exception
            MessageBox.Show($"GridView1_ValidatingEditor: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Try

            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(e.Location)

            ' Only cells of the hour column are handled; AndAlso keeps Column from being read when
            ' the click is outside a row cell.
            If info.InRowCell AndAlso info.Column.FieldName = HorasGridColumn.FieldName Then

                view.FocusedRowHandle = info.RowHandle
                view.FocusedColumn = info.Column
                ' Marking the event handled stops the grid's default mouse processing, so a single
                ' click only focuses the cell and editing needs a left double click.
                DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                If e.Clicks = 2 AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
                    view.ShowEditor()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RFCTextEdit_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles RFCTextEdit.Validating
        Dim txtBox = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        ' An empty RFC is accepted; only text that has been typed is checked.
        If String.IsNullOrEmpty(txtBox.Text) Then Exit Sub

        Dim strMessage = String.Empty
        ' The pattern alone allows 9 or 10 characters when the optional three-character suffix is
        ' absent. This length check rejects them, e.g. "ABC010101" fails here but matches the
        ' pattern.
        If txtBox.Text.Length <> 12 AndAlso txtBox.Text.Length <> 13 Then
            strMessage = "Debe escribir un RFC válido. Ejemplo: XAXX010101000"
        End If

        ' Create a Regex  
        Dim pattern = "^[A-Z&]{3,4}(\d{6})(([A-Z0-9]){3})?$"
        ' The pattern requires 3–4 uppercase letters or &, then six digits, then an optional three
        ' uppercase letters or digits. For example, "XAXX010101000" is 4 + 6 + 3 = 13 characters
        ' and passes.
        Dim match = System.Text.RegularExpressions.Regex.Match(txtBox.Text, pattern)
        If Not match.Success Then
            strMessage = "Debe escribir un RFC válido. Ejemplo: XAXX010101000"
        End If

        If Not String.IsNullOrEmpty(strMessage) Then
            ' Cancelling keeps focus in the RFC editor; strMessage only decides the outcome and is
            ' not displayed.
            e.Cancel = True
        End If
    End Sub

    Private Sub AddProjectSimpleButton_Click(sender As Object, e As EventArgs) Handles AddProjectSimpleButton.Click
        ' Only puts the form into add mode; the project is validated and added in
        ' OkSimpleButton_Click.
        EnableControls()

    End Sub

    Private Sub RemoveProjectSimpleButton_Click(sender As Object, e As EventArgs) Handles RemoveProjectSimpleButton.Click


        ' This handler does not clear the flag itself, but its Finally sets it back to True.
        If Not bEnableEvents Then Exit Sub

        Try

            ' At least one project must remain, so a list with one entry, or no list at all,
            ' cannot be reduced.
            If CancelacionConfigInfo.ProjectsConfig Is Nothing OrElse CancelacionConfigInfo.ProjectsConfig.Count = 1 Then
                MessageBox.Show($"No es posible borrar. Se requiere que esté configurado por lo menos una empresa.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim fullSelected As Integer() = ProjectsGridView.GetSelectedRows()

            ' Only the first selected non-group row is considered. The loop exits after the
            ' question whether the answer is Yes or No.
            For Each selectedRow In fullSelected
                If Not ProjectsGridView.IsGroupRow(selectedRow) Then
                    ' The bound row object supplies the RFC and ProjectId shown in the
                    ' confirmation.
                    Dim fullRowProject = TryCast(ProjectsGridView.GetRow(selectedRow), CancelacionConfigProjectsConfig)
                    If MessageBox.Show($"¿Realmente desea eliminar este proyecto [{fullRowProject.RFC} - {fullRowProject.ProjectId}] de la configuración?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        'Remueve el elemento del datasource
                        ProjectsGridView.DeleteRow(selectedRow)
                    End If
                    Exit For
                End If

            Next

        Catch ex As Exception
            MessageBox.Show("Error en RemoveProjectSimpleButton_Click:" & ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try

    End Sub

    Private Sub OkSimpleButton_Click(sender As Object, e As EventArgs) Handles OkSimpleButton.Click


        If Not bEnableEvents Then Exit Sub

        Try
            Me.Cursor = Cursors.WaitCursor

            If String.IsNullOrEmpty(RFCTextEdit.Text) Then
                MessageBox.Show($"Falta capturar RFC", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' IsNumeric also accepts decimals, and CInt then rounds to even. For example, "12.5"
            ' is stored as ProjectId 12.
            If String.IsNullOrEmpty(IdProjectLookUpEdit.Text) OrElse Not IsNumeric(IdProjectLookUpEdit.Text) Then
                MessageBox.Show($"Falta capturar IdProyecto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' Both ProjectId and RFC must be unique among the configured projects before a new
            ' entry is accepted.
            If CancelacionConfigInfo.ProjectsConfig.Exists(Function(x) x.ProjectId = CInt(IdProjectLookUpEdit.Text)) Then
                MessageBox.Show($"El IdProyecto [{IdProjectLookUpEdit.Text}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            If CancelacionConfigInfo.ProjectsConfig.Exists(Function(x) x.RFC = RFCTextEdit.Text) Then
                MessageBox.Show($"La empresa [{RFCTextEdit.Text}] ya está en uso", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            Dim newProject = New CancelacionConfigProjectsConfig() With {
                .RFC = RFCTextEdit.Text,
                .ProjectId = CInt(IdProjectLookUpEdit.Text)
            }
            ' The entry goes straight into the grid's bound list, which is why the grid is
            ' refreshed. It reaches the file only when Guardar is used.
            CancelacionConfigInfo.ProjectsConfig.Add(newProject)
            ProjectsGridControl.RefreshDataSource()
            DisableControls()

        Catch ex As Exception
            MessageBox.Show("OkSimpleButton_Click:" & ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
            ' The Finally also runs on each early Exit Sub above, so the cursor is always
            ' restored.
            bEnableEvents = True
        End Try
    End Sub

    Private Sub CancelSimpleButton_Click(sender As Object, e As EventArgs) Handles CancelSimpleButton.Click

        If Not bEnableEvents Then Exit Sub

        Try
            ' Clearing the flag makes the other gated handlers ignore clicks until the Finally
            ' restores it.
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            DisableControls()
        Catch ex As Exception
            MessageBox.Show("Error en CancelSimpleButton_Click:" & ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    Private Sub ConfigEmailSimpleButton_Click(sender As Object, e As EventArgs) Handles ConfigEmailSimpleButton.Click
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            Me.SetProgramMessage("Configurando correo")


            Dim frmEmailConfig As New EmailSettingsForm
            ' A fresh sender object is prefilled only when EmailConfig exists. The stored password
            ' is decrypted for display and encrypted again on OK.
            frmEmailConfig.EmailSenderInfo = New CLS_EmailSenderInfo

            With frmEmailConfig.EmailSenderInfo

                If CancelacionConfigInfo.EmailConfig IsNot Nothing Then
                    .SmtpServer = CancelacionConfigInfo.EmailConfig.Server
                    .SmtpPort = CancelacionConfigInfo.EmailConfig.Port
                    .EnableSSL = CancelacionConfigInfo.EmailConfig.EnableSSL
                    .SmtpLogin = CancelacionConfigInfo.EmailConfig.Login
                    .SmtpPassword = LORVAVEX.PROCNASA.BusinessLayer.CLS_Encryption.Decrypt(CancelacionConfigInfo.EmailConfig.Password)

                End If
            End With

            ' Values are copied back only when the dialog returns OK; cancelling leaves
            ' EmailConfig as it was. Either way, nothing is saved to the file until Guardar.
            If frmEmailConfig.ShowDialog() = Windows.Forms.DialogResult.OK Then
                With frmEmailConfig.EmailSenderInfo
                    CancelacionConfigInfo.EmailConfig.Server = .SmtpServer
                    CancelacionConfigInfo.EmailConfig.Port = .SmtpPort
                    CancelacionConfigInfo.EmailConfig.EnableSSL = .EnableSSL
                    CancelacionConfigInfo.EmailConfig.Login = .SmtpLogin
                    CancelacionConfigInfo.EmailConfig.Password = LORVAVEX.PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(.SmtpPassword)

                End With
            End If

        Catch ex As Exception
            MessageBox.Show($"ConfigEmailSimpleButton_Click: {ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The status message set at the start is cleared on every exit path.
            Me.SetProgramMessage(String.Empty)
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    Private Sub FillControls()
        Try
            ' Both grids are bound to the object's own lists rather than copies, so grid edits
            ' change CancelacionConfigInfo directly.
            HorasGridControl.DataSource = CancelacionConfigInfo.DailyHours
            ReintentosCSpinEdit.Value = CancelacionConfigInfo.GeneralConfig.TimeAttemp
            AttempsSpinEdit.Value = CancelacionConfigInfo.GeneralConfig.Attemps
            TimeIntervalSpinEdit.Value = CancelacionConfigInfo.GeneralConfig.TimeInterval
            AutomaticEnabledCheckEdit.Checked = CancelacionConfigInfo.GeneralConfig.AutomaticEnabled
            AfterHourSpinEdit.Value = CancelacionConfigInfo.GeneralConfig.AfterHour
            SearchForSupplierCancellationCheckEdit.Checked = CancelacionConfigInfo.GeneralConfig.SearchForSupplierCancellation
            SearchForClientCancellationCheckEdit.Checked = CancelacionConfigInfo.GeneralConfig.SearchForClientCancellation
            ' Trim requires AdminEmail to hold a value; if it is Nothing, the resulting exception
            ' ends the fill.
            AdminEmailTextEdit.Text = CancelacionConfigInfo.GeneralConfig.AdminEmail.Trim()
            ProjectsGridControl.DataSource = CancelacionConfigInfo.ProjectsConfig
            ProjectsGridControl.RefreshDataSource()
            cmbOrigen.Text = CancelacionConfigInfo.GeneralConfig.DataSource
            RejectPreviousMonthsSpinEdit.EditValue = CancelacionConfigInfo.GeneralConfig.RejectPrevious
            cmbPeriodo.SelectedItem = CancelacionConfigInfo.GeneralConfig.TypeRejectPrevious
            RejectAfterHoursSpinEdit.EditValue = CancelacionConfigInfo.GeneralConfig.RejectAfterHours
            ' Processes pending window messages so the filled controls repaint before Load
            ' continues.
            Application.DoEvents()
        Catch ex As Exception
            ' The message is prefixed and rethrown to Load, which shows text such as
            ' "xCNC100010_Load: FillControls: …". The original stack trace is not kept.
            Throw New Exception(String.Format("FillControls: {0} ", ex.Message))
        End Try
    End Sub
End Class
