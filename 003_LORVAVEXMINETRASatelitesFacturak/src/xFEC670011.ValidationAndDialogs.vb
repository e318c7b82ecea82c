' Backs a configuration form: it checks the entered settings before they are accepted, opens the
' book editors for the connection, default catalog, XML and PAC settings, and answers lookups for
' company, project and client. Valida stops at the first missing value, switches to the General
' tab and returns False, so it must pass before the values are used. Each configuration button
' first makes sure the book's stored structure matches the expected one, then opens a
' single-document editor on it. GetProjectConnectionString resolves a project to a SQL connection
' string, and GetClientByProject uses it to check a client email.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Reportes.DAL
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer
Imports LORVAVEX.MINETRA.MensajesConfiguraciones
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.Orion.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.PROCNASA.Funciones

Partial Public Class xFEC670011
    Inherits eBookGeneralRibbonForm

    Private L As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. Most failures show a
    ''' message and return False. The ISH account failures throw instead, so the Catch shows them
    ''' inside the validation-error format. Because the Catch has no Return, the function then also
    ''' returns False. It returns True only when every applicable check passes.
    ''' </summary>
    Private Function Valida() As Boolean
        Try
            ' Version is declared only to reach the enum members, whose names are compared as
            ' strings with the combo's selected item.
            Dim Version As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion
            If cmbCFDVersion.SelectedIndex < 0 Then
                XtraTabControl1.SelectedTabPage = xtpGeneral
                MessageBox.Show(My.Resources.msgSeleccioneCFDVersion_, My.Resources.MsgCaptionDatosFaltantes, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbCFDVersion.Focus()
                Return False
            End If
            ' Tax regime is required only when the selected item is the text of v3_2 or v3_3, for
            ' example "v3_3". Other versions skip this check and every check below.
            If cmbCFDVersion.SelectedItem = Version.v3_2.ToString() OrElse cmbCFDVersion.SelectedItem = Version.v3_3.ToString() Then
                If cmbCFDIRegimenFiscal.SelectedIndex < 0 Then
                    XtraTabControl1.SelectedTabPage = xtpGeneral
                    MessageBox.Show(My.Resources.msgSeleccioneCFDIRegimenFiscal_, My.Resources.MsgCaptionDatosFaltantes, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cmbCFDIRegimenFiscal.Focus()
                    Return False
                End If
            End If

            If cmbCFDVersion.SelectedItem = Version.v3_2.ToString() OrElse cmbCFDVersion.SelectedItem = Version.v3_3.ToString() Then
                If edtInvoicePostingGroup.Text.Trim() = String.Empty Then
                    XtraTabControl1.SelectedTabPage = xtpGeneral
                    MessageBox.Show(My.Resources.msgProporcioneIPGroup, My.Resources.MsgCaptionDatosFaltantes, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    edtInvoicePostingGroup.Focus()
                    Return False
                End If
                ' When IsRecibonet is True, the retention-book and ISH-account checks are skipped
                ' entirely.
                If IsRecibonet = False Then
                    ' The configured retention book must exist only while retention is checked.
                    ' This failure does not move focus, because there is no control to point at.
                    If chkCFDIRetencion.Checked AndAlso New CLS_Book().GetBook(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.RetentionBook) Is Nothing Then
                        XtraTabControl1.SelectedTabPage = xtpGeneral
                        MessageBox.Show(My.Resources.msgSeleccioneLibroDeRetenciones, My.Resources.MsgCaptionDatosFaltantes, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    ' An empty or Nothing account value throws here, so the lookup below never
                    ' runs with a blank number.
                    If edtCuentaGastoISHCfdi.EditValue Is Nothing OrElse String.IsNullOrEmpty(edtCuentaGastoISHCfdi.EditValue) Then
                        XtraTabControl1.SelectedTabPage = xtpGeneral
                        edtCuentaGastoISHCfdi.Focus()
                        Throw New Exception(My.Resources.msgCuentaIshCfdiFaltante)
                    End If
                    If Not String.IsNullOrEmpty(edtCuentaGastoISHCfdi.EditValue) Then
                        ' The account number must resolve in the account catalog. A Nothing result
                        ' means no such account.
                        Dim Cuenta = New CLS_CuentaContableBAL().GetAccountByNo(edtCuentaGastoISHCfdi.EditValue)
                        If Cuenta Is Nothing Then
                            XtraTabControl1.SelectedTabPage = xtpGeneral
                            edtCuentaGastoISHCfdi.Focus()
                            Throw New Exception(My.Resources.msgAccountNotFound)
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorValidacionDatos, ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Verifies the connection-configuration book structure before opening the editor, so the
    ''' editor works against an up-to-date layout. Like the default-books button, it opens the
    ''' general configuration book on the document id from CLS_GalbedexOnQBAL. Only the structure it
    ''' verifies differs.
    ''' </summary>
    Private Sub btnConfig_Click()
        Try
            Dim bdo As New CLS_Book
            Dim Audit As Boolean
            bdo.VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure(eFEC_670010_Libro.Configuracion_Conexion), Audit)
            ' Using disposes the editor when the modal dialog closes. OnlyOneDocument restricts
            ' the editor to the one document given.
            Using frm As New xEBC110014 With {.BookId = bdo.GetId(My.Resources.bookConfiguracionGeneral),
                                          .DocumentNumber = New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId,
                                          .OnlyOneDocument = True}
                frm.WindowState = FormWindowState.Normal
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgError_, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as btnConfig_Click, but it verifies the Catalogos_Default structure and reports
    ''' errors with its own message.
    ''' </summary>
    Private Sub btnDEFAULTBooks_Click()
        Try
            Dim bdo As New CLS_Book
            Dim Audit As Boolean
            bdo.VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure(eFEC_670010_Libro.Catalogos_Default), Audit)
            Using frm As New xEBC110014 With {.BookId = bdo.GetId(My.Resources.bookConfiguracionGeneral),
                                          .DocumentNumber = New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId,
                                          .OnlyOneDocument = True}
                frm.WindowState = FormWindowState.Normal
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorBookDefaults, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Verifies the XML configuration book and opens the editor on the document id supplied by
    ''' CLS_XMLNavisionBAL.
    ''' </summary>
    Private Sub btnMetaData_Click()
        Try
            Dim bdo As New CLS_Book
            Dim Audit As Boolean
            bdo.VerifyBookStruct(Interfaces.CLS_XMLNavisionBAL.GetBookStructure(eFEC_670010_Libro.Configuracion_XML_Navision), Audit)
            Using frm As New xEBC110014 With {.BookId = bdo.GetId(My.Resources.bookConfiguracionXmlNavision),
                                          .DocumentNumber = New Interfaces.CLS_XMLNavisionBAL().GetDocumentId,
                                          .OnlyOneDocument = True}
                frm.WindowState = FormWindowState.Normal
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorConfiguracionXmlNavision, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' The book id is looked up by the text of resource msgConfiguracionPacsFacturaInt, and the
    ''' document id comes from CLS_ConfiguracionPacBAL.
    ''' </summary>
    Private Sub btnConfiguracionPacs_Click()
        Try
            Dim bdo As New CLS_Book
            Dim Audit As Boolean
            bdo.VerifyBookStruct(CLS_ConfiguracionPacBAL.GetBookStructure(eFEC_670010_Libro.Configuracion_PACs), Audit)
            Using frm As New xEBC110014 With {.BookId = bdo.GetId(My.Resources.msgConfiguracionPacsFacturaInt),
                                          .DocumentNumber = New CLS_ConfiguracionPacBAL().GetDocumentId,
                                          .OnlyOneDocument = True}
                frm.WindowState = FormWindowState.Normal
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorConfiguracinPac, ex.Message))
        End Try


    End Sub

    ''' <summary>
    ''' Verifies the PAC book structure, then opens xFEC670211 instead of the generic editor,
    ''' telling it whether the productive option is selected.
    ''' </summary>
    Private Sub btnConfigProductivo_Click()
        Try
            Dim Audit As Boolean
            Dim PacBal As New CLS_ConfiguracionPacBAL
            Call New CLS_Book().VerifyBookStruct(CLS_ConfiguracionPacBAL.GetBookStructure(eFEC_670010_Libro.Configuracion_PACs), Audit)
            Using FRM As New xFEC670211 With {.IsProductivo = rdbProductivo.Checked}
                FRM.ShowDialog()
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorConfiguracinPac, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Clamps the value to the range 2 to 6. Entering 9 sets 6, which raises EditValueChanged
    ''' again. On that second pass the value is in range and nothing changes.
    ''' </summary>
    Private Sub spnTiempoVencimiento_ValueChanged(sender As Object, e As EventArgs) Handles spnTiempoVencimiento.EditValueChanged
        If spnTiempoVencimiento.Value > 6 Then
            spnTiempoVencimiento.Value = 6
        End If

        If spnTiempoVencimiento.Value < 2 Then
            spnTiempoVencimiento.Value = 2
        End If

    End Sub


    ''' <summary>
    ''' Lets the user pick a company only when the company book exists; otherwise it shows a message
    ''' and returns. The lookup receives the table's first column with the EmpresaElect label and
    ''' the second column with the EmpresaNombre label. The table therefore needs at least two
    ''' columns, or the resulting error is caught and shown.
    ''' </summary>
    Private Sub TraeEmpresa()
        Try
            Dim Existe As Boolean = New CLS_Book().ChkifBookExists(My.Resources.bookEmpresa)
            If Existe Then
                Dim EmpresaData As DataTable = New CLS_CFDIRegimenFiscalBAL().GetData()
                Dim EmpresaRow As DataRow = ayudaF4x_(EmpresaData, String.Empty, My.Resources.EmpresaElect, "Empresas", EmpresaData.Columns(0).ColumnName,
                      My.Resources.EmpresaNombre, EmpresaData.Columns(1).ColumnName, String.Empty, String.Empty, String.Empty, String.Empty)
                ' A Nothing row leaves the current issuer value unchanged. Otherwise the trimmed
                ' first-column value is written to edtOrganizacionEmisor.
                If EmpresaRow IsNot Nothing Then
                    edtOrganizacionEmisor.EditValue = EmpresaRow(EmpresaData.Columns(0).ColumnName).ToString.Trim
                End If
            Else
                MessageBox.Show(My.Resources.MsgLibroEmpresa)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.msgErrorBdoYears, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when the email belongs to an active satellite in the project's database.
    ''' Otherwise it returns the message text to show: not found, inactive, or, for any exception, a
    ''' generic lookup error.
    ''' </summary>
    Private Function GetClientByProject(ByVal ProjectID As Integer, ByVal Email As String) As String
        Try

            Dim customerInfo As CLS_SatelliteInfo = (New CLS_SatelliteBAL() With {.ConnectionString = GetProjectConnectionString(ProjectID)}).GetSatellite(Email)
            If (customerInfo Is Nothing) Then Return My.Resources.msgeMailNotFound
            If customerInfo.IsActive = False Then Return My.Resources.msgeMailNotActive
            Return Nothing
        Catch ex As Exception
            Return My.Resources.msgErrorConsultandoCliente
        End Try
    End Function

    ''' <summary>
    ''' Project 0 maps to the system connection string. Any other id is read from the local project
    ''' table first and from the license service proxy only when that gives Nothing. A result is
    ''' built only for a project with Id above 0. Every other case, including exceptions, returns
    ''' Nothing, so callers must check for it.
    ''' </summary>
    Public Shared Function GetProjectConnectionString(ByVal ProjectId As Integer) As String
        Try
            If ProjectId = 0 Then
                Return LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
            End If
            Dim chk_netProxy As New CLS_LicenseServiceProxy
            ' The license service is activated before any project lookup, even when the local
            ' table will answer.
            chk_netProxy.LicenseServiceActive()
            Dim Project = New CLS_Project().GetProjectFromSys(ProjectId)
            If Project Is Nothing Then
                Project = chk_netProxy.GetProject(ProjectId)
            End If
            If (Not Project Is Nothing) AndAlso Project.Id > 0 Then
                Return SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Enabling the optional text unchecks chkOpcionAlterna, so the two cannot both be on from this
    ''' side. Disabling it also clears any text already typed.
    ''' </summary>
    Private Sub chkHabilitarTexto_CheckedChanged(sender As Object, e As EventArgs) Handles chkHabilitarTexto.CheckedChanged
        edtTextoOpcional.Enabled = chkHabilitarTexto.Checked
        If Not chkHabilitarTexto.Checked Then
            edtTextoOpcional.Text = String.Empty
        End If
        If chkHabilitarTexto.Checked Then
            chkOpcionAlterna.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' F4 pressed on the form opens the catalog dialog modally, the same as btnCatalogo_Click.
    ''' </summary>
    Private Sub MostrarCatalogoF4(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 Then
            Dim frm As New xFEC250012
            frm.ShowDialog()
        End If
    End Sub

    Private Sub btnCatalogo_Click(sender As Object, e As EventArgs)
        Dim frm As New xFEC250012
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' bEnableEvents blocks re-entry while the project picker is open. The Finally block restores
    ''' it, the cursor and the status message even when an error occurs.
    ''' </summary>
    Private Sub edtProyecto_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles edtProyecto.ButtonClick
        If bEnableEvents Then
            bEnableEvents = False
            Try
                Me.Cursor = Cursors.WaitCursor
                Using frm As New xCNC120011
                    With frm
                        ' The field changes only when the dialog returns OK with a project
                        ' selected. It then stores the project Id as text.
                        If .ShowDialog() = DialogResult.OK Then
                            If .ProjectInfo IsNot Nothing Then
                                edtProyecto.Text = CStr(.ProjectInfo.Id)
                            End If
                        End If
                    End With
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.msgErrorSeleccionProyecto, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The project field is editable only while chkProyecto is checked.
    ''' </summary>
    Private Sub chkProyecto_CheckedChanged(sender As Object, e As EventArgs) Handles chkProyecto.CheckedChanged
        If chkProyecto.Checked Then
            edtProyecto.Enabled = True
        Else
            edtProyecto.Enabled = False
        End If
    End Sub

End Class
