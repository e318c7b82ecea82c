Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports System.Windows.Forms

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub xFEC500010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            GeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion

            ' With no general configuration, every import button stays as the designer left it.
            If GeneralConfig IsNot Nothing Then
                ' *****************************************************************************
                ' Agregado tipo importacion 4: Navision - PreFacturas
                ' *****************************************************************************
                If GeneralConfig.ImportProcessPrefacturas = 2 Then
                    ' Para Importacion prefacturas desde OnQ
                    bbtnImportOnQ.Enabled = True
                    bbtnImportOnQ.Visibility = BarItemVisibility.Always

                    Dim MyCLS_GalbedexOnQBAL As New CLS_GalbedexOnQBAL
                    HamptomOnQConfigInfo = MyCLS_GalbedexOnQBAL.LoadGeneralConfiguracion()

                    PreFacturasPorUsuario = HamptomOnQConfigInfo.PreFactPorUser

                    ' Contains filtering on every column applies only in OnQ mode. Other modes
                    ' keep each column's own filter condition.
                    Dim NumberOfColumns As Integer = Convert.ToInt32(GridView1.Columns.Count)
                    For index As Integer = 0 To NumberOfColumns - 1
                        GridView1.Columns(index).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
                    Next

                    ' In per-user mode the title shows the current user's initials so the filtered
                    ' scope is visible.
                    If PreFacturasPorUsuario Then
                        Me.Text = Me.Text & " ( por Usuario )      USUARIO: " & PROCNASA.GLOBAL.gUsuario.Iniciales
                    End If

                    ' In OnQ mode, interface type 4 swaps the OnQ button for the Navision button.
                    ' The same Navision button then shows as in mode 4.
                    If HamptomOnQConfigInfo.TipoInterfaz = 4 Then
                        bbtnImportOnQ.Enabled = False
                        bbtnImportOnQ.Visibility = BarItemVisibility.Never
                        bbtnImportNavision.Enabled = True
                        bbtnImportNavision.Visibility = BarItemVisibility.Always
                    End If

                End If

                If GeneralConfig.ImportProcessPrefacturas = 3 Then
                    ' Para Importacion prefacturas desde Micros POS
                    bbtnImportMicrosPOS.Enabled = True
                    bbtnImportMicrosPOS.Visibility = BarItemVisibility.Always
                End If

                ' Para Importacion prefacturas desde Navision
                If GeneralConfig.ImportProcessPrefacturas = 4 Then
                    bbtnImportNavision.Enabled = True
                    bbtnImportNavision.Visibility = BarItemVisibility.Always
                End If

            End If

            'PONER LOS PERMISOS DE ACUERDO A LA OPERACION
            LoadUserPermissions()

            'PONER LAS COLUMNAS EXTRAS DE ACUERDO A LA OPERACION
            VerifyExtraColumnsOfOperation()

            'CARGAR EL GRID VIA DATASET DEL BAL
            InitData()

            'INICIALIZAR VARIABLE PARA AREA DE SELECCION POR MARCAR DEL MASTER
            TempGridCheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(Me.GridView1)

            ' The selection helper is attached after InitData, and this call starts the screen
            ' with nothing checked.
            TempGridCheckMarksSelection.ClearSelection()

            XtraProgressControl1.Visible = False

            CenterControls()

            sbpVersion.Caption = "v" & My.Application.Info.Version.ToString

            'RESTAURA EL LAYOUT GUARDADO (SI HAY)
            Call ModGlobal.RestoreDevexpressLayout(Me, GridView1)

            Dim MySubSet As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
            Dim Subset As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo

            ' Only the presence of this subset is checked; its content is not read.
            Subset = MySubSet.GetSubSetConfiguration("SubSet-Hilton_FGRecepcion")
            If Not IsNothing(Subset) Then
                bbtnPublicoGeneral.Visibility = BarItemVisibility.Always
            End If

            ' Subset is reused from the public-general check, so the re-invoice button depends
            ' only on this lookup. Re-invoicing mode checks the newer subset and the normal mode
            ' checks the older one. The button shows only when the checked subset exists.
            If Refacturacion Then
                Subset = MySubSet.GetSubSetConfiguration("SubSet-Refacturar2022") 'se valida nuevo subconjunto
            End If
            If Refacturacion = False Then
                Subset = MySubSet.GetSubSetConfiguration("SubSet-Refacturar") 'se valida el subconjunto anterior por si hay otro tipo de empresa o validaciones antiguas
            End If
            If Not IsNothing(Subset) Then
                bbtnReFacturar.Visibility = BarItemVisibility.Always
            End If

        Catch ex As Exception
            ' Any exception skips the remaining load steps. Buttons, permissions, grid data and
            ' the restored layout then stay as they were when the failure happened.
            System.Windows.Forms.MessageBox.Show(String.Format("xFEC500210_Load: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' This saves the layout that Load restores, so column changes carry over to the next opening.
    ''' </summary>
    Private Sub xFEC500010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'SALVA EL LAYOUT EN EL REGISTRO
        Call ModGlobal.SaveDevexpressLayout(Me, GridView1)

    End Sub

    Private Sub bbtnNuevo_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbtnNuevo.ItemClick

        If PerformMenuNuevaOperacionClick(ViewOperation, ViewSeries) = DialogResult.OK Then

            ' Checkmarks are cleared before reloading so none stay tied to rows from the old data.
            If GridView1.RowCount > 0 Then
                TempGridCheckMarksSelection.ClearSelection()
            End If

            'CARGAR EL GRID VIA DATASET DEL BAL
            InitData()

        End If

    End Sub

    Private Sub bbtnEditar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbtnEditar.ItemClick

        ' The relative path is resolved against the current working directory. Without that
        ' executable, editing always goes to the pre-invoice editor.
        If System.IO.File.Exists("InterfaseHilton.exe") AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
            ' Only the first checked row is read; with none checked, the pre-invoice editor
            ' below says so. A null UsuarioXML counts as empty.
            Dim varUsuarioXML As String = IIf(IsDBNull(CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView).Item("UsuarioXML")), "", CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView).Item("UsuarioXML"))
            Dim BussXML As Boolean = (varUsuarioXML = "")
            Dim varSerie As String = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView).Item("serie")

            ' Manual editing applies only to rows with no XML user whose series is not "E". Every
            ' other row opens the pre-invoice editor.
            If BussXML And varSerie <> "E" Then
                Call EdicionManual()
            Else
                Call EdicionPrefactura()
            End If
        Else
            Call EdicionPrefactura()
        End If

    End Sub

End Class
