' Event handlers for a wizard form that moves a company database to a newer CFDI version. Page
' validators keep the user on a page until its checks pass: the satellite licence, the account
' equivalences, the contact data and a final confirmation. When the AsignarCuentas flag is on, the
' relate buttons copy SAT catalog accounts into the client and SAT book datasets for the rows
' checked in the two grids. The last page runs the migration in order: create accounts per
' session, assign accounts, download catalogs, migrate to 4.0 and update the emitter
' configuration. The handlers share the three book datasets, the session collection and _version.
#Region "Imports"

Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.SATELITES.CLIENTES.Facturak.EntityObjects
Imports BlobStorage
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.WinForms.Common

#End Region

Partial Public Class xFEC114010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private txtAuxiliar As TextEdit
    ''' <summary>
    ''' Built by frmWizard_FinishClick from the contact page once every required field has passed
    ''' validation.
    ''' </summary>
    Private _capturaCambio As CLS_CapturaCambioV33INFO
    ''' <summary>
    ''' Client book rows. btnRelacionar_Click edits them, and they are also the data source of
    ''' tbeCuentaCliente.
    ''' </summary>
    Private _cxcBookDataset As CLS_BookDataset
    ''' <summary>
    ''' SAT book rows. btnRelacionarSAT_Click fills their equivalences, WizardPage1_Validating
    ''' checks them, and AsignarCuentasContables turns them into accounts and saves them.
    ''' </summary>
    Private _satCxcBookDataset As CLS_BookDataset
    ''' <summary>
    ''' SAT account catalog. The relate buttons search it by Descripcion to get CveCtaContable and
    ''' CtaContableRowId.
    ''' </summary>
    Private _catalogoSATDataset As CLS_BookDataset
    ''' <summary>
    ''' Check-mark selections on the account grids. Their selected rows decide which book rows a
    ''' relate button edits, and they are cleared after each relate and on node selection.
    ''' </summary>
    Private cntlMarcadorCuentasCliente As GridCheckMarksSelection
    Private cntlMarcadorCuentasSAT As GridCheckMarksSelection
    ''' <summary>
    ''' VB Collection of CLS_SESS_VARS, one per session. crearCuentasContables uses each one and
    ''' closes it.
    ''' </summary>
    Private _sesiones As Collection
    ''' <summary>
    ''' Put into the change-request message and the catalog error text, and compared in
    ''' DescargarCatalogosSAT to decide which downloads run.
    ''' </summary>
    Private _version As String

    ''' <summary>
    ''' Checks run in a fixed order, and each later check is guarded by e.Valid, so only the first
    ''' failing message is kept. For example, an empty contact name hides a bad email address. Any
    ''' failure shows the message and leaves the page invalid.
    ''' </summary>
    Private Sub frmWizard_FinishClick(sender As Object, e As WizardPageValidatingEventArgs)
        If e.Direction = Direction.Forward Then
            Try

                Dim strErrorMessage As String = String.Empty

                If String.IsNullOrEmpty(txtContacto.Text.Trim()) Then

                    strErrorMessage = "Capture el nombre de la Persona de Contacto"
                    e.Valid = False
                End If

                If e.Valid AndAlso String.IsNullOrEmpty(txtEmail.Text.Trim()) Then
                    strErrorMessage = "Capture el correo de la Persona de Contacto"
                    e.Valid = False
                End If

                If e.Valid AndAlso Not CLS_Email.IsValidEmailAddress(txtEmail.Text.Trim()) Then
                    strErrorMessage = "El correo electrónico no tiene un formato válido"
                    e.Valid = False
                End If

                If e.Valid AndAlso String.IsNullOrEmpty(txtDistribuidor.Text.Trim()) Then
                    strErrorMessage = "Escriba el nombre del distribuidor"
                    e.Valid = False
                End If

                If e.Valid Then

                    ' Free-text contact fields go through Funciones.sqlEscape. RFC, razón social,
                    ' licence and project are copied exactly as typed.
                    _capturaCambio = New CLS_CapturaCambioV33INFO()
                    _capturaCambio.RFC = txtRFC.Text
                    _capturaCambio.Nombre = txtRazonSocial.Text
                    _capturaCambio.NombreContacto = Funciones.sqlEscape(txtContacto.Text)
                    _capturaCambio.Telefono = Funciones.sqlEscape(txtTelefonoContacto.Text)
                    _capturaCambio.Correo = Funciones.sqlEscape(txtEmail.Text)
                    _capturaCambio.Distribuidor = Funciones.sqlEscape(txtDistribuidor.Text)
                    _capturaCambio.IdLicencia = CONFIG.LicenseCode
                    _capturaCambio.Licencia = txtLicencia.Text
                    _capturaCambio.IdProyecto = txtProyecto.Text

                    _capturaCambio.Usuario = gUsuario.Iniciales
                    _capturaCambio.Mensaje = String.Format("Advertencia: Se envió un mensaje solicitando mover la base de datos a la Versión 33 del CFDI, Se solicitó este cambio por que: {0}", _version)

                Else
                    ' Exit Sub leaves e.Valid False, so the wizard stays on this page.
                    MessageBox.Show(strErrorMessage, APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Ha ocurrido un error inesperado. {0}", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Valid = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs only when moving forward. The licence state comes from the
    ''' ValidateSatelliteSerialKeyXtraUserControl1 control.
    ''' </summary>
    Private Sub pgWizardValidateSatellite_Validating(sender As Object, e As WizardPageValidatingEventArgs) Handles WizardPage2.PageValidating
        If e.Direction = Direction.Forward Then
            ' bEnableEvents works as a reentrancy guard: it is cleared while the check runs and
            ' restored in Finally even on error. While it is False, the page passes without any
            ' check.
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    SetProgramMessage("Verificación Licencia CFD: ")
                    Me.Cursor = Cursors.Default
                    'Chk_Net verification

                    If Not (ValidateSatelliteSerialKeyXtraUserControl1.IsValid) Then
                        ' e.Valid is set before the throw, so the Catch only has to show the
                        ' message; the page still stays blocked.
                        e.Valid = False
                        Throw New Exception("La Licencia es inválida. Verifique scp.xml.")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Me.Cursor = Cursors.Default
                Finally
                    MyBase.SetProgramMessage(String.Empty)
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets both check-mark selections and rebinds both account lookups, so a new client starts
    ''' with no rows carried over. Nothing happens when AsignarCuentas is off.
    ''' </summary>
    Private Sub evrCliente_NodoSeleccionado(sender As Object, e As EventArgs)
        Try
            If AsignarCuentas Then

                cntlMarcadorCuentasCliente.ClearSelection()
                tbeCuentaCliente.DataSource = _cxcBookDataset.HeaderTable

                cntlMarcadorCuentasSAT.ClearSelection()
                tbeCuentaSAT.DataSource = _satCxcBookDataset.HeaderTable


            End If


        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al seleccionar la cuenta del Cliente. {0}", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#Region "Relacionar Cuenta del Cliente y Cuenta del SAT"
    ''' <summary>
    ''' For each checked client book row, looks up the SAT catalog account named in tbeCuentaCliente
    ''' and writes its key and row id into the book row. It then calls CreaRelacionCuentas. An empty
    ''' lookup text shows a prompt, and no checked rows does nothing.
    ''' </summary>
    Private Sub btnRelacionar_Click(sender As Object, e As EventArgs)
        Try
            If AsignarCuentas Then

                If Not String.IsNullOrEmpty(tbeCuentaCliente.Text.ToString()) Then

                    If Not cntlMarcadorCuentasCliente Is Nothing AndAlso cntlMarcadorCuentasCliente.SelectedCount > 0 Then

                        If MessageBox.Show(String.Format("Se van a relacionar las cuentas del cliente con la cuenta {0} del SAT, ¿Desea continuar con la relación?", tbeCuentaCliente.Text), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            pnlWaitCuentasCliente.Visible = True
                            ' SelectedCount is read again on every pass, so the bound and the "n
                            ' of m" text both follow the current selection.
                            For i As Integer = 0 To cntlMarcadorCuentasCliente.SelectedCount - 1
                                pnlWaitCuentasCliente.Description = String.Format("Relacionando la cuenta {0} de {1}", (i + 1).ToString(), cntlMarcadorCuentasCliente.SelectedCount.ToString())
                                ' Reads CveCtaBook from the checked grid row. If that row is not a
                                ' DataRowView, TryCast gives Nothing and indexing throws, so the
                                ' outer Catch hides the wait panel.
                                Dim bookctarowId As Integer = TryCast(cntlMarcadorCuentasCliente.GetSelectedRow(i), System.Data.DataRowView)("CveCtaBook")
                                ' CveCtaBook is matched against the bookctarowid column, and only
                                ' the first matching row is edited. A row with no match is skipped
                                ' silently.
                                Dim rowsBook As DataRow() = _cxcBookDataset.HeaderTable.Select(String.Format("bookctarowid = {0}", bookctarowId))
                                If Not rowsBook Is Nothing Then
                                    If rowsBook.Length > 0 Then
                                        ' Single quotes are doubled for DataTable filter syntax,
                                        ' so Cliente's becomes 'Cliente''s'. If several catalog
                                        ' rows share the description, the first one is used.
                                        Dim rowsSAT As DataRow() = _catalogoSATDataset.HeaderTable.Select(String.Format("Descripcion = '{0}'", tbeCuentaCliente.Text.Replace("'", "''")))
                                        If Not rowsSAT Is Nothing AndAlso rowsSAT.Length > 0 Then
                                            ' Both equivalence columns are set inside one
                                            ' BeginEdit/EndEdit pair. CreaRelacionCuentas then
                                            ' gets the SAT key and the book row id as a string.
                                            rowsBook(0).BeginEdit()
                                            rowsBook(0)("CveCtaEquivalencia") = rowsSAT(0)("CveCtaContable")
                                            'Creamos la relación de las cuentas contables hijas
                                            rowsBook(0)("CtaContableRowIDSAT") = rowsSAT(0)("CtaContableRowId")
                                            rowsBook(0).EndEdit()
                                            'Crea nuevas cuentas

                                            CreaRelacionCuentas(rowsSAT(0)("CveCtaContable"), bookctarowId.ToString())
                                        End If
                                    End If
                                End If
                                ' Lets the wait panel repaint between rows, since the loop runs on
                                ' the UI thread.
                                Application.DoEvents()
                            Next

                            ' Clearing the selection and rebinding makes the lookup show the
                            ' edited rows and stops them from being related twice.
                            cntlMarcadorCuentasCliente.ClearSelection()
                            tbeCuentaCliente.DataSource = _cxcBookDataset.HeaderTable
                            pnlWaitCuentasCliente.Visible = False
                        End If
                    End If
                Else
                    MessageBox.Show("Capture la definición de la cuenta del SAT", APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            End If

        Catch ex As Exception
            pnlWaitCuentasCliente.Visible = False
            MessageBox.Show(String.Format("Ocurrió un error al realizar la relación entre las cuentas del SAT y del Cliente. {0}", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnRelacionar_Click, but it edits _satCxcBookDataset using the text in
    ''' tbeCuentaSAT and does not call CreaRelacionCuentas. These equivalences are what
    ''' WizardPage1_Validating and AsignarCuentasContables later rely on.
    ''' </summary>
    Private Sub btnRelacionarSAT_Click(sender As Object, e As EventArgs)
        Try

            If AsignarCuentas Then

                If Not String.IsNullOrEmpty(tbeCuentaSAT.Text.ToString()) Then

                    If Not cntlMarcadorCuentasSAT Is Nothing AndAlso cntlMarcadorCuentasSAT.SelectedCount > 0 Then

                        If MessageBox.Show(String.Format("Se van a relacionar las cuentas del SAT con la cuenta {0} del Cliente, ¿Desea continuar con la relación?", tbeCuentaSAT.Text), String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            pnlWaitCuentasSAT.Visible = True

                            For i As Integer = 0 To cntlMarcadorCuentasSAT.SelectedCount - 1
                                pnlWaitCuentasSAT.Description = String.Format("Relacionando la cuenta {0} de {1}", (i + 1).ToString(), cntlMarcadorCuentasSAT.SelectedCount.ToString())

                                Dim bookctarowId As Integer = TryCast(cntlMarcadorCuentasSAT.GetSelectedRow(i), System.Data.DataRowView)("CveCtaBook")
                                Dim rowsBook As DataRow() = _satCxcBookDataset.HeaderTable.Select(String.Format("bookctarowid = {0}", bookctarowId))
                                If Not rowsBook Is Nothing Then
                                    If rowsBook.Length > 0 Then
                                        Dim rowsSAT As DataRow() = _catalogoSATDataset.HeaderTable.Select(String.Format("Descripcion = '{0}'", tbeCuentaSAT.Text.Replace("'", "''")))
                                        If Not rowsSAT Is Nothing AndAlso rowsSAT.Length > 0 Then
                                            rowsBook(0).BeginEdit()
                                            rowsBook(0)("CveCtaEquivalencia") = rowsSAT(0)("CveCtaContable")
                                            'Creamos la relación de las cuentas contables hijas
                                            rowsBook(0)("CtaContableRowIDSAT") = rowsSAT(0)("CtaContableRowId")
                                            rowsBook(0).EndEdit()
                                        End If
                                    End If
                                End If
                            Next

                            cntlMarcadorCuentasSAT.ClearSelection()
                            tbeCuentaSAT.DataSource = _satCxcBookDataset.HeaderTable
                            pnlWaitCuentasSAT.Visible = False
                        End If
                    End If
                Else
                    MessageBox.Show("Capture la definición de la cuenta del SAT", APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            pnlWaitCuentasSAT.Visible = False
            MessageBox.Show(String.Format("Ocurrió un error al realizar la relación entre las cuentas del SAT y del Cliente. {0}", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Blocks forward navigation while any SAT book row still has a null CveCtaEquivalencia. This
    ''' lets AsignarCuentasContables assume every row has a parent account.
    ''' </summary>
    Private Sub WizardPage1_Validating(sender As Object, e As WizardPageValidatingEventArgs) Handles WizardPage1.PageValidating
        If AsignarCuentas Then
            If e.Direction = Direction.Forward Then
                Try
                    Dim rowsBook As DataRow() = _satCxcBookDataset.HeaderTable.Select(String.Format("CveCtaEquivalencia is null"))
                    If Not rowsBook Is Nothing Then
                        If rowsBook.Length > 0 Then
                            e.Valid = False
                            MessageBox.Show("Es necesario relacionar todas las cuentas del cliente con las cuentas del SAT", APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(String.Format("Ha ocurrido un error inesperado. {0}", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Valid = False
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the migration only after a Yes confirmation; No keeps the user on the page. A step that
    ''' returns False is turned into an exception, so one Catch hides the wait panel, shows the
    ''' message and blocks the page.
    ''' </summary>
    Private Sub frmWizard_Validating(sender As Object, e As WizardPageValidatingEventArgs) Handles WizardPage6.PageValidating
        If e.Direction = Direction.Forward Then
            Try
                Dim dialogi As New System.Windows.Forms.DialogResult
                dialogi = MessageBox.Show("¿La información capturada es correcta y desea continuar con el proceso de actualización a la versión 3.3 del CFDI?", APP_AUTHOR, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dialogi = Windows.Forms.DialogResult.Yes Then

                    pnlWaitCargaCtas.Visible = True
                    Application.DoEvents()

                    ' Accounts must be created before they are assigned, and both steps come
                    ' before the catalog download. They are skipped when AsignarCuentas is off.
                    If (AsignarCuentas) Then
                        ' Alta de cuentas contables
                        Me.pnlWaitCargaCtas.Caption = "Creación cuentas contables"
                        ' crearCuentasContables and AsignarCuentasContables return True or throw,
                        ' so their errors reach the Catch below with their own text.
                        If Not crearCuentasContables() Then
                            Throw New Exception("No se pudieron crear las cuentas contables del satélite")
                        End If
                        Application.DoEvents()

                        ' Asignación de cuentas
                        Me.pnlWaitCargaCtas.Caption = "Asignación de cuentas contables"
                        If Not AsignarCuentasContables() Then
                            Throw New Exception("No se pudieron crear las cuentas contables del satélite")
                        End If
                        Application.DoEvents()

                    End If
                    ' Descarga catálogos sat
                    Me.pnlWaitCargaCtas.Caption = "Descarga catálogos SAT"
                    ' DescargarCatalogosSAT shows its own error and returns False. The user then
                    ' sees that message followed by the one thrown here.
                    If Not Me.DescargarCatalogosSAT() Then
                        Throw New Exception(String.Format("No se pudieron obtener los catálogos del SAT para la Versión {0}", _version))
                    End If
                    Application.DoEvents()
                    ' Migrar V4
                    Me.pnlWaitCargaCtas.Caption = "Migración del catálogo a la versión 4.0"
                    If Not Me.MigrarCatalogoV40() Then
                        Throw New Exception("No se pudo realizar la migración al estándar de comprobantes 4.0")
                    End If
                    Application.DoEvents()

                    ' Actualizar ConfiguracionEmisor.xml
                    Me.pnlWaitCargaCtas.Caption = "Modificando Archivo de Configuración de la base de datos"
                    If Not Me.UpdateConfiguracionEmisor() Then
                        Throw New Exception("No fue posible actualizar el archivo de configuración")
                    End If
                    Application.DoEvents()

                    ' Completado becomes True only after all earlier steps succeed. An exception
                    ' from VerifySeriePAG still marks the page invalid even though Completado is
                    ' already set.
                    Completado = True
                    MyBase.SetProgramMessage(String.Empty)
                    pnlWaitCargaCtas.Visible = False

                    If (ProjectCode = ProjectCodes.FACT_PAGOS) Then
                        Dim objCliente = New CLS_ReceivedComprobanteBAL()
                        objCliente.VerifySeriePAG()
                    End If

                Else
                    e.Valid = False
                End If
            Catch ex As Exception
                pnlWaitCargaCtas.Visible = False
                MessageBox.Show(ex.Message, APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Valid = False
            End Try
        End If
    End Sub

    Private Sub btnMarcarTodas_Click(sender As Object, e As EventArgs)
        With Me
            .chkTodas.Checked = True
        End With
    End Sub

    ''' <summary>
    ''' _sesiones is a VB Collection, which is 1-based, hence the range from 1 to Count. Each
    ''' session is closed right after its accounts are created. An exception stops the loop, so
    ''' no accounts are created for later sessions; the sessions not yet closed are closed before
    ''' the exception is rethrown. An empty collection returns True.
    ''' </summary>
    Private Function crearCuentasContables() As Boolean
        Dim siguiente As Integer = 1
        Try
            For i As Integer = 1 To _sesiones.Count
                ' siguiente points at the current session until its accounts are created. If
                ' AltaCuentaBySCR throws, the Catch closes this session as well.
                siguiente = i
                Dim cuentaBAL As New CLS_CuentaContableBAL()
                Dim sessionId As String = CType(_sesiones(i), CLS_SESS_VARS).getSessionId()
                cuentaBAL.AltaCuentaBySCR(sessionId, String.Empty)
                ' siguiente moves forward before closeSession, so if closing session i throws, the
                ' Catch does not try to close i again.
                siguiente = i + 1
                CType(_sesiones(i), CLS_SESS_VARS).closeSession()
            Next
            Return True
        Catch ex As Exception
            ' When _sesiones is Nothing, reading Count inside the loop throws. This guard skips
            ' cleanup and the exception is rethrown.
            If _sesiones IsNot Nothing Then
                For j As Integer = siguiente To _sesiones.Count
                    CType(_sesiones(j), CLS_SESS_VARS).closeSession()
                Next
            End If
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates one new account under each SAT book row's equivalence account and writes its key
    ''' back to the row. The dataset is saved once at the end. Returns True or throws.
    ''' </summary>
    Private Function AsignarCuentasContables() As Boolean
        Try
            Dim cveDepartamento As String = String.Empty
            ' The first department's CveCtaContable is stamped on every row created. If the table
            ' has no rows, indexing throws, the empty Catch swallows it, and the value stays
            ' String.Empty.
            Dim departamentos As DataTable = CLS_DepartamentoBAL.GetSimpleHelpTable(CxCConnectionString)
            If departamentos IsNot Nothing Then
                Try
                    cveDepartamento = departamentos.Select("")(0)("CveCtaContable").ToString()
                Catch ex As Exception
                End Try
            End If

            Dim cuentaBAL As CLS_CuentaContableBAL = New CLS_CuentaContableBAL() With {.ConnectionString = CxCConnectionString}
            MyBase.SetProgramMessage("Asignación de cuentas contables")
            Dim contador As Integer = 1
            ' total is taken before the loop and contador starts at 1, so three rows show "1 de 3"
            ' through "3 de 3".
            Dim total As Integer = _satCxcBookDataset.HeaderTable.Rows.Count

            For Each row As DataRow In _satCxcBookDataset.HeaderTable.Rows
                pnlWaitCargaCtas.Description = String.Format("Relacionando la cuenta {0} de {1}", contador.ToString(), total.ToString())
                Application.DoEvents()
                contador += 1

                Dim cuentaInfo As New CLS_CuentaContableInfo()
                ' The parent account comes from the equivalence set by btnRelacionarSAT_Click.
                ' WizardPage1_Validating ensures no row reaches here with it null.
                Dim cuentaPadre As CLS_CuentaContableInfo = cuentaBAL.GetCuentaInfo(row("CveCtaEquivalencia").ToString())
                cuentaInfo.CveCtaContable = GetNewAccount(cuentaPadre)
                ' The account type is the first character of the new key, parsed as a Short. For a
                ' key starting with "2", that gives 2. A key starting with a non-digit throws.
                cuentaInfo.TipoCuenta = CShort(cuentaInfo.CveCtaContable.Substring(0, 1))
                cuentaInfo.NivelSum = 8
                cuentaInfo.Descripcion = row("CtaContableRowId").ToString()
                cuentaInfo.CveCtaEquivalencia = String.Empty
                cuentaInfo.CategoriaCuenta = String.Empty

                ' The account is saved and the row updated only when the generated key does not
                ' already exist. Otherwise the row is left unchanged.
                If cuentaBAL.GetCuentaInfo(cuentaInfo.CveCtaContable) Is Nothing Then
                    cuentaBAL.Save(cuentaInfo, cuentaPadre)
                    row.BeginEdit()
                    row("CveCtaContable") = cuentaInfo.CveCtaContable
                    row("") = cveDepartamento
                    row.EndEdit()
                End If
            Next

            ' A single Update after the loop persists every row edit, including the equivalences
            ' set earlier by btnRelacionarSAT_Click.
            _satCxcBookDataset.Update()
            MyBase.SetProgramMessage(String.Empty)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reports a download failure in a message box and returns False rather than throwing, so a
    ''' caller can decide whether to stop.
    ''' </summary>
    Private Function DescargarCatalogosCFDI33() As Boolean
        Try
            SetProgramMessage("")
            pnlWaitCargaCtas.Description = ""
            Call New CLS_CFDIMaster().DescargarCatalogosCfdi33(Me)
            SetProgramMessage(String.Empty)
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Always downloads the catalogs once. A second download and the 4.0 migration run only when
    ''' _version equals the compared value. Any failure is shown here and returned as False.
    ''' </summary>
    Private Function DescargarCatalogosSAT() As Boolean
        Try
            SetProgramMessage(String.Format("", _version))
            pnlWaitCargaCtas.Description = ""
            Call New CLS_CFDIMaster().DescargarCatalogosCfdi33(Me)
            If _version = "" Then
                Call New CLS_CFDIMaster().DescargarCatalogosCfdi33(Me)
            End If
            If _version = "" Then
                Call New CLS_CFDIMaster40().MigrateToCFDI40(Me)
            End If
            SetProgramMessage(String.Empty)
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("", ex.Message), APP_AUTHOR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

End Class
