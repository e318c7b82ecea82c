' Sets up a settings form for an invoicing interface: a configuration object and a database
' connection record are loaded, bound to the editors and written back when the user saves. The
' Activated handler runs once, and the other handlers rely on the Configuracion and
' DatabaseConnectionInfo fields it fills in. Each handler uses the same bEnableEvents guard, so
' one handler's changes to controls do not run another handler's logic. Saving reads the editors
' back, validates the data and may also save the connection, depending on the interface type. A
' separate handler checks the connection, creates the database if needed and then creates the
' interface tables.
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore.EntityObjects.eFacturasInfrastructure
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore.BusinessLayer.eFacturasInfrastructure
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Controls
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports System.Text
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfase
Imports LORVAVEX.PROCNASA.DataAccess

Partial Public Class xFEC640110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Plain Private field, not WithEvents, so no Handles clause can attach to it.
    ''' </summary>
    Private InterfaseTypeCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ArchiveImportCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents DatabaseImportCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ArchiveImportLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DatabaseImportLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FeedBackCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents FeedBackLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmdCrearTablas As System.Windows.Forms.Button
    Friend WithEvents NuevoLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Configuration shared by load and save: filled in on first activation and bound to the
    ''' editors, then passed to CLS_ConfiguracionBAL.Save.
    ''' </summary>
    Private Configuracion As CLS_ConfiguracionInfo
    ''' <summary>
    ''' Connection record handed to the SQL connection user control. Its
    ''' ProgramName/ProgramSectionName keys tie it to this program's section.
    ''' </summary>
    Private DatabaseConnectionInfo As CLS_DatabaseConnectionInfo
    ''' <summary>
    ''' Backing store for the Serializer property. Nothing else in this class reads it.
    ''' </summary>
    Private SerializerObject As Object

#Region "  Properties  "

    Public Property Serializer() As Object
        Get
            Serializer = SerializerObject
        End Get
        Set(ByVal Value As Object)
            SerializerObject = Value
        End Set
    End Property

#End Region

