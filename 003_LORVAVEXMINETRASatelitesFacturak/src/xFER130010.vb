' An admin screen that assigns each user a set of series and branches. On load it checks that both
' book definitions exist and that the current user is level 1. It then fills a user list and two
' checked lists, one from the series collection and one from the branch collection, and shows the
' stored permissions of the selected user. Choosing a user reloads that user's stored rows and
' ticks the matching items by position. Saving replaces all of the user's stored rows with the
' checked items and then reloads. Ticking by index only works while each checked list keeps the
' same order as its collection.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Public Class xFER130010
    Inherits eBookGeneralRibbonForm
    Private loading As Boolean = True
    Private isSave As Boolean
    Private actual As Integer = 0
    Private permitir As Boolean = False
    Private uSerie As String
    ''' <summary>
    ''' Login whose permissions are on screen. btnPermisos_ItemClick sets it, and btnSave_ItemClick
    ''' reads it as the owner of the rows it rewrites.
    ''' </summary>
    Private lastUser As String
    Private tblUsers As DataTable = New DataTable
    ''' <summary>
    ''' Item i of CheckedListBoxControlSerie is the Serie of element i here, because ListarSeries
    ''' adds them in this order.
    ''' </summary>
    Private coleccionSeries As List(Of CLS_SerieInfo) = New List(Of CLS_SerieInfo)
    Private coleccionSucursales As List(Of CLS_SurcursalInfo) = New List(Of CLS_SurcursalInfo)
    ''' <summary>
    ''' The table is bound only when it has rows. Login is both the text shown and the SelectedValue
    ''' that later reaches the permission filters.
    ''' </summary>
    Public Sub ListarUsuarios()
        Dim bEAL As New CoreFoundation.ABCP.BusinessLayer.CLS_User
        tblUsers = bEAL.GetSimpleHelpTable()
        If Not tblUsers Is Nothing Then
            If tblUsers.Rows.Count > 0 Then
                Me.ListBoxControl1.DataSource = tblUsers
                Me.ListBoxControl1.DisplayMember = "Login"
                Me.ListBoxControl1.ValueMember = "Login"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds to the existing items. Calling it a second time would append duplicates and break the
    ''' index alignment with coleccionSeries.
    ''' </summary>
    Public Sub ListarSeries()
        Dim sBAL As New CLS_SerieBAL
        coleccionSeries = sBAL.GetSeries()
        If Not coleccionSeries Is Nothing Then
            For Each serieInfo As CLS_SerieInfo In coleccionSeries
                Me.CheckedListBoxControlSerie.Items.Add(serieInfo.Serie)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Branches are shown and later matched by Nombre, so two branches with the same name cannot be
    ''' told apart.
    ''' </summary>
    Public Sub ListarSucursales()
        Dim sBAL As New CLS_SucursalBAL
        coleccionSucursales = sBAL.GetSucursales()
        If Not coleccionSucursales Is Nothing Then
            For Each sucursalInfo As CLS_SurcursalInfo In coleccionSucursales
                Me.CheckedListBoxControlSucursales.Items.Add(sucursalInfo.Nombre)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only Level 1 counts as admin. If no user is found, the function reaches its end without a
    ''' Return, and VB then yields the default False.
    ''' </summary>
    Public Function UserIsAdmin() As Boolean
        Dim bal As New CoreFoundation.ABCP.BusinessLayer.CLS_User
        Dim userInfo As New CoreFoundation.ABCP.EntityObjects.CLS_UserInfo
        userInfo = bal.GetUser(PROCNASA.GLOBAL.gUsuario.Iniciales)
        If Not userInfo Is Nothing Then
            If userInfo.Level = 1 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Private Sub xFER130010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FormNameBarStaticItem.Caption = Me.Name
        Dim BL As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        ' Both lookups read HeaderTableName. The screen goes on only if both books return a
        ' non-empty name.
        Dim HeaderTable As String = BL.GetBook("PER040").HeaderTableName
        Dim LineTable As String = BL.GetBook("FER130").HeaderTableName
        If Not String.IsNullOrEmpty(HeaderTable) AndAlso Not String.IsNullOrEmpty(LineTable) Then

            ' Order matters here. The series and branch lists must be filled before the
            ' PerformClick, because ticking addresses their items by index.
            If Me.UserIsAdmin Then
                Call Me.ListarUsuarios()
                loading = False
                Call Me.ListarSeries()
                Call Me.ListarSucursales()
                Me.btnPermisos.PerformClick()
            Else
                ' Non-admins get the warning, and both buttons stay disabled, so lastUser is never
                ' set.
                MessageBox.Show("El usuario " + PROCNASA.GLOBAL.gUsuario.Login + " no tiene autorizaciones para acceder a esta pantalla.", "Debe ser autorizado por un Administrador", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.btnPermisos.Enabled = False
                Me.btnSave.Enabled = False
            End If
        Else
            MessageBox.Show("Este libro no est",
                                   "No hay definici", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.btnPermisos.Enabled = False
            Me.btnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every change of selection reloads the checks for the newly selected user.
    ''' </summary>
    Private Sub ListBoxControl1_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListBoxControl1.SelectedValueChanged
        Call Me.btnPermisos.PerformClick()
    End Sub

    Private Sub btnPermisos_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPermisos.ItemClick
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        isSave = False
        lastUser = Me.ListBoxControl1.SelectedValue.ToString
        Me.CheckedListBoxControlSerie.Visible = True
        Me.CheckedListBoxControlSucursales.Visible = True
        Me.CheckEdit_Series.Visible = True
        Me.CheckEdit_Sucursales.Visible = True
        Dim uSerieBAL As New CLS_UserSerieBAL
        Dim uSucursalBAL As New CLS_UserSucursalBAL
        ' Quotes in the login are doubled so it stays inside the quoted filter text; for example,
        ' a'b becomes a''b.
        Dim USeries As List(Of CLS_UserSerieInfo) = uSerieBAL.GetUserSerie("WHERE [Usuario]='" + lastUser.Replace("'", "''") + "'")
        Dim seriesIndex As Integer = 0
        Dim seriesNotCheckIndex As Integer = 0
        ' Each series item is checked on any match. It is unchecked only when every user row
        ' mismatches. Example: with rows {A, C}, series B gives 2 mismatches, which equals Count
        ' 2, so it is unchecked; series A gives 1 mismatch, so it stays checked. A user with no
        ' rows has Count 0, so every item is unchecked, which clears the ticks left over from the
        ' previous user.
        For Each serieInfo As CLS_SerieInfo In Me.coleccionSeries
            For Each uS As CLS_UserSerieInfo In USeries
                If serieInfo.Serie = uS.Serie Then
                    Me.CheckedListBoxControlSerie.SetItemChecked(seriesIndex, True)
                Else
                    seriesNotCheckIndex += 1
                End If
            Next
            If USeries.Count = seriesNotCheckIndex Then
                Me.CheckedListBoxControlSerie.SetItemChecked(seriesIndex, False)

            End If
            seriesIndex += 1
            ' The mismatch counter is reset for each item, so counts never carry over between
            ' series.
            seriesNotCheckIndex = 0
        Next

        Dim USucurusales As List(Of CLS_UserSucursalInfo) = uSucursalBAL.GetUserSucursal("WHERE [Usuario]='" + lastUser.Replace("'", "''") + "'")
        Dim sucursalesIndex As Integer = 0
        Dim sucursalNotCheckIndex As Integer = 0
        ' The same check-or-clear rule as for series, this time comparing the branch Nombre with
        ' the stored Sucursal.
        For Each sucursalInfo As CLS_SurcursalInfo In Me.coleccionSucursales
            For Each uSucursal As CLS_UserSucursalInfo In USucurusales
                If sucursalInfo.Nombre = uSucursal.Sucursal Then
                    Me.CheckedListBoxControlSucursales.SetItemChecked(sucursalesIndex, True)
                Else
                    sucursalNotCheckIndex += 1
                End If
            Next
            If USucurusales.Count = sucursalNotCheckIndex Then
                Me.CheckedListBoxControlSucursales.SetItemChecked(sucursalesIndex, False)
            End If
            sucursalesIndex += 1
            sucursalNotCheckIndex = 0
        Next

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnSave.ItemClick
        Try
            ' The lists become visible only in btnPermisos_ItemClick, so saving requires a loaded
            ' user.
            If Not String.IsNullOrEmpty(lastUser) And Me.CheckedListBoxControlSerie.Visible Then
                Dim uSerieBAL As New CLS_UserSerieBAL
                'READ SERIES CHECKED
                uSerieBAL.DeleteByUser("WHERE [Usuario]='" + lastUser.Replace("'", "''") + "'")
                ' Saving is a full replace: everything stored for the user is deleted above, then
                ' one row is inserted for each checked series. it.Value is the Serie text that
                ' ListarSeries added.
                For Each it As DevExpress.XtraEditors.Controls.CheckedListBoxItem In Me.CheckedListBoxControlSerie.CheckedItems
                    Dim oUserSerie As New CLS_UserSerieInfo
                    oUserSerie.Usuario = lastUser
                    oUserSerie.Serie = it.Value
                    uSerieBAL.Save(oUserSerie)
                Next
                Dim uSucursalBAL As New CLS_UserSucursalBAL
                ' Branches are replaced the same way. Rows deleted or saved before an exception
                ' are not put back here.
                uSucursalBAL.DeleteByUser("WHERE [Usuario]='" + lastUser.Replace("'", "''") + "'")
                Dim oUserSucursal As CLS_UserSucursalInfo
                Dim checkSeries As New List(Of String)
                For Each it As DevExpress.XtraEditors.Controls.CheckedListBoxItem In Me.CheckedListBoxControlSucursales.CheckedItems
                    oUserSucursal = New CLS_UserSucursalInfo
                    oUserSucursal.Usuario = lastUser
                    oUserSucursal.Sucursal = it.Value
                    uSucursalBAL.Save(oUserSucursal)
                    checkSeries.Add(it.Value.ToString)
                Next

                MessageBox.Show("Los permisos fueron guardados con exito para el usuario " + lastUser, "FIN", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("No hay usuario seleccionado, o no hay permisos asignados", "Atenci", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' The error's message is shown, but the reload in Finally still runs.
            MessageBox.Show("Posible Error: " + ex.Message, "Atenci", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The Finally block reloads from storage whether or not the save succeeded. The checks
            ' then show what was actually stored, not what was ticked.
            isSave = True
            uSerie = lastUser
            Me.btnPermisos.PerformClick()
        End Try


    End Sub

    Private Sub ListBoxControl1_DoubleClick(sender As Object, e As EventArgs) Handles ListBoxControl1.DoubleClick
        Call Me.btnPermisos.PerformClick()
    End Sub

    ''' <summary>
    ''' This master checkbox checks or clears every series at once. Nothing is stored until Save is
    ''' pressed.
    ''' </summary>
    Private Sub CheckEdit_Series_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit_Series.CheckedChanged
        If Me.CheckEdit_Series.Checked Then
            Me.CheckedListBoxControlSerie.CheckAll()
        Else
            Me.CheckedListBoxControlSerie.UnCheckAll()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the series master checkbox, applied to the branch list.
    ''' </summary>
    Private Sub CheckEdit_Sucursales_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit_Sucursales.CheckedChanged
        If Me.CheckEdit_Sucursales.Checked Then
            Me.CheckedListBoxControlSucursales.CheckAll()
        Else
            Me.CheckedListBoxControlSucursales.UnCheckAll()
        End If
    End Sub
End Class
