Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceListForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceListForm))
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.IsCancelledGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.FacturakRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.VerFacturaFKBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VisualizarAcuseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ValidaNetRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.VerFacturaVNBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AceptarCancelacionVNBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RechazarCancelacionVNBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ActualizarFacturasBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.HerramientasRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BuscarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelarFacturaFKBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.FacturasGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FechaEmisionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioSerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioNumberGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCEmisorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RFCReceptorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UUIDGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaSolicitudGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaCancelacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EstatusCancelacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CancelledOnGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledOnSATGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CancelledOnSATGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsCancelledinguardataGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cxcFolioPolizaCancGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.statusCancelacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AcuseCanceladoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NUMDOCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComprobanteIdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OperacionIdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ComprobanteBookIdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioSeriesGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FacturasGridControl = New DevExpress.XtraGrid.GridControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacturasGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacturasGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.VerFacturaFKBarButtonItem, Me.CancelarFacturaFKBarButtonItem, Me.VerFacturaVNBarButtonItem, Me.AceptarCancelacionVNBarButtonItem, Me.RechazarCancelacionVNBarButtonItem, Me.BuscarBarButtonItem, Me.ActualizarFacturasBarButtonItem, Me.VisualizarAcuseBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImages
        Me.RibbonControl.MaxItemId = 23
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(778, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.FacturasGridControl)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(778, 421)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'IsCancelledGridColumn
        '
        Me.IsCancelledGridColumn.Caption = "IsCancelled"
        Me.IsCancelledGridColumn.ColumnEdit = Me.IsCancelledRepositoryItemCheckEdit
        Me.IsCancelledGridColumn.FieldName = "IsCancelled"
        Me.IsCancelledGridColumn.Name = "IsCancelledGridColumn"
        Me.IsCancelledGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.IsCancelledGridColumn.Visible = True
        Me.IsCancelledGridColumn.VisibleIndex = 11
        Me.IsCancelledGridColumn.Width = 44
        '
        'IsCancelledRepositoryItemCheckEdit
        '
        Me.IsCancelledRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.IsCancelledRepositoryItemCheckEdit.ImageOptions.ImageChecked = My.Resources.Resources.Deleted
        Me.IsCancelledRepositoryItemCheckEdit.ImageOptions.ImageUnchecked = My.Resources.Resources.Disable
        Me.IsCancelledRepositoryItemCheckEdit.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.IsCancelledRepositoryItemCheckEdit.Name = "IsCancelledRepositoryItemCheckEdit"
        Me.IsCancelledRepositoryItemCheckEdit.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.FacturakRibbonPageGroup, Me.ValidaNetRibbonPageGroup, Me.HerramientasRibbonPageGroup})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Opciones"
        '
        'FacturakRibbonPageGroup
        '
        Me.FacturakRibbonPageGroup.ItemLinks.Add(Me.VerFacturaFKBarButtonItem)
        Me.FacturakRibbonPageGroup.ItemLinks.Add(Me.VisualizarAcuseBarButtonItem)
        Me.FacturakRibbonPageGroup.Name = "FacturakRibbonPageGroup"
        Me.FacturakRibbonPageGroup.Text = "Principal Facturak"
        '
        'VerFacturaFKBarButtonItem
        '
        Me.VerFacturaFKBarButtonItem.Caption = "Visualizar Factura"
        Me.VerFacturaFKBarButtonItem.Id = 11
        Me.VerFacturaFKBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.VerFacturaFKBarButtonItem.Name = "VerFacturaFKBarButtonItem"
        Me.VerFacturaFKBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'VisualizarAcuseBarButtonItem
        '
        Me.VisualizarAcuseBarButtonItem.Caption = "Visualizar Acuse"
        Me.VisualizarAcuseBarButtonItem.Id = 22
        Me.VisualizarAcuseBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.VisualizarAcuseBarButtonItem.Name = "VisualizarAcuseBarButtonItem"
        Me.VisualizarAcuseBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ValidaNetRibbonPageGroup
        '
        Me.ValidaNetRibbonPageGroup.ItemLinks.Add(Me.VerFacturaVNBarButtonItem)
        Me.ValidaNetRibbonPageGroup.ItemLinks.Add(Me.AceptarCancelacionVNBarButtonItem)
        Me.ValidaNetRibbonPageGroup.ItemLinks.Add(Me.RechazarCancelacionVNBarButtonItem)
        Me.ValidaNetRibbonPageGroup.ItemLinks.Add(Me.ActualizarFacturasBarButtonItem)
        Me.ValidaNetRibbonPageGroup.Name = "ValidaNetRibbonPageGroup"
        Me.ValidaNetRibbonPageGroup.Text = "Principal ValidaNet"
        '
        'VerFacturaVNBarButtonItem
        '
        Me.VerFacturaVNBarButtonItem.Caption = "Visualizar Factura"
        Me.VerFacturaVNBarButtonItem.Id = 13
        Me.VerFacturaVNBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.VerFacturaVNBarButtonItem.Name = "VerFacturaVNBarButtonItem"
        Me.VerFacturaVNBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'AceptarCancelacionVNBarButtonItem
        '
        Me.AceptarCancelacionVNBarButtonItem.Caption = "Aceptar Cancelación"
        Me.AceptarCancelacionVNBarButtonItem.Id = 14
        Me.AceptarCancelacionVNBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.AceptarCancelacionVNBarButtonItem.Name = "AceptarCancelacionVNBarButtonItem"
        Me.AceptarCancelacionVNBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RechazarCancelacionVNBarButtonItem
        '
        Me.RechazarCancelacionVNBarButtonItem.Caption = "Rechazar Cancelación"
        Me.RechazarCancelacionVNBarButtonItem.Id = 15
        Me.RechazarCancelacionVNBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.RechazarCancelacionVNBarButtonItem.Name = "RechazarCancelacionVNBarButtonItem"
        Me.RechazarCancelacionVNBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'ActualizarFacturasBarButtonItem
        '
        Me.ActualizarFacturasBarButtonItem.Caption = "Actualizar Facturas"
        Me.ActualizarFacturasBarButtonItem.Id = 21
        Me.ActualizarFacturasBarButtonItem.ImageOptions.LargeImageIndex = 4
        Me.ActualizarFacturasBarButtonItem.Name = "ActualizarFacturasBarButtonItem"
        '
        'HerramientasRibbonPageGroup
        '
        Me.HerramientasRibbonPageGroup.ItemLinks.Add(Me.BuscarBarButtonItem)
        Me.HerramientasRibbonPageGroup.Name = "HerramientasRibbonPageGroup"
        Me.HerramientasRibbonPageGroup.Text = "Herramientas"
        '
        'BuscarBarButtonItem
        '
        Me.BuscarBarButtonItem.Caption = "Buscar"
        Me.BuscarBarButtonItem.Id = 16
        Me.BuscarBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.BuscarBarButtonItem.Name = "BuscarBarButtonItem"
        Me.BuscarBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'CancelarFacturaFKBarButtonItem
        '
        Me.CancelarFacturaFKBarButtonItem.Caption = "Cancelar Factura"
        Me.CancelarFacturaFKBarButtonItem.Id = 12
        Me.CancelarFacturaFKBarButtonItem.ImageOptions.LargeImageIndex = 3
        Me.CancelarFacturaFKBarButtonItem.Name = "CancelarFacturaFKBarButtonItem"
        Me.CancelarFacturaFKBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'LargeImages
        '
        Me.LargeImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImages.ImageStream = CType(resources.GetObject("LargeImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImages.Images.SetKeyName(0, "ImageVista.png")
        Me.LargeImages.Images.SetKeyName(1, "ImageAceptar.png")
        Me.LargeImages.Images.SetKeyName(2, "ImageSerach.png")
        Me.LargeImages.Images.SetKeyName(3, "ImageRechazar.png")
        Me.LargeImages.Images.SetKeyName(4, "Actualizar_32.png")
        Me.LargeImages.Images.SetKeyName(5, "Cambio_Puesto.png")
        '
        'FacturasGridView
        '
        Me.FacturasGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FechaEmisionGridColumn, Me.FolioSerieGridColumn, Me.FolioNumberGridColumn, Me.RFCEmisorGridColumn, Me.RFCReceptorGridColumn, Me.UUIDGridColumn, Me.TotalGridColumn, Me.FechaSolicitudGridColumn, Me.FechaCancelacionGridColumn, Me.EstatusCancelacionGridColumn, Me.TipoGridColumn, Me.IsCancelledGridColumn, Me.CancelledOnGridColumn, Me.IsCancelledOnSATGridColumn, Me.CancelledOnSATGridColumn, Me.IsCancelledinguardataGridColumn, Me.cxcFolioPolizaCancGridColumn, Me.statusCancelacionGridColumn, Me.AcuseCanceladoGridColumn, Me.NUMDOCGridColumn, Me.ComprobanteIdGridColumn, Me.OperacionIdGridColumn, Me.ComprobanteBookIdGridColumn, Me.FolioSeriesGridColumn})
        GridFormatRule1.ApplyToRow = True
        GridFormatRule1.Column = Me.IsCancelledGridColumn
        GridFormatRule1.Name = "IsCancelled"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Expression
        FormatConditionRuleValue1.Expression = "[IsCancelled] = True"
        FormatConditionRuleValue1.PredefinedName = "Red Fill, Red Text"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        Me.FacturasGridView.FormatRules.Add(GridFormatRule1)
        Me.FacturasGridView.GridControl = Me.FacturasGridControl
        Me.FacturasGridView.Name = "FacturasGridView"
        Me.FacturasGridView.OptionsBehavior.Editable = False
        Me.FacturasGridView.OptionsSelection.MultiSelect = True
        Me.FacturasGridView.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.FacturasGridView.OptionsView.ShowGroupPanel = False
        Me.FacturasGridView.OptionsView.ShowViewCaption = True
        Me.FacturasGridView.ViewCaption = "Facturas"
        '
        'FechaEmisionGridColumn
        '
        Me.FechaEmisionGridColumn.Caption = "Fecha Emision"
        Me.FechaEmisionGridColumn.FieldName = "FechaEmision"
        Me.FechaEmisionGridColumn.Name = "FechaEmisionGridColumn"
        Me.FechaEmisionGridColumn.Visible = True
        Me.FechaEmisionGridColumn.VisibleIndex = 1
        Me.FechaEmisionGridColumn.Width = 44
        '
        'FolioSerieGridColumn
        '
        Me.FolioSerieGridColumn.Caption = "Folio Serie"
        Me.FolioSerieGridColumn.FieldName = "FolioSerie"
        Me.FolioSerieGridColumn.Name = "FolioSerieGridColumn"
        Me.FolioSerieGridColumn.Visible = True
        Me.FolioSerieGridColumn.VisibleIndex = 2
        Me.FolioSerieGridColumn.Width = 44
        '
        'FolioNumberGridColumn
        '
        Me.FolioNumberGridColumn.Caption = "Folio Number"
        Me.FolioNumberGridColumn.FieldName = "FolioNumber"
        Me.FolioNumberGridColumn.Name = "FolioNumberGridColumn"
        Me.FolioNumberGridColumn.Visible = True
        Me.FolioNumberGridColumn.VisibleIndex = 3
        Me.FolioNumberGridColumn.Width = 44
        '
        'RFCEmisorGridColumn
        '
        Me.RFCEmisorGridColumn.Caption = "RFC Emisor"
        Me.RFCEmisorGridColumn.FieldName = "RFCEmisor"
        Me.RFCEmisorGridColumn.Name = "RFCEmisorGridColumn"
        Me.RFCEmisorGridColumn.Visible = True
        Me.RFCEmisorGridColumn.VisibleIndex = 4
        Me.RFCEmisorGridColumn.Width = 44
        '
        'RFCReceptorGridColumn
        '
        Me.RFCReceptorGridColumn.Caption = "RFC Receptor"
        Me.RFCReceptorGridColumn.FieldName = "RFCReceptor"
        Me.RFCReceptorGridColumn.Name = "RFCReceptorGridColumn"
        Me.RFCReceptorGridColumn.Visible = True
        Me.RFCReceptorGridColumn.VisibleIndex = 5
        Me.RFCReceptorGridColumn.Width = 44
        '
        'UUIDGridColumn
        '
        Me.UUIDGridColumn.Caption = "UUID"
        Me.UUIDGridColumn.FieldName = "UUID"
        Me.UUIDGridColumn.Name = "UUIDGridColumn"
        Me.UUIDGridColumn.Visible = True
        Me.UUIDGridColumn.VisibleIndex = 6
        Me.UUIDGridColumn.Width = 44
        '
        'TotalGridColumn
        '
        Me.TotalGridColumn.Caption = "Total"
        Me.TotalGridColumn.FieldName = "Total"
        Me.TotalGridColumn.Name = "TotalGridColumn"
        Me.TotalGridColumn.Visible = True
        Me.TotalGridColumn.VisibleIndex = 7
        Me.TotalGridColumn.Width = 44
        '
        'FechaSolicitudGridColumn
        '
        Me.FechaSolicitudGridColumn.Caption = "Fecha Solicitud"
        Me.FechaSolicitudGridColumn.FieldName = "FechaSolicitud"
        Me.FechaSolicitudGridColumn.Name = "FechaSolicitudGridColumn"
        Me.FechaSolicitudGridColumn.Visible = True
        Me.FechaSolicitudGridColumn.VisibleIndex = 8
        Me.FechaSolicitudGridColumn.Width = 44
        '
        'FechaCancelacionGridColumn
        '
        Me.FechaCancelacionGridColumn.Caption = "Fecha Cancelacion"
        Me.FechaCancelacionGridColumn.FieldName = "FechaCancelacion"
        Me.FechaCancelacionGridColumn.Name = "FechaCancelacionGridColumn"
        Me.FechaCancelacionGridColumn.Visible = True
        Me.FechaCancelacionGridColumn.VisibleIndex = 9
        Me.FechaCancelacionGridColumn.Width = 44
        '
        'EstatusCancelacionGridColumn
        '
        Me.EstatusCancelacionGridColumn.Caption = "Estatus Cancelacion"
        Me.EstatusCancelacionGridColumn.FieldName = "EstatusCancelacion"
        Me.EstatusCancelacionGridColumn.Name = "EstatusCancelacionGridColumn"
        Me.EstatusCancelacionGridColumn.Visible = True
        Me.EstatusCancelacionGridColumn.VisibleIndex = 10
        Me.EstatusCancelacionGridColumn.Width = 44
        '
        'TipoGridColumn
        '
        Me.TipoGridColumn.Caption = "Tipo"
        Me.TipoGridColumn.FieldName = "Tipo"
        Me.TipoGridColumn.Name = "TipoGridColumn"
        '
        'CancelledOnGridColumn
        '
        Me.CancelledOnGridColumn.Caption = "CancelledOn"
        Me.CancelledOnGridColumn.FieldName = "CancelledOn"
        Me.CancelledOnGridColumn.Name = "CancelledOnGridColumn"
        Me.CancelledOnGridColumn.Visible = True
        Me.CancelledOnGridColumn.VisibleIndex = 12
        Me.CancelledOnGridColumn.Width = 44
        '
        'IsCancelledOnSATGridColumn
        '
        Me.IsCancelledOnSATGridColumn.Caption = "IsCancelledOnSAT"
        Me.IsCancelledOnSATGridColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.IsCancelledOnSATGridColumn.FieldName = "IsCancelledOnSAT"
        Me.IsCancelledOnSATGridColumn.Name = "IsCancelledOnSATGridColumn"
        Me.IsCancelledOnSATGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.IsCancelledOnSATGridColumn.Visible = True
        Me.IsCancelledOnSATGridColumn.VisibleIndex = 13
        Me.IsCancelledOnSATGridColumn.Width = 44
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style14
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = My.Resources.Resources.Deleted
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageUnchecked = My.Resources.Resources.Disable
        Me.RepositoryItemCheckEdit1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'CancelledOnSATGridColumn
        '
        Me.CancelledOnSATGridColumn.Caption = "CancelledOnSAT"
        Me.CancelledOnSATGridColumn.FieldName = "CancelledOnSAT"
        Me.CancelledOnSATGridColumn.Name = "CancelledOnSATGridColumn"
        Me.CancelledOnSATGridColumn.Visible = True
        Me.CancelledOnSATGridColumn.VisibleIndex = 14
        Me.CancelledOnSATGridColumn.Width = 44
        '
        'IsCancelledinguardataGridColumn
        '
        Me.IsCancelledinguardataGridColumn.Caption = "Cancelado en Guardata"
        Me.IsCancelledinguardataGridColumn.FieldName = "IsCancelledinguardata"
        Me.IsCancelledinguardataGridColumn.Name = "IsCancelledinguardataGridColumn"
        Me.IsCancelledinguardataGridColumn.Visible = True
        Me.IsCancelledinguardataGridColumn.VisibleIndex = 15
        Me.IsCancelledinguardataGridColumn.Width = 44
        '
        'cxcFolioPolizaCancGridColumn
        '
        Me.cxcFolioPolizaCancGridColumn.Caption = "cxcFolioPolizaCanc"
        Me.cxcFolioPolizaCancGridColumn.FieldName = "cxcFolioPolizaCanc"
        Me.cxcFolioPolizaCancGridColumn.Name = "cxcFolioPolizaCancGridColumn"
        Me.cxcFolioPolizaCancGridColumn.Visible = True
        Me.cxcFolioPolizaCancGridColumn.VisibleIndex = 16
        Me.cxcFolioPolizaCancGridColumn.Width = 64
        '
        'statusCancelacionGridColumn
        '
        Me.statusCancelacionGridColumn.Caption = "Estatus de cancelación"
        Me.statusCancelacionGridColumn.Name = "statusCancelacionGridColumn"
        '
        'AcuseCanceladoGridColumn
        '
        Me.AcuseCanceladoGridColumn.Caption = "Acuse Cancelado"
        Me.AcuseCanceladoGridColumn.FieldName = "AcuseCancelado"
        Me.AcuseCanceladoGridColumn.Name = "AcuseCanceladoGridColumn"
        '
        'NUMDOCGridColumn
        '
        Me.NUMDOCGridColumn.Caption = "NUM_DOC"
        Me.NUMDOCGridColumn.FieldName = "NUMDOC"
        Me.NUMDOCGridColumn.Name = "NUMDOCGridColumn"
        '
        'ComprobanteIdGridColumn
        '
        Me.ComprobanteIdGridColumn.Caption = "Comprobante Id"
        Me.ComprobanteIdGridColumn.FieldName = "ComprobanteId"
        Me.ComprobanteIdGridColumn.Name = "ComprobanteIdGridColumn"
        '
        'OperacionIdGridColumn
        '
        Me.OperacionIdGridColumn.Caption = "Operacion Id"
        Me.OperacionIdGridColumn.FieldName = "OperacionId"
        Me.OperacionIdGridColumn.Name = "OperacionIdGridColumn"
        '
        'ComprobanteBookIdGridColumn
        '
        Me.ComprobanteBookIdGridColumn.Caption = "ComprobanteBookIdGridColumn"
        Me.ComprobanteBookIdGridColumn.FieldName = "ComprobanteBookId"
        Me.ComprobanteBookIdGridColumn.Name = "ComprobanteBookIdGridColumn"
        '
        'FolioSeriesGridColumn
        '
        Me.FolioSeriesGridColumn.Caption = "Folio Series"
        Me.FolioSeriesGridColumn.FieldName = "FolioSeries"
        Me.FolioSeriesGridColumn.Name = "FolioSeriesGridColumn"
        '
        'FacturasGridControl
        '
        Me.FacturasGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FacturasGridControl.Location = New System.Drawing.Point(0, 0)
        Me.FacturasGridControl.MainView = Me.FacturasGridView
        Me.FacturasGridControl.MenuManager = Me.RibbonControl
        Me.FacturasGridControl.Name = "FacturasGridControl"
        Me.FacturasGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.IsCancelledRepositoryItemCheckEdit, Me.RepositoryItemCheckEdit1})
        Me.FacturasGridControl.Size = New System.Drawing.Size(778, 421)
        Me.FacturasGridControl.TabIndex = 0
        Me.FacturasGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.FacturasGridView})
        '
        'InvoiceListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(778, 582)
        Me.Name = "InvoiceListForm"
        Me.Text = "InvoiceListForm"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsCancelledRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacturasGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacturasGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents FacturakRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ValidaNetRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents VerFacturaFKBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelarFacturaFKBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerFacturaVNBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AceptarCancelacionVNBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RechazarCancelacionVNBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BuscarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents HerramientasRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents ActualizarFacturasBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FacturasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FacturasGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RFCEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RFCReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmailReceptorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmailEmisorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UUIDGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioSerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaEmisionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaCancelacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaSolicitudGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EstatusCancelacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsCancelledGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CancelledOnGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CancelledOnSATGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents statusCancelacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AcuseCanceladoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsCancelledinguardataGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioNumberGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cxcFolioPolizaCancGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VisualizarAcuseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents IsCancelledRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents NUMDOCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ComprobanteIdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OperacionIdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ComprobanteBookIdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioSeriesGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsCancelledOnSATGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
End Namespace