#Region "   Load Events   "

    ''' <summary>
    ''' Activated fires every time the form regains focus. The bStart check limits loading and
    ''' binding to the first activation, so bindings and combo items are not added twice.
    ''' </summary>
    Private Sub xFEC640110_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim TypeArray As String()
        Dim InterfaseTypeItem As String
        Dim ProcesoImportacionArray As String()
        Dim ProcesoImportacionItem As String

        If (Me.bStart) Then
            Me.bStart = False

            If (Me.bEnableEvents) Then
                Me.bEnableEvents = False

                ' The Finally block turns bEnableEvents back on and restores the cursor even when
                ' loading throws, so the form does not stay locked after an error.
                Me.Cursor = Cursors.WaitCursor
                Me.FormNameBarStaticItem.Caption = Me.Name

                Try
                    Me.XtraTabControl1.SelectedTabPage = Me.PrincipalNavigationPage

                    'Carga los datos
                    Dim objBL As New CLS_ConfiguracionBAL
                    Configuracion = objBL.LoadConfiguracionInterfase()

                    ' A missing saved configuration is replaced with a new, empty one, so the
                    ' bindings and the SelectedIndex assignments below always have an object to
                    ' work on.
                    If (Configuracion Is Nothing) Then
                        Configuracion = New CLS_ConfiguracionInfo
                    End If

                    ' Per the Windows Forms Binding signature, each call takes the control
                    ' property name, the Configuracion object, and the member of Configuracion
                    ' that the editor edits.
                    Me.RFCTextEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217809))
                    Me.CuentaTextEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138217854))
                    Me.CredencialesColaborativoCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138217838))
                    Me.DirectorioRemotoTextEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239922))
                    Me.PropietarioTextEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217611))
                    Me.ModoColaborativoCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138217657))
                    Me.ColaborativoActivoCheckEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217685))
                    Me.CarpetaPersonalCheckEdit.DataBindings.Add(Global.p.a(-2138149551), Configuracion, Global.p.a(-2138217723))
                    Me.ServidorDireccionIPTextEdit.DataBindings.Add(Global.p.a(-2138149551), Configuracion, Global.p.a(-2138239956))
                    Me.ArchivoPaqueteCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138217503))
                    Me.ZipCheckEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217536))
                    Me.ZipNombreTextEdit.DataBindings.Add(Global.p.a(-2138149551), Configuracion, Global.p.a(-2138217511))
                    Me.CarpetaPersonalTextEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217549))
                    Me.ArchivoOrigenDirectorioButtonEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217594))
                    Me.ArchivoDestinoButtonEdit.DataBindings.Add(Global.p.a(-2138081851), Configuracion, Global.p.a(-2138217572))
                    Me.TimbreImportCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138235792))
                    Me.CancelacionImportCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239942))
                    Me.ClaseCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239981))
                    Me.DatabaseImportCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239763))
                    Me.ImportacionAseguradoCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239793))
                    Me.FeedBackCheckEdit.DataBindings.Add(Global.p.a(-2138149585), Configuracion, Global.p.a(-2138239828))

                    ' These editors start disabled whatever the bound values are. The
                    ' CheckStateChanged/Click handlers below re-enable them from the state of the
                    ' controlling check box.
                    Me.PropietarioTextEdit.Enabled = False
                    Me.ColaborativoActivoCheckEdit.Enabled = False
                    Me.CarpetaPersonalCheckEdit.Enabled = False
                    Me.ZipCheckEdit.Enabled = False
                    Me.ZipNombreTextEdit.Enabled = False

                    ' Enum.GetNames returns names sorted by value. The items therefore line up
                    ' with the enum values only if those values run 0, 1, 2… without gaps.
                    TypeArray = System.Enum.GetNames(GetType(CLS_ConfiguracionInfo.eInterfaseType))
                    For Each InterfaseTypeItem In TypeArray
                        Me.InterfaseTypeImageComboBoxEdit.Properties.Items.Add(InterfaseTypeItem)
                    Next

                    ProcesoImportacionArray = System.Enum.GetNames(GetType(CLS_ConfiguracionInfo.eImportProcess))
                    For Each ProcesoImportacionItem In ProcesoImportacionArray
                        Me.ImportProcessImageComboBoxEdit.Properties.Items.Add(ProcesoImportacionItem)
                    Next

                    Dim TipoRespuestaArray As String()
                    Dim TipoRespuestaItem As String
                    TipoRespuestaArray = System.Enum.GetNames(GetType(CLS_ConfiguracionInfo.eFeedBackProcess))
                    For Each TipoRespuestaItem In TipoRespuestaArray
                        Me.FeedBackImageComboBoxEdit.Properties.Items.Add(TipoRespuestaItem)
                    Next

                    Dim ComodinArray As String()
                    Dim ComodinItem As String
                    ComodinArray = System.Enum.GetNames(GetType(CLS_ConfiguracionInfo.eEncodingType))
                    For Each ComodinItem In ComodinArray
                        Me.EncodingImageComboBoxEdit.Properties.Items.Add(ComodinItem)
                    Next

                    ' Each enum value is used directly as the list index. For example, an
                    ' InterfaseType of 2 selects the third name. bEnableEvents is still False
                    ' here, so any SelectedIndexChanged handler that checks it returns without
                    ' applying a layout.
                    Me.InterfaseTypeImageComboBoxEdit.SelectedIndex = Configuracion.InterfaseType
                    Me.ImportProcessImageComboBoxEdit.SelectedIndex = Configuracion.ImportProcess
                    Me.FeedBackImageComboBoxEdit.SelectedIndex = Configuracion.FeedBackProcess
                    Me.EncodingImageComboBoxEdit.SelectedIndex = Configuracion.Encoding

                    ' Cargamos la ultima conexión relacionada al catalogo de empresa
                    Dim objDBConnection As New CLS_DatabaseConnection
                    ' Looks up the saved connection under a program name and a section name.
                    DatabaseConnectionInfo = objDBConnection.GetEntityObject(Global.p.a(-2138171988), Global.p.a(-2138172029))

                    ' If no connection is stored, a new record is tagged with the same two keys
                    ' used in the lookup, so a later save from the user control can be found again
                    ' by this lookup.
                    If (DatabaseConnectionInfo Is Nothing) Then
                        DatabaseConnectionInfo = New CLS_DatabaseConnectionInfo

                        DatabaseConnectionInfo.ProgramName = Global.p.a(-2138171988)
                        DatabaseConnectionInfo.ProgramSectionName = Global.p.a(-2138172029)
                    End If
                    Me.CTRLSQLDatabaseConnectionXtraUserControl.ConnectionInfo = DatabaseConnectionInfo

                Catch ex As Exception
                    MessageBox.Show(String.Format(Global.p.a(-2138235834), ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

#End Region

#Region "   Save   "

    ''' <summary>
    ''' Save sequence: copy the editor values into Configuracion, validate, save the connection if
    ''' the type needs one, save the configuration, then close with OK. If validation fails, the
    ''' form stays open and nothing is written.
    ''' </summary>
    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                ' Must run before ValidateData so that validation and the save see the latest
                ' editor values.
                Me._UpdateConfigurationObject()

                If (Me.ValidateData()) Then
                    ' Only the DireccionIP, Mixta and CarpetaPersonal interface types save the
                    ' database connection. With any other type, only the configuration is
                    ' persisted.
                    If (Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.DireccionIP) OrElse (Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.Mixta) OrElse (Configuracion.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.CarpetaPersonal) Then
                        Me.CTRLSQLDatabaseConnectionXtraUserControl.Save()
                    End If

                    Dim objBL As New CLS_ConfiguracionBAL
                    objBL.Save(Configuracion)

                    MessageBox.Show(Global.p.a(-2138142205), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' DialogResult.OK and Close are reached only after both saves succeed. An
                    ' exception skips them and leaves the form open with the error shown.
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138149442), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reports whether the connection user control's ValidateDatabaseConnection returns True.
    ''' Success gets an information box with a caption, failure a plain box.
    ''' </summary>
    Private Sub TestDatabaseConnection(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                If (CTRLSQLDatabaseConnectionXtraUserControl.ValidateDatabaseConnection) Then
                    MessageBox.Show(Global.p.a(-2138235866), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Global.p.a(-2138235889))
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138235686), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prepares the database for the interface: check the server and database, create the database
    ''' if the check throws, then create the tables, asking first when a table already exists. If
    ''' the control's DataIsValid is False, nothing happens.
    ''' </summary>
    Private Sub CTRL_SQLDatabaseConnectionXtraUserControl1_EnableChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try
                With Me.CTRLSQLDatabaseConnectionXtraUserControl
                    If (.DataIsValid) Then
                        Try
                            'Verificamos los datos básicos de la conexión
                            SqlHelper.VerifyDatabaseConnection(.ServerTextEdit.Text, .UserNameTextEdit.Text, .PasswordTextEdit.Text, .DatabaseTextEdit.Text)
                        Catch ex As Exception
                            ' Reaching here means VerifyDatabaseConnection threw, and that failure
                            ' is treated as "database must be created". If _CreateDatabase returns
                            ' False, the handler exits, and Exit Sub inside the Try still runs the
                            ' outer Finally, which resets bEnableEvents and the cursor.
                            If _CreateDatabase(.ServerTextEdit.Text, .UserNameTextEdit.Text, .PasswordTextEdit.Text, .DatabaseTextEdit.Text) = False Then
                                Exit Sub
                            End If
                        End Try

                        Try
                            'Solo obtenemos el objeto
                            Dim disconn = New CLS_DatabaseConnection
                            ' The connection string comes from the control's ConnectionInfo, not
                            ' from the text boxes read above. The two give the same target only if
                            ' ConnectionInfo reflects what was typed.
                            Dim connString = disconn.GetConnectionString(.ConnectionInfo)
                            ' If the checked table already exists, the user must confirm before
                            ' the tables are created again. Answering No leaves the database
                            ' untouched.
                            If CLS_SQL.TableExists(Global.p.a(-2138235768), connString) Then
                                If MessageBox.Show(Global.p.a(-2138235552), Global.p.a(-2138056173), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                    Exit Sub
                                End If
                            End If
                            CLS_InterfaseGenericSQLBAL.CreateDatabaseTables(connString)

                            MessageBox.Show(Global.p.a(-2138235643), Global.p.a(-2138056486), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Catch ex As Exception
                            ' Errors from building the connection string or creating the tables
                            ' are shown here and not passed to the outer handler. The outer Catch
                            ' only sees errors outside this inner block.
                            MessageBox.Show(String.Format(Global.p.a(-2138235409), ex.Message))
                        End Try
                    End If
                End With
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138235495), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region

#Region "   Field Events   "

    ''' <summary>
    ''' Only indexes 1, 5, 6, 7, 8, 13 and 19 apply a layout. Any other index leaves the layout from
    ''' the previous selection in place. Because the Activated handler fills the list from
    ''' eImportProcess, these indexes match that enum's values.
    ''' </summary>
    Private Sub ImportProcessImageComboBoxEdit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Select Case Me.ImportProcessImageComboBoxEdit.SelectedIndex
                    Case 1
                        Me.SetImportProcessLayout1()
                    Case 5
                        Me.SetImportProcessLayout5()
                    Case 6
                        Me.SetImportProcessLayout6()
                    Case 7
                        Me.SetImportProcessLayout7()
                    Case 8
                        Me.SetImportProcessLayout8()
                    Case 13
                        Me.SetImportProcessLayout13()
                    Case 19
                        Me.SetImportProcessLayout19()
                End Select
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138235323), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Puts the chosen path into whichever ButtonEdit raised the event. If the sender is not a
    ''' ButtonEdit, TryCast returns Nothing, and the resulting exception is caught and shown.
    ''' </summary>
    Private Sub ArchivoOrigenDirectorioButtonEdit_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                TryCast(sender, DevExpress.XtraEditors.ButtonEdit).Text = CLS_Directory.SelectPath
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138235340), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only indexes 2 and 5 change the layout. Other feedback options keep whatever layout was last
    ''' applied.
    ''' </summary>
    Private Sub FeedBackImageComboBoxEdit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Select Case Me.FeedBackImageComboBoxEdit.SelectedIndex
                    Case 2
                        Me.SetFeedBackLayout2()
                    Case 5
                        Me.SetFeedBackLayout5()
                End Select
            Catch ex As Exception
                MessageBox.Show(String.Format(Global.p.a(-2138236293), ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' PropietarioTextEdit is editable only while the credentials box is checked. An unchecked or
    ''' indeterminate state disables it, which matches the state set on load.
    ''' </summary>
    Private Sub CredencialesColaborativoCheckEdit_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.CredencialesColaborativoCheckEdit.CheckState = CheckState.Checked) Then
            Me.PropietarioTextEdit.Enabled = True
        Else
            Me.PropietarioTextEdit.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Enables the two collaborative-mode options only when ModoColaborativoCheckEdit is checked,
    ''' whichever control raised the click.
    ''' </summary>
    Private Sub CheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.ModoColaborativoCheckEdit.CheckState = CheckState.Checked) Then
            Me.ColaborativoActivoCheckEdit.Enabled = True
            Me.CarpetaPersonalCheckEdit.Enabled = True

        Else
            Me.ColaborativoActivoCheckEdit.Enabled = False
            Me.CarpetaPersonalCheckEdit.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Reads ArchivoPaqueteCheckEdit, not ClaseCheckEdit, to decide whether the zip options can be
    ''' edited. A checked package box enables both the zip check box and the zip name; otherwise
    ''' both stay disabled.
    ''' </summary>
    Private Sub ClaseCheckEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.ArchivoPaqueteCheckEdit.CheckState = CheckState.Checked) Then
            Me.ZipCheckEdit.Enabled = True
            Me.ZipNombreTextEdit.Enabled = True
        Else
            Me.ZipCheckEdit.Enabled = False
            Me.ZipNombreTextEdit.Enabled = False
        End If

    End Sub

#End Region

End Class
