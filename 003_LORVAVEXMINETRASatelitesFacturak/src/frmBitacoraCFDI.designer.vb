<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBitacoraCFDI
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBitacoraCFDI))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnConsultar = New DevExpress.XtraEditors.SimpleButton()
        Me.dtFinal = New DevExpress.XtraEditors.DateEdit()
        Me.dtInicio = New DevExpress.XtraEditors.DateEdit()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Cliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clNombreCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clTablaCliente = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clPDF = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clXML = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clTipoDocumento = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clFolioInterno = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clFecha = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clUsuario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.clEstatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnExportarEXCEL = New DevExpress.XtraBars.BarButtonItem()
        Me.Images = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.dtFinal.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFinal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtInicio.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtInicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Images, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnExportarEXCEL})
        Me.RibbonControl.LargeImages = Me.Images
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(1014, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(1014, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Add")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Approve")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Close")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Save")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Go.png")
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnConsultar)
        Me.PanelControl1.Controls.Add(Me.dtInicio)
        Me.PanelControl1.Controls.Add(Me.dtFinal)
        Me.PanelControl1.Controls.Add(Me.Label2)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1014, 31)
        Me.PanelControl1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "al"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Del"
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(240, 4)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(75, 23)
        Me.btnConsultar.TabIndex = 4
        Me.btnConsultar.Text = "Consultar"
        '
        'dtFinal
        '
        Me.dtFinal.EditValue = New Date(2018, 2, 14, 9, 38, 57, 0)
        Me.dtFinal.Location = New System.Drawing.Point(149, 6)
        Me.dtFinal.MenuManager = Me.RibbonControl
        Me.dtFinal.Name = "dtFinal"
        Me.dtFinal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtFinal.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtFinal.Size = New System.Drawing.Size(85, 20)
        Me.dtFinal.TabIndex = 3
        '
        'dtInicio
        '
        Me.dtInicio.EditValue = New Date(2018, 2, 14, 9, 38, 57, 0)
        Me.dtInicio.Location = New System.Drawing.Point(37, 6)
        Me.dtInicio.MenuManager = Me.RibbonControl
        Me.dtInicio.Name = "dtInicio"
        Me.dtInicio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtInicio.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtInicio.Size = New System.Drawing.Size(85, 20)
        Me.dtInicio.TabIndex = 1
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 31)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.RibbonControl
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3})
        Me.GridControl1.Size = New System.Drawing.Size(1014, 386)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.GridColumn1, Me.Cliente, Me.clNombreCliente, Me.clTablaCliente, Me.GridColumn10, Me.clPDF, Me.clXML, Me.clTipoDocumento, Me.clFolioInterno, Me.clFecha, Me.clUsuario, Me.clEstatus})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.[ReadOnly] = True
        Me.GridView1.OptionsFind.AlwaysVisible = True
        Me.GridView1.OptionsPrint.AutoWidth = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowViewCaption = True
        Me.GridView1.ViewCaption = "Bitácora CFDI"
        '
        'colID
        '
        Me.colID.Caption = "ID"
        Me.colID.FieldName = "ID"
        Me.colID.Name = "colID"
        Me.colID.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "ID", "{0}")})
        Me.colID.Visible = True
        Me.colID.VisibleIndex = 0
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "ClienteMinetra"
        Me.GridColumn1.FieldName = "ClienteMinetra"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 1
        '
        'Cliente
        '
        Me.Cliente.Caption = "Cliente"
        Me.Cliente.FieldName = "Cliente"
        Me.Cliente.Name = "Cliente"
        Me.Cliente.Visible = True
        Me.Cliente.VisibleIndex = 2
        '
        'clNombreCliente
        '
        Me.clNombreCliente.Caption = "Nombre Cliente"
        Me.clNombreCliente.FieldName = "Nombre Cliente"
        Me.clNombreCliente.Name = "clNombreCliente"
        Me.clNombreCliente.Visible = True
        Me.clNombreCliente.VisibleIndex = 3
        '
        'clTablaCliente
        '
        Me.clTablaCliente.Caption = "Tabla Cliente"
        Me.clTablaCliente.FieldName = "Tabla Cliente"
        Me.clTablaCliente.Name = "clTablaCliente"
        Me.clTablaCliente.Visible = True
        Me.clTablaCliente.VisibleIndex = 4
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Emisor"
        Me.GridColumn10.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.GridColumn10.FieldName = "Emisor"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 5
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.DisplayValueChecked = "Exitoso"
        Me.RepositoryItemCheckEdit1.DisplayValueGrayed = "Error"
        Me.RepositoryItemCheckEdit1.DisplayValueUnchecked = "No Generado"
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'clPDF
        '
        Me.clPDF.Caption = "PDF"
        Me.clPDF.ColumnEdit = Me.RepositoryItemCheckEdit2
        Me.clPDF.FieldName = "PDF"
        Me.clPDF.Name = "clPDF"
        Me.clPDF.Visible = True
        Me.clPDF.VisibleIndex = 6
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.DisplayValueChecked = "Exitoso"
        Me.RepositoryItemCheckEdit2.DisplayValueGrayed = "Error"
        Me.RepositoryItemCheckEdit2.DisplayValueUnchecked = "No Generado"
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'clXML
        '
        Me.clXML.Caption = "XML"
        Me.clXML.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.clXML.FieldName = "XML"
        Me.clXML.Name = "clXML"
        Me.clXML.Visible = True
        Me.clXML.VisibleIndex = 7
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.DisplayValueChecked = "Exitoso"
        Me.RepositoryItemCheckEdit3.DisplayValueGrayed = "Error"
        Me.RepositoryItemCheckEdit3.DisplayValueUnchecked = "No Generado"
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'clTipoDocumento
        '
        Me.clTipoDocumento.Caption = "Tipo Documento"
        Me.clTipoDocumento.DisplayFormat.FormatString = "C2"
        Me.clTipoDocumento.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.clTipoDocumento.FieldName = "TipoDocumento"
        Me.clTipoDocumento.Name = "clTipoDocumento"
        Me.clTipoDocumento.Visible = True
        Me.clTipoDocumento.VisibleIndex = 8
        '
        'clFolioInterno
        '
        Me.clFolioInterno.Caption = "FolioInterno"
        Me.clFolioInterno.FieldName = "FolioInterno"
        Me.clFolioInterno.Name = "clFolioInterno"
        Me.clFolioInterno.Visible = True
        Me.clFolioInterno.VisibleIndex = 9
        '
        'clFecha
        '
        Me.clFecha.Caption = "Fecha"
        Me.clFecha.FieldName = "Fecha"
        Me.clFecha.Name = "clFecha"
        Me.clFecha.Visible = True
        Me.clFecha.VisibleIndex = 10
        '
        'clUsuario
        '
        Me.clUsuario.Caption = "Usuario"
        Me.clUsuario.FieldName = "Usuario"
        Me.clUsuario.Name = "clUsuario"
        Me.clUsuario.Visible = True
        Me.clUsuario.VisibleIndex = 11
        '
        'clEstatus
        '
        Me.clEstatus.Caption = "Estatus"
        Me.clEstatus.FieldName = "Estatus"
        Me.clEstatus.Name = "clEstatus"
        Me.clEstatus.Visible = True
        Me.clEstatus.VisibleIndex = 12
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.btnExportarEXCEL)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Acciones"
        '
        'btnExportarEXCEL
        '
        Me.btnExportarEXCEL.Caption = "Exportar a Excel"
        Me.btnExportarEXCEL.Id = 9
        Me.btnExportarEXCEL.LargeImageIndex = 0
        Me.btnExportarEXCEL.Name = "btnExportarEXCEL"
        Me.btnExportarEXCEL.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'Images
        '
        Me.Images.ImageSize = New System.Drawing.Size(32, 32)
        Me.Images.ImageStream = CType(resources.GetObject("Images.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.Images.Images.SetKeyName(0, "Down_32x32.png")
        '
        'frmBitacoraCFDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 579)
        Me.Name = "frmBitacoraCFDI"
        Me.Text = "Bitácora de Documentos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.dtFinal.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFinal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtInicio.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtInicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Images, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtFinal As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtInicio As DevExpress.XtraEditors.DateEdit
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Cliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clFolioInterno As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clPDF As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents clXML As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents clFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clTipoDocumento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clUsuario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnConsultar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnExportarEXCEL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Images As DevExpress.Utils.ImageCollection
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents clNombreCliente As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents clEstatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clTablaCliente As DevExpress.XtraGrid.Columns.GridColumn

End Class
