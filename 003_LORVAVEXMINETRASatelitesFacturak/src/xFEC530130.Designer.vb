Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraVerticalGrid.Rows
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Wizards
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Grids
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Runtime.CompilerServices
Imports LORVAVEX.MINETRA.Satelites.Facturak.FacturakService
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC530130
Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

'Form reemplaza a Dispose para limpiar la lista de componentes.
<System.Diagnostics.DebuggerNonUserCode()> _
Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
    End If
    MyBase.Dispose(disposing)
End Sub

'Requerido por el Diseñador de Windows Forms
Private components As System.ComponentModel.IContainer

'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
'Se puede modificar usando el Diseñador de Windows Forms.  
'No lo modifique con el editor de código.
<System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC530130))
    Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Me.SmallImageCollection = New DevExpress.Utils.ImageCollection()
    Me.DefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel()
    Me.ImageCollection = New DevExpress.Utils.ImageCollection()
    Me.btnCrTpType = New DevExpress.XtraBars.BarButtonItem()
    Me.ActualizaGrid = New DevExpress.XtraBars.BarButtonItem()
    Me.PageGeneral = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.GridRequest = New DevExpress.XtraGrid.GridControl()
    Me.GridViewRequest = New DevExpress.XtraGrid.Views.Grid.GridView()
    Me.colCheck = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.colUseTemplate = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.colRegimen = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
    Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.colEstatus = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
    Me.colDateDescarga = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.RequestBindingSource = New System.Windows.Forms.BindingSource()
    Me.LookUpTemplateBindingSource = New System.Windows.Forms.BindingSource()
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ClientPanel.SuspendLayout()
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridRequest, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridViewRequest, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RequestBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LookUpTemplateBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'RibbonControl
    '
    Me.RibbonControl.ExpandCollapseItem.Id = 0
    Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnCrTpType, Me.ActualizaGrid})
    Me.RibbonControl.LargeImages = Me.ImageCollection
    Me.RibbonControl.MaxItemId = 9
    Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.PageGeneral})
    Me.RibbonControl.Size = New System.Drawing.Size(564, 144)
    '
    'ClientPanel
    '
    Me.ClientPanel.Controls.Add(Me.GridRequest)
    Me.ClientPanel.Location = New System.Drawing.Point(0, 144)
    Me.ClientPanel.Size = New System.Drawing.Size(564, 209)
    '
    'GeneralSmallImageCollection
    '
    Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.GeneralSmallImageCollection.Images.SetKeyName(0, "18127.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(1, "18134.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(2, "18133.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(3, "18177.png")
    '
    'SmallImageCollection
    '
    Me.SmallImageCollection.ImageSize = New System.Drawing.Size(12, 12)
    Me.SmallImageCollection.ImageStream = CType(resources.GetObject("SmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.SmallImageCollection.Images.SetKeyName(0, "time.png")
    Me.SmallImageCollection.Images.SetKeyName(1, "Apply.png")
    Me.SmallImageCollection.Images.SetKeyName(2, "close2.gif")
    '
    'ImageCollection
    '
    Me.ImageCollection.ImageSize = New System.Drawing.Size(32, 32)
    Me.ImageCollection.ImageStream = CType(resources.GetObject("ImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.ImageCollection.Images.SetKeyName(0, "templates.png")
    Me.ImageCollection.Images.SetKeyName(1, "Accounts.png")
    Me.ImageCollection.Images.SetKeyName(2, "Activities.png")
    Me.ImageCollection.Images.SetKeyName(3, "Activities2.png")
    Me.ImageCollection.Images.SetKeyName(4, "Add.gif")
    Me.ImageCollection.Images.SetKeyName(5, "Add.png")
    Me.ImageCollection.Images.SetKeyName(6, "Address.png")
    Me.ImageCollection.Images.SetKeyName(7, "Appointments.png")
    Me.ImageCollection.Images.SetKeyName(8, "Apply.png")
    Me.ImageCollection.Images.SetKeyName(9, "ApplyFilter.png")
    Me.ImageCollection.Images.SetKeyName(10, "Attach.png")
    Me.ImageCollection.Images.SetKeyName(11, "Calendar_Day.png")
    Me.ImageCollection.Images.SetKeyName(12, "Calendar_Month.png")
    Me.ImageCollection.Images.SetKeyName(13, "Calendar_Work_Week.png")
    Me.ImageCollection.Images.SetKeyName(14, "Calendar_WorkWeek.png")
    Me.ImageCollection.Images.SetKeyName(15, "Calendar_Week.png")
    Me.ImageCollection.Images.SetKeyName(16, "Cancel.png")
    Me.ImageCollection.Images.SetKeyName(17, "Cash.png")
    Me.ImageCollection.Images.SetKeyName(18, "changeprogram.gif")
    Me.ImageCollection.Images.SetKeyName(19, "Change_to_.png")
    Me.ImageCollection.Images.SetKeyName(20, "chart.png")
    Me.ImageCollection.Images.SetKeyName(21, "chart2.png")
    Me.ImageCollection.Images.SetKeyName(22, "Clear.png")
    Me.ImageCollection.Images.SetKeyName(23, "Clock.png")
    Me.ImageCollection.Images.SetKeyName(24, "Close.png")
    Me.ImageCollection.Images.SetKeyName(25, "close2.gif")
    Me.ImageCollection.Images.SetKeyName(26, "Copy.png")
    Me.ImageCollection.Images.SetKeyName(27, "Copy2.png")
    Me.ImageCollection.Images.SetKeyName(28, "currency.png")
    '
    'btnCrTpType
    '
    Me.btnCrTpType.Caption = "Cargar Plantilla"
    Me.btnCrTpType.Id = 7
    Me.btnCrTpType.LargeImageIndex = 26
    Me.btnCrTpType.Name = "btnCrTpType"
    SuperToolTip1.Items.Add(ToolTipTitleItem1)
    SuperToolTip1.Items.Add(ToolTipItem1)
    SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
    SuperToolTip1.Items.Add(ToolTipTitleItem3)
    ToolTipTitleItem1.Text = "Agrega un Layout al Tipo de Comprobante"
    ToolTipItem1.LeftIndent = 6
    ToolTipItem1.Text = "Con la finalidad de que las Facturas que se generen con base en dicho CBB utilicen" & _
" el Formato o Layout real construido en Crystal Report."
    ToolTipTitleItem3.LeftIndent = 6
    ToolTipTitleItem3.Text = "<b>Presione [F1] para obtener más ayuda.</b>"
    Me.btnCrTpType.SuperTip = SuperToolTip1
    '
    'ActualizaGrid
    '
    Me.ActualizaGrid.Caption = "Actualizar"
    Me.ActualizaGrid.Id = 8
    Me.ActualizaGrid.LargeImageIndex = 8
    Me.ActualizaGrid.Name = "ActualizaGrid"
    SuperToolTip2.Items.Add(ToolTipTitleItem4)
    SuperToolTip2.Items.Add(ToolTipItem2)
    SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
    SuperToolTip2.Items.Add(ToolTipTitleItem2)
    ToolTipTitleItem4.Text = "Actualizar lista"
    ToolTipItem2.LeftIndent = 6
    ToolTipItem2.Text = "Actualiza la lista de objetos con la base de datos actual"
    ToolTipTitleItem2.LeftIndent = 6
    ToolTipTitleItem2.Text = "<b>Presione [F1] para obtener más ayuda.</b>"
    Me.ActualizaGrid.SuperTip = SuperToolTip2
    '
    'PageGeneral
    '
    Me.PageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
    Me.PageGeneral.Name = "PageGeneral"
    Me.PageGeneral.Text = "Plantilla"
    '
    'RibbonPageGroup1
    '
    Me.RibbonPageGroup1.ItemLinks.Add(Me.btnCrTpType)
    Me.RibbonPageGroup1.ItemLinks.Add(Me.ActualizaGrid)
    Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
    Me.RibbonPageGroup1.Text = "Complemento de Pagos"
    '
    'GridRequest
    '
    Me.GridRequest.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GridRequest.Location = New System.Drawing.Point(0, 0)
    Me.GridRequest.MainView = Me.GridViewRequest
    Me.GridRequest.MenuManager = Me.RibbonControl
    Me.GridRequest.Name = "GridRequest"
    Me.GridRequest.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1, Me.RepositoryItemCheckEdit1})
    Me.GridRequest.Size = New System.Drawing.Size(564, 209)
    Me.GridRequest.TabIndex = 0
    Me.GridRequest.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRequest})
    '
    'GridViewRequest
    '
    Me.GridViewRequest.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCheck, Me.colUseTemplate, Me.colRegimen, Me.colStatus, Me.colEstatus, Me.colDateDescarga})
    Me.GridViewRequest.GridControl = Me.GridRequest
    Me.GridViewRequest.Name = "GridViewRequest"
    Me.GridViewRequest.OptionsBehavior.Editable = False
    Me.GridViewRequest.OptionsCustomization.AllowGroup = False
    Me.GridViewRequest.OptionsView.ShowGroupPanel = False
    '
    'colCheck
    '
    Me.colCheck.Caption = "Seleccionar"
    Me.colCheck.FieldName = "Selected"
    Me.colCheck.Name = "colCheck"
    Me.colCheck.Visible = True
    Me.colCheck.VisibleIndex = 0
    Me.colCheck.Width = 30
    '
    'colUseTemplate
    '
    Me.colUseTemplate.Caption = "Uso / Receptor"
    Me.colUseTemplate.FieldName = "TRec"
    Me.colUseTemplate.Name = "colUseTemplate"
    Me.colUseTemplate.Visible = True
    Me.colUseTemplate.VisibleIndex = 1
    Me.colUseTemplate.Width = 104
    '
    'colRegimen
    '
    Me.colRegimen.Caption = "TipoTemplate"
    Me.colRegimen.ColumnEdit = Me.RepositoryItemCheckEdit1
    Me.colRegimen.FieldName = "Regimen"
    Me.colRegimen.Name = "colRegimen"
    Me.colRegimen.Visible = True
    Me.colRegimen.VisibleIndex = 2
    Me.colRegimen.Width = 104
    '
    'RepositoryItemCheckEdit1
    '
    Me.RepositoryItemCheckEdit1.AutoHeight = False
    Me.RepositoryItemCheckEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
    '
    'colStatus
    '
    Me.colStatus.Caption = "Estatus"
    Me.colStatus.FieldName = "Date_DSC"
    Me.colStatus.Name = "colStatus"
    Me.colStatus.Visible = True
    Me.colStatus.VisibleIndex = 3
    Me.colStatus.Width = 80
    '
    'colEstatus
    '
    Me.colEstatus.Caption = "estatus"
    Me.colEstatus.ColumnEdit = Me.RepositoryItemLookUpEdit1
    Me.colEstatus.FieldName = "estatus"
    Me.colEstatus.Name = "colEstatus"
    Me.colEstatus.Visible = True
    Me.colEstatus.VisibleIndex = 4
    Me.colEstatus.Width = 115
    '
    'RepositoryItemLookUpEdit1
    '
    Me.RepositoryItemLookUpEdit1.AutoHeight = False
    Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
    '
    'colDateDescarga
    '
    Me.colDateDescarga.Caption = "Fecha Descarga DSC"
    Me.colDateDescarga.FieldName = "Id_RequestTemplate"
    Me.colDateDescarga.Name = "colDateDescarga"
    Me.colDateDescarga.Visible = True
    Me.colDateDescarga.VisibleIndex = 5
    Me.colDateDescarga.Width = 80
    '
    'RequestBindingSource
    '
    Me.RequestBindingSource.DataSource = GetType(LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_RequestTemplateInfo)
    '
    'LookUpTemplateBindingSource
    '
    Me.LookUpTemplateBindingSource.DataSource = GetType(LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_SupplierInfo.eRFCType)
    '
    'xFEC530130
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(564, 384)
    Me.MaximizeBox = False
    Me.Name = "xFEC530130"
    Me.Text = "xFEC530130 - Solicitudes Webservice"
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ClientPanel.ResumeLayout(False)
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridRequest, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridViewRequest, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RequestBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LookUpTemplateBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

End Sub
Friend WithEvents btnCrTpType As BarButtonItem
Friend WithEvents ImageCollection As ImageCollection
Friend WithEvents DefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
Friend WithEvents SmallImageCollection As ImageCollection
Friend WithEvents ActualizaGrid As BarButtonItem
Friend WithEvents PageGeneral As RibbonPage
Friend WithEvents RibbonPageGroup1 As RibbonPageGroup
Friend WithEvents GridRequest As DevExpress.XtraGrid.GridControl
Friend WithEvents GridViewRequest As DevExpress.XtraGrid.Views.Grid.GridView
Friend WithEvents colCheck As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents colUseTemplate As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents colRegimen As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents colEstatus As GridColumn
Friend WithEvents RepositoryItemLookUpEdit1 As RepositoryItemLookUpEdit
Friend WithEvents colDateDescarga As GridColumn
Friend WithEvents RequestBindingSource As BindingSource
Friend WithEvents LookUpTemplateBindingSource As BindingSource
Friend WithEvents RepositoryItemCheckEdit1 As RepositoryItemLookUpEdit
End Class
