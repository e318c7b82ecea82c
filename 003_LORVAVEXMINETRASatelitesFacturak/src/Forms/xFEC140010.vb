' Lets the user keep a list of pairs, each linking an RFC-style identifier to a database name,
' persisted through CLS_MultiEConfigInfo_BAL. On load the stored configuration is read into
' configJson, and its COMPANIES list is bound to GridControlAviso. The lookup is filled from the
' deserialized project list. The add, save and cancel buttons move the form between two states
' through EnableAviso and UIView. Rows are added to or deleted from the bound list in memory, and
' nothing is written until the toolbar button calls SaveToFile. The bEnableEvents flag guards the
' button handlers against re-entry while one of them runs.
Imports DevExpress.XtraBars
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
Public Class xFEC140010

#Region "Declaraciones"

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Loads and saves the whole configuration object; it is used by both Load and the toolbar save
    ''' handler.
    ''' </summary>
    Dim customMultieconfigEntity As New CLS_MultiEConfigInfo_BAL
    ''' <summary>
    ''' Holds the in-memory configuration that the grid edits. It is replaced by the loaded copy in
    ''' Load, and that same object is what gets saved.
    ''' </summary>
    Dim configJson As New CLS_COMPANIES_Info

#End Region

#Region "Manejadores de eventos"

    Private Sub xFEC140010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            FormNameBarStaticItem.Caption = Me.Name


            ' Must run before LlenarGridAviso, because the grid binds to configJson.COMPANIES and
            ' would otherwise show this empty default instance.
            configJson = customMultieconfigEntity.LoadFromFile()

            LlenarGridAviso()
            FillRepositoryItemLookUpEdit()

            ' The collapse side is set before Collapsed, so the editing panel (Panel2) is the one
            ' hidden.
            SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
            SplitContainerControl1.Collapsed = True

            UIView()

        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error: {0}", ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Wired to the toolbar bar item, and saves every in-memory change at once. The form closes
    ''' only if SaveToFile returns without throwing; otherwise it stays open with the edits intact.
    ''' </summary>
    Private Sub GuardarBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ReporteTemplatesBarButtonItem_EC1400010.ItemClick
        Try
            customMultieconfigEntity.SaveToFile(configJson)
            MessageBox.Show("Se guardó la configuración correctamente, cerrando ventana.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error en guardar la configuración: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the editor until the text is empty, or is 12 or 13 characters with
    ''' no whitespace. For example, "ABC 12345678" is 12 long but has a space, so it is rejected.
    ''' errorStr only decides whether to cancel; it is never shown.
    ''' </summary>
    Private Sub TextEditConfiguracionDatos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextEditConfiguracionDatos.Validating
        Dim textBox As DevExpress.XtraEditors.TextEdit = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        If Not String.IsNullOrEmpty(textBox.Text) Then
            Dim errorStr As String = String.Empty
            If (textBox.Text.Length <> 12) AndAlso (textBox.Text.Length <> 13) Then

                errorStr = "Se espera una longitud de 12 o 13 carácteres"
            End If
            Dim cadena As String = "\s"
            If Regex.Match(textBox.Text, cadena).Success Then
                errorStr = "Se espera una longitud de 12 o 13 carácteres"
            End If
            If Not String.IsNullOrEmpty(errorStr) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub SimpleButtonAgregarRubroConcepto_Click(sender As Object, e As EventArgs) Handles SimpleButtonAgregarRubroConcepto.Click
        EnableAviso()
    End Sub
    Private Sub SimpleButtonRemoverRubroConcepto_Click(sender As Object, e As EventArgs) Handles SimpleButtonRemoverRubroConcepto.Click
        ' Clearing the flag while the loop runs keeps other guarded handlers from acting on the
        ' grid mid-delete. The Finally block restores it even after Exit Sub or an error.
        If bEnableEvents Then
            Try
                Me.Cursor = Cursors.WaitCursor
                bEnableEvents = False

                If configJson.COMPANIES Is Nothing OrElse configJson.COMPANIES.Count = 0 Then
                    MessageBox.Show("No hay registros que eliminar", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim selectedRows() As Integer = GridViewAviso.GetSelectedRows
                ' From the last selected row back, so that a deletion leaves the handles still to visit in place.
                For iRow As Integer = selectedRows.Length - 1 To 0 Step -1
                    Dim rowsHandle As String = CStr(selectedRows(iRow))
                    ' Group rows carry no CONFIGURATION object, so they are skipped rather than
                    ' cast and deleted.
                    If Not GridViewAviso.IsGroupRow(CInt(rowsHandle)) Then
                        Dim row As CONFIGURATION = TryCast(GridViewAviso.GetRow(CInt(rowsHandle)), CONFIGURATION)
                        If MessageBox.Show(String.Format("Eliminar la configuración: RFC {0} Base {1} ?", row.RFC, row.FacturakDb), "Confirmación Eliminar Configuraciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Deletion goes through the grid view, which acts on the bound
                            ' COMPANIES list, so the change is in memory until the toolbar save.
                            Me.GridViewAviso.DeleteRow(CInt(rowsHandle))
                        End If
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("Se detecto un error al querer borrar: " & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub GuardarAviso_Click(sender As Object, e As EventArgs) Handles SimpleButtonGuardarAviso.Click
        If bEnableEvents Then
            Try

                Me.Cursor = Cursors.WaitCursor
                ' Exit Sub inside Try still runs the Finally block, so the cursor is reset on each
                ' early return.
                If String.IsNullOrEmpty(Me.LookUpEditEmpresaAviso.Text) Then
                    MessageBox.Show("No hay selección de RFC", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If String.IsNullOrEmpty(Me.TextEditConfiguracionDatos.Text) Then
                    MessageBox.Show("No hay Nombre de la configuración", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Rejects an RFC already present, keeping RFC unique within COMPANIES. If
                ' COMPANIES is Nothing, the call throws and lands in the Catch as a message.
                If (configJson.COMPANIES.Exists(Function(current) (current.RFC = Me.TextEditConfiguracionDatos.Text))) Then
                    MessageBox.Show(String.Format("El RFC {0} ya se encuentra registrado, ingresar el nombre de otro RFC", Me.TextEditConfiguracionDatos.Text), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' FacturakDb takes the lookup's Text, which is the EbookDatabase value because
                    ' both display and value members point at that column.
                    configJson.COMPANIES.Add(New CONFIGURATION With {.RFC = Me.TextEditConfiguracionDatos.Text, .FacturakDb = Me.LookUpEditEmpresaAviso.Text})
                    ' Rebinding refreshes the grid after the list grows. UIView then clears the
                    ' lookup and collapses the editing panel.
                    LlenarGridAviso()
                    UIView()
                End If
            Catch ex As Exception
                MessageBox.Show("Se detecto un error al querer borrar: " & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub CancelarAviso_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancelarAviso.Click
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                UIView()
            Catch ex As Exception
                MessageBox.Show("Detecto el siguiente estado.  " & ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

#End Region

#Region "Metodos"
    Private Sub LlenarGridAviso()
        Try
            ' Reassigning the same list plus RefreshDataSource makes the grid pick up items added
            ' to COMPANIES directly.
            GridControlAviso.DataSource = configJson.COMPANIES
            GridControlAviso.RefreshDataSource()
            Application.DoEvents()
        Catch ex As Exception
            ' Wraps any failure so callers such as Load report one message.
            Throw New Exception(String.Format("Ocurrió un error al guardar la configuración: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' The net state is: grid disabled, editing panel collapsed, lookup cleared, LayoutControl1
    ''' enabled and LayoutControlAviso enabled (disabled, then re-enabled below).
    ''' </summary>
    Private Sub UIView()

        Me.GridControlAviso.Enabled = False
        Me.LayoutControlAviso.Enabled = False

        Me.LookUpEditEmpresaAviso.Text = String.Empty
        Me.LookUpEditEmpresaAviso.EditValue = Nothing
        Me.SplitContainerControl1.Collapsed = True

        Me.LayoutControl1.Enabled = True
        Me.LayoutControlAviso.Enabled = True
    End Sub
    ''' <summary>
    ''' The reverse of UIView: the grid is enabled, the editing panel is expanded, LayoutControl1 is
    ''' locked, and focus goes to the cleared lookup.
    ''' </summary>
    Private Sub EnableAviso()

        Me.GridControlAviso.Enabled = True
        Me.LayoutControlAviso.Enabled = True

        Me.LookUpEditEmpresaAviso.Text = String.Empty
        Me.LookUpEditEmpresaAviso.EditValue = Nothing
        Me.SplitContainerControl1.Collapsed = False
        Me.LayoutControl1.Enabled = False
        Me.LookUpEditEmpresaAviso.Focus()

    End Sub

    Private Sub FillRepositoryItemLookUpEdit()
        ' With no projects (Nothing or empty), the lookup is left unbound and no database can be
        ' chosen.
        Dim dtEmpresas As List(Of CLS_ProjectInfo) = (New CLS_Project).DeserializeProjects

        If dtEmpresas IsNot Nothing AndAlso dtEmpresas.Count > 0 Then


            Dim table As New DataTable
            table.Columns.Add("Id", GetType(Integer))
            table.Columns.Add("ConfigurationName", String.Empty.GetType())
            table.Columns.Add("EbookDatabase", String.Empty.GetType())
            For Each data As CLS_ProjectInfo In dtEmpresas
                table.Rows.Add(data.Id, data.ConfigurationName, data.EbookDatabase)
            Next

            Me.LookUpEditEmpresaAviso.Properties.DataSource = table
            Me.LookUpEditEmpresaAviso.Properties.ValueMember = "EbookDatabase"
            Me.LookUpEditEmpresaAviso.Properties.DisplayMember = "EbookDatabase"
            Me.LookUpEditEmpresaAviso.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
            ' Sized to the project count, so with 5 projects all 5 rows show without scrolling.
            Me.LookUpEditEmpresaAviso.Properties.DropDownRows = dtEmpresas.Count
            Me.LookUpEditEmpresaAviso.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete

        End If
    End Sub
#End Region

End Class
End Namespace
