Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab

''' <summary>
''' The interface installation's pages and editors that its code parts read and bind (interface type, import and
''' feedback processes, collaborative mode, folders, default accounts, mail server and certificate) and its save
''' button, which its designers don't create; its buttons, editors and option list joined to their handlers.
''' </summary>
Partial Class xFEC640110

    Friend WithEvents PrincipalNavigationPage As XtraTabPage
    Friend WithEvents tabFeedBack As XtraTabPage
    Friend WithEvents InterfaseTypeImageComboBoxEdit As ComboBoxEdit
    Friend WithEvents ImportProcessImageComboBoxEdit As ComboBoxEdit
    Friend WithEvents FeedBackImageComboBoxEdit As ComboBoxEdit
    Friend WithEvents EncodingImageComboBoxEdit As ComboBoxEdit
    Friend WithEvents RFCTextEdit As TextEdit
    Friend WithEvents CuentaTextEdit As TextEdit
    Friend WithEvents DirectorioRemotoTextEdit As TextEdit
    Friend WithEvents PropietarioTextEdit As TextEdit
    Friend WithEvents ServidorDireccionIPTextEdit As TextEdit
    Friend WithEvents ZipNombreTextEdit As TextEdit
    Friend WithEvents CarpetaPersonalTextEdit As TextEdit
    Friend WithEvents CredencialesColaborativoCheckEdit As CheckEdit
    Friend WithEvents ModoColaborativoCheckEdit As CheckEdit
    Friend WithEvents ColaborativoActivoCheckEdit As CheckEdit
    Friend WithEvents CarpetaPersonalCheckEdit As CheckEdit
    Friend WithEvents ArchivoPaqueteCheckEdit As CheckEdit
    Friend WithEvents ZipCheckEdit As CheckEdit
    Friend WithEvents TimbreImportCheckEdit As CheckEdit
    Friend WithEvents CancelacionImportCheckEdit As CheckEdit
    Friend WithEvents ClaseCheckEdit As CheckEdit
    Friend WithEvents ImportacionAseguradoCheckEdit As CheckEdit
    Friend WithEvents ArchivoOrigenDirectorioButtonEdit As ButtonEdit
    Friend WithEvents ArchivoDestinoButtonEdit As ButtonEdit
    Friend WithEvents Serie As TextEdit
    Friend WithEvents CertificadoNombre As TextEdit
    Friend WithEvents MailServerUser As TextEdit
    Friend WithEvents MailServerPassword As TextEdit
    Friend WithEvents DefaultClienteCuenta As TextEdit
    Friend WithEvents DefaultClienteCF As TextEdit
    Friend WithEvents DefaultProveedorCuenta As TextEdit
    Friend WithEvents DefaultProveedorCF As TextEdit
    Friend WithEvents DefaultProveedorNCCuenta As TextEdit
    Friend WithEvents DefaultSobranteCuenta As TextEdit
    Friend WithEvents DefaultSobranteCF As TextEdit
    Friend WithEvents DefaultFolioNO As TextEdit
    Friend WithEvents Extractar1 As TextEdit
    Friend WithEvents Extractar2 As TextEdit
    Friend WithEvents Extractar3 As TextEdit
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem

    Private Sub InitializeInterfacePages()
        Me.InterfaseTypeImageComboBoxEdit = New ComboBoxEdit
        Me.ImportProcessImageComboBoxEdit = New ComboBoxEdit
        Me.FeedBackImageComboBoxEdit = New ComboBoxEdit
        Me.EncodingImageComboBoxEdit = New ComboBoxEdit
        Me.RFCTextEdit = New TextEdit : Me.CuentaTextEdit = New TextEdit : Me.DirectorioRemotoTextEdit = New TextEdit
        Me.PropietarioTextEdit = New TextEdit : Me.ServidorDireccionIPTextEdit = New TextEdit : Me.ZipNombreTextEdit = New TextEdit
        Me.CarpetaPersonalTextEdit = New TextEdit
        Me.CredencialesColaborativoCheckEdit = New CheckEdit : Me.ModoColaborativoCheckEdit = New CheckEdit : Me.ColaborativoActivoCheckEdit = New CheckEdit
        Me.CarpetaPersonalCheckEdit = New CheckEdit : Me.ArchivoPaqueteCheckEdit = New CheckEdit : Me.ZipCheckEdit = New CheckEdit
        Me.TimbreImportCheckEdit = New CheckEdit : Me.CancelacionImportCheckEdit = New CheckEdit : Me.ClaseCheckEdit = New CheckEdit
        Me.ImportacionAseguradoCheckEdit = New CheckEdit : Me.ArchiveImportCheckEdit = New CheckEdit : Me.DatabaseImportCheckEdit = New CheckEdit
        Me.FeedBackCheckEdit = New CheckEdit
        Me.ArchivoOrigenDirectorioButtonEdit = New ButtonEdit : Me.ArchivoDestinoButtonEdit = New ButtonEdit
        Me.cmdCrearTablas = New Button With {.Text = "Crear tablas", .AutoSize = True}

        Me.PrincipalNavigationPage = New XtraTabPage With {.Name = "PrincipalNavigationPage", .Text = "Interfaz"}
        Me.PrincipalNavigationPage.Controls.Add(EditorsTable(New Dictionary(Of String, Control) From {
            {"Tipo de interfaz", Me.InterfaseTypeImageComboBoxEdit}, {"Proceso de importación", Me.ImportProcessImageComboBoxEdit},
            {"Proceso de respuesta", Me.FeedBackImageComboBoxEdit}, {"Codificación", Me.EncodingImageComboBoxEdit},
            {"RFC", Me.RFCTextEdit}, {"Cuenta", Me.CuentaTextEdit}, {"Dirección IP del servidor", Me.ServidorDireccionIPTextEdit},
            {"Directorio remoto", Me.DirectorioRemotoTextEdit}, {"Modo colaborativo", Me.ModoColaborativoCheckEdit},
            {"Colaborativo activo", Me.ColaborativoActivoCheckEdit}, {"Credenciales del colaborativo", Me.CredencialesColaborativoCheckEdit},
            {"Propietario", Me.PropietarioTextEdit}, {"Carpeta personal", Me.CarpetaPersonalCheckEdit}, {"Ruta de la carpeta personal", Me.CarpetaPersonalTextEdit},
            {"Archivo en paquete", Me.ArchivoPaqueteCheckEdit}, {"Comprimir (zip)", Me.ZipCheckEdit}, {"Nombre del zip", Me.ZipNombreTextEdit},
            {"Directorio de origen", Me.ArchivoOrigenDirectorioButtonEdit}, {"Directorio de destino", Me.ArchivoDestinoButtonEdit},
            {"Importar de archivos", Me.ArchiveImportCheckEdit}, {"Importar de base de datos", Me.DatabaseImportCheckEdit},
            {"Importar timbres", Me.TimbreImportCheckEdit}, {"Importar cancelaciones", Me.CancelacionImportCheckEdit},
            {"Importar por clase", Me.ClaseCheckEdit}, {"Importación asegurada", Me.ImportacionAseguradoCheckEdit}, {"Respuesta", Me.FeedBackCheckEdit}}))

        Me.Serie = New TextEdit : Me.CertificadoNombre = New TextEdit : Me.MailServerUser = New TextEdit
        Me.MailServerPassword = New TextEdit : Me.MailServerPassword.Properties.PasswordChar = "*"c
        Me.DefaultClienteCuenta = New TextEdit : Me.DefaultClienteCF = New TextEdit : Me.DefaultProveedorCuenta = New TextEdit
        Me.DefaultProveedorCF = New TextEdit : Me.DefaultProveedorNCCuenta = New TextEdit : Me.DefaultSobranteCuenta = New TextEdit
        Me.DefaultSobranteCF = New TextEdit : Me.DefaultFolioNO = New TextEdit
        Me.Extractar1 = New TextEdit : Me.Extractar2 = New TextEdit : Me.Extractar3 = New TextEdit
        Me.tabFeedBack = New XtraTabPage With {.Name = "tabFeedBack", .Text = "Valores predeterminados"}
        Dim Options As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Options.Controls.Add(Me.cmdCrearTablas)
        For Each Opcion As KeyValuePair(Of String, Action) In New Dictionary(Of String, Action) From {
                {"Conexión CF", AddressOf VerifyDatabaseCF}, {"Conexión CP", AddressOf VerificationCP}, {"Domicilios", AddressOf VerifyDomicilios},
                {"Parámetros", AddressOf VerifyParameters}, {"Devoluciones", AddressOf VerifyDevoluciones}, {"Administradores", AddressOf VerifyAdministradoresSectaurio},
                {"IVA de importación", AddressOf IvaImportacion_Click}, {"Cuentas de facturas", AddressOf CuentasFacturas_Click}}
            Dim Accion As Action = Opcion.Value
            Dim Boton As New SimpleButton With {.Text = Opcion.Key, .AutoSize = True}
            AddHandler Boton.Click, Sub() Accion()
            Options.Controls.Add(Boton)
        Next
        Me.tabFeedBack.Controls.Add(EditorsTable(New Dictionary(Of String, Control) From {
            {"Serie", Me.Serie}, {"Certificado", Me.CertificadoNombre}, {"Usuario del servidor de correo", Me.MailServerUser},
            {"Clave del servidor de correo", Me.MailServerPassword}, {"Cuenta de clientes", Me.DefaultClienteCuenta}, {"Cuenta CF de clientes", Me.DefaultClienteCF},
            {"Cuenta de proveedores", Me.DefaultProveedorCuenta}, {"Cuenta CF de proveedores", Me.DefaultProveedorCF},
            {"Cuenta de notas de crédito de proveedores", Me.DefaultProveedorNCCuenta}, {"Cuenta de sobrantes", Me.DefaultSobranteCuenta},
            {"Cuenta CF de sobrantes", Me.DefaultSobranteCF}, {"Folio", Me.DefaultFolioNO},
            {"Extracto 1", Me.Extractar1}, {"Extracto 2", Me.Extractar2}, {"Extracto 3", Me.Extractar3}}))
        Me.tabFeedBack.Controls.Add(Options)
        Me.XtraTabControl1.TabPages.AddRange(New XtraTabPage() {Me.PrincipalNavigationPage, Me.tabFeedBack})

        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Guardar", .Name = "SaveBarButtonItem"}
        Me.RibbonControl.Items.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup2LoteEjecucion.ItemLinks.Add(Me.SaveBarButtonItem)

        AddHandler Me.SaveBarButtonItem.ItemClick, AddressOf SaveBarButtonItem_ItemClick
        AddHandler Me.SimpleButton2.Click, AddressOf TestDatabaseConnection
        AddHandler Me.SimpleButton1.Click, AddressOf CrearBaseDeDatosToolStripButton_Click
        AddHandler Me.cmdCrearTablas.Click, AddressOf CTRL_SQLDatabaseConnectionXtraUserControl1_EnableChange
        AddHandler Me.ImportProcessImageComboBoxEdit.SelectedIndexChanged, AddressOf ImportProcessImageComboBoxEdit_SelectedIndexChanged
        AddHandler Me.FeedBackImageComboBoxEdit.SelectedIndexChanged, AddressOf FeedBackImageComboBoxEdit_SelectedIndexChanged
        AddHandler Me.ArchivoOrigenDirectorioButtonEdit.ButtonClick, AddressOf ArchivoOrigenDirectorioButtonEdit_ButtonPressed
        AddHandler Me.ArchivoDestinoButtonEdit.ButtonClick, AddressOf ArchivoOrigenDirectorioButtonEdit_ButtonPressed
        AddHandler Me.CredencialesColaborativoCheckEdit.CheckedChanged, AddressOf CredencialesColaborativoCheckEdit_CheckStateChanged
        AddHandler Me.ModoColaborativoCheckEdit.Click, AddressOf CheckBox_Click
        AddHandler Me.ArchivoPaqueteCheckEdit.Click, AddressOf ClaseCheckEdit_Click
    End Sub

    ''' <summary>A page's editors under their captions, two columns.</summary>
    Private Shared Function EditorsTable(ByVal Editors As Dictionary(Of String, Control)) As TableLayoutPanel
        Dim Table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .ColumnCount = 4}
        For Each Editor As KeyValuePair(Of String, Control) In Editors
            Editor.Value.Width = 220
            Table.Controls.Add(New Label With {.Text = Editor.Key, .AutoSize = True, .Anchor = AnchorStyles.Left})
            Table.Controls.Add(Editor.Value)
        Next
        Return Table
    End Function

End Class
