' Copies the configuration editors into CancelacionConfigInfo.GeneralConfig, checks the
' administrator email before saving, switches the project entry panel on and off, and fills the
' project lookup from the projects that CLS_Project deserializes. ReadControls and FormIsValid
' catch any exception and throw a new one holding only the method name and the original message.
' EnableControls and DisableControls mirror each other: each clears the RFC and project inputs,
' and leaves the add and remove buttons in the opposite state to the entry editors.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.CancelaNET.EntityObjects

Partial Public Class CancelacionConfigForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Se encarga de leer los controles gráficos y llenar la información de la entidad
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Private Sub ReadControls()
        Try

            ' TimeAttemp is filled from ReintentosCSpinEdit. Convert.ToInt32 on a Decimal rounds
            ' half to even, so 2.5 becomes 2 and 3.5 becomes 4.
            CancelacionConfigInfo.GeneralConfig.TimeAttemp = Convert.ToInt32(ReintentosCSpinEdit.Value)
            CancelacionConfigInfo.GeneralConfig.Attemps = Convert.ToInt32(AttempsSpinEdit.Value)
            CancelacionConfigInfo.GeneralConfig.AutomaticEnabled = AutomaticEnabledCheckEdit.Checked
            CancelacionConfigInfo.GeneralConfig.TimeInterval = Convert.ToInt32(TimeIntervalSpinEdit.Value)
            CancelacionConfigInfo.GeneralConfig.AfterHour = Convert.ToInt32(AfterHourSpinEdit.Value)
            CancelacionConfigInfo.GeneralConfig.SearchForSupplierCancellation = SearchForSupplierCancellationCheckEdit.Checked
            CancelacionConfigInfo.GeneralConfig.SearchForClientCancellation = SearchForClientCancellationCheckEdit.Checked
            CancelacionConfigInfo.GeneralConfig.AdminEmail = AdminEmailTextEdit.Text.Trim
            CancelacionConfigInfo.GeneralConfig.DataSource = cmbOrigen.Text.Trim
            ' Unlike the lines above, these three assignments pass EditValue and SelectedItem
            ' through without an explicit conversion. An empty editor or no selected period
            ' therefore reaches the entity as it is.
            CancelacionConfigInfo.GeneralConfig.RejectPrevious = RejectPreviousMonthsSpinEdit.EditValue
            CancelacionConfigInfo.GeneralConfig.TypeRejectPrevious = cmbPeriodo.SelectedItem
            CancelacionConfigInfo.GeneralConfig.RejectAfterHours = RejectAfterHoursSpinEdit.EditValue
        Catch ex As Exception
            ' Only the message survives the rethrow; the original stack trace and exception type
            ' are lost to callers.
            Throw New Exception(String.Format("ReadControls: {0}", ex.Message))
        End Try

    End Sub
    ''' <summary>
    ''' Realiza la validacion de entrada antes de grabar.
    ''' </summary>
    ''' <returns></returns>
    ''' <exception cref="Exception"></exception>
    Public Function FormIsValid()
        Try

            ' A blank or whitespace-only address switches to the tab that holds the field, focuses
            ' it and stops before the format check runs.
            If String.IsNullOrWhiteSpace(AdminEmailTextEdit.Text.Trim) Then
                XtraTabControl1.SelectedTabPage = XtraTabPage2
                AdminEmailTextEdit.Focus()
                MessageBox.Show("El correo del administrador es obligatorio.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                ' The trimmed text is validated, which is the same value that ReadControls stores.
                If Not LORVAVEX.EVRERA.BusinessLayer.CLS_Email.IsValidEmailAddress(AdminEmailTextEdit.Text.Trim()) Then
                    XtraTabControl1.SelectedTabPage = XtraTabPage2
                    AdminEmailTextEdit.Focus()
                    MessageBox.Show("El correo del administrador no es correcto. Favor de introducir un correo válido.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("FormIsValid: {0} ", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Se encarga de deshabilitar los controles para ingresar datos en modo minimizado
    ''' </summary>
    Private Sub DisableControls()
        ' Entry mode ends here: the inputs are cleared and disabled, the panel collapses, and the
        ' add and remove buttons become usable again.
        RFCTextEdit.Enabled = False
        IdProjectLookUpEdit.Enabled = False
        RFCTextEdit.Text = String.Empty
        IdProjectLookUpEdit.EditValue = Nothing
        SplitContainerControl1.Collapsed = True
        AddProjectSimpleButton.Enabled = True
        RemoveProjectSimpleButton.Enabled = True
    End Sub
    ''' <summary>
    ''' Se encarga de Habilitar los controles para ingresar datos en modo minimizado
    ''' </summary>
    Private Sub EnableControls()
        ' Entry mode starts here: the inputs are cleared, the panel expands, and the add and
        ' remove buttons are locked until DisableControls runs.
        RFCTextEdit.Enabled = True
        IdProjectLookUpEdit.Enabled = True
        RFCTextEdit.Text = String.Empty
        IdProjectLookUpEdit.EditValue = Nothing
        SplitContainerControl1.Collapsed = False
        AddProjectSimpleButton.Enabled = False
        RemoveProjectSimpleButton.Enabled = False
        RFCTextEdit.Focus()
    End Sub
    ''' <summary>
    ''' Se encarga de llenar de proyectos disponibles a partir de la licencia
    ''' </summary>
    Private Sub LoadProjectsFromLicense()
        Dim clsProject = New CLS_Project
        ' If this returns Nothing or an empty list, the lookup is left untouched and keeps any
        ' data source it already had.
        Dim dsProjects As List(Of CLS_ProjectInfo) = clsProject.DeserializeProjects

        If (Not dsProjects Is Nothing) Then
            If dsProjects.Count > 0 Then
                Dim dt = New DataTable
                dt.Columns.Add("Id", GetType(Integer))
                ' "".GetType is String, so the table has an Integer Id column at index 0 and a
                ' text ConfigurationName column at index 1.
                dt.Columns.Add("ConfigurationName", "".GetType)

                For Each itm In dsProjects
                    dt.Rows.Add(
                            {
                                itm.Id,
                                itm.ConfigurationName
                            })
                Next

                ''Se colocan los datos para poder ser buscados
                IdProjectLookUpEdit.Properties.DataSource = dt
                ' Id is both the stored value and the displayed text, so the editor shows the
                ' numeric Id even though the name is also in the source.
                IdProjectLookUpEdit.Properties.ValueMember = "Id"
                IdProjectLookUpEdit.Properties.DisplayMember = "Id"
                IdProjectLookUpEdit.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
                ''Se establece la cantidad máxima de líneas en la tabla
                IdProjectLookUpEdit.Properties.DropDownRows = dsProjects.Count
                ''Se establece la búsqueda automática por el 1er caracter
                IdProjectLookUpEdit.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
                ' Index 1 is ConfigurationName in the table's column order, so typing searches by
                ' name rather than by the displayed Id.
                IdProjectLookUpEdit.Properties.AutoSearchColumnIndex = 1
            End If
        End If
    End Sub
End Class
