' Edits which users are assigned to which grouping folders, then writes the result back. On load
' it fills a user list, builds the grouping list from subfolders of the configured import input
' directory, and loads the stored assignments into an in-memory list. Selecting a user re-reads
' the folders and checks that user's groupings. Checking or unchecking an item changes only the
' in-memory list. The import command then deletes the stored assignments of every listed user and
' saves the list, while bEnableEvents keeps the selection handler idle until assignments are
' loaded.
Imports System.IO

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

Namespace Forms
Public Class xFER140010

    ''' <summary>
    ''' User table from ListarUsuarios; liImportar reads the same lower-cased column from its rows
    ''' to know whose stored assignments to delete.
    ''' </summary>
    Private dtUsuarios As DataTable

    Private mBalUsuarioAgrupacion As CLS_UsuarioAgrupacion_BAL
    ''' <summary>
    ''' Working copy of all user-to-grouping assignments; edited by ItemCheck and persisted only
    ''' when liImportar runs.
    ''' </summary>
    Private mLstAsignaciones As List(Of CLS_UsuarioAgrupacion_Info)
    ''' <summary>
    ''' Groupings in the same order as the checked list items, so an index here is also an item
    ''' index in MostrarAsignaciones.
    ''' </summary>
    Private mLstAgrupaciones As List(Of CLS_Agrupaciones_Info)


    Private Sub FER070010_Load( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
    ) Handles MyBase.Load

        Try
            ' Clearing the flag first means a SelectedIndexChanged raised while the user list is
            ' bound skips MostrarAsignaciones before mLstAsignaciones exists; Finally sets it back
            ' even on error.
            If bEnableEvents Then
                bEnableEvents = False
                mBalUsuarioAgrupacion = New CLS_UsuarioAgrupacion_BAL

                ListarUsuarios()
                ListarBuzones()
                ' Must run after ListarUsuarios and ListarBuzones, since it shows assignments
                ' against the bound user and grouping lists.
                CargarInformacion()

            End If
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138081065), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        Finally
            bEnableEvents = True
        End Try
    End Sub

    Private Sub liImportar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles liImportar.ItemClick
        Try

            ' Deleting first for every listed user, not only edited ones, means the saves below
            ' fully replace the stored assignments; an exception stops the loop and no saves run.
            For Each dr As DataRow In dtUsuarios.Rows
                mBalUsuarioAgrupacion.Delete(New CLS_UsuarioAgrupacion_Info With {
                        .IdUsuario = dr(p.a(-2138081104).ToLower)
                    })
            Next

            For Each _info As CLS_UsuarioAgrupacion_Info In mLstAsignaciones
                mBalUsuarioAgrupacion.Save(_info)
            Next

            MessageBox.Show(p.a(-2138081092), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138070530), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Public Sub ListarBuzones()
        Try
            Dim _BalGeneralConfig As New CLS_GeneralConfigBAL
            Dim _Info As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo = _BalGeneralConfig.LoadGeneralConfiguracion()

            CheckedListBoxControl1.ValueMember = p.a(-2138073548)
            CheckedListBoxControl1.DisplayMember = p.a(-2138076457)
            ' Without a configured path, or if the path does not exist, an error is shown and
            ' mLstAgrupaciones keeps its previous value.
            If _Info IsNot Nothing AndAlso Not String.IsNullOrEmpty(_Info.ImportInputDirectory.Trim) Then
                If Directory.Exists(_Info.ImportInputDirectory.Trim) Then
                    Dim _directorios() As String = Directory.GetDirectories(_Info.ImportInputDirectory, p.a(-2138080917))
                    mLstAgrupaciones = New List(Of CLS_Agrupaciones_Info)

                    For i As Integer = 0 To _directorios.Length - 1
                        Dim _directorio As String = _directorios(i)
                        Dim _agrupacion As CLS_Agrupaciones_Info = _CargarAgrupacion(_directorio)
                        ' Subfolders that _CargarAgrupacion rejects return Nothing and are left
                        ' out of the list.
                        If _agrupacion IsNot Nothing Then
                            mLstAgrupaciones.Add(_agrupacion)
                        End If
                    Next

                    ' Rebinding rebuilds the items, so MostrarAsignaciones must re-apply the
                    ' checks after each call.
                    CheckedListBoxControl1.DataSource = mLstAgrupaciones
                Else
                    MessageBox.Show(p.a(-2138080900), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show(p.a(-2138080986), p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138081008), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Public Sub ListarUsuarios()
        Try
            Dim _bal As New CoreFoundation.ABCP.BusinessLayer.CLS_User

            Me.dtUsuarios = _bal.GetSimpleHelpTable()

            If Me.dtUsuarios IsNot Nothing Then
                ' An empty table leaves the list unbound, and MostrarAsignaciones then marks
                ' nothing.
                If Me.dtUsuarios.Rows.Count > 0 Then
                    ListBoxControl1.DataSource = Me.dtUsuarios
                    ' The same lower-cased column is both shown and used as the user id stored in
                    ' IdUsuario.
                    ListBoxControl1.DisplayMember = p.a(-2138081104).ToLower
                    ListBoxControl1.ValueMember = p.a(-2138081104).ToLower
                End If
            End If
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138080789), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Private Function _CargarAgrupacion(ByVal _Dir As String) As CLS_Agrupaciones_Info
        Try
            Dim _directoryInfo As New DirectoryInfo(_Dir)

            If _directoryInfo.Exists Then
                ' Only names whose first eleven characters, upper-cased, match the expected text
                ' become groupings; a shorter name throws here.
                If (_directoryInfo.Name.ToUpper.Substring(0, 11) = p.a(-2138080827)) Then
                    Dim arrNombreGroup As String() = _directoryInfo.Name.Split("_"c)
                    Dim _AgrupacionInfo As CLS_Agrupaciones_Info = New CLS_Agrupaciones_Info

                    If arrNombreGroup.Length >= 2 Then
                        ' For a name whose underscore parts are a prefix, " 7 " and "Ventas", Id
                        ' becomes 7 and Descripcion is then formatted from 7 and Ventas; zero or
                        ' negative numbers become 0.
                        _AgrupacionInfo.Id = If(CInt(arrNombreGroup(1).Trim) > 0, CInt(arrNombreGroup(1).Trim), 0)
                        _AgrupacionInfo.Descripcion = If(CInt(arrNombreGroup(1).Trim) > 0, CInt(arrNombreGroup(1).Trim), 0)
                    End If

                    If arrNombreGroup.Length >= 3 Then
                        _AgrupacionInfo.Descripcion = String.Format(p.a(-2138080809), _AgrupacionInfo.Descripcion, arrNombreGroup(2).Trim)
                    End If

                    Return _AgrupacionInfo
                End If
            End If

            Return Nothing
        Catch ex As Exception
        End Try
    End Function

    Private Sub CargarInformacion()
        Try
            Me.mLstAsignaciones = Me.mBalUsuarioAgrupacion.getEntityObject()

            ' Replacing Nothing with an empty list lets ItemCheck and MostrarAsignaciones call
            ' Exists, RemoveAll and ForEach without a null check.
            If Me.mLstAsignaciones Is Nothing Then Me.mLstAsignaciones = New List(Of CLS_UsuarioAgrupacion_Info)

            ' Set here so MostrarAsignaciones is not skipped while Load still has the flag
            ' cleared.
            Me.bEnableEvents = True
            MostrarAsignaciones()
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138080789), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Private Sub CheckedListBoxControl1_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles CheckedListBoxControl1.ItemCheck
        Try
            If e.State = CheckState.Checked Then
                ' The existence test stops duplicates when MostrarAsignaciones checks items from
                ' code and this handler runs again for an assignment already held.
                If Not Me.mLstAsignaciones.Exists(Function(c As CLS_UsuarioAgrupacion_Info) c.IdAgrupacion = CheckedListBoxControl1.GetItemValue(e.Index) And c.IdUsuario = ListBoxControl1.SelectedValue.ToString) Then
                    Dim _Info As New CLS_UsuarioAgrupacion_Info
                    _Info.Id = 0
                    _Info.IdAgrupacion = CInt(CheckedListBoxControl1.GetItemValue(e.Index))
                    _Info.NombreAgrupacion = CheckedListBoxControl1.GetDisplayItemValue(e.Index)
                    _Info.IdUsuario = ListBoxControl1.SelectedValue.ToString

                    Me.mLstAsignaciones.Add(_Info)
                End If
            Else
                ' Unchecking removes every matching pair for the selected user and grouping.
                Me.mLstAsignaciones.RemoveAll(Function(c As CLS_UsuarioAgrupacion_Info) c.IdAgrupacion = CheckedListBoxControl1.GetItemValue(e.Index) And c.IdUsuario = ListBoxControl1.SelectedValue.ToString)
            End If
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138080857), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

    Private Sub ListBoxControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListBoxControl1.SelectedIndexChanged
        MostrarAsignaciones()
    End Sub

    Private Sub MostrarAsignaciones()
        Try
            If bEnableEvents Then
                ListarBuzones()
                ' Reads a nested property of the user data source by late binding and goes on only
                ' when it is greater than zero.
                If Me.ListBoxControl1 IsNot Nothing And CallByName(CallByName(ListBoxControl1.DataSource, p.a(-2138080870), CallType.Get), p.a(-2138080665), CallType.Get) > 0 Then
                    Me.mLstAsignaciones.ForEach( _
                        Sub(_inf As CLS_UsuarioAgrupacion_Info)
                            If _inf.IdUsuario = ListBoxControl1.SelectedValue.ToString Then
                                ' Matches by Id against mLstAgrupaciones, whose index equals the
                                ' item index; assignments for folders no longer on disk find no
                                ' match and stay unchecked.
                                For c As Integer = 0 To Me.mLstAgrupaciones.Count - 1
                                    If Me.mLstAgrupaciones(c).Id = _inf.IdAgrupacion Then
                                        Me.CheckedListBoxControl1.SetItemChecked(c, True)
                                    End If
                                Next
                            End If
                        End Sub)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show( _
                String.Format(p.a(-2138080653), ex.Message), _
                p.a(-2138060463), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error _
            )
        End Try
    End Sub

End Class
End Namespace
