' Saves the invoicing settings form and applies their side effects. The save handler calls
' ActualizarConfiguracion to copy editor values and pending bound edits into the shared Config
' object, then validates. For CFDI v33 and v40 it checks whether the receivables book has a header
' table; if not, it requires company info and then either an ObtenerMetodo result (show a message
' and stop) or a completed receivables wizard before saving. After the save it refreshes the
' report choice, folio control and the client and product books, and logs any switch between test
' and production. Each guarded handler clears the shared bEnableEvents flag on entry and restores
' it in Finally, so handlers that check it stay idle while another one runs.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Partial Public Class xFEC670011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
#Region "  "
    Private p As DevExpress.XtraEditors.SpinEdit
#End Region

#Region "Propiedades"

#End Region
#Region "Bebop"
    ''' <summary>
    ''' Saves the settings: copies control values into Config, validates, runs receivables setup for
    ''' v33/v40 when needed, saves, refreshes folios and catalogs, then logs a test/production
    ''' switch. Every early exit leaves Config unsaved.
    ''' </summary>
    Private Sub GuardarConfiguracion(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' A click that arrives while the flag is cleared (another guarded handler running) is
        ' ignored entirely, with no message.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            TabPane1.SelectedTabPage = XtraTabPageAvanzado
            Try
                ' Must run before Valida so validation sees the current editor values;
                ' ActualizarConfiguracion swallows its own errors, so a partial copy still reaches
                ' Valida.
                Me.ActualizarConfiguracion()
                ' Exit Sub inside the Try still runs Finally, so the flag, cursor and program
                ' message are restored on every early exit.
                If Not Valida() Then Exit Sub
                Dim strResultado = ""
                Dim intAnioComp As Integer
                Dim objCfdiMaster = New Business.CLS_CFDIMaster
                ' Any other version skips the receivables setup block and goes straight to Save.
                If (Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Or Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v40) Then


                    Dim book As CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    book = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetBook(Global.p.a(-2138253110))
                    Dim headertable As String
                    ' A missing book and a book with an empty header table name are treated the
                    ' same and both lead into the setup path; a non-empty name skips straight to
                    ' Save.
                    If book IsNot Nothing Then headertable = book.HeaderTableName Else headertable = String.Empty

                    If String.IsNullOrEmpty(headertable) Then

                        Dim company As CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL()
                        Dim info = company.GetCompaniaInfo()

                        ' Without company info the user gets a version-specific message and the
                        ' method returns before Save.
                        If info Is Nothing Then
                            If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                                MessageBox.Show(Global.p.a(-2138253150), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v40 Then
                                MessageBox.Show(Global.p.a(-2138252931), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Exit Sub
                        End If

                        Try
                            ' The Text-to-Integer conversion is implicit; text such as "2023"
                            ' gives 2023, while empty or non-numeric text throws and falls back to
                            ' 0, which is then passed to ObtenerMetodo and
                            ' GetProjectConnectionString.
                            intAnioComp = Me.XtraTxtPGEAnioComp.Text
                        Catch ex As Exception
                            intAnioComp = 0
                        End Try

                        Dim strForm As xFEC114010
                        Dim strMetodo As String

                        ' ObtenerMetodo is consulted only outside Recibonet mode.
                        If Not IsRecibonet Then
                            strMetodo = ObtenerMetodo(intAnioComp, Global.p.a(-2138114222))
                        End If

                        ' Any non-Nothing result ends the save at the Exit Sub below without
                        ' saving; only a Nothing result leads to the wizard branch.
                        If strMetodo IsNot Nothing Then
                            Me.TabPane1.SelectedTabPage = XtraTabPagePGE

                            ' The message shown depends on both the returned value and the CFDI
                            ' version; a value matching none of the three cases shows no message
                            ' but still exits.
                            Select Case strMetodo
                                Case Global.p.a(-2138253036)
                                    If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                                        MessageBox.Show(Global.p.a(-2138252852), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                    If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v40 Then
                                        MessageBox.Show(Global.p.a(-2138252903), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                Case Global.p.a(-2138252823)
                                    If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                                        MessageBox.Show(Global.p.a(-2138252766), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                    If Config.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v40 Then
                                        MessageBox.Show(Global.p.a(-2138252564), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                Case Global.p.a(-2138252805)
                                    MessageBox.Show(Global.p.a(-2138252618), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End Select

                            ' Only when the year text equals one specific value, outside Recibonet
                            ' mode, is the project client dialog opened; otherwise focus returns
                            ' to the year editor with its text selected for correction.
                            If XtraTxtPGEAnioComp.Text = Global.p.a(-2138058194) AndAlso Not IsRecibonet Then
                                LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                                LicenseServiceProxy.LicenseServiceActive()
                                Dim objProjectBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                                ' The project is looked up in the local system first, and the
                                ' license service is queried only when that lookup returns
                                ' Nothing.
                                Project = objProjectBAL.GetProjectFromSys(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                                If Project Is Nothing Then
                                    Project = LicenseServiceProxy.GetProject(LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode)
                                End If
                                Dim client As New LORVAVEX.MINETRA.WinForms.Chk_Net.Forms.xCNC100014 With {
                                    .Project = Project
                                    }
                                client.ShowDialog()
                            Else
                                Me.TabPane1.SelectedTabPage = XtraTabPageAvanzado
                                Me.XtraTxtPGEAnioComp.Focus()
                                Me.XtraTxtPGEAnioComp.SelectAll()
                            End If
                            Exit Sub
                        Else
                            Me.TabPane1.SelectedTabPage = XtraTabPagePGE

                            strForm = Nothing

                            ' The wizard argument is chosen by comparing the version editor's text
                            ' with the enum member name, for example "v33" or "v40".
                            If Me.XtraTxtPGEVersion.Text = CLS_GeneralConfigInfo.eCFDVersion.v33.ToString Then
                                strForm = New xFEC114010(Global.p.a(-2138058479))
                            ElseIf Me.XtraTxtPGEVersion.Text = CLS_GeneralConfigInfo.eCFDVersion.v40.ToString Then
                                strForm = New xFEC114010(Global.p.a(-2138061594))
                            End If

                            ' The connection string is built from the parsed year, so the 0
                            ' fallback from an unreadable year also flows here.
                            strForm.CxCConnectionString = GetProjectConnectionString(intAnioComp)

                            '17/08/2016
                            If IsRecibonet = True Then
                                strForm.AsignarCuentas = False
                                strForm.ProjectCode = Global.p.a(-2138138848)
                            End If
                            '17/08/2016

                            strForm.ShowDialog()

                            ' When the wizard completes, automatic posting is forced on and locked
                            ' so it cannot be unchecked. Config is updated too, because Save below
                            ' reads Config rather than the control. If the wizard does not complete,
                            ' nothing is saved.
                            If strForm.Completado Then
                                CheckAutoGenerarCxC.Checked = True
                                CheckAutoGenerarCxC.Enabled = False
                                Config.CxCContabilizaAutomatica = True
                            Else
                                MessageBox.Show(Global.p.a(-2138252431), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            End If
                        End If
                    End If
                End If
                ' Reached only when nothing above exited: the version is neither v33 nor v40, the
                ' book already has a header table, or the wizard completed.
                Call New Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL().Save(Config)

                Dim BalconFigF As New CLS_Configurar_Formulario_BAL
                Dim _ComProBusLo As New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                Dim _ImpPred As String
                _ImpPred = String.Empty

                ' A failed lookup is swallowed and leaves _ImpPred empty, which skips the report
                ' refresh below.
                Try
                    _ImpPred = BalconFigF.MetodoBusquedaActual(Global.p.a(-2138111120))
                Catch ex As Exception
                End Try

                ' The string is compared with numbers through VB conversion; "0" calls
                ' GetReporteFacRec(0), "1" calls GetReporteFacRec(1), and any other numeric value
                ' calls neither.
                If Not String.IsNullOrEmpty(_ImpPred) Then
                    If _ImpPred = 0 Then _ComProBusLo.GetReporteFacRec(0)
                    If _ImpPred = 1 Then _ComProBusLo.GetReporteFacRec(1)
                End If

                Dim Bal_FolControl As New Satelites.Facturak.BusinessLayer.CLS_FoliosControlBAL()
                ' These refresh steps run after Save has already stored Config; an exception in
                ' any of them lands in the outer Catch, so the user sees an error even though the
                ' settings are saved and the form stays open.
                Bal_FolControl.SetFoliosControl()
                '[inicio] 06/04/2015
                Dim _CFDI33Bus As New Business.CLS_CFDIMaster
                _CFDI33Bus.ActualizarBookClientesCfdi333()
                _CFDI33Bus.ActualizarBookProductosCfdi333()
                '[fin] 06/04/2015
                If ProduccionEstadoInicial <> Config.CFDIEnProduccion Then
                    Dim produccion As String = IIf(Config.CFDIEnProduccion, Global.p.a(-2138252485), Global.p.a(-2138252534))

                    Dim bitacora As CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora
                    bitacora = New CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora
                    ' A logging failure is ignored so it never blocks the confirmation message or
                    ' closing the form.
                    Try
                        bitacora.PushBitacora(LORVAVEX.PROCNASA.[GLOBAL].gUsuario.ID, CoreFoundation.Estuder.EntityObjects.CLS_BitacoraInfo.eType.CambioSistema, String.Format(Global.p.a(-2138252514), produccion))
                    Catch ex As Exception
                    End Try
                End If
                MessageBox.Show(String.Format(Global.p.a(-2138252342), strResultado), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting OK and closing tells the caller the save succeeded; every early exit
                ' leaves the form open with its result unchanged.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Catch ex As Exception
                ' Any exception aborts the remaining steps; Finally still restores the flag and
                ' cursor.
                MessageBox.Show(String.Format(Global.p.a(-2138149442), ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Index 2 opens configuration, 3 default books and 4 metadata; indexes 0 and 1 and any others
    ''' do nothing.
    ''' </summary>
    Private Sub CLS_imporPrefacturas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLS_imporPrefacturas.SelectedIndexChanged
        If bEnableEvents Then
            ' Clearing the flag stops guarded handlers from reacting to changes made by the
            ' actions started here.
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Select Case CLS_imporPrefacturas.SelectedIndex

                    Case 1
                    Case 2
                        btnConfig_Click()
                    Case 3
                        btnDEFAULTBooks_Click()
                    Case 4
                        btnMetaData_Click()

                End Select
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138235323), ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Index 2 runs FoliosSustitucion2; indexes 3, 5 and 6 run FoliosSustitucion1; 4 and every
    ''' other index do nothing.
    ''' </summary>
    Private Sub XtraTxtCFDEnviarCFDIA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Select Case XtraTxtCFDEnviarCFDIA.SelectedIndex
                    Case 2
                        FoliosSustitucion2()
                    Case 3
                        FoliosSustitucion1()
                    Case 4
                    Case 5
                        FoliosSustitucion1()
                    Case 6
                        FoliosSustitucion1()
                End Select
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138252357), ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub SeleccionarRuta_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' An empty result (the user cancelled the picker) leaves the editor unchanged.
                Dim fileTmp As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Directory.SelectPath()
                If Not String.IsNullOrEmpty(fileTmp) Then
                    ' The property is set late-bound on the sender, so one handler can serve any
                    ' editor that exposes that property.
                    CallByName(sender, Global.p.a(-2138081851), CallType.Let, fileTmp)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138254240), ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Unlike the guarded handlers, this one has no bEnableEvents check, so it also reacts to
    ''' selection changes made while another handler runs.
    ''' </summary>
    Private Sub ActualizarControlesPSE(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtraTxtCFDEnviarCFDIA.SelectedIndexChanged
        ' The private-key group is enabled for indexes 2, 3, 5 and 6, the same indexes that
        ' trigger folio substitution, and disabled for all others.
        If XtraTxtCFDEnviarCFDIA.SelectedIndex = 3 Or XtraTxtCFDEnviarCFDIA.SelectedIndex = 2 Or XtraTxtCFDEnviarCFDIA.SelectedIndex = 6 Or XtraTxtCFDEnviarCFDIA.SelectedIndex = 5 Then
            LayoutControlGeneralesClavePrivada.Enabled = True
        Else
            LayoutControlGeneralesClavePrivada.Enabled = False
        End If

        ' The template group is shown only for index 7.
        If XtraTxtCFDEnviarCFDIA.SelectedIndex = 7 Then
            LayoutControlGeneralesPlantillasIsh.Visible = True
        Else
            LayoutControlGeneralesPlantillasIsh.Visible = False
        End If
        ' Lets the layout changes repaint immediately instead of waiting for the handler chain to
        ' finish.
        Application.DoEvents()
    End Sub
    Private Sub XtraTxtIdProyecto_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        ' Returning before the flag is cleared leaves the other handler's state untouched.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Using frmselect As New LORVAVEX.MINETRA.WinForms.Chk_Net.Forms.xCNC120011
                ' Cancelling exits through Using and Finally, so the dialog is disposed and the
                ' flag restored; the editor keeps its value.
                If frmselect.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                ' An OK result with no project selected also leaves the editor unchanged.
                If frmselect.ProjectInfo IsNot Nothing Then
                    XtraTxtIdProyecto.EditValue = frmselect.ProjectInfo.Id
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(Global.p.a(-2138254251), ex.Message))
        Finally
            SetProgramMessage(String.Empty)
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

#End Region

#Region "CL"
    ''' <summary>
    ''' Copies control values into Config. EndCurrentEdit pushes pending edits of bound controls into
    ''' their data source. An exception here is shown and then swallowed, so the save goes on to
    ''' validation with whatever was copied.
    ''' </summary>
    Private Sub ActualizarConfiguracion()
        Try
            Dim datCFDIGeneracion As DateTime
            ' A blank selection keeps the version already in Config.
            If Not String.IsNullOrWhiteSpace(XtraTxtPGEVersion.SelectedItem) Then Config.CFDVersion = [Enum].Parse(GetType(CLS_GeneralConfigInfo.eCFDVersion), XtraTxtPGEVersion.SelectedItem.ToString())
            Config.ImportProcessPrefacturas = CLS_imporPrefacturas.SelectedIndex
            ' EndCurrentEdit acts on the binding manager, so it commits the pending edit of the
            ' current item for every control bound through that manager, not only this editor.
            Me.XtraTxtPGERutaEvalCerti.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            Config.PSECFDI = XtraTxtCFDEnviarCFDIA.SelectedIndex
            Config.PSECFDIconsultas = comboNumAcuse.SelectedIndex
            Me.XtraTextEdit1.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            Me.XtraTxtPGEUsuario.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            Me.XtraTxtPGEPassword.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            Me.XtraTxtPGECFDI.DataBindings(Global.p.a(-2138109294)).BindingManagerBase.EndCurrentEdit()
            Me.XtraTxtPGECFDI_Prueba_Prod.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            Me.XtraTxtPGECFDI_PSRV.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            datCFDIGeneracion = Now

            If datCFDIGeneracion.Year >= 2012 Then
                XtraTxtCFDProduccionPruebas.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            End If
            XtraTxtCFDAsignarClaveProdServ.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            CheckAutoGenerarCxC.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            XtraTxtTimbresDisponibles.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            XtraTGPlantilla.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            XtraTGTerminacionesImpresora.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            Me.kgAcuseCFDI.DataBindings(Global.p.a(-2138149551)).BindingManagerBase.EndCurrentEdit()
            ' Uses the null-tolerant helper here instead of calling DataBindings directly, which
            ' would throw if this control had no binding for that property.
            FinalizarEdicion(kgSustituirCFDi, Global.p.a(-2138149585))
            XtraTxtIdProyecto.DataBindings(Global.p.a(-2138149551)).BindingManagerBase.EndCurrentEdit()
            CheckSePuedeEnviarACuentasRelacionadas.DataBindings(Global.p.a(-2138149585)).BindingManagerBase.EndCurrentEdit()
            XtraTxtPGEAnioComp.DataBindings(Global.p.a(-2138149551)).BindingManagerBase.EndCurrentEdit()
            Config.IsAutoSendAcuse = CheckAutoSendAcuse.Checked
            Config.SeEnviaAlGenerar = CheckSeEnviaAlGenerar.Checked
            Config.SeImprimeAlGenerar = CheckSeImprimeAlGenerar.Checked
            Config.ConservaNombreOriginal = CheckConservaNombreOriginal.Checked
            Config.SeEnviaCC = CheckSeEnviaCC.Checked
            Config.AppendTaxAlways = CheckAppendTaxAlways.Checked
            Config.CierreDiarioActivo = CheckCierreDiario.Checked

            ' CInt throws on empty or non-numeric text; the Catch then skips every assignment
            ' after this one, so those settings keep their previous Config values.
            Config.IdProjectHistorial = CInt(XtraTxtIdProyectoHistorial.Text)
            ' The editor is only ever disabled here; nothing in this method enables it again when
            ' the check box is set.
            If Not CheckCierreDiario.Checked Then Me.XtraTxtIdProyectoHistorial.Enabled = False

            Config.ValInterna = cmbValInterna.SelectedIndex
            FinalizarEdicion(CheckAutoGenerarPgeConfig, Global.p.a(-2138149585))
            FinalizarEdicion(TxtPathSaveXml, Global.p.a(-2138149551))
            XtraTxtCFDLicenciaVigente.DataBindings(Global.p.a(-2138081851)).BindingManagerBase.EndCurrentEdit()
            ' Combo selections are stored as their index, so reordering the items in these combos
            ' changes what the stored numbers mean.
            Config.FeedBackProcess = XtraTxtEstatusPago.SelectedIndex
            Config.SeriePAGDefault = txtSeriePaGDefault.Text
            Config.TipoPagoClientes = cmbTipoCliente.SelectedIndex
            Config.CorreosPago = txtCorreoIshPGPago.Text

        Catch ex As Exception
            MessageBox.Show(String.Format(Global.p.a(-2138149270), ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Commits a pending edit only when the control exists, the property name is non-empty, the
    ''' control has bindings and one of them is bound to that property; otherwise it does nothing,
    ''' so callers can pass controls that may be unbound.
    ''' </summary>
    Private Sub FinalizarEdicion(ByVal ctrl As Control, ByVal propiedad As String)
        Dim bind As Binding
        If (Not ctrl Is Nothing AndAlso Not String.IsNullOrEmpty(propiedad) AndAlso ctrl.DataBindings.Count() > 0) Then
            ' The string indexer returns Nothing when no binding uses that property, which the
            ' next check handles.
            bind = ctrl.DataBindings(propiedad)
            If (Not bind Is Nothing) Then
                If (Not bind.BindingManagerBase Is Nothing) Then
                    bind.BindingManagerBase.EndCurrentEdit()
                End If
            End If
        End If
    End Sub
#End Region

End Class
