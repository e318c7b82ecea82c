' Edits a multi-company configuration made of projects (code, RFC, numeric id) and named groups
' that each hold a list of project codes, using a DevExpress grid bound directly to
' ConfigInfo.ProjectsConfigList. On load it fills missing lists, populates the group combo and
' project lookup, binds the grid and reopens the group named by ProjectsGroupSelected. In group
' mode the grid allows multi-select: choosing a group selects its rows, and later selection
' changes are written back to that group only while its name matches ProjectsGroupSelected. Button
' handlers switch an add-project panel on and off, add or delete projects, and create or delete
' groups, sharing one reentrancy flag. The host loads and persists the configuration through
' LoadConfig and SaveConfig.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_RegEx

Public Class CTRL_MultiCompany
  ''' <summary>
  ''' Reentrancy guard for the six button handlers: each runs only while it is True, sets it False
  ''' for its work and restores it in Finally, so a second click arriving while the first handler's
  ''' message box is open is ignored.
  ''' </summary>
  Private isEventEditHabilitado As Boolean = True
  Public Property ConfigInfo As CLS_MultiCompanyConfigInfo
  ''' <summary>
  ''' Name of the group whose code list follows the grid selection; set by ShowGroupSelected and
  ''' after a group is added, and read on load to reopen that group in group mode.
  ''' </summary>
  Public Property ProjectsGroupSelected As String

  ''' <summary>
  ''' Missing config or lists are replaced with empty ones so later code can call Find, Add and
  ''' Count on them without null checks; any failure is shown in a message, not rethrown.
  ''' </summary>
  Private Sub LoadMultiCompanyConfig(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      If ConfigInfo Is Nothing Then
        ConfigInfo = New CLS_MultiCompanyConfigInfo
      End If
      If ConfigInfo.ProjectsConfigList Is Nothing Then
        ConfigInfo.ProjectsConfigList = New List(Of CLS_MultiCompanyConfigInfo.ProjectConfigInfo)
      End If
      If ConfigInfo.ProjectsGroupsList Is Nothing Then
        ConfigInfo.ProjectsGroupsList = New List(Of CLS_MultiCompanyConfigInfo.ProjectGroupInfo)
      End If
      LoadConfiguration()
    Catch ex As Exception
      MessageBox.Show($"No se pudo cargar la configuración. Ocurrió la siguiente excepción al cargar la configuración: {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Checked means group mode: the combo and group buttons are enabled, the grid allows
  ''' multi-select and the editing layout groups and splitter are hidden; unchecked reverses all of
  ''' it.
  ''' </summary>
  Private Sub CheckEditAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditAll.CheckedChanged
    If CheckEditAll.Checked Then
      ' SimpleButtonAgregarGrupo is disabled only while the add-project panel is open (see
      ' ChangUIToAddingProject), so this closes that panel through the cancel handler before it is
      ' hidden.
      If Not Me.SimpleButtonAgregarGrupo.Enabled Then
        Me.SimpleButtonBorrarProyecto.PerformClick()
      End If

      Me.ComboBoxEdit1.Enabled = True
      Me.SimpleButton1.Enabled = True
      Me.SimpleButton2.Enabled = True

      Me.GridView1.OptionsSelection.MultiSelect = True

      Me.LayoutControlGroup4.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
      Me.SplitterItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
      Me.LayoutControlGroup3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    Else
      ' When a group was chosen, resetting the index raises SelectedIndexChanged, so
      ' ShowGroupSelected clears the grid selection and ProjectsGroupSelected before multi-select
      ' is turned off; with no combo item, grid clicks no longer update any group.
      ComboBoxEdit1.SelectedIndex = -1
      Me.ComboBoxEdit1.Enabled = False
      Me.SimpleButton1.Enabled = False
      Me.SimpleButton2.Enabled = False

      Me.GridView1.OptionsSelection.MultiSelect = False

      Me.LayoutControlGroup4.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
      Me.SplitterItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
      Me.LayoutControlGroup3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
    End If
  End Sub

  ''' <summary>
  ''' Creates a group named from the combo text, holding the codes of the rows currently selected in
  ''' the grid.
  ''' </summary>
  Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Try
        ' The name is trimmed, so " Norte " is checked and stored as "Norte"; the duplicate check
        ' below is an exact match on that trimmed name.
        Dim newGroupName As String = Me.ComboBoxEdit1.Text.Trim
        If String.IsNullOrWhiteSpace(newGroupName) Then
          MessageBox.Show("No se puede agregar un grupo con el nombre vacío", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Me.ComboBoxEdit1.Focus()
          ' Exit Sub inside Try still runs Finally, so the guard flag is restored on every early
          ' return in these handlers.
          Exit Sub
        End If
        If ConfigInfo IsNot Nothing AndAlso ConfigInfo.ProjectsGroupsList.Find(Function(it) it.GroupName = newGroupName) IsNot Nothing Then
          MessageBox.Show($"Ya existe un grupo con el nombre {newGroupName}, seleccione este grupo o agregue otro nombre", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Me.ComboBoxEdit1.Focus()
          Exit Sub
        End If
        If MessageBox.Show($"Se agregará el grupo con el nombre {newGroupName}", "Minetra", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
          Dim tmpGroup As CLS_MultiCompanyConfigInfo.ProjectGroupInfo = New CLS_MultiCompanyConfigInfo.ProjectGroupInfo
          tmpGroup.GroupName = newGroupName
          tmpGroup.ProjectsCodeList = GetProjectCodeSelected()
          If ConfigInfo.ProjectsGroupsList Is Nothing Then
            ConfigInfo.ProjectsGroupsList = New System.Collections.Generic.List(Of CLS_MultiCompanyConfigInfo.ProjectGroupInfo)
          End If
          ConfigInfo.ProjectsGroupsList.Add(tmpGroup)
          ' The combo list is rebuilt from ProjectsGroupsList; ProjectsGroupSelected changes only
          ' if the combo's current item resolves to a stored group, which is what lets the
          ' selection handler start writing back to it.
          loadGroupIn_LayoutControlItem5()
          Dim selectedGroup As CLS_MultiCompanyConfigInfo.ProjectGroupInfo = ConfigSelected()
          If selectedGroup IsNot Nothing Then
            Me.ProjectsGroupSelected = selectedGroup.GroupName
          End If
          MessageBox.Show($"El grupo fue agregado con el nombre {newGroupName}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
      Catch ex As Exception
        MessageBox.Show($"Ocurrió un error al agrear un nuevo grupo. Excepción: {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Deletes the group chosen in the combo after confirmation; Remove works on the exact instance
  ''' returned by ConfigSelected.
  ''' </summary>
  Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Try
        Dim currentGroupInfo As CLS_MultiCompanyConfigInfo.ProjectGroupInfo = ConfigSelected()
        If currentGroupInfo Is Nothing Then
          MessageBox.Show("Seleccione un grupo para realizar esta acción", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          If MessageBox.Show($"¿Deseas borrar el grupo {currentGroupInfo.GroupName}?", "eFacturas", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            ConfigInfo.ProjectsGroupsList.Remove(currentGroupInfo)
            loadGroupIn_LayoutControlItem5()
            ' Setting index -1 raises SelectedIndexChanged, which clears the grid selection and
            ' sets ProjectsGroupSelected to Nothing, so later grid clicks update no group.
            Me.ComboBoxEdit1.SelectedIndex = -1
            GridView1.ClearSelection()
          End If
        End If
      Catch ex As Exception
        MessageBox.Show($"No se pudo borrar el grupo seleccionado. Excepcion: {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

  Private Sub ComboBoxEdit1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEdit1.SelectedIndexChanged
    Try
      ShowGroupSelected()
    Catch ex As Exception
      MessageBox.Show($"Ocurrió un error al cambiar el grupo seleccionado. Excepcion: {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Attached with AddHandler in LoadConfiguration rather than Handles. Writes the selection back
  ''' only while the chosen group's name equals ProjectsGroupSelected. Example: switching the combo
  ''' from group A to B makes ShowGroupSelected clear and reselect rows; each event sees B while
  ''' ProjectsGroupSelected is still "A", so B's stored codes are not overwritten by the partly
  ''' rebuilt selection.
  ''' </summary>
  Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
    Try
      Dim selectedGroupInfo As CLS_MultiCompanyConfigInfo.ProjectGroupInfo = ConfigSelected()
      If selectedGroupInfo IsNot Nothing Then
        If selectedGroupInfo.GroupName = ProjectsGroupSelected Then
          selectedGroupInfo.ProjectsCodeList = GetProjectCodeSelected()
        End If
      End If
    Catch ex As Exception
      MessageBox.Show($"No se pudo actualizar la selección del proyecto. Excepción: {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the add-project panel by enabling and clearing its inputs and expanding the splitter.
  ''' </summary>
  Private Sub SimpleButtonAgregarGrupo_Click(sender As Object, e As EventArgs) Handles SimpleButtonAgregarGrupo.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Try
        ChangUIToAddingProject()
      Catch ex As Exception
        MessageBox.Show($"No se pudo realizar la acción. Ocurrió la excepción {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Deletes one project: walks the selected rows, asks about the first one that is not a grouping
  ''' row and stops there whether the answer is Yes or No. The row is removed from the grid and
  ''' ConfigInfo.DeleteProyectConfig is called with its code.
  ''' </summary>
  Private Sub SimpleButtonAgregarProyecto_Click(sender As Object, e As EventArgs) Handles SimpleButtonAgregarProyecto.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Me.Cursor = Cursors.WaitCursor
      Try
        For Each itemIndex As Integer In Me.GridView1.GetSelectedRows()
          If Not Me.GridView1.IsGroupRow(itemIndex) Then
            Dim selectedProject As CLS_MultiCompanyConfigInfo.ProjectConfigInfo = TryCast(GridView1.GetRow(itemIndex), CLS_MultiCompanyConfigInfo.ProjectConfigInfo)
            If MessageBox.Show($"¿Deseas borrar el proyecto con RFC {selectedProject.RFC} e Id {selectedProject.ProjectId}?", "eFacturas", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
              Me.GridView1.DeleteRow(itemIndex)
              ConfigInfo.DeleteProyectConfig(selectedProject.Code)
            End If
            Exit For
          End If
        Next
      Catch ex As Exception
        MessageBox.Show($"No se pudo borrar el proyecto. Ocurrió la excepción {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        Me.Cursor = Cursors.Default
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

  ''' <summary>
  ''' A collapsed splitter opens the add-project panel; an expanded one closes it through the cancel
  ''' handler.
  ''' </summary>
  Private Sub SplitterItem1_Click(sender As Object, e As EventArgs) Handles SplitterItem1.Click
    If Me.SplitterItem1.IsCollapsed Then
      Me.SimpleButtonAgregarGrupo.PerformClick()
    Else
      Me.SimpleButtonBorrarProyecto.PerformClick()
    End If
  End Sub

  ''' <summary>
  ''' Adds a project from the two text boxes: TextEditNombre supplies both Code and the numeric
  ''' ProjectId, TextEditProject the RFC. Checks run in order and the first failure shows a message
  ''' and stops.
  ''' </summary>
  Private Sub SimpleButtonBorrarGrupo_Click(sender As Object, e As EventArgs) Handles SimpleButtonBorrarGrupo.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Try
        Me.Cursor = Cursors.WaitCursor
        If String.IsNullOrWhiteSpace(Me.TextEditNombre.Text) Then
          MessageBox.Show("El Id del proyecto no puede estar vacío", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        If String.IsNullOrWhiteSpace(TextEditProject.Text) Then
          MessageBox.Show("El Rfc no puede estar vacío, por favor escriba un Rfc válido", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        If Not IsRFCValid(TextEditProject.Text) Then
          MessageBox.Show("El Rfc no es válido", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        ' IsNumeric accepts more than plain digits, e.g. "7.6", which CInt below rounds to 8; a
        ' number beyond Integer range passes here but makes CInt throw, which ends in the Catch
        ' message.
        If String.IsNullOrEmpty(Me.TextEditNombre.Text) OrElse Not IsNumeric(Me.TextEditNombre.Text) Then
          MessageBox.Show("El idProyecto del proyecto esta vacío o tiene caracteres invalidos, por favor escriba solo números", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        ' Duplicates are checked three ways: Code against the trimmed text, ProjectId against the
        ' converted number, RFC against the untrimmed text. Example: " 42" is rejected if any
        ' project has Code "42" or ProjectId 42.
        If ConfigInfo.ProjectsConfigList.Exists(Function(it) it.Code = Me.TextEditNombre.Text.Trim) Then
          MessageBox.Show($"El Nombre del Proyecto {Me.TextEditNombre.Text} ya está agregado", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        If ConfigInfo.ProjectsConfigList.Exists(Function(it) it.ProjectId = CInt(Me.TextEditNombre.Text)) Then
          MessageBox.Show($"El Id {Me.TextEditNombre.Text} ya está registrado", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        If ConfigInfo.ProjectsConfigList.Exists(Function(it) it.RFC = TextEditProject.Text) Then
          MessageBox.Show($"El RFC {TextEditProject.Text} ya está registrado", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If
        ConfigInfo.ProjectsConfigList.Add(New CLS_MultiCompanyConfigInfo.ProjectConfigInfo() With
                                          {.Code = Me.TextEditNombre.Text.Trim, .RFC = TextEditProject.Text.Trim, .ProjectId = CInt(Me.TextEditNombre.Text.Trim)}
                                          )
        ' The grid is bound to this same List(Of T), which raises no change notifications, so the
        ' grid must be refreshed by hand; CancelCData then closes the panel.
        Me.GridControl1.RefreshDataSource()
        CancelCData()
      Catch ex As Exception
        MessageBox.Show($"No se pudo agregar el proyecto. Ocurrió la excepión {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        Me.Cursor = Cursors.Default
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Closes the add-project panel without saving; the Tag of SimpleButtonBorrarGrupo is cleared
  ''' even if CancelCData fails.
  ''' </summary>
  Private Sub SimpleButtonBorrarProyecto_Click(sender As Object, e As EventArgs) Handles SimpleButtonBorrarProyecto.Click
    If isEventEditHabilitado Then
      isEventEditHabilitado = False
      Me.Cursor = Cursors.WaitCursor
      Try
        CancelCData()
      Catch ex As Exception
        MessageBox.Show($"No se pudo realizar la acción. Ocurrió la excepión {ex.Message}", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Finally
        SimpleButtonBorrarGrupo.Tag = Nothing
        Me.Cursor = Cursors.Default
        isEventEditHabilitado = True
      End Try
    End If
  End Sub

#Region "Change State UI"
  ''' <summary>
  ''' Order matters. The grid is bound to the config's own list, so grid edits and ConfigInfo share
  ''' one list. A remembered group is reopened by checking CheckEditAll (group mode) and selecting
  ''' it in the combo (which selects its rows). The selection handler is attached only afterwards:
  ''' attached earlier, the events from ShowGroupSelected would fire while ProjectsGroupSelected
  ''' already equals that group's name and would overwrite its code list during the reselection.
  ''' </summary>
  Private Sub LoadConfiguration()
    loadGroupIn_LayoutControlItem5()
    loadProjectIn_LayoutControlGroup5()
    Me.GridControl1.DataSource = ConfigInfo.ProjectsConfigList
    Me.GridControl1.RefreshDataSource()
    If Not String.IsNullOrWhiteSpace(ProjectsGroupSelected) Then
      If ConfigInfo.ProjectsGroupsList.Find(Function(x) x.GroupName = ProjectsGroupSelected) IsNot Nothing Then
        Me.CheckEditAll.Checked = True
        Me.ComboBoxEdit1.SelectedItem = ProjectsGroupSelected
      End If
    End If
    AddHandler GridView1.SelectionChanged, AddressOf GridView1_SelectionChanged
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Leaves add-project mode: clears and disables the inputs, collapses the splitter and re-enables
  ''' both buttons. ChangUIToAddingProject is its exact inverse.
  ''' </summary>
  Private Sub CancelCData()
    Me.TextEditNombre.Enabled = False
    Me.TextEditNombre.Text = String.Empty
    Me.TextEditProject.Enabled = False
    Me.LookUpEditGrupos.Enabled = False
    Me.TextEditProject.Text = String.Empty
    Me.LookUpEditGrupos.EditValue = Nothing
    Me.SplitterItem1.IsCollapsed = True
    Me.SimpleButtonAgregarGrupo.Enabled = True
    Me.SimpleButtonAgregarProyecto.Enabled = True
  End Sub

  Private Sub ChangUIToAddingProject()
    Me.TextEditNombre.Enabled = True
    Me.TextEditNombre.Text = String.Empty
    Me.TextEditProject.Enabled = True
    Me.LookUpEditGrupos.Enabled = True
    Me.TextEditProject.Text = String.Empty
    Me.LookUpEditGrupos.EditValue = Nothing
    Me.SplitterItem1.IsCollapsed = False
    Me.SimpleButtonAgregarGrupo.Enabled = False
    Me.SimpleButtonAgregarProyecto.Enabled = False
    ' Focus goes to TextEditNombre, the first field validated when the project is saved.
    Me.TextEditNombre.Focus()
  End Sub
#End Region

#Region "Load Datasource"
  ''' <summary>
  ''' Fills the project lookup from CLS_Project().DeserializeProjects as a two-column table. Both
  ''' value and display are Id, while AutoSearchColumnIndex 1 makes typed text autocomplete against
  ''' ConfigurationName. DropDownRows equals the project count, so 5 projects show 5 rows. With no
  ''' projects the lookup keeps its previous data source.
  ''' </summary>
  Private Sub loadProjectIn_LayoutControlGroup5()
    Dim projects As System.Collections.Generic.List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = New CLS_Project().DeserializeProjects
    If projects IsNot Nothing AndAlso projects.Count > 0 Then
      Dim tableTmp As New DataTable
      tableTmp.Columns.Add("Id", GetType(Integer))
      tableTmp.Columns.Add("ConfigurationName", String.Empty.GetType)
      For Each itemProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo In projects
        tableTmp.Rows.Add(itemProject.Id, itemProject.ConfigurationName)
      Next

      Me.LookUpEditGrupos.Properties.DataSource = tableTmp
      Me.LookUpEditGrupos.Properties.ValueMember = "Id"
      Me.LookUpEditGrupos.Properties.DisplayMember = "Id"
      Me.LookUpEditGrupos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
      Me.LookUpEditGrupos.Properties.DropDownRows = projects.Count
      Me.LookUpEditGrupos.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
      Me.LookUpEditGrupos.Properties.AutoSearchColumnIndex = 1
    End If
  End Sub

  ''' <summary>
  ''' Rebuilds the combo items from ProjectsGroupsList in list order; called on load and after each
  ''' group add or delete. Errors are rethrown with only the message text, which the calling
  ''' handlers display.
  ''' </summary>
  Private Sub loadGroupIn_LayoutControlItem5()
    Try
      Me.ComboBoxEdit1.Properties.Items.Clear()
      If ConfigInfo IsNot Nothing AndAlso ConfigInfo.ProjectsGroupsList.Count > 0 Then
        For Each itemGroupName As CLS_MultiCompanyConfigInfo.ProjectGroupInfo In ConfigInfo.ProjectsGroupsList
          Me.ComboBoxEdit1.Properties.Items.Add(itemGroupName.GroupName)
        Next
      End If
    Catch ex As Exception
      Throw New Exception($"No se pudo cargar el grupo. Ocurrió la siguiente excepción: {ex.Message}")
    End Try
  End Sub

#End Region

#Region "Handle_Logic_Select_Group"
  ''' <summary>
  ''' Resolves the combo's current item to a stored group by exact, trimmed name. Returns Nothing
  ''' when nothing is chosen, the item is blank or no group has that name; every group read and
  ''' write in the handlers goes through this.
  ''' </summary>
  Private Function ConfigSelected() As CLS_MultiCompanyConfigInfo.ProjectGroupInfo
    If ComboBoxEdit1.SelectedItem Is Nothing OrElse String.IsNullOrWhiteSpace(ComboBoxEdit1.SelectedItem.ToString) Then
      Return Nothing
    End If
    Dim groupNameSelected As String = ComboBoxEdit1.SelectedItem.ToString.Trim

    Return ConfigInfo.ProjectsGroupsList.Find(Function(x) x.GroupName = groupNameSelected)
  End Function

  ''' <summary>
  ''' Replaces the grid selection with the rows whose Code is in the chosen group, then records that
  ''' group in ProjectsGroupSelected. The record is set last so the selection events raised by
  ''' ClearSelection and SelectRow do not write back. Codes of projects no longer in the grid are
  ''' simply not selected.
  ''' </summary>
  Private Sub ShowGroupSelected()
    Try
      Me.GridView1.ClearSelection()
      Dim currentGroup As CLS_MultiCompanyConfigInfo.ProjectGroupInfo = ConfigSelected()
      If currentGroup IsNot Nothing Then
        For indexRowInGrid As Integer = 0 To Me.GridView1.RowCount - 1
          Dim projectPrev As CLS_MultiCompanyConfigInfo.ProjectConfigInfo = TryCast(GridView1.GetRow(indexRowInGrid), CLS_MultiCompanyConfigInfo.ProjectConfigInfo)
          If projectPrev IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(projectPrev.Code) AndAlso currentGroup.ProjectsCodeList.Contains(projectPrev.Code) Then
            Me.GridView1.SelectRow(indexRowInGrid)
          End If
        Next
      End If

      ProjectsGroupSelected = If(currentGroup Is Nothing OrElse String.IsNullOrWhiteSpace(currentGroup.GroupName), Nothing, currentGroup.GroupName)
    Catch ex As Exception
      Throw New Exception($"No se pudo seleccionar el grupo escogido. Ocurrió la siguiente excepción: {ex.Message}")
    End Try
  End Sub

  ''' <summary>
  ''' Collects distinct, non-blank codes of the selected data rows in the order GetSelectedRows
  ''' returns them, skipping grouping rows; returns an empty list when nothing is selected.
  ''' </summary>
  Private Function GetProjectCodeSelected() As List(Of String)
    Try
      Dim result As New List(Of String)
      For Each itemIndex As Integer In Me.GridView1.GetSelectedRows()
        If Not Me.GridView1.IsGroupRow(itemIndex) Then
          Dim currentProject As CLS_MultiCompanyConfigInfo.ProjectConfigInfo = TryCast(GridView1.GetRow(itemIndex), CLS_MultiCompanyConfigInfo.ProjectConfigInfo)
          If currentProject IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(currentProject.Code) AndAlso Not result.Contains(currentProject.Code) Then
            result.Add(currentProject.Code)
          End If
        End If
      Next

      Return result
    Catch ex As Exception
      Throw New Exception($"No se pudo obtener la lista de proyectos seleccionados en el Grid. Ocurrió la siguiente excepción: {ex.Message}")
    End Try
  End Function
#End Region

#Region "Config Methods"
  ''' <summary>
  ''' Replaces ConfigInfo with the stored configuration. It must run before the Load event, since
  ''' Load reads ConfigInfo once to build the UI.
  ''' </summary>
  Public Sub LoadConfig()
    Try
      Me.ConfigInfo = CLS_MultiCompanyConfigInfo.LoadConfig
    Catch ex As Exception
      Throw New Exception($"No se pudo cargar la configuración. Ocurrió la siguiente excepcion: {ex.Message}")
    End Try
  End Sub

  ''' <summary>
  ''' Persists the ConfigInfo object the UI has been editing in place, including the groups and the
  ''' grid-bound project list.
  ''' </summary>
  Public Sub SaveConfig()
    Try
      Dim localCFG As CLS_MultiCompanyConfigInfo = Me.ConfigInfo
      CLS_MultiCompanyConfigInfo.SaveConfig(localCFG)
    Catch ex As Exception
      Throw New Exception($"No se pudo cargar la configuración. Ocurrió la siguiente excepcion: {ex.Message}")
    End Try
  End Sub
#End Region

End Class
