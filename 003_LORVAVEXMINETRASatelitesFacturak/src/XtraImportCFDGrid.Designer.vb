<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraImportCFDGrid
	Inherits DevExpress.XtraEditors.XtraUserControl

	'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub


    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ValidatedFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ValidateFilesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.VALIDACIONOkColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ArchivoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RtColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.SerieColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit9 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.TotalColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MonedaColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RegimenColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MetodoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MSG_ImportacionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit6 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FolioNumericoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.cboRz_EmisorColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cboRz_ReceptorColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.versionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmisorRfcColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRfcColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.receptorNombreColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.emisorNombreColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.condicionesDePagoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tipoDeComprobanteColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.fechaColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FormaPagoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SistemaColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.chkSystemCol = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.lugarExpedicionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LinkColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.ConceptoVgrid = New DevExpress.XtraVerticalGrid.VGridControl()
        Me.RepositoryItemCheckEdit12 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit13 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit14 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit15 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit16 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit17 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit18 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemMemoEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.EditorRowCantidad = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowValorUnitario = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowDescripcion = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowClaveUnidad = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowUnidad = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowImporte = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowClaveProdServ = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowDescuento = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIva = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowNoIdentificacion = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowNombreEmisor = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIepsTraslado = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIepsRetenido = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIvaRetenido = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIsrRetenido = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowIvaTraslado = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowTotalImpuestosRetenidos = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.erBoletosUUID = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.EditorRowTotalImpuestosTrasladados = New DevExpress.XtraVerticalGrid.Rows.EditorRow()
        Me.MSG_CertificadoColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidateFilesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSystemCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConceptoVgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ValidatedFilesGridControl
        '
        Me.ValidatedFilesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ValidatedFilesGridControl.Location = New System.Drawing.Point(0, 0)
        Me.ValidatedFilesGridControl.MainView = Me.ValidateFilesGridView
        Me.ValidatedFilesGridControl.Name = "ValidatedFilesGridControl"
        Me.ValidatedFilesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemHyperLinkEdit1, Me.RepositoryItemCheckEdit9, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit4, Me.RepositoryItemCheckEdit5, Me.RepositoryItemCheckEdit6, Me.chkSystemCol, Me.RepositoryItemMemoEdit1})
        Me.ValidatedFilesGridControl.Size = New System.Drawing.Size(631, 281)
        Me.ValidatedFilesGridControl.TabIndex = 8
        Me.ValidatedFilesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ValidateFilesGridView})
        '
        'ValidateFilesGridView
        '
        Me.ValidateFilesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.VALIDACIONOkColumn, Me.ArchivoColumn, Me.FolioColumn, Me.RtColumn, Me.SerieColumn, Me.TotalColumn, Me.MonedaColumn, Me.RegimenColumn, Me.MetodoColumn, Me.MSG_CertificadoColumn, Me.MSG_ImportacionColumn, Me.FolioNumericoColumn, Me.cboRz_EmisorColumn, Me.cboRz_ReceptorColumn, Me.versionColumn, Me.EmisorRfcColumn, Me.ReceptorRfcColumn, Me.receptorNombreColumn, Me.emisorNombreColumn, Me.condicionesDePagoColumn, Me.tipoDeComprobanteColumn, Me.fechaColumn, Me.FormaPagoColumn, Me.SistemaColumn, Me.lugarExpedicionColumn, Me.LinkColumn})
        Me.ValidateFilesGridView.GridControl = Me.ValidatedFilesGridControl
        Me.ValidateFilesGridView.Name = "ValidateFilesGridView"
        Me.ValidateFilesGridView.OptionsView.ColumnAutoWidth = False
        Me.ValidateFilesGridView.OptionsView.RowAutoHeight = True
        Me.ValidateFilesGridView.OptionsView.ShowFooter = True
        Me.ValidateFilesGridView.OptionsView.ShowGroupPanel = False
        Me.ValidateFilesGridView.OptionsView.ShowPreview = True
        Me.ValidateFilesGridView.PreviewFieldName = "MSG_Importacion"
        '
        'VALIDACIONOkColumn
        '
        Me.VALIDACIONOkColumn.Caption = "Val"
        Me.VALIDACIONOkColumn.FieldName = "VALIDACIONOK"
        Me.VALIDACIONOkColumn.Name = "VALIDACIONOkColumn"
        Me.VALIDACIONOkColumn.OptionsColumn.AllowEdit = False
        Me.VALIDACIONOkColumn.OptionsColumn.AllowFocus = False
        Me.VALIDACIONOkColumn.OptionsColumn.ReadOnly = True
        '
        'ArchivoColumn
        '
        Me.ArchivoColumn.Caption = "Archivo"
        Me.ArchivoColumn.FieldName = "Archivo"
        Me.ArchivoColumn.Name = "ArchivoColumn"
        Me.ArchivoColumn.OptionsColumn.AllowEdit = False
        Me.ArchivoColumn.OptionsColumn.AllowFocus = False
        Me.ArchivoColumn.OptionsColumn.ReadOnly = True
        Me.ArchivoColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Archivo", "Total Docs: {0}")})
        Me.ArchivoColumn.Width = 323
        '
        'FolioColumn
        '
        Me.FolioColumn.Caption = "Rz_Emisor"
        Me.FolioColumn.FieldName = "RazonSocial_Emisor"
        Me.FolioColumn.Name = "FolioColumn"
        Me.FolioColumn.OptionsColumn.AllowEdit = False
        Me.FolioColumn.OptionsColumn.AllowFocus = False
        Me.FolioColumn.OptionsColumn.ReadOnly = True
        Me.FolioColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "RazonSocial_Emisor", "Total Docs: {0}")})
        Me.FolioColumn.Visible = True
        Me.FolioColumn.VisibleIndex = 0
        Me.FolioColumn.Width = 100
        '
        'RtColumn
        '
        Me.RtColumn.Caption = "T*"
        Me.RtColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.RtColumn.FieldName = "REGISTRADO"
        Me.RtColumn.Name = "RtColumn"
        Me.RtColumn.OptionsColumn.AllowEdit = False
        Me.RtColumn.OptionsColumn.AllowFocus = False
        Me.RtColumn.OptionsColumn.ReadOnly = True
        Me.RtColumn.Visible = True
        Me.RtColumn.VisibleIndex = 2
        Me.RtColumn.Width = 58
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'SerieColumn
        '
        Me.SerieColumn.Caption = "Sti"
        Me.SerieColumn.ColumnEdit = Me.RepositoryItemCheckEdit9
        Me.SerieColumn.FieldName = "saldoTimbre"
        Me.SerieColumn.Name = "SerieColumn"
        Me.SerieColumn.OptionsColumn.AllowEdit = False
        Me.SerieColumn.OptionsColumn.AllowFocus = False
        Me.SerieColumn.OptionsColumn.ReadOnly = True
        Me.SerieColumn.Visible = True
        Me.SerieColumn.VisibleIndex = 3
        Me.SerieColumn.Width = 58
        '
        'RepositoryItemCheckEdit9
        '
        Me.RepositoryItemCheckEdit9.AutoHeight = False
        Me.RepositoryItemCheckEdit9.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit9.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit9.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit9.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit9.Name = "RepositoryItemCheckEdit9"
        '
        'TotalColumn
        '
        Me.TotalColumn.Caption = "Cert"
        Me.TotalColumn.ColumnEdit = Me.RepositoryItemCheckEdit2
        Me.TotalColumn.FieldName = "emisorCertificadoVigente"
        Me.TotalColumn.Name = "TotalColumn"
        Me.TotalColumn.OptionsColumn.AllowEdit = False
        Me.TotalColumn.OptionsColumn.AllowFocus = False
        Me.TotalColumn.OptionsColumn.ReadOnly = True
        Me.TotalColumn.Visible = True
        Me.TotalColumn.VisibleIndex = 4
        Me.TotalColumn.Width = 58
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'MonedaColumn
        '
        Me.MonedaColumn.Caption = "USERD"
        Me.MonedaColumn.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.MonedaColumn.FieldName = "USERD"
        Me.MonedaColumn.Name = "MonedaColumn"
        Me.MonedaColumn.OptionsColumn.AllowEdit = False
        Me.MonedaColumn.OptionsColumn.AllowFocus = False
        Me.MonedaColumn.OptionsColumn.ReadOnly = True
        Me.MonedaColumn.Visible = True
        Me.MonedaColumn.VisibleIndex = 5
        Me.MonedaColumn.Width = 58
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'RegimenColumn
        '
        Me.RegimenColumn.Caption = "Cancel"
        Me.RegimenColumn.ColumnEdit = Me.RepositoryItemCheckEdit4
        Me.RegimenColumn.FieldName = "CANCELADO"
        Me.RegimenColumn.Name = "RegimenColumn"
        Me.RegimenColumn.OptionsColumn.AllowEdit = False
        Me.RegimenColumn.OptionsColumn.AllowFocus = False
        Me.RegimenColumn.OptionsColumn.ReadOnly = True
        Me.RegimenColumn.Visible = True
        Me.RegimenColumn.VisibleIndex = 6
        Me.RegimenColumn.Width = 58
        '
        'RepositoryItemCheckEdit4
        '
        Me.RepositoryItemCheckEdit4.AutoHeight = False
        Me.RepositoryItemCheckEdit4.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit4.Name = "RepositoryItemCheckEdit4"
        '
        'MetodoColumn
        '
        Me.MetodoColumn.Caption = "Pagado"
        Me.MetodoColumn.ColumnEdit = Me.RepositoryItemCheckEdit5
        Me.MetodoColumn.FieldName = "PAGADO"
        Me.MetodoColumn.Name = "MetodoColumn"
        Me.MetodoColumn.OptionsColumn.AllowEdit = False
        Me.MetodoColumn.OptionsColumn.AllowFocus = False
        Me.MetodoColumn.OptionsColumn.ReadOnly = True
        Me.MetodoColumn.Visible = True
        Me.MetodoColumn.VisibleIndex = 7
        Me.MetodoColumn.Width = 58
        '
        'RepositoryItemCheckEdit5
        '
        Me.RepositoryItemCheckEdit5.AutoHeight = False
        Me.RepositoryItemCheckEdit5.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit5.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit5.Name = "RepositoryItemCheckEdit5"
        '
        'MSG_ImportacionColumn
        '
        Me.MSG_ImportacionColumn.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MSG_ImportacionColumn.AppearanceCell.Options.UseBackColor = True
        Me.MSG_ImportacionColumn.Caption = "Err*"
        Me.MSG_ImportacionColumn.ColumnEdit = Me.RepositoryItemCheckEdit6
        Me.MSG_ImportacionColumn.FieldName = "ERRORES"
        Me.MSG_ImportacionColumn.MaxWidth = 60
        Me.MSG_ImportacionColumn.MinWidth = 60
        Me.MSG_ImportacionColumn.Name = "MSG_ImportacionColumn"
        Me.MSG_ImportacionColumn.OptionsColumn.AllowEdit = False
        Me.MSG_ImportacionColumn.OptionsColumn.AllowFocus = False
        Me.MSG_ImportacionColumn.OptionsColumn.ReadOnly = True
        Me.MSG_ImportacionColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "ERRORES", "Errores:{0}")})
        Me.MSG_ImportacionColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.MSG_ImportacionColumn.Visible = True
        Me.MSG_ImportacionColumn.VisibleIndex = 8
        Me.MSG_ImportacionColumn.Width = 60
        '
        'RepositoryItemCheckEdit6
        '
        Me.RepositoryItemCheckEdit6.AutoHeight = False
        Me.RepositoryItemCheckEdit6.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit6.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit6.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.RepositoryItemCheckEdit6.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.RepositoryItemCheckEdit6.Name = "RepositoryItemCheckEdit6"
        '
        'FolioNumericoColumn
        '
        Me.FolioNumericoColumn.Caption = "Err*"
        Me.FolioNumericoColumn.ColumnEdit = Me.RepositoryItemMemoEdit1
        Me.FolioNumericoColumn.FieldName = "MSG_Importacion"
        Me.FolioNumericoColumn.Name = "FolioNumericoColumn"
        Me.FolioNumericoColumn.OptionsColumn.AllowEdit = False
        Me.FolioNumericoColumn.OptionsColumn.AllowFocus = False
        Me.FolioNumericoColumn.OptionsColumn.ReadOnly = True
        Me.FolioNumericoColumn.Visible = True
        Me.FolioNumericoColumn.VisibleIndex = 9
        Me.FolioNumericoColumn.Width = 185
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'cboRz_EmisorColumn
        '
        Me.cboRz_EmisorColumn.Caption = "Nombre_Emisor"
        Me.cboRz_EmisorColumn.FieldName = "Nombre_Emisor"
        Me.cboRz_EmisorColumn.Name = "cboRz_EmisorColumn"
        Me.cboRz_EmisorColumn.OptionsColumn.AllowEdit = False
        Me.cboRz_EmisorColumn.OptionsColumn.AllowFocus = False
        Me.cboRz_EmisorColumn.OptionsColumn.ReadOnly = True
        Me.cboRz_EmisorColumn.Visible = True
        Me.cboRz_EmisorColumn.VisibleIndex = 11
        '
        'cboRz_ReceptorColumn
        '
        Me.cboRz_ReceptorColumn.Caption = "Razón_Social_Receptor"
        Me.cboRz_ReceptorColumn.FieldName = "Razón_Social_Receptor"
        Me.cboRz_ReceptorColumn.Name = "cboRz_ReceptorColumn"
        Me.cboRz_ReceptorColumn.OptionsColumn.AllowEdit = False
        Me.cboRz_ReceptorColumn.OptionsColumn.AllowFocus = False
        Me.cboRz_ReceptorColumn.OptionsColumn.ReadOnly = True
        Me.cboRz_ReceptorColumn.Visible = True
        Me.cboRz_ReceptorColumn.VisibleIndex = 12
        '
        'versionColumn
        '
        Me.versionColumn.Caption = "Versión"
        Me.versionColumn.FieldName = "versionCFD"
        Me.versionColumn.Name = "versionColumn"
        Me.versionColumn.OptionsColumn.AllowEdit = False
        Me.versionColumn.OptionsColumn.AllowFocus = False
        Me.versionColumn.OptionsColumn.ReadOnly = True
        Me.versionColumn.Visible = True
        Me.versionColumn.VisibleIndex = 13
        '
        'EmisorRfcColumn
        '
        Me.EmisorRfcColumn.Caption = "RFC_Emisor"
        Me.EmisorRfcColumn.FieldName = "RFC_Emisor"
        Me.EmisorRfcColumn.Name = "EmisorRfcColumn"
        Me.EmisorRfcColumn.OptionsColumn.AllowEdit = False
        Me.EmisorRfcColumn.OptionsColumn.AllowFocus = False
        Me.EmisorRfcColumn.OptionsColumn.ReadOnly = True
        Me.EmisorRfcColumn.Visible = True
        Me.EmisorRfcColumn.VisibleIndex = 14
        '
        'ReceptorRfcColumn
        '
        Me.ReceptorRfcColumn.Caption = "RFC_Receptor"
        Me.ReceptorRfcColumn.FieldName = "RFC_Receptor"
        Me.ReceptorRfcColumn.Name = "ReceptorRfcColumn"
        Me.ReceptorRfcColumn.OptionsColumn.AllowEdit = False
        Me.ReceptorRfcColumn.OptionsColumn.AllowFocus = False
        Me.ReceptorRfcColumn.OptionsColumn.ReadOnly = True
        Me.ReceptorRfcColumn.Visible = True
        Me.ReceptorRfcColumn.VisibleIndex = 15
        '
        'receptorNombreColumn
        '
        Me.receptorNombreColumn.Caption = "receptorNombre"
        Me.receptorNombreColumn.FieldName = "receptorNombre"
        Me.receptorNombreColumn.Name = "receptorNombreColumn"
        Me.receptorNombreColumn.OptionsColumn.AllowEdit = False
        Me.receptorNombreColumn.OptionsColumn.AllowFocus = False
        Me.receptorNombreColumn.OptionsColumn.ReadOnly = True
        Me.receptorNombreColumn.Visible = True
        Me.receptorNombreColumn.VisibleIndex = 16
        '
        'emisorNombreColumn
        '
        Me.emisorNombreColumn.Caption = "emisorNombre"
        Me.emisorNombreColumn.FieldName = "emisorNombre"
        Me.emisorNombreColumn.Name = "emisorNombreColumn"
        Me.emisorNombreColumn.OptionsColumn.AllowEdit = False
        Me.emisorNombreColumn.OptionsColumn.AllowFocus = False
        Me.emisorNombreColumn.OptionsColumn.ReadOnly = True
        Me.emisorNombreColumn.Visible = True
        Me.emisorNombreColumn.VisibleIndex = 17
        '
        'condicionesDePagoColumn
        '
        Me.condicionesDePagoColumn.Caption = "condicionesDePago"
        Me.condicionesDePagoColumn.FieldName = "condicionesDePago"
        Me.condicionesDePagoColumn.Name = "condicionesDePagoColumn"
        Me.condicionesDePagoColumn.OptionsColumn.AllowEdit = False
        Me.condicionesDePagoColumn.OptionsColumn.AllowFocus = False
        Me.condicionesDePagoColumn.OptionsColumn.ReadOnly = True
        Me.condicionesDePagoColumn.Visible = True
        Me.condicionesDePagoColumn.VisibleIndex = 18
        '
        'tipoDeComprobanteColumn
        '
        Me.tipoDeComprobanteColumn.Caption = "tipoDeComprobante"
        Me.tipoDeComprobanteColumn.FieldName = "tipoDeComprobante"
        Me.tipoDeComprobanteColumn.Name = "tipoDeComprobanteColumn"
        Me.tipoDeComprobanteColumn.OptionsColumn.AllowEdit = False
        Me.tipoDeComprobanteColumn.OptionsColumn.AllowFocus = False
        Me.tipoDeComprobanteColumn.OptionsColumn.ReadOnly = True
        Me.tipoDeComprobanteColumn.Visible = True
        Me.tipoDeComprobanteColumn.VisibleIndex = 19
        '
        'fechaColumn
        '
        Me.fechaColumn.Caption = "Fecha"
        Me.fechaColumn.DisplayFormat.FormatString = "MMMM dd, yyyy HH:mm "
        Me.fechaColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.fechaColumn.FieldName = "fecha"
        Me.fechaColumn.Name = "fechaColumn"
        Me.fechaColumn.OptionsColumn.AllowEdit = False
        Me.fechaColumn.OptionsColumn.AllowFocus = False
        Me.fechaColumn.OptionsColumn.ReadOnly = True
        Me.fechaColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Max, "fecha", "{0:MMMM dd, yyyy HH:mm}")})
        Me.fechaColumn.Visible = True
        Me.fechaColumn.VisibleIndex = 20
        '
        'FormaPagoColumn
        '
        Me.FormaPagoColumn.Caption = "Tipo de Pago"
        Me.FormaPagoColumn.FieldName = "forma_pago"
        Me.FormaPagoColumn.Name = "FormaPagoColumn"
        Me.FormaPagoColumn.OptionsColumn.AllowEdit = False
        Me.FormaPagoColumn.OptionsColumn.AllowFocus = False
        Me.FormaPagoColumn.OptionsColumn.ReadOnly = True
        Me.FormaPagoColumn.Visible = True
        Me.FormaPagoColumn.VisibleIndex = 21
        '
        'SistemaColumn
        '
        Me.SistemaColumn.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SistemaColumn.AppearanceCell.Options.UseBackColor = True
        Me.SistemaColumn.Caption = "Sys"
        Me.SistemaColumn.ColumnEdit = Me.chkSystemCol
        Me.SistemaColumn.FieldName = "SISTEMA"
        Me.SistemaColumn.Name = "SistemaColumn"
        Me.SistemaColumn.OptionsColumn.AllowEdit = False
        Me.SistemaColumn.OptionsColumn.AllowFocus = False
        Me.SistemaColumn.OptionsColumn.ReadOnly = True
        Me.SistemaColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "SISTEMA", "Sistema:{0}")})
        Me.SistemaColumn.Visible = True
        Me.SistemaColumn.VisibleIndex = 10
        '
        'chkSystemCol
        '
        Me.chkSystemCol.AutoHeight = False
        Me.chkSystemCol.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.chkSystemCol.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.chkSystemCol.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBoxGrayed
        Me.chkSystemCol.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.close
        Me.chkSystemCol.Name = "chkSystemCol"
        '
        'lugarExpedicionColumn
        '
        Me.lugarExpedicionColumn.Caption = "lugarExpedicion"
        Me.lugarExpedicionColumn.FieldName = "lugarExpedicion"
        Me.lugarExpedicionColumn.Name = "lugarExpedicionColumn"
        Me.lugarExpedicionColumn.Visible = True
        Me.lugarExpedicionColumn.VisibleIndex = 1
        '
        'LinkColumn
        '
        Me.LinkColumn.Caption = "Link"
        Me.LinkColumn.FieldName = "Link"
        Me.LinkColumn.Name = "LinkColumn"
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.RepositoryItemHyperLinkEdit1.SingleClick = True
        '
        'ConceptoVgrid
        '
        Me.ConceptoVgrid.Location = New System.Drawing.Point(3, 58)
        Me.ConceptoVgrid.Name = "ConceptoVgrid"
        Me.ConceptoVgrid.RecordWidth = 499
        Me.ConceptoVgrid.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit12, Me.RepositoryItemCheckEdit13, Me.RepositoryItemCheckEdit14, Me.RepositoryItemCheckEdit15, Me.RepositoryItemCheckEdit16, Me.RepositoryItemCheckEdit17, Me.RepositoryItemCheckEdit18, Me.RepositoryItemMemoEdit2})
        Me.ConceptoVgrid.Rows.AddRange(New DevExpress.XtraVerticalGrid.Rows.BaseRow() {Me.EditorRowCantidad, Me.EditorRowValorUnitario, Me.EditorRowDescripcion, Me.EditorRowClaveUnidad, Me.EditorRowUnidad, Me.EditorRowImporte, Me.EditorRowClaveProdServ, Me.EditorRowDescuento, Me.EditorRowIva, Me.EditorRowNoIdentificacion, Me.EditorRowNombreEmisor, Me.EditorRowIepsTraslado, Me.EditorRowIepsRetenido, Me.EditorRowIvaRetenido, Me.EditorRowIsrRetenido, Me.EditorRowIvaTraslado, Me.EditorRowTotalImpuestosRetenidos, Me.erBoletosUUID, Me.EditorRowTotalImpuestosTrasladados})
        Me.ConceptoVgrid.Size = New System.Drawing.Size(628, 220)
        Me.ConceptoVgrid.TabIndex = 9
        '
        'RepositoryItemCheckEdit12
        '
        Me.RepositoryItemCheckEdit12.AutoHeight = False
        Me.RepositoryItemCheckEdit12.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit12.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit12.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit12.Name = "RepositoryItemCheckEdit12"
        '
        'RepositoryItemCheckEdit13
        '
        Me.RepositoryItemCheckEdit13.AutoHeight = False
        Me.RepositoryItemCheckEdit13.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit13.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit13.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit13.Name = "RepositoryItemCheckEdit13"
        '
        'RepositoryItemCheckEdit14
        '
        Me.RepositoryItemCheckEdit14.AutoHeight = False
        Me.RepositoryItemCheckEdit14.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit14.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit14.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit14.Name = "RepositoryItemCheckEdit14"
        Me.RepositoryItemCheckEdit14.ReadOnly = True
        '
        'RepositoryItemCheckEdit15
        '
        Me.RepositoryItemCheckEdit15.AutoHeight = False
        Me.RepositoryItemCheckEdit15.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit15.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit15.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit15.Name = "RepositoryItemCheckEdit15"
        Me.RepositoryItemCheckEdit15.ReadOnly = True
        '
        'RepositoryItemCheckEdit16
        '
        Me.RepositoryItemCheckEdit16.AutoHeight = False
        Me.RepositoryItemCheckEdit16.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit16.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit16.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit16.Name = "RepositoryItemCheckEdit16"
        Me.RepositoryItemCheckEdit16.ReadOnly = True
        '
        'RepositoryItemCheckEdit17
        '
        Me.RepositoryItemCheckEdit17.AutoHeight = False
        Me.RepositoryItemCheckEdit17.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit17.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit17.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit17.Name = "RepositoryItemCheckEdit17"
        '
        'RepositoryItemCheckEdit18
        '
        Me.RepositoryItemCheckEdit18.AutoHeight = False
        Me.RepositoryItemCheckEdit18.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit18.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.ImageCheckBox1
        Me.RepositoryItemCheckEdit18.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.My.Resources.Resources.square
        Me.RepositoryItemCheckEdit18.Name = "RepositoryItemCheckEdit18"
        Me.RepositoryItemCheckEdit18.ReadOnly = True
        '
        'RepositoryItemMemoEdit2
        '
        Me.RepositoryItemMemoEdit2.Name = "RepositoryItemMemoEdit2"
        '
        'EditorRowCantidad
        '
        Me.EditorRowCantidad.Name = "EditorRowCantidad"
        Me.EditorRowCantidad.Properties.Caption = "Archivo"
        Me.EditorRowCantidad.Properties.FieldName = "Archivo"
        Me.EditorRowCantidad.Properties.ReadOnly = True
        '
        'EditorRowValorUnitario
        '
        Me.EditorRowValorUnitario.Name = "EditorRowValorUnitario"
        Me.EditorRowValorUnitario.Properties.Caption = "Rz_Emisor"
        Me.EditorRowValorUnitario.Properties.FieldName = "RazonSocial_Emisor"
        Me.EditorRowValorUnitario.Properties.ReadOnly = True
        '
        'EditorRowDescripcion
        '
        Me.EditorRowDescripcion.Name = "EditorRowDescripcion"
        Me.EditorRowDescripcion.Properties.Caption = "T*"
        Me.EditorRowDescripcion.Properties.FieldName = "REGISTRADO"
        Me.EditorRowDescripcion.Properties.ReadOnly = True
        Me.EditorRowDescripcion.Properties.RowEdit = Me.RepositoryItemCheckEdit12
        '
        'EditorRowClaveUnidad
        '
        Me.EditorRowClaveUnidad.Name = "EditorRowClaveUnidad"
        Me.EditorRowClaveUnidad.Properties.Caption = "Sti"
        Me.EditorRowClaveUnidad.Properties.FieldName = "saldoTimbre"
        Me.EditorRowClaveUnidad.Properties.ReadOnly = True
        Me.EditorRowClaveUnidad.Properties.RowEdit = Me.RepositoryItemCheckEdit13
        '
        'EditorRowUnidad
        '
        Me.EditorRowUnidad.Name = "EditorRowUnidad"
        Me.EditorRowUnidad.Properties.Caption = "Cert"
        Me.EditorRowUnidad.Properties.FieldName = "emisorCertificadoVigente"
        Me.EditorRowUnidad.Properties.ReadOnly = True
        Me.EditorRowUnidad.Properties.RowEdit = Me.RepositoryItemCheckEdit14
        '
        'EditorRowImporte
        '
        Me.EditorRowImporte.Name = "EditorRowImporte"
        Me.EditorRowImporte.Properties.Caption = "USERD"
        Me.EditorRowImporte.Properties.FieldName = "USERD"
        Me.EditorRowImporte.Properties.ReadOnly = True
        Me.EditorRowImporte.Properties.RowEdit = Me.RepositoryItemCheckEdit15
        '
        'EditorRowClaveProdServ
        '
        Me.EditorRowClaveProdServ.Name = "EditorRowClaveProdServ"
        Me.EditorRowClaveProdServ.Properties.Caption = "Cancel"
        Me.EditorRowClaveProdServ.Properties.FieldName = "CANCELADO"
        Me.EditorRowClaveProdServ.Properties.ReadOnly = True
        Me.EditorRowClaveProdServ.Properties.RowEdit = Me.RepositoryItemCheckEdit16
        '
        'EditorRowDescuento
        '
        Me.EditorRowDescuento.Name = "EditorRowDescuento"
        Me.EditorRowDescuento.Properties.Caption = "Pagado"
        Me.EditorRowDescuento.Properties.FieldName = "PAGADO"
        Me.EditorRowDescuento.Properties.ReadOnly = True
        Me.EditorRowDescuento.Properties.RowEdit = Me.RepositoryItemCheckEdit17
        '
        'EditorRowIva
        '
        Me.EditorRowIva.Name = "EditorRowIva"
        Me.EditorRowIva.Properties.Caption = "Errores"
        Me.EditorRowIva.Properties.FieldName = "ERRORES"
        Me.EditorRowIva.Properties.ReadOnly = True
        Me.EditorRowIva.Properties.RowEdit = Me.RepositoryItemCheckEdit18
        '
        'EditorRowNoIdentificacion
        '
        Me.EditorRowNoIdentificacion.Height = 80
        Me.EditorRowNoIdentificacion.Name = "EditorRowNoIdentificacion"
        Me.EditorRowNoIdentificacion.Properties.Caption = "Err*"
        Me.EditorRowNoIdentificacion.Properties.FieldName = "MSG_Importacion"
        Me.EditorRowNoIdentificacion.Properties.ReadOnly = True
        Me.EditorRowNoIdentificacion.Properties.RowEdit = Me.RepositoryItemMemoEdit2
        '
        'EditorRowNombreEmisor
        '
        Me.EditorRowNombreEmisor.Name = "EditorRowNombreEmisor"
        Me.EditorRowNombreEmisor.Properties.Caption = "Nombre Emisor"
        Me.EditorRowNombreEmisor.Properties.FieldName = "Nombre_Emisor"
        Me.EditorRowNombreEmisor.Properties.ReadOnly = True
        '
        'EditorRowIepsTraslado
        '
        Me.EditorRowIepsTraslado.Name = "EditorRowIepsTraslado"
        Me.EditorRowIepsTraslado.Properties.Caption = "Versión"
        Me.EditorRowIepsTraslado.Properties.FieldName = "versionCFD"
        Me.EditorRowIepsTraslado.Properties.ReadOnly = True
        '
        'EditorRowIepsRetenido
        '
        Me.EditorRowIepsRetenido.Name = "EditorRowIepsRetenido"
        Me.EditorRowIepsRetenido.Properties.Caption = "RFC_Emisor"
        Me.EditorRowIepsRetenido.Properties.FieldName = "RFC_Emisor"
        Me.EditorRowIepsRetenido.Properties.ReadOnly = True
        '
        'EditorRowIvaRetenido
        '
        Me.EditorRowIvaRetenido.Name = "EditorRowIvaRetenido"
        Me.EditorRowIvaRetenido.Properties.Caption = "RFC_Receptor"
        Me.EditorRowIvaRetenido.Properties.FieldName = "RFC_Receptor"
        Me.EditorRowIvaRetenido.Properties.ReadOnly = True
        '
        'EditorRowIsrRetenido
        '
        Me.EditorRowIsrRetenido.Name = "EditorRowIsrRetenido"
        Me.EditorRowIsrRetenido.Properties.Caption = "receptorNombre"
        Me.EditorRowIsrRetenido.Properties.FieldName = "receptorNombre"
        Me.EditorRowIsrRetenido.Properties.ReadOnly = True
        '
        'EditorRowIvaTraslado
        '
        Me.EditorRowIvaTraslado.Name = "EditorRowIvaTraslado"
        Me.EditorRowIvaTraslado.Properties.Caption = "emisorNombre"
        Me.EditorRowIvaTraslado.Properties.FieldName = "emisorNombre"
        Me.EditorRowIvaTraslado.Properties.ReadOnly = True
        '
        'EditorRowTotalImpuestosRetenidos
        '
        Me.EditorRowTotalImpuestosRetenidos.Name = "EditorRowTotalImpuestosRetenidos"
        Me.EditorRowTotalImpuestosRetenidos.Properties.Caption = "condicionesDePago"
        Me.EditorRowTotalImpuestosRetenidos.Properties.FieldName = "condicionesDePago"
        Me.EditorRowTotalImpuestosRetenidos.Properties.ReadOnly = True
        '
        'erBoletosUUID
        '
        Me.erBoletosUUID.Name = "erBoletosUUID"
        Me.erBoletosUUID.Properties.Caption = "tipoDeComprobante"
        Me.erBoletosUUID.Properties.FieldName = "tipoDeComprobante"
        Me.erBoletosUUID.Properties.ReadOnly = True
        '
        'EditorRowTotalImpuestosTrasladados
        '
        Me.EditorRowTotalImpuestosTrasladados.Name = "EditorRowTotalImpuestosTrasladados"
        Me.EditorRowTotalImpuestosTrasladados.Properties.Caption = "Fecha"
        Me.EditorRowTotalImpuestosTrasladados.Properties.FieldName = "fecha"
        Me.EditorRowTotalImpuestosTrasladados.Properties.Format.FormatString = "MMMM dd, yyyy HH:mm"
        Me.EditorRowTotalImpuestosTrasladados.Properties.Format.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.EditorRowTotalImpuestosTrasladados.Properties.ReadOnly = True
        '
        'MSG_CertificadoColumn
        '
        Me.MSG_CertificadoColumn.Caption = "MSG_Certificado"
        Me.MSG_CertificadoColumn.FieldName = "MSG_Certificado"
        Me.MSG_CertificadoColumn.Name = "MSG_CertificadoColumn"
        Me.MSG_CertificadoColumn.Visible = True
        Me.MSG_CertificadoColumn.VisibleIndex = 22
        '
        'XtraImportCFDGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ValidatedFilesGridControl)
        Me.Controls.Add(Me.ConceptoVgrid)
        Me.Name = "XtraImportCFDGrid"
        Me.Size = New System.Drawing.Size(631, 281)
        CType(Me.ValidatedFilesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidateFilesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSystemCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConceptoVgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ValidatedFilesGridControl As DevExpress.XtraGrid.GridControl
    Public WithEvents ValidateFilesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents VALIDACIONOkColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ArchivoColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RtColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents SerieColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit9 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents TotalColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents MonedaColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RegimenColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents MetodoColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents MSG_ImportacionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FolioNumericoColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents cboRz_EmisorColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cboRz_ReceptorColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents versionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmisorRfcColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ReceptorRfcColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents receptorNombreColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents emisorNombreColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents condicionesDePagoColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tipoDeComprobanteColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents fechaColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FormaPagoColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SistemaColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkSystemCol As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents lugarExpedicionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LinkColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents ConceptoVgrid As DevExpress.XtraVerticalGrid.VGridControl
    Friend WithEvents RepositoryItemCheckEdit12 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit13 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit14 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit15 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit16 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit17 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit18 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemMemoEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents EditorRowCantidad As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowValorUnitario As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowDescripcion As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowClaveUnidad As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowUnidad As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowImporte As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowClaveProdServ As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowDescuento As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIva As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowNoIdentificacion As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowNombreEmisor As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIepsTraslado As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIepsRetenido As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIvaRetenido As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIsrRetenido As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowIvaTraslado As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowTotalImpuestosRetenidos As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents erBoletosUUID As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents EditorRowTotalImpuestosTrasladados As DevExpress.XtraVerticalGrid.Rows.EditorRow
    Friend WithEvents MSG_CertificadoColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
