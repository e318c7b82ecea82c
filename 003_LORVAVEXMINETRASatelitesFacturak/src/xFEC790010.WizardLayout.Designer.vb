Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Controls
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook.Controls

Partial Class xFEC790010
    Inherits eBookGeneralRibbonForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC790010))
        Dim CLS_SerieInfo1 As CLS_SerieInfo = New CLS_SerieInfo()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.WizardExpedir = New WizardControl()
        Me.xWizardPage1 = New WelcomeWizardPage()
        Me.WizardPage1 = New WizardPage()
        Me.xGroupdVersionImpresion = New GroupControl()
        Me.BookHeaderXtraUserControl_01 = New BookHeaderXtraUserControl()
        Me.xWizardPage_07_Final = New CompletionWizardPage()
        Me.LinkLabel1 = New LinkLabel()
        Me.LabelControl2 = New LabelControl()
        Me.xWizardPage_02_Descripción = New WizardPage()
        Me.xGroupCertificados = New GroupControl()
        Me.xLayoutControl1 = New LayoutControl()
        Me.xCkAutorizarAutoFactura = New CheckEdit()
        Me.xCmbFormaPago = New ComboBoxEdit()
        Me.xTxtMetodoPago = New TextEdit()
        Me.xLayoutControlGroup1 = New LayoutControlGroup()
        Me.xLayoutControlItem9 = New LayoutControlItem()
        Me.xLayoutControlItem1 = New LayoutControlItem()
        Me.xLayoutControlItem2 = New LayoutControlItem()
        Me.xEmptySpaceItem8 = New EmptySpaceItem()
        Me.xEmptySpaceItem2 = New EmptySpaceItem()
        Me.xWizardPage_03_Certificado = New WizardPage()
        Me.xBtnBuscarCSD = New SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.xCtlAddCertificados1 = New xCertificados()
        Me.bxBtnAceptarCertificadoDigital = New SimpleButton()
        Me.xWizardPage_06_Importar = New WizardPage()
        Me.xAgregarCertificados1 = New Controls.xCertificados()
        Me.xWizardPage_04_Serie = New WizardPage()
        Me.xAgregarFolios1 = New AgregarSerie_Folios()
        Me.xWizardPage_05_Paginas = New WizardPage()
        Me.xFolios1 = New xFolios()
        Me.xBtnEliminarFolio = New SimpleButton()
        Me.xWizardPage_08_Series = New WizardPage()
        Me.xFolios2 = New xFolios()
        Me.SimpleButton1 = New SimpleButton()
        Me.xWizardPage_09_Empresas_Alternas = New WizardPage()
        Me.xWizardPage_10_NuevaEmpresa = New WizardPage()
        Me.BtnEditar = New SimpleButton()
        Me.BtnAgregarEmpresa = New SimpleButton()
        Me.xPnEmpresasAlternas = New PanelControl()
        Me.xGridEmpresasAlternas = New GridControl()
        Me.xViewEmpresasAlternas = New GridView()
        Me.xBtnCompanyId = New GridColumn()
        Me.xBtnName = New GridColumn()
        Me.xBtnAddress = New GridColumn()
        Me.RepositoryItemTextEdit1 = New RepositoryItemProgressBar()
        Me.RepositoryItemTextEdit2 = New RepositoryItemTextEdit()
        Me.xView2 = New GridView()
        Me.xBtnReemprazarcompanyId = New GridColumn()
        Me.xColumn3 = New GridColumn()
        Me.xColumn2 = New GridColumn()
        Me.xColumn1 = New GridColumn()
        Me.xPnEmpresaAlterna = New PanelControl()
        Me.xTxtAddress = New TextEdit()
        Me.xTxtNombreFiscal = New TextEdit()
        Me.xTxtCompanyId = New TextEdit()
        Me.SimpleLabelItem1 = New LabelControl()
        Me.xLabel11 = New LabelControl()
        Me.xLabel10 = New LabelControl()
        Me.LayoutControlItem4 = New LayoutControlItem()
        Me.LayoutControlItem3 = New LayoutControlItem()
        Me.LayoutControlItem8 = New LayoutControlItem()
        Me.xCtlAddCertificados2 = New TextEdit()
        Me.EmptySpaceItem2 = New EmptySpaceItem()
        Me.SimpleLabelItem2 = New SimpleLabelItem()
        Me.xChkControlarFolios1 = New CheckEdit()
        Me.xCmbApproval1 = New ComboBoxEdit()
        Me.EmptySpaceItem1 = New EmptySpaceItem()
        Me.EmptySpaceItem4 = New EmptySpaceItem()
        Me.SimpleLabelItem4 = New SimpleLabelItem()
        Me.EmptySpaceItem11 = New EmptySpaceItem()
        Me.xView1 = New GridView()
        Me.xColumn15 = New GridColumn()
        Me.xColumn16 = New GridColumn()
        Me.xColumn17 = New GridColumn()
        Me.RepositoryItemCmbPais = New RepositoryItemComboBox()
        Me.xColumn18 = New GridColumn()
        Me.RepoFile1 = New RepositoryItemButtonEdit()
        Me.xColumn4 = New GridColumn()
        Me.LookAndFeelUsuario = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.OpenFileDialog1 = New OpenFileDialog()
        Me.OpenFileDialog2 = New OpenFileDialog()
        Me.LayoutControlItem5 = New EmptySpaceItem()
        Me.LayoutControlItem6 = New EmptySpaceItem()
        Me.LayoutControlItem7 = New EmptySpaceItem()
        Me.LayoutControlItem10 = New EmptySpaceItem()
        Me.LayoutControlGroup3 = New LayoutControlGroup()
        Me.EmptySpaceItem12 = New EmptySpaceItem()
        CType(Me.RibbonControl, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardExpedir, ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardExpedir.SuspendLayout()
        Me.WizardPage1.SuspendLayout()
        CType(Me.xGroupdVersionImpresion, ComponentModel.ISupportInitialize).BeginInit()
        Me.xGroupdVersionImpresion.SuspendLayout()
        Me.xWizardPage_07_Final.SuspendLayout()
        Me.xWizardPage_02_Descripción.SuspendLayout()
        CType(Me.xGroupCertificados, ComponentModel.ISupportInitialize).BeginInit()
        Me.xGroupCertificados.SuspendLayout()
        CType(Me.xLayoutControl1, ComponentModel.ISupportInitialize).BeginInit()
        Me.xLayoutControl1.SuspendLayout()
        CType(Me.xCkAutorizarAutoFactura.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xCmbFormaPago.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xTxtMetodoPago.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xLayoutControlGroup1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xLayoutControlItem9, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xLayoutControlItem1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xLayoutControlItem2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xEmptySpaceItem8, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xEmptySpaceItem2, ComponentModel.ISupportInitialize).BeginInit()
        Me.xWizardPage_03_Certificado.SuspendLayout()
        CType(Me.ImageCollection1, ComponentModel.ISupportInitialize).BeginInit()
        Me.xWizardPage_06_Importar.SuspendLayout()
        Me.xWizardPage_04_Serie.SuspendLayout()
        Me.xWizardPage_05_Paginas.SuspendLayout()
        Me.xWizardPage_08_Series.SuspendLayout()
        Me.xWizardPage_10_NuevaEmpresa.SuspendLayout()
        CType(Me.xPnEmpresasAlternas, ComponentModel.ISupportInitialize).BeginInit()
        Me.xPnEmpresasAlternas.SuspendLayout()
        CType(Me.xGridEmpresasAlternas, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xViewEmpresasAlternas, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xView2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xPnEmpresaAlterna, ComponentModel.ISupportInitialize).BeginInit()
        Me.xPnEmpresaAlterna.SuspendLayout()
        CType(Me.xTxtAddress.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xTxtNombreFiscal.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xTxtCompanyId.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xCtlAddCertificados2.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xChkControlarFolios1.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xCmbApproval1.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem4, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem11, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xView1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCmbPais, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepoFile1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem12, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New Size(788, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.WizardExpedir)
        Me.ClientPanel.Location = New Point(0, 49)
        Me.ClientPanel.Size = New Size(788, 499)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Certify_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Folder_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Globe_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Home_16x16.png")
        '
        'WizardExpedir
        '
        Me.WizardExpedir.Controls.Add(Me.xWizardPage1)
        Me.WizardExpedir.Controls.Add(Me.WizardPage1)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_07_Final)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_02_Descripción)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_03_Certificado)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_06_Importar)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_04_Serie)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_05_Paginas)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_08_Series)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_09_Empresas_Alternas)
        Me.WizardExpedir.Controls.Add(Me.xWizardPage_10_NuevaEmpresa)
        Me.WizardExpedir.Dock = DockStyle.Fill
        Me.WizardExpedir.FinishText = "Terminar"
        Me.WizardExpedir.HelpText = Nothing
        Me.WizardExpedir.Image = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.SmallLogo
        Me.WizardExpedir.ImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.WizardExpedir.Location = New Point(0, 0)
        Me.WizardExpedir.Name = "WizardExpedir"
        Me.WizardExpedir.Pages.AddRange(New BaseWizardPage() {Me.xWizardPage1, Me.WizardPage1, Me.xWizardPage_02_Descripción, Me.xWizardPage_03_Certificado, Me.xWizardPage_06_Importar, Me.xWizardPage_05_Paginas, Me.xWizardPage_04_Serie, Me.xWizardPage_08_Series, Me.xWizardPage_09_Empresas_Alternas, Me.xWizardPage_10_NuevaEmpresa, Me.xWizardPage_07_Final})
        Me.WizardExpedir.PreviousText = "Anterior"
        Me.WizardExpedir.Size = New Size(788, 499)
        '
        'xWizardPage1
        '
        Me.xWizardPage1.IntroductionText = "Expedir mediante foliado de folios."
        Me.xWizardPage1.Name = "xWxpedirFolios"
        Me.xWizardPage1.ProceedText = "Presione en la siguiente página para comenzar..."
        Me.xWizardPage1.Size = New Size(571, 366)
        Me.xWizardPage1.Text = "Bienvenido al proceso para expedir mediante el foliado de folios"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.xGroupdVersionImpresion)
        Me.WizardPage1.DescriptionText = "Pantalla dedicada para personalización de Branding/Logotipo y leyenda que apare" &
    "cen en su factura digital."
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Size = New Size(756, 354)
        Me.WizardPage1.Text = "Personalización de Branding"
        '
        'xGroupdVersionImpresion
        '
        Me.xGroupdVersionImpresion.Controls.Add(Me.BookHeaderXtraUserControl_01)
        Me.xGroupdVersionImpresion.Dock = DockStyle.Fill
        Me.xGroupdVersionImpresion.Location = New Point(0, 0)
        Me.xGroupdVersionImpresion.Name = "xGroupdVersionImpresion"
        Me.xGroupdVersionImpresion.Size = New Size(756, 354)
        Me.xGroupdVersionImpresion.TabIndex = 0
        Me.xGroupdVersionImpresion.Text = "Versión a Imprimir"
        '
        'BookHeaderXtraUserControl_01
        '
        Me.BookHeaderXtraUserControl_01.Book = Nothing
        Me.BookHeaderXtraUserControl_01.BookBindingSource = Nothing
        Me.BookHeaderXtraUserControl_01.BookDataset = Nothing
        Me.BookHeaderXtraUserControl_01.BookId = 0
        Me.BookHeaderXtraUserControl_01.ComplementaryTemplateControls = Nothing
        Me.BookHeaderXtraUserControl_01.Dock = DockStyle.Fill
        Me.BookHeaderXtraUserControl_01.Fields = Nothing
        Me.BookHeaderXtraUserControl_01.frmNotes = Nothing
        Me.BookHeaderXtraUserControl_01.Location = New Point(2, 21)
        Me.BookHeaderXtraUserControl_01.Name = "BookHeaderXtraUserControl_01"
        Me.BookHeaderXtraUserControl_01.objDocumentUI = Nothing
        Me.BookHeaderXtraUserControl_01.Pages = Nothing
        Me.BookHeaderXtraUserControl_01.PredefinedFilter = String.Empty
        Me.BookHeaderXtraUserControl_01.ProgramMessageStaticBarItem = Nothing
        Me.BookHeaderXtraUserControl_01.Size = New Size(752, 331)
        Me.BookHeaderXtraUserControl_01.TabIndex = 0
        Me.BookHeaderXtraUserControl_01.TemplateId = 0
        '
        'xWizardPage_07_Final
        '
        Me.xWizardPage_07_Final.AllowCancel = False
        Me.xWizardPage_07_Final.Controls.Add(Me.LabelControl2)
        Me.xWizardPage_07_Final.Controls.Add(Me.LinkLabel1)
        Me.xWizardPage_07_Final.FinishText = "Cerrar proceso."
        Me.xWizardPage_07_Final.Name = "xWizardPage_07_Final"
        Me.xWizardPage_07_Final.ProceedText = "Presione el botón 'Terminar'."
        Me.xWizardPage_07_Final.Size = New Size(571, 366)
        Me.xWizardPage_07_Final.Text = "Ha terminado el proceso para expedir mediante el foliado de folios"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New Point(31, 86)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New Size(161, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "No se puede deshacer este proceso."
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New Point(4, 66)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New Size(464, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Tiene habilitado un nuevo proceso para expedir mediante el foliado de folios:"
        '
        'xWizardPage_02_Descripción
        '
        Me.xWizardPage_02_Descripción.Controls.Add(Me.xGroupCertificados)
        Me.xWizardPage_02_Descripción.DescriptionText = "Configuraciones"
        Me.xWizardPage_02_Descripción.Name = "xWizardPage_02_Descripción"
        Me.xWizardPage_02_Descripción.Size = New Size(756, 354)
        Me.xWizardPage_02_Descripción.Text = "Configuraciones"
        '
        'xGroupCertificados
        '
        Me.xGroupCertificados.Controls.Add(Me.xLayoutControl1)
        Me.xGroupCertificados.Dock = DockStyle.Fill
        Me.xGroupCertificados.Location = New Point(0, 0)
        Me.xGroupCertificados.Name = "xGroupCertificados"
        Me.xGroupCertificados.Size = New Size(756, 354)
        Me.xGroupCertificados.TabIndex = 0
        Me.xGroupCertificados.Text = "           "
        '
        'xLayoutControl1
        '
        Me.xLayoutControl1.Controls.Add(Me.xCkAutorizarAutoFactura)
        Me.xLayoutControl1.Controls.Add(Me.xCmbFormaPago)
        Me.xLayoutControl1.Controls.Add(Me.xTxtMetodoPago)
        Me.xLayoutControl1.Dock = DockStyle.Fill
        Me.xLayoutControl1.Location = New Point(2, 21)
        Me.xLayoutControl1.Name = "xLayoutControl1"
        Me.xLayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.xLayoutControl1.Root = Me.xLayoutControlGroup1
        Me.xLayoutControl1.Size = New Size(752, 331)
        Me.xLayoutControl1.TabIndex = 0
        Me.xLayoutControl1.Text = "xLayoutControl1"
        '
        'xCkAutorizarAutoFactura
        '
        Me.xCkAutorizarAutoFactura.Location = New Point(379, 12)
        Me.xCkAutorizarAutoFactura.MenuManager = Me.RibbonControl
        Me.xCkAutorizarAutoFactura.Name = "xCkAutorizarAutoFactura"
        Me.xCkAutorizarAutoFactura.Properties.Caption = "Autorizar Autofacturación"
        Me.xCkAutorizarAutoFactura.Size = New Size(209, 19)
        Me.xCkAutorizarAutoFactura.StyleController = Me.xLayoutControl1
        Me.xCkAutorizarAutoFactura.TabIndex = 25
        '
        'xCmbFormaPago
        '
        Me.xCmbFormaPago.Location = New Point(103, 12)
        Me.xCmbFormaPago.Name = "xCmbFormaPago"
        Me.xCmbFormaPago.Properties.Buttons.AddRange(New EditorButton() {New EditorButton(ButtonPredefines.Combo)})
        Me.xCmbFormaPago.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        Me.xCmbFormaPago.Size = New Size(272, 20)
        Me.xCmbFormaPago.StyleController = Me.xLayoutControl1
        ToolTipTitleItem1.Text = ""
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Formas de Pago disponibles para su expedición.."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Clic para modificar la captura"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.xCmbFormaPago.SuperTip = SuperToolTip1
        Me.xCmbFormaPago.TabIndex = 23
        '
        'xTxtMetodoPago
        '
        Me.xTxtMetodoPago.Location = New Point(103, 36)
        Me.xTxtMetodoPago.Name = "xTxtMetodoPago"
        Me.xTxtMetodoPago.Properties.MaxLength = 500
        Me.xTxtMetodoPago.Size = New Size(485, 20)
        Me.xTxtMetodoPago.StyleController = Me.xLayoutControl1
        ToolTipTitleItem3.Text = ""
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Escriba la forma de pago a utilizar."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Clic para modificar la captura"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.xTxtMetodoPago.SuperTip = SuperToolTip2
        Me.xTxtMetodoPago.TabIndex = 24
        '
        'xLayoutControlGroup1
        '
        Me.xLayoutControlGroup1.CustomizationFormText = "xLayoutControlGroup1"
        Me.xLayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.xLayoutControlGroup1.GroupBordersVisible = False
        Me.xLayoutControlGroup1.Items.AddRange(New BaseLayoutItem() {Me.xLayoutControlItem9, Me.xLayoutControlItem1, Me.xLayoutControlItem2, Me.xEmptySpaceItem8, Me.xEmptySpaceItem2})
        Me.xLayoutControlGroup1.Location = New Point(0, 0)
        Me.xLayoutControlGroup1.Name = "xLayoutControlGroup1"
        Me.xLayoutControlGroup1.OptionsItemText.TextToControlDistance = 2
        Me.xLayoutControlGroup1.Size = New Size(752, 331)
        Me.xLayoutControlGroup1.Text = "xLayoutControlGroup1"
        Me.xLayoutControlGroup1.TextVisible = False
        '
        'xLayoutControlItem9
        '
        Me.xLayoutControlItem9.Control = Me.xTxtMetodoPago
        Me.xLayoutControlItem9.CustomizationFormText = "Metodo de Pago"
        Me.xLayoutControlItem9.Location = New Point(0, 24)
        Me.xLayoutControlItem9.Name = "xLayoutControlItem9"
        Me.xLayoutControlItem9.Size = New Size(580, 24)
        Me.xLayoutControlItem9.Text = "Metodo de Pago"
        Me.xLayoutControlItem9.TextSize = New Size(89, 13)
        '
        'xLayoutControlItem1
        '
        Me.xLayoutControlItem1.AppearanceItemCaption.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
        Me.xLayoutControlItem1.AppearanceItemCaption.ForeColor = Color.Red
        Me.xLayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.xLayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.xLayoutControlItem1.Control = Me.xCmbFormaPago
        Me.xLayoutControlItem1.CustomizationFormText = "Forma de Pago"
        Me.xLayoutControlItem1.Location = New Point(0, 0)
        Me.xLayoutControlItem1.Name = "xLayoutControlItem1"
        Me.xLayoutControlItem1.Size = New Size(367, 24)
        Me.xLayoutControlItem1.Text = "Forma de Pago"
        Me.xLayoutControlItem1.TextSize = New Size(89, 13)
        '
        'xLayoutControlItem2
        '
        Me.xLayoutControlItem2.Control = Me.xCkAutorizarAutoFactura
        Me.xLayoutControlItem2.CustomizationFormText = "Autorizar Autofacturación"
        Me.xLayoutControlItem2.Location = New Point(367, 0)
        Me.xLayoutControlItem2.Name = "xLayoutControlItem2"
        Me.xLayoutControlItem2.Size = New Size(213, 24)
        Me.xLayoutControlItem2.Text = "Autorizar Autofacturación"
        Me.xLayoutControlItem2.TextSize = New Size(0, 0)
        Me.xLayoutControlItem2.TextToControlDistance = 0
        Me.xLayoutControlItem2.TextVisible = False
        '
        'xEmptySpaceItem8
        '
        Me.xEmptySpaceItem8.AllowHotTrack = False
        Me.xEmptySpaceItem8.CustomizationFormText = "xEmptySpaceItem8"
        Me.xEmptySpaceItem8.Location = New Point(0, 48)
        Me.xEmptySpaceItem8.Name = "xEmptySpaceItem8"
        Me.xEmptySpaceItem8.Size = New Size(580, 263)
        Me.xEmptySpaceItem8.Text = "xEmptySpaceItem8"
        Me.xEmptySpaceItem8.TextSize = New Size(0, 0)
        '
        'xEmptySpaceItem2
        '
        Me.xEmptySpaceItem2.AllowHotTrack = False
        Me.xEmptySpaceItem2.CustomizationFormText = "xEmptySpaceItem2"
        Me.xEmptySpaceItem2.Location = New Point(580, 0)
        Me.xEmptySpaceItem2.Name = "xEmptySpaceItem2"
        Me.xEmptySpaceItem2.Size = New Size(152, 311)
        Me.xEmptySpaceItem2.Text = "xEmptySpaceItem2"
        Me.xEmptySpaceItem2.TextSize = New Size(0, 0)
        '
        'xWizardPage_03_Certificado
        '
        Me.xWizardPage_03_Certificado.Controls.Add(Me.xBtnBuscarCSD)
        Me.xWizardPage_03_Certificado.Controls.Add(Me.xCtlAddCertificados1)
        Me.xWizardPage_03_Certificado.Controls.Add(Me.bxBtnAceptarCertificadoDigital)
        Me.xWizardPage_03_Certificado.DescriptionText = "Certificados"
        Me.xWizardPage_03_Certificado.Name = "xWizardPage_03_Certificado"
        Me.xWizardPage_03_Certificado.Size = New Size(756, 354)
        Me.xWizardPage_03_Certificado.Text = "Certificados"
        '
        'xBtnBuscarCSD
        '
        Me.xBtnBuscarCSD.Appearance.BackColor = Color.Transparent
        Me.xBtnBuscarCSD.Appearance.Options.UseBackColor = True
        Me.xBtnBuscarCSD.ButtonStyle = BorderStyles.UltraFlat
        Me.xBtnBuscarCSD.ImageIndex = 3
        Me.xBtnBuscarCSD.ImageList = Me.ImageCollection1
        Me.xBtnBuscarCSD.Location = New Point(106, 4)
        Me.xBtnBuscarCSD.Name = "xBtnBuscarCSD"
        Me.xBtnBuscarCSD.Size = New Size(96, 51)
        Me.xBtnBuscarCSD.TabIndex = 8
        Me.xBtnBuscarCSD.Text = "Buscar"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "")
        Me.ImageCollection1.Images.SetKeyName(1, "")
        Me.ImageCollection1.Images.SetKeyName(2, "")
        Me.ImageCollection1.Images.SetKeyName(3, "")
        Me.ImageCollection1.Images.SetKeyName(4, "")
        Me.ImageCollection1.Images.SetKeyName(5, "")
        Me.ImageCollection1.Images.SetKeyName(6, "Cancel_x32.png")
        Me.ImageCollection1.Images.SetKeyName(7, "")
        '
        'xCtlAddCertificados1
        '
        Me.xCtlAddCertificados1.Location = New Point(0, 61)
        Me.xCtlAddCertificados1.Name = "xCtlAddCertificados1"
        Me.xCtlAddCertificados1.Size = New Size(747, 287)
        Me.xCtlAddCertificados1.TabIndex = 7
        '
        'bxBtnAceptarCertificadoDigital
        '
        Me.bxBtnAceptarCertificadoDigital.Appearance.BackColor = Color.Transparent
        Me.bxBtnAceptarCertificadoDigital.Appearance.Options.UseBackColor = True
        Me.bxBtnAceptarCertificadoDigital.ButtonStyle = BorderStyles.UltraFlat
        Me.bxBtnAceptarCertificadoDigital.ImageIndex = 0
        Me.bxBtnAceptarCertificadoDigital.ImageList = Me.ImageCollection1
        Me.bxBtnAceptarCertificadoDigital.Location = New Point(4, 4)
        Me.bxBtnAceptarCertificadoDigital.Name = "bxBtnAceptarCertificadoDigital"
        Me.bxBtnAceptarCertificadoDigital.Size = New Size(96, 51)
        Me.bxBtnAceptarCertificadoDigital.TabIndex = 1
        Me.bxBtnAceptarCertificadoDigital.Text = "Agregar"
        '
        'xWizardPage_06_Importar
        '
        Me.xWizardPage_06_Importar.Controls.Add(Me.xAgregarCertificados1)
        Me.xWizardPage_06_Importar.DescriptionText = "Importar Certificados Digitales"
        Me.xWizardPage_06_Importar.Name = "xWizardPage_06_Importar"
        Me.xWizardPage_06_Importar.Size = New Size(756, 354)
        Me.xWizardPage_06_Importar.Text = "Certificados"
        Me.xWizardPage_06_Importar.Visible = False
        '
        'xAgregarCertificados1
        '
        Me.xAgregarCertificados1.Appearance.ForeColor = Color.Black
        Me.xAgregarCertificados1.Appearance.Options.UseForeColor = True
        Me.xAgregarCertificados1.Dock = DockStyle.Fill
        Me.xAgregarCertificados1.Location = New Point(0, 0)
        Me.xAgregarCertificados1.Name = "xAgregarCertificados1"
        Me.xAgregarCertificados1.Size = New Size(756, 354)
        Me.xAgregarCertificados1.TabIndex = 9
        '
        'xWizardPage_04_Serie
        '
        Me.xWizardPage_04_Serie.Controls.Add(Me.xAgregarFolios1)
        Me.xWizardPage_04_Serie.DescriptionText = "Adicionar Serie y Folios"
        Me.xWizardPage_04_Serie.Name = "xWizardPage_04_Serie"
        Me.xWizardPage_04_Serie.Size = New Size(756, 354)
        Me.xWizardPage_04_Serie.Text = "Adicionar Serie y Folios"
        Me.xWizardPage_04_Serie.Visible = False
        '
        'xAgregarFolios1
        '
        Me.xAgregarFolios1.Dock = DockStyle.Fill
        Me.xAgregarFolios1.Location = New Point(0, 0)
        Me.xAgregarFolios1.Name = "xAgregarFolios1"
        CLS_SerieInfo1.Active = True
        CLS_SerieInfo1.ApprovalNumber = 0
        CLS_SerieInfo1.ApprovalYear = 0
        CLS_SerieInfo1.BookId = 0
        CLS_SerieInfo1.FirstFolio = 0L
        CLS_SerieInfo1.Id = 0
        CLS_SerieInfo1.IsRetencion = False
        CLS_SerieInfo1.LastFolio = 0L
        CLS_SerieInfo1.NextFolio = 0L
        CLS_SerieInfo1.OmitirFactura = False
        CLS_SerieInfo1.Rfc = String.Empty
        CLS_SerieInfo1.SerialKey = String.Empty
        CLS_SerieInfo1.Serie = String.Empty
        CLS_SerieInfo1.TimbraFactura = String.Empty
        CLS_SerieInfo1.XmlFolios = Nothing
        Me.xAgregarFolios1.SerieInfo = CLS_SerieInfo1
        Me.xAgregarFolios1.Size = New Size(756, 354)
        Me.xAgregarFolios1.TabIndex = 0
        '
        'xWizardPage_05_Paginas
        '
        Me.xWizardPage_05_Paginas.Controls.Add(Me.xFolios1)
        Me.xWizardPage_05_Paginas.Controls.Add(Me.xBtnEliminarFolio)
        Me.xWizardPage_05_Paginas.DescriptionText = "Agregar folios a expedir"
        Me.xWizardPage_05_Paginas.Name = "xWizardPage_05_Paginas"
        Me.xWizardPage_05_Paginas.Size = New Size(756, 354)
        Me.xWizardPage_05_Paginas.Text = "Adicionar Serie y Folios"
        '
        'xFolios1
        '
        Me.xFolios1.Dock = DockStyle.Bottom
        Me.xFolios1.Location = New Point(0, 60)
        Me.xFolios1.Name = "xFolios1"
        Me.xFolios1.Size = New Size(756, 294)
        Me.xFolios1.TabIndex = 11
        '
        'xBtnEliminarFolio
        '
        Me.xBtnEliminarFolio.Appearance.BackColor = Color.Transparent
        Me.xBtnEliminarFolio.Appearance.Options.UseBackColor = True
        Me.xBtnEliminarFolio.ButtonStyle = BorderStyles.UltraFlat
        Me.xBtnEliminarFolio.ImageIndex = 0
        Me.xBtnEliminarFolio.ImageList = Me.ImageCollection1
        Me.xBtnEliminarFolio.Location = New Point(3, 3)
        Me.xBtnEliminarFolio.Name = "xBtnEliminarFolio"
        Me.xBtnEliminarFolio.Size = New Size(96, 51)
        Me.xBtnEliminarFolio.TabIndex = 9
        Me.xBtnEliminarFolio.Text = "Agregar"
        '
        'xWizardPage_08_Series
        '
        Me.xWizardPage_08_Series.Controls.Add(Me.xFolios2)
        Me.xWizardPage_08_Series.Controls.Add(Me.SimpleButton1)
        Me.xWizardPage_08_Series.DescriptionText = "Agregar folios a expedir"
        Me.xWizardPage_08_Series.Name = "xWizardPage_08_Series"
        Me.xWizardPage_08_Series.Size = New Size(756, 354)
        Me.xWizardPage_08_Series.Text = "Series y Foliados disponibles para Expedir."
        '
        'xFolios2
        '
        Me.xFolios2.Dock = DockStyle.Bottom
        Me.xFolios2.Location = New Point(0, 60)
        Me.xFolios2.Name = "xFolios2"
        Me.xFolios2.Size = New Size(756, 294)
        Me.xFolios2.TabIndex = 13
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.BackColor = Color.Transparent
        Me.SimpleButton1.Appearance.Options.UseBackColor = True
        Me.SimpleButton1.ButtonStyle = BorderStyles.UltraFlat
        Me.SimpleButton1.ImageIndex = 0
        Me.SimpleButton1.ImageList = Me.ImageCollection1
        Me.SimpleButton1.Location = New Point(3, 2)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New Size(96, 51)
        Me.SimpleButton1.TabIndex = 12
        Me.SimpleButton1.Text = "Agregar"
        '
        'xWizardPage_09_Empresas_Alternas
        '
        Me.xWizardPage_09_Empresas_Alternas.DescriptionText = "Adicionar Serie y Folios"
        Me.xWizardPage_09_Empresas_Alternas.Name = "xWizardPage_09_Empresas_Alternas"
        Me.xWizardPage_09_Empresas_Alternas.Size = New Size(756, 354)
        Me.xWizardPage_09_Empresas_Alternas.Text = "Configuracion de  Empresas Alternas"
        '
        'xWizardPage_10_NuevaEmpresa
        '
        Me.xWizardPage_10_NuevaEmpresa.Controls.Add(Me.BtnEditar)
        Me.xWizardPage_10_NuevaEmpresa.Controls.Add(Me.BtnAgregarEmpresa)
        Me.xWizardPage_10_NuevaEmpresa.Controls.Add(Me.xPnEmpresasAlternas)
        Me.xWizardPage_10_NuevaEmpresa.Controls.Add(Me.xPnEmpresaAlterna)
        Me.xWizardPage_10_NuevaEmpresa.DescriptionText = "Identificación de la Createforme que alterna en la operación del sistema"
        Me.xWizardPage_10_NuevaEmpresa.Name = "xWizardPage_10_NuevaEmpresa"
        Me.xWizardPage_10_NuevaEmpresa.Size = New Size(756, 354)
        Me.xWizardPage_10_NuevaEmpresa.Text = "Empresa alternas"
        '
        'BtnEditar
        '
        Me.BtnEditar.Appearance.BackColor = Color.Transparent
        Me.BtnEditar.Appearance.Options.UseBackColor = True
        Me.BtnEditar.ButtonStyle = BorderStyles.UltraFlat
        Me.BtnEditar.ImageIndex = 6
        Me.BtnEditar.ImageList = Me.ImageCollection1
        Me.BtnEditar.Location = New Point(143, 3)
        Me.BtnEditar.Name = "BtnEditar"
        Me.BtnEditar.Size = New Size(131, 51)
        Me.BtnEditar.TabIndex = 14
        Me.BtnEditar.Text = ""
        '
        'BtnAgregarEmpresa
        '
        Me.BtnAgregarEmpresa.Appearance.BackColor = Color.Transparent
        Me.BtnAgregarEmpresa.Appearance.Options.UseBackColor = True
        Me.BtnAgregarEmpresa.ButtonStyle = BorderStyles.UltraFlat
        Me.BtnAgregarEmpresa.ImageIndex = 7
        Me.BtnAgregarEmpresa.ImageList = Me.ImageCollection1
        Me.BtnAgregarEmpresa.Location = New Point(3, 3)
        Me.BtnAgregarEmpresa.Name = "BtnAgregarEmpresa"
        Me.BtnAgregarEmpresa.Size = New Size(134, 51)
        Me.BtnAgregarEmpresa.TabIndex = 13
        Me.BtnAgregarEmpresa.Text = ""
        '
        'xPnEmpresasAlternas
        '
        Me.xPnEmpresasAlternas.Controls.Add(Me.xGridEmpresasAlternas)
        Me.xPnEmpresasAlternas.Location = New Point(0, 127)
        Me.xPnEmpresasAlternas.Name = "xPnEmpresasAlternas"
        Me.xPnEmpresasAlternas.Size = New Size(753, 224)
        Me.xPnEmpresasAlternas.TabIndex = 3
        '
        'xGridEmpresasAlternas
        '
        Me.xGridEmpresasAlternas.Dock = DockStyle.Fill
        Me.xGridEmpresasAlternas.Location = New Point(2, 2)
        Me.xGridEmpresasAlternas.MainView = Me.xViewEmpresasAlternas
        Me.xGridEmpresasAlternas.MenuManager = Me.RibbonControl
        Me.xGridEmpresasAlternas.Name = "xGridEmpresasAlternas"
        Me.xGridEmpresasAlternas.RepositoryItems.AddRange(New RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2})
        Me.xGridEmpresasAlternas.Size = New Size(749, 220)
        Me.xGridEmpresasAlternas.TabIndex = 1
        Me.xGridEmpresasAlternas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.xViewEmpresasAlternas, Me.xView2})
        '
        'xViewEmpresasAlternas
        '
        Me.xViewEmpresasAlternas.Columns.AddRange(New GridColumn() {Me.xBtnCompanyId, Me.xBtnName, Me.xBtnAddress})
        Me.xViewEmpresasAlternas.GridControl = Me.xGridEmpresasAlternas
        Me.xViewEmpresasAlternas.Name = "xViewEmpresasAlternas"
        Me.xViewEmpresasAlternas.OptionsBehavior.Editable = False
        Me.xViewEmpresasAlternas.OptionsView.ShowGroupPanel = False
        '
        'xBtnCompanyId
        '
        Me.xBtnCompanyId.Caption = "Clave de Empresa"
        Me.xBtnCompanyId.DisplayFormat.FormatString = "*** ### ### ***"
        Me.xBtnCompanyId.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.xBtnCompanyId.FieldName = "CompanyId"
        Me.xBtnCompanyId.Name = "xBtnCompanyId"
        Me.xBtnCompanyId.OptionsColumn.AllowEdit = False
        Me.xBtnCompanyId.OptionsColumn.ReadOnly = True
        Me.xBtnCompanyId.Visible = True
        Me.xBtnCompanyId.VisibleIndex = 0
        Me.xBtnCompanyId.Width = 20
        '
        'xBtnName
        '
        Me.xBtnName.Caption = "Name"
        Me.xBtnName.FieldName = "Name"
        Me.xBtnName.Name = "xBtnName"
        Me.xBtnName.OptionsColumn.AllowEdit = False
        Me.xBtnName.OptionsColumn.ReadOnly = True
        Me.xBtnName.Visible = True
        Me.xBtnName.VisibleIndex = 1
        Me.xBtnName.Width = 20
        '
        'xBtnAddress
        '
        Me.xBtnAddress.Caption = "Dirección Fiscal"
        Me.xBtnAddress.FieldName = "Address"
        Me.xBtnAddress.Name = "xBtnAddress"
        Me.xBtnAddress.OptionsColumn.AllowEdit = False
        Me.xBtnAddress.OptionsColumn.ReadOnly = True
        Me.xBtnAddress.Visible = True
        Me.xBtnAddress.VisibleIndex = 2
        Me.xBtnAddress.Width = 20
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'xView2
        '
        Me.xView2.Columns.AddRange(New GridColumn() {Me.xBtnReemprazarcompanyId, Me.xColumn3, Me.xColumn2, Me.xColumn1})
        Me.xView2.GridControl = Me.xGridEmpresasAlternas
        Me.xView2.Name = "xView2"
        Me.xView2.OptionsBehavior.Editable = False
        Me.xView2.OptionsView.ShowGroupPanel = False
        '
        'xBtnReemprazarcompanyId
        '
        Me.xBtnReemprazarcompanyId.Caption = "CompanyId"
        Me.xBtnReemprazarcompanyId.FieldName = "CompanyId"
        Me.xBtnReemprazarcompanyId.Name = "xBtnReemprazarcompanyId"
        Me.xBtnReemprazarcompanyId.OptionsColumn.AllowEdit = False
        Me.xBtnReemprazarcompanyId.OptionsColumn.ReadOnly = True
        Me.xBtnReemprazarcompanyId.Visible = True
        Me.xBtnReemprazarcompanyId.VisibleIndex = 1
        '
        'xColumn3
        '
        Me.xColumn3.Caption = "NombreFiscal"
        Me.xColumn3.FieldName = "Name"
        Me.xColumn3.Name = "xColumn3"
        Me.xColumn3.OptionsColumn.AllowEdit = False
        Me.xColumn3.OptionsColumn.ReadOnly = True
        Me.xColumn3.Visible = True
        Me.xColumn3.VisibleIndex = 0
        '
        'xColumn2
        '
        Me.xColumn2.Caption = "Address"
        Me.xColumn2.FieldName = "Address"
        Me.xColumn2.Name = "xColumn2"
        Me.xColumn2.OptionsColumn.AllowEdit = False
        Me.xColumn2.OptionsColumn.ReadOnly = True
        Me.xColumn2.Visible = True
        Me.xColumn2.VisibleIndex = 2
        '
        'xColumn1
        '
        Me.xColumn1.Caption = "Free1"
        Me.xColumn1.FieldName = "Free1"
        Me.xColumn1.Name = "xColumn1"
        Me.xColumn1.OptionsColumn.AllowEdit = False
        Me.xColumn1.OptionsColumn.ReadOnly = True
        Me.xColumn1.Visible = True
        Me.xColumn1.VisibleIndex = 3
        '
        'xPnEmpresaAlterna
        '
        Me.xPnEmpresaAlterna.Controls.Add(Me.xTxtAddress)
        Me.xPnEmpresaAlterna.Controls.Add(Me.xTxtNombreFiscal)
        Me.xPnEmpresaAlterna.Controls.Add(Me.xTxtCompanyId)
        Me.xPnEmpresaAlterna.Controls.Add(Me.SimpleLabelItem1)
        Me.xPnEmpresaAlterna.Controls.Add(Me.xLabel11)
        Me.xPnEmpresaAlterna.Controls.Add(Me.xLabel10)
        Me.xPnEmpresaAlterna.Location = New Point(21, 54)
        Me.xPnEmpresaAlterna.Name = "xPnEmpresaAlterna"
        Me.xPnEmpresaAlterna.Size = New Size(702, 74)
        Me.xPnEmpresaAlterna.TabIndex = 2
        '
        'xTxtAddress
        '
        Me.xTxtAddress.EditValue = "Dirección Fiscal"
        Me.xTxtAddress.Enabled = False
        Me.xTxtAddress.Location = New Point(12, 33)
        Me.xTxtAddress.MenuManager = Me.RibbonControl
        Me.xTxtAddress.Name = "xTxtAddress"
        Me.xTxtAddress.Properties.Appearance.Font = New Font("Tahoma", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.xTxtAddress.Properties.Appearance.Options.UseFont = True
        Me.xTxtAddress.Properties.DisplayFormat.FormatString = "*** ### ### ***"
        Me.xTxtAddress.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.xTxtAddress.Properties.EditFormat.FormatString = "*** ### ### ***"
        Me.xTxtAddress.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.xTxtAddress.Size = New Size(167, 26)
        Me.xTxtAddress.TabIndex = 5
        '
        'xTxtNombreFiscal
        '
        Me.xTxtNombreFiscal.Enabled = False
        Me.xTxtNombreFiscal.Location = New Point(504, 31)
        Me.xTxtNombreFiscal.MenuManager = Me.RibbonControl
        Me.xTxtNombreFiscal.Name = "xTxtNombreFiscal"
        Me.xTxtNombreFiscal.Properties.Appearance.Font = New Font("Tahoma", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.xTxtNombreFiscal.Properties.Appearance.Options.UseFont = True
        Me.xTxtNombreFiscal.Size = New Size(167, 26)
        Me.xTxtNombreFiscal.TabIndex = 4
        '
        'xTxtCompanyId
        '
        Me.xTxtCompanyId.Enabled = False
        Me.xTxtCompanyId.Location = New Point(277, 33)
        Me.xTxtCompanyId.MenuManager = Me.RibbonControl
        Me.xTxtCompanyId.Name = "xTxtCompanyId"
        Me.xTxtCompanyId.Properties.Appearance.Font = New Font("Tahoma", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.xTxtCompanyId.Properties.Appearance.Options.UseFont = True
        Me.xTxtCompanyId.Size = New Size(167, 26)
        Me.xTxtCompanyId.TabIndex = 3
        '
        'SimpleLabelItem1
        '
        Me.SimpleLabelItem1.Appearance.Font = New Font("Tahoma", 16.0!, FontStyle.Bold)
        Me.SimpleLabelItem1.Location = New Point(528, 0)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New Size(120, 25)
        Me.SimpleLabelItem1.TabIndex = 2
        Me.SimpleLabelItem1.Text = "Dirección Fiscal"
        '
        'xLabel11
        '
        Me.xLabel11.Appearance.Font = New Font("Tahoma", 16.0!, FontStyle.Bold)
        Me.xLabel11.Location = New Point(294, 0)
        Me.xLabel11.Name = "xLabel11"
        Me.xLabel11.Size = New Size(127, 25)
        Me.xLabel11.TabIndex = 1
        Me.xLabel11.Text = "Nombre Fiscal"
        '
        'xLabel10
        '
        Me.xLabel10.Appearance.Font = New Font("Tahoma", 16.0!, FontStyle.Bold)
        Me.xLabel10.Location = New Point(12, 0)
        Me.xLabel10.Name = "xLabel10"
        Me.xLabel10.Size = New Size(152, 25)
        Me.xLabel10.TabIndex = 0
        Me.xLabel10.Text = "CompanyId"
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.CustomizationFormText = "Control instalado para expedir"
        Me.LayoutControlItem4.Location = New Point(0, 163)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New Size(587, 24)
        Me.LayoutControlItem4.Text = "Control instalado para expedir"
        Me.LayoutControlItem4.TextSize = New Size(212, 13)
        Me.LayoutControlItem4.TextToControlDistance = 5
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.CustomizationFormText = "Facturas de Publico"
        Me.LayoutControlItem3.Location = New Point(0, 20)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New Size(334, 24)
        Me.LayoutControlItem3.Text = "Facturas de Publico"
        Me.LayoutControlItem3.TextAlignMode = TextAlignModeItem.AutoSize
        Me.LayoutControlItem3.TextSize = New Size(65, 13)
        Me.LayoutControlItem3.TextToControlDistance = 5
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.CustomizationFormText = "Facturas de Publico"
        Me.LayoutControlItem8.Location = New Point(0, 20)
        Me.LayoutControlItem8.Name = "LayoutControlItem3"
        Me.LayoutControlItem8.Size = New Size(334, 24)
        Me.LayoutControlItem8.Text = "Facturas de Publico"
        Me.LayoutControlItem8.TextAlignMode = TextAlignModeItem.AutoSize
        Me.LayoutControlItem8.TextSize = New Size(65, 13)
        Me.LayoutControlItem8.TextToControlDistance = 5
        '
        'xCtlAddCertificados2
        '
        Me.xCtlAddCertificados2.Location = New Point(0, 0)
        Me.xCtlAddCertificados2.MenuManager = Me.RibbonControl
        Me.xCtlAddCertificados2.Name = "xCtlAddCertificados2"
        Me.xCtlAddCertificados2.Size = New Size(100, 20)
        Me.xCtlAddCertificados2.TabIndex = 5
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New Point(0, 72)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New Size(688, 164)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New Size(0, 0)
        '
        'SimpleLabelItem2
        '
        Me.SimpleLabelItem2.AllowHotTrack = False
        Me.SimpleLabelItem2.AppearanceItemCaption.BackColor = Color.LightGray
        Me.SimpleLabelItem2.AppearanceItemCaption.Font = New Font("Tahoma", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseBackColor = True
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseFont = True
        Me.SimpleLabelItem2.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItem2.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleLabelItem2.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleLabelItem2.CustomizationFormText = "Configuración rápida"
        Me.SimpleLabelItem2.Location = New Point(0, 0)
        Me.SimpleLabelItem2.Name = "SimpleLabelItem2"
        Me.SimpleLabelItem2.Size = New Size(728, 20)
        Me.SimpleLabelItem2.Text = "Configuración rápida"
        Me.SimpleLabelItem2.TextSize = New Size(212, 16)
        '
        'xChkControlarFolios1
        '
        Me.xChkControlarFolios1.Location = New Point(12, 60)
        Me.xChkControlarFolios1.Name = "xChkControlarFolios1"
        Me.xChkControlarFolios1.Properties.Caption = ""
        Me.xChkControlarFolios1.Size = New Size(727, 19)
        Me.xChkControlarFolios1.TabIndex = 16
        '
        'xCmbApproval1
        '
        Me.xCmbApproval1.Location = New Point(212, 60)
        Me.xCmbApproval1.Name = "xCmbApproval1"
        Me.xCmbApproval1.Properties.Buttons.AddRange(New EditorButton() {New EditorButton(ButtonPredefines.Combo)})
        Me.xCmbApproval1.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        Me.xCmbApproval1.Size = New Size(527, 20)
        ToolTipTitleItem5.Text = ""
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Usado en certificados de publico en general."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Clic para modificar la captura"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.xCmbApproval1.SuperTip = SuperToolTip3
        Me.xCmbApproval1.TabIndex = 15
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New Point(376, 66)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New Size(355, 24)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.CustomizationFormText = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Location = New Point(513, 66)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New Size(218, 24)
        Me.EmptySpaceItem4.Text = "EmptySpaceItem4"
        Me.EmptySpaceItem4.TextSize = New Size(0, 0)
        '
        'SimpleLabelItem4
        '
        Me.SimpleLabelItem4.AllowHotTrack = False
        Me.SimpleLabelItem4.CustomizationFormText = "SimpleLabelItem4"
        Me.SimpleLabelItem4.Location = New Point(0, 159)
        Me.SimpleLabelItem4.Name = "SimpleLabelItem4"
        Me.SimpleLabelItem4.Size = New Size(740, 153)
        Me.SimpleLabelItem4.Text = "SimpleLabelItem4"
        Me.SimpleLabelItem4.TextSize = New Size(198, 13)
        '
        'EmptySpaceItem11
        '
        Me.EmptySpaceItem11.AllowHotTrack = False
        Me.EmptySpaceItem11.CustomizationFormText = "EmptySpaceItem11"
        Me.EmptySpaceItem11.Location = New Point(721, 42)
        Me.EmptySpaceItem11.Name = "EmptySpaceItem11"
        Me.EmptySpaceItem11.Size = New Size(10, 90)
        Me.EmptySpaceItem11.Text = "EmptySpaceItem11"
        Me.EmptySpaceItem11.TextSize = New Size(0, 0)
        '
        'xView1
        '
        Me.xView1.Columns.AddRange(New GridColumn() {Me.xColumn15, Me.xColumn16, Me.xColumn17, Me.xColumn18, Me.xColumn4})
        Me.xView1.Name = "xView1"
        Me.xView1.OptionsView.ShowGroupPanel = False
        Me.xView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        '
        'xColumn15
        '
        Me.xColumn15.Caption = "#"
        Me.xColumn15.FieldName = "CryptoProviderId"
        Me.xColumn15.Name = "xColumn15"
        Me.xColumn15.OptionsColumn.AllowEdit = False
        Me.xColumn15.OptionsColumn.ReadOnly = True
        Me.xColumn15.Visible = True
        Me.xColumn15.VisibleIndex = 0
        Me.xColumn15.Width = 25
        '
        'xColumn16
        '
        Me.xColumn16.Caption = "Nombre Fiscal"
        Me.xColumn16.FieldName = "Name"
        Me.xColumn16.Name = "xColumn16"
        Me.xColumn16.OptionsColumn.AllowEdit = False
        Me.xColumn16.OptionsColumn.ReadOnly = True
        Me.xColumn16.Visible = True
        Me.xColumn16.VisibleIndex = 1
        Me.xColumn16.Width = 250
        '
        'xColumn17
        '
        Me.xColumn17.Caption = "Catálogo"
        Me.xColumn17.ColumnEdit = Me.RepositoryItemCmbPais
        Me.xColumn17.FieldName = "Free01"
        Me.xColumn17.Name = "xColumn17"
        Me.xColumn17.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        Me.xColumn17.Visible = True
        Me.xColumn17.VisibleIndex = 2
        '
        'RepositoryItemCmbPais
        '
        Me.RepositoryItemCmbPais.AutoHeight = False
        Me.RepositoryItemCmbPais.Buttons.AddRange(New EditorButton() {New EditorButton(ButtonPredefines.Combo)})
        Me.RepositoryItemCmbPais.Items.AddRange(New Object() {"NOMBRE_CATÁLOGO_1", "NOMBRE_CATÁLOGO_2"})
        Me.RepositoryItemCmbPais.Name = "RepositoryItemCmbPais"
        Me.RepositoryItemCmbPais.NullText = "NOMBRE_CATÁLOGO_1"
        Me.RepositoryItemCmbPais.NullValuePromptShowForEmptyValue = True
        Me.RepositoryItemCmbPais.TextEditStyle = TextEditStyles.HideTextEditor
        '
        'xColumn18
        '
        Me.xColumn18.Caption = "Estado/Ciudad"
        Me.xColumn18.ColumnEdit = Me.RepositoryItemCmbPais
        Me.xColumn18.FieldName = "Free02"
        Me.xColumn18.Name = "xColumn18"
        Me.xColumn18.Visible = True
        Me.xColumn18.VisibleIndex = 3
        Me.xColumn18.Width = 225
        '
        'RepoFile1
        '
        Me.RepoFile1.AutoHeight = False
        Me.RepoFile1.Buttons.AddRange(New EditorButton() {New EditorButton()})
        Me.RepoFile1.Name = "RepoFile1"
        Me.RepoFile1.TextEditStyle = TextEditStyles.HideTextEditor
        '
        'xColumn4
        '
        Me.xColumn4.Caption = " "
        Me.xColumn4.FieldName = "xColumn4"
        Me.xColumn4.Name = "xColumn4"
        Me.xColumn4.Width = 25
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AllowHotTrack = False
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New Point(486, 192)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New Size(235, 48)
        Me.LayoutControlItem5.Text = "LayoutControlItem5"
        Me.LayoutControlItem5.TextSize = New Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.AllowHotTrack = False
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New Point(721, 42)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New Size(10, 260)
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New Size(0, 0)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AllowHotTrack = False
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New Size(251, 27)
        Me.LayoutControlItem7.Text = "LayoutControlItem7"
        Me.LayoutControlItem7.TextSize = New Size(0, 0)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AllowHotTrack = False
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New Point(0, 27)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New Size(251, 35)
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New Size(0, 0)
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.CustomizationFormText = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Items.AddRange(New BaseLayoutItem() {Me.LayoutControlItem7, Me.LayoutControlItem10})
        Me.LayoutControlGroup3.Location = New Point(456, 192)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.OptionsItemText.TextToControlDistance = 2
        Me.LayoutControlGroup3.Size = New Size(275, 110)
        Me.LayoutControlGroup3.Text = "LayoutControlGroup3"
        '
        'EmptySpaceItem12
        '
        Me.EmptySpaceItem12.AllowHotTrack = False
        Me.EmptySpaceItem12.CustomizationFormText = "EmptySpaceItem12"
        Me.EmptySpaceItem12.Location = New Point(721, 150)
        Me.EmptySpaceItem12.Name = "EmptySpaceItem12"
        Me.EmptySpaceItem12.Size = New Size(10, 152)
        Me.EmptySpaceItem12.Text = "EmptySpaceItem12"
        Me.EmptySpaceItem12.TextSize = New Size(0, 0)
        '
        'xFEC790010
        '
        Me.Appearance.ForeColor = Color.BlanchedAlmond
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.ClientSize = New Size(788, 579)
        Me.Controls.Add(Me.xCtlAddCertificados2)
        Me.Controls.Add(Me.xChkControlarFolios1)
        Me.Controls.Add(Me.xCmbApproval1)
        Me.Name = "Imprimir_Serie_Discretas_CFDI_Folios"
        Me.Text = "Serie y Folios Expedidos"
        Me.Controls.SetChildIndex(Me.xCmbApproval1, 0)
        Me.Controls.SetChildIndex(Me.xChkControlarFolios1, 0)
        Me.Controls.SetChildIndex(Me.xCtlAddCertificados2, 0)
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardExpedir, ComponentModel.ISupportInitialize).EndInit()
        Me.WizardExpedir.ResumeLayout(False)
        Me.WizardPage1.ResumeLayout(False)
        CType(Me.xGroupdVersionImpresion, ComponentModel.ISupportInitialize).EndInit()
        Me.xGroupdVersionImpresion.ResumeLayout(False)
        Me.xWizardPage_07_Final.ResumeLayout(False)
        Me.xWizardPage_07_Final.PerformLayout()
        Me.xWizardPage_02_Descripción.ResumeLayout(False)
        CType(Me.xGroupCertificados, ComponentModel.ISupportInitialize).EndInit()
        Me.xGroupCertificados.ResumeLayout(False)
        CType(Me.xLayoutControl1, ComponentModel.ISupportInitialize).EndInit()
        Me.xLayoutControl1.ResumeLayout(False)
        CType(Me.xCkAutorizarAutoFactura.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xCmbFormaPago.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xTxtMetodoPago.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xLayoutControlGroup1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xLayoutControlItem9, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xLayoutControlItem1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xLayoutControlItem2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xEmptySpaceItem8, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xEmptySpaceItem2, ComponentModel.ISupportInitialize).EndInit()
        Me.xWizardPage_03_Certificado.ResumeLayout(False)
        CType(Me.ImageCollection1, ComponentModel.ISupportInitialize).EndInit()
        Me.xWizardPage_06_Importar.ResumeLayout(False)
        Me.xWizardPage_04_Serie.ResumeLayout(False)
        Me.xWizardPage_05_Paginas.ResumeLayout(False)
        Me.xWizardPage_08_Series.ResumeLayout(False)
        Me.xWizardPage_10_NuevaEmpresa.ResumeLayout(False)
        CType(Me.xPnEmpresasAlternas, ComponentModel.ISupportInitialize).EndInit()
        Me.xPnEmpresasAlternas.ResumeLayout(False)
        CType(Me.xGridEmpresasAlternas, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xViewEmpresasAlternas, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xView2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xPnEmpresaAlterna, ComponentModel.ISupportInitialize).EndInit()
        Me.xPnEmpresaAlterna.ResumeLayout(False)
        Me.xPnEmpresaAlterna.PerformLayout()
        CType(Me.xTxtAddress.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xTxtNombreFiscal.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xTxtCompanyId.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xCtlAddCertificados2.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xChkControlarFolios1.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xCmbApproval1.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem4, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem11, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xView1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCmbPais, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepoFile1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem12, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardExpedir As WizardControl
    Friend WithEvents xWizardPage1 As WelcomeWizardPage
    Friend WithEvents xGroupdVersionImpresion As GroupControl
    Friend WithEvents BookHeaderXtraUserControl_01 As BookHeaderXtraUserControl
    Friend WithEvents xWizardPage_07_Final As CompletionWizardPage
    Friend WithEvents xWizardPage_02_Descripción As WizardPage
    Friend WithEvents xGroupCertificados As GroupControl
    Friend WithEvents xLayoutControl1 As LayoutControl
    Friend WithEvents xCkAutorizarAutoFactura As CheckEdit
    Friend WithEvents xCmbFormaPago As ComboBoxEdit
    Friend WithEvents xTxtMetodoPago As TextEdit
    Friend WithEvents xLayoutControlGroup1 As LayoutControlGroup
    Friend WithEvents xLayoutControlItem9 As LayoutControlItem
    Friend WithEvents xLayoutControlItem1 As LayoutControlItem
    Friend WithEvents xLayoutControlItem2 As LayoutControlItem
    Friend WithEvents xEmptySpaceItem8 As EmptySpaceItem
    Friend WithEvents xEmptySpaceItem2 As EmptySpaceItem
    Friend WithEvents xWizardPage_03_Certificado As WizardPage
    Friend WithEvents xBtnBuscarCSD As SimpleButton
    Friend WithEvents xCtlAddCertificados1 As xCertificados
    Friend WithEvents bxBtnAceptarCertificadoDigital As SimpleButton
    Friend WithEvents xWizardPage_06_Importar As WizardPage
    Friend WithEvents xAgregarCertificados1 As Controls.xCertificados
    Friend WithEvents xWizardPage_04_Serie As WizardPage
    Friend WithEvents xAgregarFolios1 As AgregarSerie_Folios
    Friend WithEvents xWizardPage_05_Paginas As WizardPage
    Friend WithEvents xBtnEliminarFolio As SimpleButton
    Friend WithEvents xWizardPage_08_Series As WizardPage
    Friend WithEvents xWizardPage_09_Empresas_Alternas As WizardPage
    Friend WithEvents xWizardPage_10_NuevaEmpresa As WizardPage
    Friend WithEvents BtnEditar As SimpleButton
    Friend WithEvents BtnAgregarEmpresa As SimpleButton
    Friend WithEvents xPnEmpresasAlternas As PanelControl
    Friend WithEvents xGridEmpresasAlternas As GridControl
    Friend WithEvents xViewEmpresasAlternas As GridView
    Friend WithEvents xBtnCompanyId As GridColumn
    Friend WithEvents xBtnName As GridColumn
    Friend WithEvents xBtnAddress As GridColumn
    Friend WithEvents RepositoryItemTextEdit2 As RepositoryItemTextEdit
    Friend WithEvents xView2 As GridView
    Friend WithEvents xBtnReemprazarcompanyId As GridColumn
    Friend WithEvents xColumn3 As GridColumn
    Friend WithEvents xColumn2 As GridColumn
    Friend WithEvents xColumn1 As GridColumn
    Friend WithEvents xPnEmpresaAlterna As PanelControl
    Friend WithEvents xTxtAddress As TextEdit
    Friend WithEvents xTxtNombreFiscal As TextEdit
    Friend WithEvents xTxtCompanyId As TextEdit
    Friend WithEvents xLabel11 As LabelControl
    Friend WithEvents xLabel10 As LabelControl
    Friend WithEvents LayoutControlItem4 As LayoutControlItem
    Friend WithEvents LayoutControlItem8 As LayoutControlItem
    Friend WithEvents xCtlAddCertificados2 As TextEdit
    Friend WithEvents xChkControlarFolios1 As CheckEdit
    Friend WithEvents xCmbApproval1 As ComboBoxEdit
    Friend WithEvents SimpleLabelItem4 As SimpleLabelItem
    Friend WithEvents xView1 As GridView
    Friend WithEvents xColumn15 As GridColumn
    Friend WithEvents xColumn16 As GridColumn
    Friend WithEvents xColumn17 As GridColumn
    Friend WithEvents RepositoryItemCmbPais As RepositoryItemComboBox
    Friend WithEvents xColumn18 As GridColumn
    Friend WithEvents RepoFile1 As RepositoryItemButtonEdit
    Friend WithEvents xColumn4 As GridColumn
    Friend WithEvents LookAndFeelUsuario As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents LayoutControlItem6 As EmptySpaceItem
    Friend WithEvents LayoutControlItem7 As EmptySpaceItem
    Friend WithEvents LayoutControlGroup3 As LayoutControlGroup
    Friend WithEvents EmptySpaceItem12 As EmptySpaceItem
End Class
