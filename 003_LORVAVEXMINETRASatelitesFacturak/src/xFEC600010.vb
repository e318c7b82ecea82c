' A ribbon form that lists CFDIs from GetCFDIsCanceladosPdtesSATTable in a grid, lets the user
' tick rows and then print a preview of them, cancel them, or export the grid to Excel. Load reads
' permissions, binds the data, applies configuration, attaches the check-mark selection and
' restores a saved grid layout, in that order. Cancellation either runs an external
' CancelaCFDI.exe or asks for a reason and substitute UUID and cancels each ticked row through
' CLS_ComprobanteBAL, then rebinds the grid. Every button handler clears bEnableEvents while
' working and restores it in Finally.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessEntities
Public Class xFEC600010
    Inherits WinForms.eBookGeneralRibbonForm

#Region "Propiedades"

    ''' <summary>
    ''' The ticked rows kept here are the only rows the preview and cancellation handlers act on.
    ''' </summary>
    Dim gridCheckMarksSelection1 As WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Filled by GetPermissions and read by position, not by name.
    ''' </summary>
    Private Proc_PERMISOS As PROCNASA.Classes.CLS_PERMISOS

#End Region

    ''' <summary>
    ''' Created at the end of Load and used only by the preview handler.
    ''' </summary>
    Private comprobante As CLS_Invoices

#Region "Propiedades"

    ''' <summary>
    ''' When True, cancellation is handed to the external CancelaCFDI.exe instead of the in-form
    ''' loop.
    ''' </summary>
    Public Property IsReciboNet As Boolean

#End Region

    Private Sub xFEC600010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        GetPermissions()
        GetData()
        GetConfiguration()

        ' Created after GetData so it wraps a grid view that is already bound.
        gridCheckMarksSelection1 = New WinForms.Common.GridCheckMarksSelection(gridVwCDFIs)
        gridVwCDFIs.ShowFindPanel()
        FormatearGrid()

        FormNameBarStaticItem.Caption = Me.Name

        ' The Boolean result is ignored here, so a missing layout file simply leaves the grid as
        ' formatted above.
        RestoreDevexpressLayout(Me, gridVwCDFIs)

        comprobante = New CLS_Invoices
    End Sub

#Region "osbton"


    ''' <summary>
    ''' Despite its name, this handles the btnCancelar item and previews the ticked rows.
    ''' </summary>
    Private Sub btnVistaPrevia_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCancelar.ItemClick
        ' While the flag is False a second click does nothing, which keeps long operations from
        ' running twice.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                comprobante.PrintPreview(gridCheckMarksSelection1)

            Catch ex As Exception
                MessageBox.Show(String.Format("Error al imprimir el informe. {0}", ex.Message))
            Finally
                ' Runs on success and on error, so the form never stays locked with a wait cursor.
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub

    Private Sub btnCancelarSel_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCancelarMasivamente.ItemClick
        Dim strMot As String
        Dim strFolSusti As String

        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                If MessageBox.Show("¿Seguro(a) de cancelar los CFDIs seleccionados?", "Cancelar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    If IsReciboNet Then
                        ' WaitForExit blocks the form until the external program ends, so the
                        ' GetData call below sees its results.
                        Using prcCancelar As New Process()
                            prcCancelar.StartInfo.FileName = Path.Combine(Application.StartupPath, "CancelaCFDI.exe")
                            prcCancelar.StartInfo.WorkingDirectory = Environment.CurrentDirectory
                            prcCancelar.Start()
                            prcCancelar.WaitForExit()
                        End Using
                    Else
                        ' If the dialog is not confirmed, Exit Sub still passes through Finally,
                        ' which restores the flag and cursor.
                        Using frmMensajeCancelacion As New Forms.xFEC830010
                            If frmMensajeCancelacion.ShowDialog() <> DialogResult.OK Then
                                MessageBox.Show("Operación cancelada por el usuario.", "Cancelaciones de CFDI", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            strMot = frmMensajeCancelacion.MotivoCancelacion
                            strFolSusti = frmMensajeCancelacion.UUID
                        End Using

                        ' With no ticked rows the loop is skipped, yet the finish message and the
                        ' reload still run.
                        For Row As Integer = 0 To gridCheckMarksSelection1.SelectedCount - 1
                            ' FolioComId becomes the comprobante Id, and ComprobanteBookId goes
                            ' with it into the lookup.
                            Dim intIdTransaction As Integer = CInt(TryCast(gridCheckMarksSelection1.GetSelectedRow(Row), DataRowView)("FolioComId"))
                            Dim intComprobanteBookId As Integer = CInt(TryCast(gridCheckMarksSelection1.GetSelectedRow(Row), DataRowView)("ComprobanteBookId"))
                            Dim objComprobante As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                            Dim comprob As New CLS_ComprobanteInfo
                            comprob.Id = intIdTransaction
                            comprob.ComprobanteBookId = intComprobanteBookId

                            ' The returned object replaces the two-field key object before it is
                            ' passed on to CancelaCFDIRetry.
                            comprob = objComprobante.GetComprobante(comprob)
                            Dim intRes = objComprobante.CancelaCFDIRetry(comprob, strMot, strFolSusti, False)
                            ' Only a positive result counts as success; zero or a negative value
                            ' falls to the message below.
                            If intRes > 0 Then
                                ' Marks the row in the bound view, though the GetData call after
                                ' the loop replaces the whole view anyway.
                                TryCast(gridCheckMarksSelection1.GetSelectedRow(Row), DataRowView)("ComprobanteBook") = 1
                            Else
                                MessageBox.Show("El CFDI Folio " & comprob.FolioSeries & " - " & comprob.FolioNumber, "Cancelaciones de CFDI", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Next
                    End If

                    MessageBox.Show("Proceso terminado", "Cancelaciones de CFDI", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Rebinds a fresh DataView, so rows that no longer match the filter drop out
                    ' of the grid.
                    GetData()
                Else
                    MessageBox.Show("Operación cancelada por el usuario.", "Cancelaciones de CFDI", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al cancelar. {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If
    End Sub

    Private Sub btnGeneraExcel_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGeneraExcel.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(gridVwCDFIs)

            Catch ex As Exception
                MessageBox.Show(String.Format("Error al generar el archivo de Excel. {0}", ex.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub


#End Region

#Region "Métodos"

    Private Sub gridVwData_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gridVwCDFIs.RowStyle
        Dim View As GridView = CType(sender, GridView)
        ' Negative handles are not data rows (group or new-item rows), so they keep the default
        ' style.
        If e.RowHandle < 0 Then Exit Sub
        ' Any non-zero value in Comprobante_Cancelado, for example 1, gives the row the
        ' salmon-to-seashell colours.
        Dim category As Integer = CInt(View.GetRowCellValue(e.RowHandle, View.Columns("Comprobante_Cancelado")))
        If category <> 0 Then
            e.Appearance.BackColor = Color.Salmon
            e.Appearance.BackColor2 = Color.SeaShell
        End If
    End Sub

    Private Sub btnImprimirGrid_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles brnImprimirPDF.ItemClick
        gridVwCDFIs.ShowPrintPreview()
    End Sub

    Private Sub btnMostrarFiltro_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBuscar.ItemClick
        gridVwCDFIs.ShowFindPanel()
    End Sub

    Private Sub GetPermissions()
        Try
            ' If this returns Nothing, both buttons keep whatever Enabled state the designer gave
            ' them.
            Proc_PERMISOS = New Facturak.BusinessLayer.CLS_PermissionBAL().GetUserPermissionsOverFacturak()

            If Proc_PERMISOS IsNot Nothing Then
                ' Index 10 controls the preview button and index 15 the mass cancellation button.
                btnCancelar.Enabled = Proc_PERMISOS(10)
                btnCancelarMasivamente.Enabled = Proc_PERMISOS(15)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Error con los Permisos. {0}", ex.Message))
        End Try
    End Sub

    Private Sub GetConfiguration()
        Dim configurationBO As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
        Try
            Dim configBAL As Facturak.BusinessLayer.CLS_GeneralConfigBAL
            configBAL = New Facturak.BusinessLayer.CLS_GeneralConfigBAL()

            configurationBO = configBAL.LoadGeneralConfiguracion

            ' With no configuration, or one whose Id is 0 or less, every column stays visible.
            If configurationBO Is Nothing Then
                Exit Sub
            End If

            If (configurationBO.Id > 0) Then

                ' Only CFD version 2.2 hides the generated-date and client columns.
                If configurationBO.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDVersion22 Then
                    gridColumnFechaGenerado.Visible = False
                    gridColumnCliente.Visible = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error Obteniendo la configuración del Sistema.{0}", ex.Message))
        End Try
    End Sub

    Private Sub GetData()
        Try
            Dim dtCFDIsCanceladosPendtesSAT As DataTable
            dtCFDIsCanceladosPendtesSAT = New Facturak.BusinessLayer.CLS_ComprobanteBAL().GetCFDIsCanceladosPdtesSATTable()
            Dim dvListaCFDIsCanceladosPendtesSAT As DataView
            dvListaCFDIsCanceladosPendtesSAT = New DataView(dtCFDIsCanceladosPendtesSAT)
            ' Keeps only rows whose ComprobanteBook is non-zero, so rows set to 0 never reach the
            ' grid.
            dvListaCFDIsCanceladosPendtesSAT.RowFilter = "ComprobanteBook<>0"
            ' Rows are shown in ascending ComprobanteBookId order unless the user re-sorts.
            dvListaCFDIsCanceladosPendtesSAT.Sort = "ComprobanteBookId"
            gridCDFIs.DataSource = dvListaCFDIsCanceladosPendtesSAT
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub FormatearGrid()
        Dim columna As GridColumn

        ' Each of the two columns gets its own check editor, because they need different checked
        ' images.
        Dim repositoryCB_FolioSAT_Marcar As RepositoryItemCheckEdit = TryCast(gridCDFIs.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        repositoryCB_FolioSAT_Marcar.PictureChecked = My.Resources.Check_Box_On
        repositoryCB_FolioSAT_Marcar.CheckStyle = CheckStyles.UserDefined
        columna = gridVwCDFIs.Columns("Comprobante_Cancelado")
        columna.ColumnEdit = repositoryCB_FolioSAT_Marcar
        ' Keeps the existing caption and turns a Nothing caption into an empty string.
        columna.Caption = If(columna.Caption, String.Empty)

        Dim repositoryCB_FolioSAT_Desmarcar As RepositoryItemCheckEdit = TryCast(gridCDFIs.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
        ' The "off" picture is used as the checked image, so a true ComprobanteBook value draws as
        ' an empty box.
        repositoryCB_FolioSAT_Desmarcar.PictureChecked = My.Resources.Check_Box_Off
        repositoryCB_FolioSAT_Desmarcar.CheckStyle = CheckStyles.UserDefined
        columna = gridVwCDFIs.Columns("ComprobanteBook")
        columna.ColumnEdit = repositoryCB_FolioSAT_Desmarcar
        columna.Caption = If(columna.Caption, String.Empty)

    End Sub

    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As GridView) As Boolean
        Dim blnRestaurado As Boolean
        Dim strArchivo As String
        Try
            ' For a form named xFEC600010 this looks for xfec600010.xml in the configured temp
            ' directory.
            strArchivo = IO.Path.Combine(MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower() & ".xml")
            If File.Exists(strArchivo) Then
                gv.RestoreLayoutFromXml(strArchivo)
                blnRestaurado = True
            Else
                blnRestaurado = False
            End If
        Catch ex As Exception
            ' An error here is only reported, so a bad layout file does not stop the form from
            ' loading.
            MessageBox.Show("Error al restaurar el diseño de la vista: " & ex.Message)
        End Try
        ' True only when the file existed and loading it did not throw; otherwise the default
        ' False is returned.
        Return blnRestaurado
    End Function


#End Region

End Class
