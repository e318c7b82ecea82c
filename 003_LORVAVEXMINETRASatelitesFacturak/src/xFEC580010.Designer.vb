<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC580010
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC580010))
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
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.GeneralSmallImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.FormNameBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.ExitBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VersionBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.UserNameBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgramMessageBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.ClientPanel = New DevExpress.XtraEditors.PanelControl()
        Me.ComprobanteGC = New DevExpress.XtraGrid.GridControl()
        Me.ComprobanteGV = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FolioInternoGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaEmitidoGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRfcGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorNombreGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumeroCuentaGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.VersionGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EstadoFacturaGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubtotalGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DescuentoGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MetodoPagoSATGC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PaneControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.BuscarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DateEditHasta = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.DateEditDesde = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BuscarCFDxFechaSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.ComprobanteGC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComprobanteGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaneControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PaneControl1.SuspendLayout()
        CType(Me.DateEditHasta.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditHasta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDesde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditDesde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Images = Me.GeneralSmallImageCollection
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.RibbonControl.SearchEditItem, Me.FormNameBarStaticItem, Me.ExitBarButtonItem, Me.VersionBarStaticItem, Me.UserNameBarStaticItem, Me.ProgramMessageBarStaticItem, Me.ProgressBarEditItem, Me.BarStaticItem1, Me.BarStaticItem2, Me.BarStaticItem3, Me.BarStaticItem4, Me.BarStaticItem5, Me.BarStaticItem6, Me.BarStaticItem7})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 14
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.PageHeaderItemLinks.Add(Me.BarStaticItem1)
        Me.RibbonControl.PageHeaderItemLinks.Add(Me.ExitBarButtonItem, "Salir")
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2013
        Me.RibbonControl.Size = New System.Drawing.Size(776, 141)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "remove24.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "UsersSmall.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "kpersonalizer.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "new.png")
        '
        'FormNameBarStaticItem
        '
        Me.FormNameBarStaticItem.Caption = "Mi Pantalla"
        Me.FormNameBarStaticItem.Description = "Mi Pantalla"
        Me.FormNameBarStaticItem.Id = 0
        Me.FormNameBarStaticItem.ImageOptions.ImageIndex = 2
        Me.FormNameBarStaticItem.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.FormNameBarStaticItem.Name = "FormNameBarStaticItem"
        Me.FormNameBarStaticItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem1.Text = "Mi Pantalla"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Para cerrar esta vista, pulse esta herramienta o bien la tecla ESC"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Minetra"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.FormNameBarStaticItem.SuperTip = SuperToolTip1
        '
        'ExitBarButtonItem
        '
        Me.ExitBarButtonItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ExitBarButtonItem.Caption = "Salir"
        Me.ExitBarButtonItem.Description = "Para cerrar esta vista"
        Me.ExitBarButtonItem.Id = 1
        Me.ExitBarButtonItem.ImageOptions.ImageIndex = 0
        Me.ExitBarButtonItem.Name = "ExitBarButtonItem"
        ToolTipTitleItem3.Text = "Salir"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Para cerrar esta vista"
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "Minetra"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.ExitBarButtonItem.SuperTip = SuperToolTip2
        '
        'VersionBarStaticItem
        '
        Me.VersionBarStaticItem.Caption = "1.0.0.0"
        Me.VersionBarStaticItem.Description = "Versión del Sistema"
        Me.VersionBarStaticItem.Id = 2
        Me.VersionBarStaticItem.Name = "VersionBarStaticItem"
        ToolTipTitleItem5.Text = "Versión del Sistema"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "1.0.0.0"
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "Minetra"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.VersionBarStaticItem.SuperTip = SuperToolTip3
        '
        'UserNameBarStaticItem
        '
        Me.UserNameBarStaticItem.Caption = "Usuario"
        Me.UserNameBarStaticItem.Description = "Nombre del Usuario"
        Me.UserNameBarStaticItem.Id = 3
        Me.UserNameBarStaticItem.ImageOptions.ImageIndex = 1
        Me.UserNameBarStaticItem.Name = "UserNameBarStaticItem"
        Me.UserNameBarStaticItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem7.Text = "Usuario"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Nombre del Usuario"
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Minetra"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.UserNameBarStaticItem.SuperTip = SuperToolTip4
        '
        'ProgramMessageBarStaticItem
        '
        Me.ProgramMessageBarStaticItem.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.ProgramMessageBarStaticItem.Caption = "Programa Caption"
        Me.ProgramMessageBarStaticItem.Description = "Mensajes del Programa"
        Me.ProgramMessageBarStaticItem.Id = 4
        Me.ProgramMessageBarStaticItem.Name = "ProgramMessageBarStaticItem"
        ToolTipTitleItem9.Text = "Mensajes del Programa"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Mensajes del Programa"
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Minetra"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.ProgramMessageBarStaticItem.SuperTip = SuperToolTip5
        '
        'ProgressBarEditItem
        '
        Me.ProgressBarEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ProgressBarEditItem.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem.Id = 5
        Me.ProgressBarEditItem.Name = "ProgressBarEditItem"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem1.Caption = "CHK Documentación"
        Me.BarStaticItem1.Description = "Documentación de la Comprobación de Datos"
        Me.BarStaticItem1.Id = 6
        Me.BarStaticItem1.ImageOptions.ImageIndex = 3
        Me.BarStaticItem1.Name = "BarStaticItem1"
        ToolTipTitleItem11.Text = "CHK Documentación"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Documentación de la Comprobación de Datos"
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Minetra"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.BarStaticItem1.SuperTip = SuperToolTip6
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Caption = "Cancelar CFDI"
        Me.BarStaticItem2.Id = 7
        Me.BarStaticItem2.ImageOptions.LargeImageIndex = 9
        Me.BarStaticItem2.Name = "BarStaticItem2"
        ToolTipTitleItem13.Text = "Cancelar CFDI"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Cancelar CFDI"
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Minetra"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.BarStaticItem2.SuperTip = SuperToolTip7
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Caption = "Exportar CFDI"
        Me.BarStaticItem3.Id = 8
        Me.BarStaticItem3.ImageOptions.LargeImageIndex = 6
        Me.BarStaticItem3.Name = "BarStaticItem3"
        ToolTipTitleItem15.Text = "Exportar Datos"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Exportar a Archivo XML"
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Minetra"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.BarStaticItem3.SuperTip = SuperToolTip8
        '
        'BarStaticItem4
        '
        Me.BarStaticItem4.Caption = "Exportar Todos"
        Me.BarStaticItem4.Description = "Exportar a Archivos XML todos los Comprobantes"
        Me.BarStaticItem4.Id = 10
        Me.BarStaticItem4.ImageOptions.LargeImageIndex = 5
        Me.BarStaticItem4.Name = "BarStaticItem4"
        ToolTipTitleItem17.Text = "Exportar Todos"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Exportar a Archivos XML todos los Comprobantes"
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "Minetra"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.BarStaticItem4.SuperTip = SuperToolTip9
        Me.BarStaticItem4.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarStaticItem5
        '
        Me.BarStaticItem5.Caption = "Gen. Dev.Express"
        Me.BarStaticItem5.Id = 11
        Me.BarStaticItem5.ImageOptions.LargeImageIndex = 14
        Me.BarStaticItem5.Name = "BarStaticItem5"
        '
        'BarStaticItem6
        '
        Me.BarStaticItem6.Caption = "Gen. Crystal"
        Me.BarStaticItem6.Id = 12
        Me.BarStaticItem6.ImageOptions.LargeImageIndex = 13
        Me.BarStaticItem6.Name = "BarStaticItem6"
        '
        'BarStaticItem7
        '
        Me.BarStaticItem7.Caption = "Editar CFDI"
        Me.BarStaticItem7.Id = 13
        Me.BarStaticItem7.ImageOptions.LargeImageIndex = 15
        Me.BarStaticItem7.Name = "BarStaticItem7"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "")
        Me.ImageCollection1.Images.SetKeyName(1, "")
        Me.ImageCollection1.Images.SetKeyName(2, "")
        Me.ImageCollection1.Images.SetKeyName(3, "")
        Me.ImageCollection1.Images.SetKeyName(4, "")
        Me.ImageCollection1.Images.SetKeyName(5, "Export_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(6, "ExportToXLS_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(7, "MyReports.png")
        Me.ImageCollection1.Images.SetKeyName(8, "Update_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(9, "remove32.png")
        Me.ImageCollection1.Images.SetKeyName(10, "Pay_32x32.png")
        Me.ImageCollection1.Images.SetKeyName(11, "new.png")
        Me.ImageCollection1.Images.SetKeyName(12, "print.png")
        Me.ImageCollection1.Images.SetKeyName(13, "vcr.png")
        Me.ImageCollection1.Images.SetKeyName(14, "family.png")
        Me.ImageCollection1.Images.SetKeyName(15, "dbconnectionwizard.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Comprobantes"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarStaticItem3)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarStaticItem2)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarStaticItem4)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Comprobantes"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarStaticItem5)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarStaticItem6)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarStaticItem7)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Generales"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.ItemLinks.Add(Me.FormNameBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.VersionBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.UserNameBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 555)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(776, 24)
        '
        'ClientPanel
        '
        Me.ClientPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ClientPanel.Controls.Add(Me.ComprobanteGC)
        Me.ClientPanel.Controls.Add(Me.PaneControl1)
        Me.ClientPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Name = "ClientPanel"
        Me.ClientPanel.Size = New System.Drawing.Size(776, 414)
        Me.ClientPanel.TabIndex = 2
        '
        'ComprobanteGC
        '
        Me.ComprobanteGC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComprobanteGC.Location = New System.Drawing.Point(0, 36)
        Me.ComprobanteGC.MainView = Me.ComprobanteGV
        Me.ComprobanteGC.MenuManager = Me.RibbonControl
        Me.ComprobanteGC.Name = "ComprobanteGC"
        Me.ComprobanteGC.Size = New System.Drawing.Size(776, 378)
        Me.ComprobanteGC.TabIndex = 9
        Me.ComprobanteGC.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ComprobanteGV})
        '
        'ComprobanteGV
        '
        Me.ComprobanteGV.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FolioInternoGC, Me.FechaEmitidoGC, Me.ReceptorRfcGC, Me.ReceptorNombreGC, Me.SerieGC, Me.FolioGC, Me.NumeroCuentaGC, Me.VersionGC, Me.EstadoFacturaGC, Me.SubtotalGC, Me.DescuentoGC, Me.TotalGC, Me.MetodoPagoSATGC})
        Me.ComprobanteGV.GridControl = Me.ComprobanteGC
        Me.ComprobanteGV.Name = "ComprobanteGV"
        Me.ComprobanteGV.OptionsView.ShowFooter = True
        '
        'FolioInternoGC
        '
        Me.FolioInternoGC.Caption = "Folio Interno"
        Me.FolioInternoGC.FieldName = "FolioInterno"
        Me.FolioInternoGC.Name = "FolioInternoGC"
        Me.FolioInternoGC.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count)})
        Me.FolioInternoGC.Visible = True
        Me.FolioInternoGC.VisibleIndex = 0
        '
        'FechaEmitidoGC
        '
        Me.FechaEmitidoGC.Caption = "Fecha Emisión"
        Me.FechaEmitidoGC.FieldName = "FechaEmitido"
        Me.FechaEmitidoGC.Name = "FechaEmitidoGC"
        Me.FechaEmitidoGC.Visible = True
        Me.FechaEmitidoGC.VisibleIndex = 1
        '
        'ReceptorRfcGC
        '
        Me.ReceptorRfcGC.Caption = "RFC Receptor"
        Me.ReceptorRfcGC.FieldName = "ReceptorRfc"
        Me.ReceptorRfcGC.Name = "ReceptorRfcGC"
        Me.ReceptorRfcGC.Visible = True
        Me.ReceptorRfcGC.VisibleIndex = 2
        '
        'ReceptorNombreGC
        '
        Me.ReceptorNombreGC.Caption = "Nombre Receptor"
        Me.ReceptorNombreGC.FieldName = "ReceptorNombre"
        Me.ReceptorNombreGC.Name = "ReceptorNombreGC"
        Me.ReceptorNombreGC.Visible = True
        Me.ReceptorNombreGC.VisibleIndex = 3
        '
        'SerieGC
        '
        Me.SerieGC.Caption = "Serie"
        Me.SerieGC.FieldName = "Serie"
        Me.SerieGC.Name = "SerieGC"
        Me.SerieGC.Visible = True
        Me.SerieGC.VisibleIndex = 4
        '
        'FolioGC
        '
        Me.FolioGC.Caption = "Folio"
        Me.FolioGC.FieldName = "Folio"
        Me.FolioGC.Name = "FolioGC"
        Me.FolioGC.Visible = True
        Me.FolioGC.VisibleIndex = 5
        '
        'NumeroCuentaGC
        '
        Me.NumeroCuentaGC.Caption = "No. Cuenta"
        Me.NumeroCuentaGC.FieldName = "NumeroCuenta"
        Me.NumeroCuentaGC.Name = "NumeroCuentaGC"
        Me.NumeroCuentaGC.Visible = True
        Me.NumeroCuentaGC.VisibleIndex = 6
        '
        'VersionGC
        '
        Me.VersionGC.Caption = "Versión"
        Me.VersionGC.FieldName = "Version"
        Me.VersionGC.Name = "VersionGC"
        Me.VersionGC.Visible = True
        Me.VersionGC.VisibleIndex = 7
        '
        'EstadoFacturaGC
        '
        Me.EstadoFacturaGC.Caption = "EstadoFactura"
        Me.EstadoFacturaGC.FieldName = "EstadoFactura"
        Me.EstadoFacturaGC.Name = "EstadoFacturaGC"
        Me.EstadoFacturaGC.Visible = True
        Me.EstadoFacturaGC.VisibleIndex = 8
        '
        'SubtotalGC
        '
        Me.SubtotalGC.Caption = "Subtotal"
        Me.SubtotalGC.DisplayFormat.FormatString = "c2"
        Me.SubtotalGC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.SubtotalGC.FieldName = "Subtotal"
        Me.SubtotalGC.Name = "SubtotalGC"
        Me.SubtotalGC.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Subtotal", "c2")})
        Me.SubtotalGC.Visible = True
        Me.SubtotalGC.VisibleIndex = 9
        '
        'DescuentoGC
        '
        Me.DescuentoGC.Caption = "Descuento"
        Me.DescuentoGC.DisplayFormat.FormatString = "c2"
        Me.DescuentoGC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.DescuentoGC.FieldName = "Descuento"
        Me.DescuentoGC.Name = "DescuentoGC"
        Me.DescuentoGC.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Descuento", "c2")})
        Me.DescuentoGC.Visible = True
        Me.DescuentoGC.VisibleIndex = 10
        '
        'TotalGC
        '
        Me.TotalGC.Caption = "Total"
        Me.TotalGC.DisplayFormat.FormatString = "c2"
        Me.TotalGC.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.TotalGC.FieldName = "Total"
        Me.TotalGC.Name = "TotalGC"
        Me.TotalGC.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "c2")})
        Me.TotalGC.Visible = True
        Me.TotalGC.VisibleIndex = 11
        '
        'MetodoPagoSATGC
        '
        Me.MetodoPagoSATGC.Caption = "Método de Pago"
        Me.MetodoPagoSATGC.FieldName = "MetodoPagoSAT"
        Me.MetodoPagoSATGC.Name = "MetodoPagoSATGC"
        '
        'PaneControl1
        '
        Me.PaneControl1.Controls.Add(Me.BuscarSimpleButton)
        Me.PaneControl1.Controls.Add(Me.DateEditHasta)
        Me.PaneControl1.Controls.Add(Me.LabelControl2)
        Me.PaneControl1.Controls.Add(Me.DateEditDesde)
        Me.PaneControl1.Controls.Add(Me.LabelControl1)
        Me.PaneControl1.Controls.Add(Me.BuscarCFDxFechaSimpleButton)
        Me.PaneControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PaneControl1.Location = New System.Drawing.Point(0, 0)
        Me.PaneControl1.Name = "PaneControl1"
        Me.PaneControl1.Size = New System.Drawing.Size(776, 36)
        Me.PaneControl1.TabIndex = 8
        '
        'BuscarSimpleButton
        '
        Me.BuscarSimpleButton.Location = New System.Drawing.Point(458, 7)
        Me.BuscarSimpleButton.Name = "BuscarSimpleButton"
        Me.BuscarSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.BuscarSimpleButton.TabIndex = 7
        Me.BuscarSimpleButton.Text = ""
        '
        'DateEditHasta
        '
        Me.DateEditHasta.EditValue = Nothing
        Me.DateEditHasta.Location = New System.Drawing.Point(261, 8)
        Me.DateEditHasta.MenuManager = Me.RibbonControl
        Me.DateEditHasta.Name = "DateEditHasta"
        Me.DateEditHasta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditHasta.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditHasta.Properties.MinValue = New Date(2020, 12, 1, 0, 0, 0, 0)
        Me.DateEditHasta.Size = New System.Drawing.Size(100, 20)
        Me.DateEditHasta.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(197, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Fecha hasta:"
        '
        'DateEditDesde
        '
        Me.DateEditDesde.EditValue = Nothing
        Me.DateEditDesde.Location = New System.Drawing.Point(81, 8)
        Me.DateEditDesde.MenuManager = Me.RibbonControl
        Me.DateEditDesde.Name = "DateEditDesde"
        Me.DateEditDesde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEditDesde.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditDesde.Properties.MinValue = New Date(2020, 12, 1, 0, 0, 0, 0)
        Me.DateEditDesde.Size = New System.Drawing.Size(100, 20)
        Me.DateEditDesde.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Fecha desde:"
        '
        'BuscarCFDxFechaSimpleButton
        '
        Me.BuscarCFDxFechaSimpleButton.Location = New System.Drawing.Point(376, 6)
        Me.BuscarCFDxFechaSimpleButton.Name = "BuscarCFDxFechaSimpleButton"
        Me.BuscarCFDxFechaSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.BuscarCFDxFechaSimpleButton.TabIndex = 2
        Me.BuscarCFDxFechaSimpleButton.Text = "Buscar"
        '
        'xFEC580010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 579)
        Me.Controls.Add(Me.ClientPanel)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.IconOptions.Icon = CType(resources.GetObject("xFEC580010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xFEC580010"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Comprobantes Fiscales"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.ComprobanteGC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComprobanteGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaneControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PaneControl1.ResumeLayout(False)
        Me.PaneControl1.PerformLayout()
        CType(Me.DateEditHasta.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditHasta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDesde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditDesde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Public WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Public WithEvents ClientPanel As DevExpress.XtraEditors.PanelControl
    Public WithEvents ExitBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Public WithEvents GeneralSmallImageCollection As DevExpress.Utils.ImageCollection
    Public WithEvents UserNameBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Public WithEvents VersionBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Public WithEvents ProgramMessageBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Public WithEvents ProgressBarEditItem As DevExpress.XtraBars.BarEditItem
    Public WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Public WithEvents FormNameBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ComprobanteGC As DevExpress.XtraGrid.GridControl
    Friend WithEvents ComprobanteGV As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PaneControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BuscarCFDxFechaSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FolioInternoGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaEmitidoGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ReceptorRfcGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ReceptorNombreGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumeroCuentaGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VersionGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EstadoFacturaGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubtotalGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DescuentoGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MetodoPagoSATGC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DateEditHasta As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditDesde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BuscarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarStaticItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
End Class
