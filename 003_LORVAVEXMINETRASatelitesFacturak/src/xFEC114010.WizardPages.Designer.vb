Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Partial Class xFEC114010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim liceSvc As New CLS_LicenseServiceProxy
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC114010))
        Me.WizardControl1 = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.WizardPage1 = New DevExpress.XtraWizard.WizardPage()
        Me.GroupControl8 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_ContractCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_ClientName = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.txtDatabaseName = New DevExpress.XtraEditors.TextEdit()
        Me.txtDataBaseServer = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.lbl_ID = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_ID_Per = New DevExpress.XtraEditors.LabelControl()
        Me.txt_ID_Per = New DevExpress.XtraEditors.TextEdit()
        Me.txt_ID = New DevExpress.XtraEditors.TextEdit()
        Me.CompletionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.WizardPage2 = New DevExpress.XtraWizard.WizardPage()
        Me.ValidateSatelliteSerialKeyXtraUserControl1 = New LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.ValidateSatelliteSerialKeyXtraUserControl()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.WizardPage4 = New DevExpress.XtraWizard.WizardPage()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.ProgressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.Que_CO_RDGR_CUB_VTA_FEC = New DevExpress.XtraGrid.GridControl()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.btnSerieLote2 = New DevExpress.XtraEditors.SimpleButton()
        Me.lbl_SerieLote2 = New System.Windows.Forms.Label()
        Me.txtSerieLote2 = New DevExpress.XtraEditors.ButtonEdit()
        Me.WizardPage5 = New DevExpress.XtraWizard.WizardPage()
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl()
        Me.ProgressPanel2 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnSerieLote1 = New DevExpress.XtraEditors.SimpleButton()
        Me.lbl_SerieLote1 = New System.Windows.Forms.Label()
        Me.txtSerieLote1 = New DevExpress.XtraEditors.ButtonEdit()
        Me.WizardPage6 = New DevExpress.XtraWizard.WizardPage()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.ProgressPanel3 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.Que_CO_PBG_CUB_MES = New System.Windows.Forms.Label()
        Me.CachedRpt_Fctrk_Retencion1 = New CachedRpt_Fctrk_Retencion()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl1.SuspendLayout()
        Me.WizardPage1.SuspendLayout()
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl8.SuspendLayout()
        CType(Me.txt_ContractCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatabaseName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataBaseServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.txt_ID_Per.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompletionWizardPage1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage2.SuspendLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage4.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.Que_CO_RDGR_CUB_VTA_FEC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.txtSerieLote2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage5.SuspendLayout()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl6.SuspendLayout()
        CType(Me.Que_CO_AVANZA_RET_CLI_PEND_ACT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.txtSerieLote1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage6.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(786, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.WizardControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(786, 499)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Check16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Download16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Calculator16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Properties16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Success16.png")
        '
        'WizardControl1
        '
        Me.WizardControl1.Controls.Add(Me.WelcomeWizardPage1)
        Me.WizardControl1.Controls.Add(Me.WizardPage1)
        Me.WizardControl1.Controls.Add(Me.CompletionWizardPage1)
        Me.WizardControl1.Controls.Add(Me.WizardPage2)
        Me.WizardControl1.Controls.Add(Me.WizardPage4)
        Me.WizardControl1.Controls.Add(Me.WizardPage5)
        Me.WizardControl1.Controls.Add(Me.WizardPage6)
        Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl1.FinishText = "Finish"
        Me.WizardControl1.HelpText = "Help"
        Me.WizardControl1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.WizardPage1, Me.WizardPage2, Me.WizardPage4, Me.WizardPage5, Me.WizardPage6, Me.CompletionWizardPage1})
        Me.WizardControl1.PreviousText = "Back"
        Me.WizardControl1.Size = New System.Drawing.Size(786, 499)
        Me.WizardControl1.Text = String.Format("Asistente para RETENCIONES de ""{0}"".", SystemTitle)
        '
        'WelcomeWizardPage1
        '
        Me.WelcomeWizardPage1.IntroductionText = String.Concat(String.Format("Asistente de consulta de contratos de ""{0}"". ", SystemTitle), "Pulse el boton <siguiente> para iniciar el proceso de consulta de los contratos importados.")
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        Me.WelcomeWizardPage1.ProceedText = "Siguiente"
        Me.WelcomeWizardPage1.Size = New System.Drawing.Size(569, 366)
        Me.WelcomeWizardPage1.Text = String.Format("Verificación de contratos de ""{0}"".", SystemTitle)
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.GroupControl8)
        Me.WizardPage1.Controls.Add(Me.GroupControl2)
        Me.WizardPage1.Controls.Add(Me.GroupControl5)
        Me.WizardPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.WizardPage1.DescriptionText = "Seleccione el contrato de ""Sistema Facturak"" para obtener el número de serie de " &
    "la sesión de trabajo."
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Size = New System.Drawing.Size(754, 354)
        Me.WizardPage1.Text = String.Format("Selección de base de datos de contratos de ""{0}"".", SystemTitle)
        '
        'GroupControl8
        '
        Me.GroupControl8.Controls.Add(Me.LabelControl1)
        Me.GroupControl8.Controls.Add(Me.txt_ContractCode)
        Me.GroupControl8.Controls.Add(Me.LabelControl2)
        Me.GroupControl8.Controls.Add(Me.txt_ClientName)
        Me.GroupControl8.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl8.Location = New System.Drawing.Point(0, 220)
        Me.GroupControl8.Name = "GroupControl8"
        Me.GroupControl8.Size = New System.Drawing.Size(754, 88)
        Me.GroupControl8.TabIndex = 5
        Me.GroupControl8.Text = "Contrato seleccionado :"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelControl1.Location = New System.Drawing.Point(87, 53)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl1.TabIndex = 12
        Me.LabelControl1.Text = "Contrato :"
        '
        'txt_ContractCode
        '
        Me.txt_ContractCode.Enabled = False
        Me.txt_ContractCode.Location = New System.Drawing.Point(149, 50)
        Me.txt_ContractCode.MenuManager = Me.RibbonControl
        Me.txt_ContractCode.Name = "txt_ContractCode"
        Me.txt_ContractCode.Size = New System.Drawing.Size(304, 20)
        Me.txt_ContractCode.TabIndex = 11
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelControl2.Location = New System.Drawing.Point(93, 27)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "Cliente : "
        '
        'txt_ClientName
        '
        Me.txt_ClientName.Enabled = False
        Me.txt_ClientName.Location = New System.Drawing.Point(149, 24)
        Me.txt_ClientName.MenuManager = Me.RibbonControl
        Me.txt_ClientName.Name = "txt_ClientName"
        Me.txt_ClientName.Size = New System.Drawing.Size(304, 20)
        Me.txt_ClientName.TabIndex = 5
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.LabelControl5)
        Me.GroupControl2.Controls.Add(Me.LabelControl6)
        Me.GroupControl2.Controls.Add(Me.LabelControl7)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.txtPassword)
        Me.GroupControl2.Controls.Add(Me.txtUser)
        Me.GroupControl2.Controls.Add(Me.txtDatabaseName)
        Me.GroupControl2.Controls.Add(Me.txtDataBaseServer)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl2.Location = New System.Drawing.Point(0, 81)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(754, 139)
        Me.GroupControl2.TabIndex = 4
        Me.GroupControl2.Text = "Base de datos (origen/destino) de contratos (explícitos en la conexión):"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelControl5.Location = New System.Drawing.Point(31, 27)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(112, 13)
        Me.LabelControl5.TabIndex = 10
        Me.LabelControl5.Text = "Servidor/Instancia :"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl6.Location = New System.Drawing.Point(97, 53)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl6.TabIndex = 7
        Me.LabelControl6.Text = "Base de datos :"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelControl7.Location = New System.Drawing.Point(97, 79)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl7.TabIndex = 8
        Me.LabelControl7.Text = "Usuario : "
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.LabelControl8.Location = New System.Drawing.Point(76, 105)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl8.TabIndex = 9
        Me.LabelControl8.Text = "Contraseña :"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(149, 102)
        Me.txtPassword.MenuManager = Me.RibbonControl
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(304, 20)
        Me.txtPassword.TabIndex = 5
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(149, 76)
        Me.txtUser.MenuManager = Me.RibbonControl
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(304, 20)
        Me.txtUser.TabIndex = 4
        '
        'txtDatabaseName
        '
        Me.txtDatabaseName.Location = New System.Drawing.Point(149, 50)
        Me.txtDatabaseName.MenuManager = Me.RibbonControl
        Me.txtDatabaseName.Name = "txtDatabaseName"
        Me.txtDatabaseName.Size = New System.Drawing.Size(304, 20)
        Me.txtDatabaseName.TabIndex = 3
        '
        'txtDataBaseServer
        '
        Me.txtDataBaseServer.Location = New System.Drawing.Point(149, 24)
        Me.txtDataBaseServer.MenuManager = Me.RibbonControl
        Me.txtDataBaseServer.Name = "txtDataBaseServer"
        Me.txtDataBaseServer.Size = New System.Drawing.Size(304, 20)
        Me.txtDataBaseServer.TabIndex = 2
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.lbl_ID)
        Me.GroupControl5.Controls.Add(Me.lbl_ID_Per)
        Me.GroupControl5.Controls.Add(Me.txt_ID_Per)
        Me.GroupControl5.Controls.Add(Me.txt_ID)
        Me.GroupControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl5.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Size = New System.Drawing.Size(754, 81)
        Me.GroupControl5.TabIndex = 3
        Me.GroupControl5.Text = "Datos de la Base de Datos LOGICA (Base de datos actual del sistema) : "
        '
        'lbl_ID
        '
        Me.lbl_ID.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.lbl_ID.Location = New System.Drawing.Point(93, 53)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(50, 13)
        Me.lbl_ID.TabIndex = 6
        Me.lbl_ID.Text = "ID_User :"
        '
        'lbl_ID_Per
        '
        Me.lbl_ID_Per.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.lbl_ID_Per.Location = New System.Drawing.Point(110, 27)
        Me.lbl_ID_Per.Name = "lbl_ID_Per"
        Me.lbl_ID_Per.Size = New System.Drawing.Size(33, 13)
        Me.lbl_ID_Per.TabIndex = 5
        Me.lbl_ID_Per.Text = "ID_Per :"
        '
        'txt_ID_Per
        '
        Me.txt_ID_Per.Enabled = False
        Me.txt_ID_Per.Location = New System.Drawing.Point(149, 24)
        Me.txt_ID_Per.MenuManager = Me.RibbonControl
        Me.txt_ID_Per.Name = "txt_ID_Per"
        Me.txt_ID_Per.Size = New System.Drawing.Size(304, 20)
        Me.txt_ID_Per.TabIndex = 0
        '
        'txt_ID
        '
        Me.txt_ID.Enabled = False
        Me.txt_ID.Location = New System.Drawing.Point(149, 50)
        Me.txt_ID.MenuManager = Me.RibbonControl
        Me.txt_ID.Name = "txt_ID"
        Me.txt_ID.Size = New System.Drawing.Size(304, 20)
        Me.txt_ID.TabIndex = 1
        '
        'CompletionWizardPage1
        '
        Me.CompletionWizardPage1.AllowBack = False
        Me.CompletionWizardPage1.AllowCancel = False
        Me.CompletionWizardPage1.Controls.Add(Me.PanelControl4)
        Me.CompletionWizardPage1.FinishText = String.Format("Finish", SystemTitle)
        Me.CompletionWizardPage1.Name = "CompletionWizardPage1"
        Me.CompletionWizardPage1.ProceedText = "Next"
        Me.CompletionWizardPage1.Size = New System.Drawing.Size(569, 366)
        Me.CompletionWizardPage1.Text = "Validación de """")."
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.CheckEdit1)
        Me.PanelControl4.Location = New System.Drawing.Point(33, 43)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(380, 28)
        Me.PanelControl4.TabIndex = 1
        '
        'CheckEdit1
        '
        Me.CheckEdit1.EditValue = True
        Me.CheckEdit1.Location = New System.Drawing.Point(5, 5)
        Me.CheckEdit1.MenuManager = Me.RibbonControl
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = ""
        Me.CheckEdit1.Size = New System.Drawing.Size(326, 19)
        Me.CheckEdit1.TabIndex = 0
        '
        'WizardPage2
        '
        Me.WizardPage2.Controls.Add(Me.ValidateSatelliteSerialKeyXtraUserControl1)
        Me.WizardPage2.Controls.Add(Me.RadioGroup1)
        Me.WizardPage2.DescriptionText = "Seleccione el contrato de ""Sistema Facturak"" para obtener el número de serie de " &
    "la sesión de trabajo."
        Me.WizardPage2.Name = "WizardPage2"
        Me.WizardPage2.Size = New System.Drawing.Size(754, 354)
        Me.WizardPage2.Text = "Introducción de datos del contrato de ""Sistema Facturak""."
        '
        'ValidateSatelliteSerialKeyXtraUserControl1
        '
        Me.ValidateSatelliteSerialKeyXtraUserControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidateSatelliteSerialKeyXtraUserControl1.Enabled = False
        Me.ValidateSatelliteSerialKeyXtraUserControl1.ExpirationDate = New Date(CType(0, Long))
        Me.ValidateSatelliteSerialKeyXtraUserControl1.IsValid = False
        liceSvc.ActiveService = CLS_LicenseServiceProxy.eActiveService.NetTcp
        liceSvc.Proxy = Nothing
        Me.ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy = liceSvc
        Me.ValidateSatelliteSerialKeyXtraUserControl1.Location = New System.Drawing.Point(228, 198)
        Me.ValidateSatelliteSerialKeyXtraUserControl1.Name = "ValidateSatelliteSerialKeyXtraUserControl1"
        Me.ValidateSatelliteSerialKeyXtraUserControl1.ProductUrl = "http://www.softvendor.example/checksumdemo"
        Me.ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = "110903"
        Me.ValidateSatelliteSerialKeyXtraUserControl1.SerialKey = String.Empty
        Me.ValidateSatelliteSerialKeyXtraUserControl1.Size = New System.Drawing.Size(301, 55)
        Me.ValidateSatelliteSerialKeyXtraUserControl1.TabIndex = 28
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioGroup1.Location = New System.Drawing.Point(122, 110)
        Me.RadioGroup1.MenuManager = Me.RibbonControl
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CRDGR_CUB / VTA_FEC"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CO_AVANZA_RET_CLI_PEND_ACT")})
        Me.RadioGroup1.Size = New System.Drawing.Size(507, 67)
        Me.RadioGroup1.TabIndex = 27
        '
        'WizardPage4
        '
        Me.WizardPage4.Controls.Add(Me.GroupControl3)
        Me.WizardPage4.DescriptionText = "Seleccione el contrato de ""Sistema Facturak"" para obtener el número de serie de " &
    "la sesión de trabajo."
        Me.WizardPage4.Name = "WizardPage4"
        Me.WizardPage4.Size = New System.Drawing.Size(754, 354)
        Me.WizardPage4.Text = "Introducción de datos del contrato de ""Sistema Facturak""."
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.ProgressPanel1)
        Me.GroupControl3.Controls.Add(Me.Que_CO_RDGR_CUB_VTA_FEC)
        Me.GroupControl3.Controls.Add(Me.PanelControl3)
        Me.GroupControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl3.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(754, 354)
        Me.GroupControl3.TabIndex = 0
        Me.GroupControl3.Text = "Seleccion de Serie de Lote de Venta"
        '
        'ProgressPanel1
        '
        Me.ProgressPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ProgressPanel1.Appearance.Options.UseBackColor = True
        Me.ProgressPanel1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ProgressPanel1.AppearanceCaption.Options.UseFont = True
        Me.ProgressPanel1.AppearanceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ProgressPanel1.AppearanceDescription.Options.UseFont = True
        Me.ProgressPanel1.Caption = ""
        Me.ProgressPanel1.Location = New System.Drawing.Point(262, 178)
        Me.ProgressPanel1.Name = "ProgressPanel1"
        Me.ProgressPanel1.Size = New System.Drawing.Size(246, 66)
        Me.ProgressPanel1.TabIndex = 2
        Me.ProgressPanel1.Text = "ProgressPanel1"
        Me.ProgressPanel1.Visible = False
        '
        'Que_CO_RDGR_CUB_VTA_FEC
        '
        Me.Que_CO_RDGR_CUB_VTA_FEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Que_CO_RDGR_CUB_VTA_FEC.Location = New System.Drawing.Point(2, 51)
        Me.Que_CO_RDGR_CUB_VTA_FEC.MainView = Me.GridView3
        Me.Que_CO_RDGR_CUB_VTA_FEC.MenuManager = Me.RibbonControl
        Me.Que_CO_RDGR_CUB_VTA_FEC.Name = "Que_CO_RDGR_CUB_VTA_FEC"
        Me.Que_CO_RDGR_CUB_VTA_FEC.Size = New System.Drawing.Size(750, 301)
        Me.Que_CO_RDGR_CUB_VTA_FEC.TabIndex = 1
        Me.Que_CO_RDGR_CUB_VTA_FEC.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView3})
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn11, Me.GridColumn12, Me.GridColumn15, Me.GridColumn16, Me.GridColumn18})
        Me.GridView3.GridControl = Me.Que_CO_RDGR_CUB_VTA_FEC
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.ReadOnly = True
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.OptionsView.ShowViewCaption = True
        Me.GridView3.ViewCaption = "Seleccione el Documento  :"
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "Vigente"
        Me.GridColumn11.FieldName = "BO_VGT"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 0
        Me.GridColumn11.Width = 40
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = "Numero Contrato"
        Me.GridColumn12.FieldName = "NU_CO"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 1
        Me.GridColumn12.Width = 170
        '
        'GridColumn15
        '
        Me.GridColumn15.Caption = "Fecha Emision"
        Me.GridColumn15.FieldName = "FE_EMI"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.Visible = True
        Me.GridColumn15.VisibleIndex = 2
        Me.GridColumn15.Width = 170
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = "DOC_SUNAT"
        Me.GridColumn16.FieldName = "TI_DOC_SUNAT"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 3
        Me.GridColumn16.Width = 170
        '
        'GridColumn18
        '
        Me.GridColumn18.Caption = "NO Cliente"
        Me.GridColumn18.FieldName = "NO_ENT"
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.Visible = True
        Me.GridColumn18.VisibleIndex = 4
        Me.GridColumn18.Width = 178
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.btnSerieLote2)
        Me.PanelControl3.Controls.Add(Me.lbl_SerieLote2)
        Me.PanelControl3.Controls.Add(Me.txtSerieLote2)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(2, 21)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(750, 30)
        Me.PanelControl3.TabIndex = 0
        '
        'btnSerieLote2
        '
        Me.btnSerieLote2.Location = New System.Drawing.Point(280, 3)
        Me.btnSerieLote2.Name = "btnSerieLote2"
        Me.btnSerieLote2.Size = New System.Drawing.Size(140, 23)
        Me.btnSerieLote2.TabIndex = 9
        Me.btnSerieLote2.Text = "Listar"
        '
        'lbl_SerieLote2
        '
        Me.lbl_SerieLote2.AutoSize = True
        Me.lbl_SerieLote2.Location = New System.Drawing.Point(24, 8)
        Me.lbl_SerieLote2.Name = "lbl_SerieLote2"
        Me.lbl_SerieLote2.Size = New System.Drawing.Size(85, 13)
        Me.lbl_SerieLote2.TabIndex = 8
        Me.lbl_SerieLote2.Text = "Documento N°:"
        '
        'txtSerieLote2
        '
        Me.txtSerieLote2.Location = New System.Drawing.Point(115, 5)
        Me.txtSerieLote2.MenuManager = Me.RibbonControl
        Me.txtSerieLote2.Name = "txtSerieLote2"
        Me.txtSerieLote2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSerieLote2.Size = New System.Drawing.Size(153, 20)
        Me.txtSerieLote2.TabIndex = 7
        '
        'WizardPage5
        '
        Me.WizardPage5.Controls.Add(Me.GroupControl6)
        Me.WizardPage5.DescriptionText = "Seleccione el contrato de ""Sistema Facturak"" para obtener el número de serie de " &
    "la sesión de trabajo."
        Me.WizardPage5.Name = "WizardPage5"
        Me.WizardPage5.Size = New System.Drawing.Size(754, 354)
        Me.WizardPage5.Text = "Introducción de datos del contrato de ""Sistema Facturak""."
        '
        'GroupControl6
        '
        Me.GroupControl6.Controls.Add(Me.ProgressPanel2)
        Me.GroupControl6.Controls.Add(Me.Que_CO_AVANZA_RET_CLI_PEND_ACT)
        Me.GroupControl6.Controls.Add(Me.PanelControl2)
        Me.GroupControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl6.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl6.Name = "GroupControl6"
        Me.GroupControl6.Size = New System.Drawing.Size(754, 354)
        Me.GroupControl6.TabIndex = 0
        Me.GroupControl6.Text = "Seleccion de Serie de Lote de Venta"
        '
        'ProgressPanel2
        '
        Me.ProgressPanel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ProgressPanel2.Appearance.Options.UseBackColor = True
        Me.ProgressPanel2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ProgressPanel2.AppearanceCaption.Options.UseFont = True
        Me.ProgressPanel2.AppearanceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ProgressPanel2.AppearanceDescription.Options.UseFont = True
        Me.ProgressPanel2.Location = New System.Drawing.Point(267, 180)
        Me.ProgressPanel2.Name = "ProgressPanel2"
        Me.ProgressPanel2.Size = New System.Drawing.Size(246, 66)
        Me.ProgressPanel2.TabIndex = 3
        Me.ProgressPanel2.Text = "ProgressPanel2"
        Me.ProgressPanel2.Visible = False
        '
        'Que_CO_AVANZA_RET_CLI_PEND_ACT
        '
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.Location = New System.Drawing.Point(2, 51)
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.MainView = Me.GridView2
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.MenuManager = Me.RibbonControl
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.Name = "Que_CO_AVANZA_RET_CLI_PEND_ACT"
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.Size = New System.Drawing.Size(750, 301)
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.TabIndex = 2
        Me.Que_CO_AVANZA_RET_CLI_PEND_ACT.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10})
        Me.GridView2.GridControl = Me.Que_CO_AVANZA_RET_CLI_PEND_ACT
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.ReadOnly = True
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowViewCaption = True
        Me.GridView2.ViewCaption = "Seleccione el Documento  :"
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Vigente"
        Me.GridColumn6.FieldName = "BO_VGT"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 0
        Me.GridColumn6.Width = 40
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "ID_PEND"
        Me.GridColumn7.FieldName = "ID_PEND"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 1
        Me.GridColumn7.Width = 170
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "NO Cliente"
        Me.GridColumn8.FieldName = "CO_ENT"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 2
        Me.GridColumn8.Width = 170
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "DOC_SUNAT"
        Me.GridColumn9.FieldName = "TI_DOC_SUNAT"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 3
        Me.GridColumn9.Width = 170
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "NO Cliente"
        Me.GridColumn10.FieldName = "NO_ENT"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 4
        Me.GridColumn10.Width = 178
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.btnSerieLote1)
        Me.PanelControl2.Controls.Add(Me.lbl_SerieLote1)
        Me.PanelControl2.Controls.Add(Me.txtSerieLote1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(2, 21)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(750, 30)
        Me.PanelControl2.TabIndex = 0
        '
        'btnSerieLote1
        '
        Me.btnSerieLote1.Location = New System.Drawing.Point(280, 3)
        Me.btnSerieLote1.Name = "btnSerieLote1"
        Me.btnSerieLote1.Size = New System.Drawing.Size(140, 23)
        Me.btnSerieLote1.TabIndex = 10
        Me.btnSerieLote1.Text = "Listar"
        '
        'lbl_SerieLote1
        '
        Me.lbl_SerieLote1.AutoSize = True
        Me.lbl_SerieLote1.Location = New System.Drawing.Point(12, 8)
        Me.lbl_SerieLote1.Name = "lbl_SerieLote1"
        Me.lbl_SerieLote1.Size = New System.Drawing.Size(97, 13)
        Me.lbl_SerieLote1.TabIndex = 9
        Me.lbl_SerieLote1.Text = "Documento N°  :"
        '
        'txtSerieLote1
        '
        Me.txtSerieLote1.Location = New System.Drawing.Point(115, 5)
        Me.txtSerieLote1.MenuManager = Me.RibbonControl
        Me.txtSerieLote1.Name = "txtSerieLote1"
        Me.txtSerieLote1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSerieLote1.Size = New System.Drawing.Size(153, 20)
        Me.txtSerieLote1.TabIndex = 8
        '
        'WizardPage6
        '
        Me.WizardPage6.Controls.Add(Me.GroupControl1)
        Me.WizardPage6.DescriptionText = "Seleccione el contrato de ""Sistema Facturak"" para obtener el número de serie de " &
    "la sesión de trabajo."
        Me.WizardPage6.Name = "WizardPage6"
        Me.WizardPage6.Size = New System.Drawing.Size(754, 354)
        Me.WizardPage6.Text = "Introducción de datos del contrato de ""Sistema Facturak""."
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.ProgressPanel3)
        Me.GroupControl1.Controls.Add(Me.Que_CO_PBG_CUB_MES)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(754, 354)
        Me.GroupControl1.TabIndex = 0
        '
        'ProgressPanel3
        '
        Me.ProgressPanel3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ProgressPanel3.Appearance.Options.UseBackColor = True
        Me.ProgressPanel3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ProgressPanel3.AppearanceCaption.Options.UseFont = True
        Me.ProgressPanel3.AppearanceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ProgressPanel3.AppearanceDescription.Options.UseFont = True
        Me.ProgressPanel3.Location = New System.Drawing.Point(274, 171)
        Me.ProgressPanel3.Name = "ProgressPanel3"
        Me.ProgressPanel3.Size = New System.Drawing.Size(246, 66)
        Me.ProgressPanel3.TabIndex = 1
        Me.ProgressPanel3.Text = "ProgressPanel3"
        Me.ProgressPanel3.Visible = False
        '
        'Que_CO_PBG_CUB_MES
        '
        Me.Que_CO_PBG_CUB_MES.AutoSize = True
        Me.Que_CO_PBG_CUB_MES.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Que_CO_PBG_CUB_MES.ForeColor = System.Drawing.Color.Gray
        Me.Que_CO_PBG_CUB_MES.Location = New System.Drawing.Point(20, 33)
        Me.Que_CO_PBG_CUB_MES.Name = "Que_CO_PBG_CUB_MES"
        Me.Que_CO_PBG_CUB_MES.Size = New System.Drawing.Size(332, 119)
        Me.Que_CO_PBG_CUB_MES.TabIndex = 0
        Me.Que_CO_PBG_CUB_MES.Text = resources.GetString("Que_CO_PBG_CUB_MES.Text")
        '
        'xFEC114010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 579)
        Me.Name = "xFEC114010"
        Me.Text = String.Format("""{0}"".", SystemTitle)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl1.ResumeLayout(False)
        Me.WizardPage1.ResumeLayout(False)
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl8.ResumeLayout(False)
        Me.GroupControl8.PerformLayout()
        CType(Me.txt_ContractCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatabaseName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDataBaseServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        CType(Me.txt_ID_Per.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompletionWizardPage1.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage2.ResumeLayout(False)
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage4.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.Que_CO_RDGR_CUB_VTA_FEC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.txtSerieLote2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage5.ResumeLayout(False)
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl6.ResumeLayout(False)
        CType(Me.Que_CO_AVANZA_RET_CLI_PEND_ACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.txtSerieLote1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage6.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl1 As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents WizardPage1 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_ContractCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_ClientName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDatabaseName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDataBaseServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbl_ID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_ID_Per As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_ID_Per As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txt_ID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CompletionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents WizardPage2 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents WizardPage4 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Que_CO_RDGR_CUB_VTA_FEC As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn18 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSerieLote2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_SerieLote2 As System.Windows.Forms.Label
    Friend WithEvents txtSerieLote2 As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents WizardPage5 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents GroupControl6 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Que_CO_AVANZA_RET_CLI_PEND_ACT As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSerieLote1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_SerieLote1 As System.Windows.Forms.Label
    Friend WithEvents txtSerieLote1 As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents WizardPage6 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Que_CO_PBG_CUB_MES As System.Windows.Forms.Label
    Friend WithEvents CachedRpt_Fctrk_Retencion1 As CachedRpt_Fctrk_Retencion
End Class
