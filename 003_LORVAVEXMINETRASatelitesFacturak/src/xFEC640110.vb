' Holds the settings form for the invoice interfaces, which works on a shared Configuracion
' object, a database connection editor control and several book dialogs. A click handler checks
' that the target database already has the invoice tables. After the user confirms, it runs the
' table verification that matches the globally loaded CFD version. Bound controls are committed
' into Configuracion before ValidateData reads it. The remaining helpers load or create a
' connection entry, or check a book structure, and then open a modal dialog. The shared
' bEnableEvents flag blocks re-entry while the handler runs.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer.CLS_SQL
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfase
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.PROCNASA.DataAccess

Partial Public Class xFEC640110 : Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


#Region " Declaraciones "

    Private OpcionComboBoxEdit As ComboBoxEdit
    Private OpcionCheckEdit As CheckEdit

    ''' <summary>
    ''' Starts as Nothing. After VerifyDatabaseCF or VerificationCP finishes without an exception it
    ''' holds an object, because a missing stored entry is replaced by a new one.
    ''' </summary>
    Private _baseDatosInterfaz As CLS_DatabaseConnectionInfo

#End Region

#Region " Eventos de la forma "

    ''' <summary>
    ''' Checks the target database, then updates it for the configured CFD version. The connection
    ''' control's data must be valid and both TColeccion and TV_MANDOC must exist, and the user must
    ''' answer Yes, before any update runs.
    ''' </summary>
    Private Sub CrearBaseDeDatosToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objCtrl As CTRL_SQLDatabaseConnectionXtraUserControl
        Dim vConnectionString As String

        ' This exit sits before the Try, so the Finally does not run. That is harmless here
        ' because the flag is already False. Exits inside the Try, such as invalid control data,
        ' still pass through the Finally, which restores the flag and the cursor.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            objCtrl = CTRLSQLDatabaseConnectionXtraUserControl
            If Not objCtrl.DataIsValid Then
                Exit Sub
            End If
            ' This call is outside the inner Try. If it throws, the outer handler shows the
            ' database-creation message rather than the connection message.
            SqlHelper.VerifyDatabaseConnection(objCtrl.ServerTextEdit.Text, objCtrl.UserNameTextEdit.Text, objCtrl.PasswordTextEdit.Text, objCtrl.DatabaseTextEdit.Text)
            Try
                ' The string is built from the control's ConnectionInfo object, not from the four
                ' text boxes passed to the check above.
                vConnectionString = _
                    New CLS_DatabaseConnection() _
                        .GetConnectionString(objCtrl.ConnectionInfo)
                ' Both tables are required. If either is missing the same information message is
                ' shown and nothing is updated.
                If TableExists("TColeccion", vConnectionString) Then
                    If TableExists("TV_MANDOC", vConnectionString) Then
                        If MessageBox.Show("Advertencia: Se crearon tablas nuevas, por favor confirme si desea actualizar su base de datos.", "Confirmar", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' The global configuration is loaded only the first time. Later calls
                            ' reuse the cached object, so a changed CFD setting is not picked up
                            ' until gGeneralConfig is cleared.
                            If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                            ' Any version other than CFD_33 or CFD_40 gets this notice. Neither
                            ' verification below matches it, so no tables are updated in that
                            ' case.
                            If gGeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.CFD_33 AndAlso gGeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.CFD_40 Then
                                MessageBox.Show("Advertencia: Su configuración actual de eFactruas es 3.2, la base de datos se actualizará con información para 3.2, si necesita actualizar la base de datos a 3.3 o anterior deberá cambiar la configuración de eFacturas.", _
                                        "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            ' Example: when CFDVersion is CFD_33, only VerifyDatabaseTables33
                            ' runs. The success message appears only if it returns True; a False
                            ' result shows nothing. The CFD_40 branch below works the same way.
                            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFD_33 AndAlso CLS_InterfaseGenericSQLBAL.VerifyDatabaseTables33(vConnectionString) Then
                                MessageBox.Show("Proceso finalizado exitosamente.", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFD_40 AndAlso CLS_InterfaseGenericSQLBAL.VerifyDatabaseTables40(vConnectionString) Then
                                MessageBox.Show("Proceso finalizado exitosamente.", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                        MessageBox.Show("Su base de datos no tiene tablas para Facturas, verifique la configuración y realice una licitación para Facturas para incluir las tablas necesarias", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Su base de datos no tiene tablas para Facturas, verifique la configuración y realice una licitación para Facturas para incluir las tablas necesarias", "eFacturas", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                ' Catches failures from building the connection string, checking the tables and
                ' running the verification. Failures from the connection check above go to the
                ' outer handler.
                MessageBox.Show(String.Format("Error al verificar la conexión a la base de datos." + vbNewLine + "Error: {0}", ex.Message))
            End Try
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al crear la base de datos." + vbNewLine + "Error: {0}", ex.Message))
        Finally
            ' Runs on every path inside the Try, including the early exit for invalid control
            ' data. It clears the status message and restores the event flag and cursor.
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region " Métodos "
    ''' <summary>
    ''' Pushes pending edits from the bound controls into their data source, then copies the combo
    ''' indexes into Configuracion. If any step throws, the remaining steps are skipped, including the
    ''' Configuracion assignments, and only a message is shown.
    ''' </summary>
    Private Sub _UpdateConfigurationObject()
        Try
            ' EndCurrentEdit commits each control's pending edit to the data source behind the
            ' named binding. Every call needs a binding with exactly that property name on that
            ' control, or this step fails and the rest are skipped.
            Serie.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            DefaultClienteCuenta.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()
            DefaultClienteCF.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()
            Extractar1.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            DefaultProveedorCuenta.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()

            Extractar2.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            DefaultProveedorNCCuenta.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()

            Extractar3.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()
            DefaultSobranteCuenta.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()

            DefaultFolioNO.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()

            MailServerUser.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            MailServerPassword.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            CertificadoNombre.DataBindings.Item("DivisaID").BindingManagerBase.EndCurrentEdit()
            DefaultProveedorCF.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()
            DefaultSobranteCF.DataBindings.Item("CuentaID").BindingManagerBase.EndCurrentEdit()

            ' SelectedIndex is stored as a plain number, so the saved value depends on item order.
            ' Moving an item in any of these four combos changes what the stored number means.
            Configuracion.InterfaseType = InterfaseTypeImageComboBoxEdit.SelectedIndex
            Configuracion.ImportProcess = ImportProcessImageComboBoxEdit.SelectedIndex
            Configuracion.FeedBackProcess = FeedBackImageComboBoxEdit.SelectedIndex
            Configuracion.Encoding = EncodingImageComboBoxEdit.SelectedIndex


        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar los datos en el objeto de configuraciones." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. On failure it shows a
    ''' message, focuses the control where one is named and returns False. It returns True only
    ''' after every check passes.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Try

            If String.IsNullOrEmpty(Serie.Text) Then
                MessageBox.Show("Capture la serie de documentos.")
                Serie.Focus()
                Return False
            End If

            If String.IsNullOrEmpty(CertificadoNombre.Text) Then
                MessageBox.Show("Capture el numero de certificado.")
                CertificadoNombre.Focus()
                Return False
            End If

            ' This reads Configuracion.InterfaseType, not the combo. _UpdateConfigurationObject must run
            ' first, or the check uses the previous selection.
            If Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.Cliente Then
                ' For a Cliente interface, both mail fields must be filled in. The database
                ' connection control is not checked in this case.
                If String.IsNullOrEmpty(MailServerUser.Text) Then
                    MessageBox.Show("Capture el usuario del servidor de correo electrónico.")
                    MailServerUser.Focus()
                    Return False
                End If

                If String.IsNullOrEmpty(MailServerPassword.Text) Then
                    MessageBox.Show("Capture la rutade la clave del servidor de correo electrónico.")
                    MailServerPassword.Focus()
                    Return False
                End If
            Else
                ' Brarara, GenericaSQL and CPanel each require valid data in the connection
                ' control. Or evaluates all three comparisons, which has no side effects here.
                If Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.Brarara _
                  Or Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.GenericaSQL _
                  Or Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.CPanel Then
                    If Not CTRLSQLDatabaseConnectionXtraUserControl.DataIsValid Then
                        MessageBox.Show("Error al verificar los datos de conexión a la base de datos.")
                        Return False
                    End If
                Else
                    ' SQL_AdminPaq passes with no connection check. Any interface value not named
                    ' in these branches is rejected as missing.
                    If Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.SQL_AdminPaq Then
                        'no validar datos de SQR automaticamente.
                    Else
                        MessageBox.Show("Se requiere el tipo de interfaz.")
                        InterfaseTypeImageComboBoxEdit.Focus()
                        Return False
                    End If
                End If
            End If

            ' Applies to every interface type. It is reached only after the type-specific checks
            ' pass.
            If String.IsNullOrEmpty(Me.EncodingImageComboBoxEdit.Text) Then
                MessageBox.Show("Capture una clave de encripción para las facturas generadas por API.")
                Me.EncodingImageComboBoxEdit.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al validar los datos." + vbNewLine + "Error: {0}", ex.Message))
        End Try

    End Function

    Private Sub _CloseTabPages()
        Try
            ' Each page is shown in turn. Every page except tabFeedBack then has PageEnabled set
            ' to False, so tabFeedBack is the only page still enabled afterward.
            For Each _tab As XtraTabPage In XtraTabControl1.TabPages
                Dim vTabPage As XtraTabPage = _tab
                vTabPage.Show()
                ' This is a reference comparison, so only the tabFeedBack page instance itself is
                ' skipped.
                If vTabPage Is tabFeedBack Then
                    Continue For
                End If
                vTabPage.PageEnabled = False
            Next
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al visualizar opciones del formulario." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when CreateDatabase returns normally. Any exception is reduced to a fixed
    ''' message without its details.
    ''' </summary>
    Private Function _CreateDatabase(ByVal server As String, ByVal user As String, ByVal password As String, ByVal database As String) As Boolean
        Try
            CreateDatabase(server, user, password, database)
            Return True
        Catch ex As Exception
            MessageBox.Show("Error al crear la base de datos.")
        End Try
    End Function

    ''' <summary>
    ''' Loads the stored connection for PROGRAM_NAME. If none is stored, it starts a new one typed
    ''' SQL2000 for the dialog to fill in. _baseDatosInterfaz keeps whichever connection was opened last.
    ''' </summary>
    Private Sub VerifyDatabaseCF()
        Try
            Dim sql_conectionInfo As New CLS_DatabaseConnection
            ' The stored entry is looked up by program name and section. The same section is also
            ' used by VerificationCP, which differs only in the program name.
            _baseDatosInterfaz = sql_conectionInfo.GetEntityObject(PROGRAM_NAME, PROGRAM_SECTION)

            If _baseDatosInterfaz Is Nothing Then
                _baseDatosInterfaz = New CLS_DatabaseConnectionInfo
                _baseDatosInterfaz.ProgramName = PROGRAM_NAME
                _baseDatosInterfaz.ProgramSectionName = PROGRAM_SECTION
                ' New entries default to SQL2000. The dialog below is where the user fills in the
                ' rest.
                _baseDatosInterfaz.DatabaseType = CLS_DatabaseConnectionInfo.eDatabaseType.SQL2000
            End If

            ' The dialog gets the field's object itself, and ShowGeneralInfoGroup hides one of its
            ' groups. Using disposes the form once the modal call returns.
            Using _frm As New xEBC740011
                _frm.ConnectionInfo = _baseDatosInterfaz
                _frm.ShowGeneralInfoGroup = False

                _frm.ShowDialog()
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar la información." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as VerifyDatabaseCF, but for PROGRAM_NAME2, and it overwrites the same _baseDatosInterfaz field.
    ''' </summary>
    Private Sub VerificationCP()
        Try
            Dim sql_conectionInfo As New CLS_DatabaseConnection
            _baseDatosInterfaz = sql_conectionInfo.GetEntityObject(PROGRAM_NAME2, PROGRAM_SECTION)

            If _baseDatosInterfaz Is Nothing Then
                _baseDatosInterfaz = New CLS_DatabaseConnectionInfo
                _baseDatosInterfaz.ProgramName = PROGRAM_NAME2
                _baseDatosInterfaz.ProgramSectionName = PROGRAM_SECTION
                _baseDatosInterfaz.DatabaseType = CLS_DatabaseConnectionInfo.eDatabaseType.SQL2000
            End If

            Using _frm As New xEBC740011
                _frm.ConnectionInfo = _baseDatosInterfaz
                _frm.ShowGeneralInfoGroup = False

                _frm.ShowDialog()
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar la información." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Checks the CLS_XMLQRBAL book structure for the current business unit. It then opens the book
    ''' dialog for PROGRAM_NAME4, limited to the single document whose id comes from CLS_XMLQRBAL.
    ''' </summary>
    Private Sub VerifyDomicilios()
        Try
            Dim clsXML As New CLS_XMLQRBAL()
            Dim clsLibro As New CLS_Book()
            Dim existeDomicilio As Boolean

            ' The structure check runs before the book id is read. This way the dialog opens only
            ' after the structure for _GetBusinessUnit has been checked.
            clsLibro.VerifyBookStruct(CLS_XMLQRBAL.GetBookStructure(_GetBusinessUnit), existeDomicilio)

            Using xDocuments As New xEBC110014
                xDocuments.BookId = clsLibro.GetId(PROGRAM_NAME4)
                xDocuments.DocumentNumber = clsXML.GetDocumentId
                xDocuments.OnlyOneDocument = True
                xDocuments.WindowState = FormWindowState.Normal
                xDocuments.ShowDialog()
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al carga la información." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the other book helpers, using the Brarara structure and
    ''' PROGRAM_NAME3. It sets no DocumentNumber or OnlyOneDocument, so this dialog is not limited
    ''' to one document.
    ''' </summary>
    Private Sub VerifyParameters()
        Try
            Dim objInterface As New CLS_InterfaseBrararaBAL
            Dim bookstructureExist As Boolean
            Dim clslibro As New CLS_Book
            clslibro.VerifyBookStruct(CLS_InterfaseBrararaBAL.GetBookStructure(_GetBusinessUnit), bookstructureExist)
            Using xParamsBooks As New xEBC110014
                xParamsBooks.BookId = clslibro.GetId(PROGRAM_NAME3)
                xParamsBooks.WindowState = FormWindowState.Normal
                xParamsBooks.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("ERROR AL TRATAR DE CHECAR LAS PARAMETROS." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the AdminPaq structure and PROGRAM_NAME5. The single document shown comes from
    ''' GetDocumentId on a CLS_InterfazAdminPaqBAL instance rather than from a shared method.
    ''' </summary>
    Private Sub VerifyDevoluciones()
        Try
            Dim objInterface As New CLS_InterfazAdminPaqBAL
            Dim bookstructureExist As Boolean
            Dim clslibro As New CLS_Book
            clslibro.VerifyBookStruct(CLS_InterfazAdminPaqBAL.GetBookStructure(_GetBusinessUnit), bookstructureExist)
            Using xDevoluciones As New xEBC110014
                xDevoluciones.BookId = clslibro.GetId(PROGRAM_NAME5)
                xDevoluciones.DocumentNumber = objInterface.GetDocumentId
                xDevoluciones.OnlyOneDocument = True
                xDevoluciones.WindowState = FormWindowState.Normal
                xDevoluciones.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("ERROR AL TRATAR DE PROCESAR LAS DEVOLUCIONES." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the PROGRAM_NAME6 book limited to one document, whose id comes from a
    ''' CLS_InterfazDradaLinBAL instance. Errors are reported through a message box, as in the other
    ''' helpers.
    ''' </summary>
    Private Sub VerifyAdministradoresSectaurio()
        Try
            Dim objInterface As New CLS_InterfazDradaLinBAL
            Dim bookstructureExist As Boolean
            Dim clslibro As New CLS_Book
            ' The structure comes from CLS_InterfazDradaLinBAL. The book id comes from
            ' PROGRAM_NAME6.
            clslibro.VerifyBookStruct(CLS_InterfazDradaLinBAL.GetBookStructure(_GetBusinessUnit), bookstructureExist)
            ' The dialog is modal and disposed by Using. Nothing it changes is read back into this
            ' form afterward.
            Using xAdministradoresSatelitales As New xEBC110014
                xAdministradoresSatelitales.BookId = clslibro.GetId(PROGRAM_NAME6)
                xAdministradoresSatelitales.DocumentNumber = objInterface.GetDocumentId()
                xAdministradoresSatelitales.OnlyOneDocument = True
                xAdministradoresSatelitales.WindowState = FormWindowState.Normal
                xAdministradoresSatelitales.ShowDialog()
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("ERROR AL TRATAR DE PROCESAR LAS DEVOLUCIONES." + vbNewLine + "Error: {0}", ex.Message))
        End Try
    End Sub
    Private Sub VerifyTipoDeModelo()

    End Sub

#End Region

End Class
