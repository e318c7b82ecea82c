Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xFEC1150010
    Inherits WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _B_Genera As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents _IL_Imagenes As DevExpress.Utils.ImageCollection
    Friend WithEvents _E_Page_1 As RibbonPage
    Friend WithEvents _P_Cfdi As RibbonPageGroup
    Friend WithEvents _LC_Content As LayoutControl
    Friend WithEvents _M_Cadena As MemoEdit
    Friend WithEvents _CE_PdfNH As CheckEdit
    Friend WithEvents _LCG_Main_Group As LayoutControlGroup
    Friend WithEvents _LCI_Cadena As LayoutControlItem
    Friend WithEvents _ESI_Desc_2 As EmptySpaceItem
    Friend WithEvents _LCI_PdfNH As LayoutControlItem
    Friend WithEvents _CE_ClaveT As CheckEdit
    Friend WithEvents _CE_Metodo As CheckEdit
    Friend WithEvents _CE_TipoC As CheckEdit
    Friend WithEvents _CE_Pago As CheckEdit
    Friend WithEvents _LCI_ClaveT As LayoutControlItem
    Friend WithEvents _LCI_Pago As LayoutControlItem
    Friend WithEvents _LCI_TipoC As LayoutControlItem
    Friend WithEvents _LCI_Metodo As LayoutControlItem

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC1150010))
        Me._E_Page_1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me._P_Cfdi = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me._B_Genera = New DevExpress.XtraBars.BarButtonItem()
        Me._IL_Imagenes = New DevExpress.Utils.ImageCollection(Me.components)
        Me._LC_Content = New DevExpress.XtraLayout.LayoutControl()
        Me._M_Cadena = New DevExpress.XtraEditors.MemoEdit()
        Me._CE_PdfNH = New DevExpress.XtraEditors.CheckEdit()
        Me._LCG_Main_Group = New DevExpress.XtraLayout.LayoutControlGroup()
        Me._LCI_Cadena = New DevExpress.XtraLayout.LayoutControlItem()
        Me._ESI_Desc_2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me._LCI_PdfNH = New DevExpress.XtraLayout.LayoutControlItem()
        Me._CE_ClaveT = New DevExpress.XtraEditors.CheckEdit()
        Me._LCI_ClaveT = New DevExpress.XtraLayout.LayoutControlItem()
        Me._CE_Metodo = New DevExpress.XtraEditors.CheckEdit()
        Me._LCI_Metodo = New DevExpress.XtraLayout.LayoutControlItem()
        Me._CE_TipoC = New DevExpress.XtraEditors.CheckEdit()
        Me._LCI_Pago = New DevExpress.XtraLayout.LayoutControlItem()
        Me._CE_Pago = New DevExpress.XtraEditors.CheckEdit()
        Me._LCI_TipoC = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._IL_Imagenes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._LC_Content.SuspendLayout()
        CType(Me._M_Cadena.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._CE_PdfNH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCG_Main_Group, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_Cadena, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ESI_Desc_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_PdfNH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._CE_ClaveT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_ClaveT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._CE_Metodo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_Metodo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._CE_TipoC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_Pago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._CE_Pago.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._LCI_TipoC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me._B_Genera})
        Me.RibbonControl.LargeImages = Me._IL_Imagenes
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me._E_Page_1})
        Me.RibbonControl.Size = New System.Drawing.Size(590, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me._LC_Content)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(590, 318)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Save_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Refresh_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Print_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Preview_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "TemplateOve_Icon.ico")
        '
        '_E_Page_1
        '
        Me._E_Page_1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me._P_Cfdi})
        Me._E_Page_1.Name = "_E_Page_1"
        Me._E_Page_1.Text = "Procesos"
        '
        '_P_Cfdi
        '
        Me._P_Cfdi.ItemLinks.Add(Me._B_Genera)
        Me._P_Cfdi.Name = "_P_Cfdi"
        Me._P_Cfdi.Text = "Cfdi"
        '
        '_B_Genera
        '
        Me._B_Genera.Caption = "Generar Cfdi"
        Me._B_Genera.Id = 9
        Me._B_Genera.ImageOptions.LargeImageIndex = 0
        Me._B_Genera.Name = "_B_Genera"
        '
        '_IL_Imagenes
        '
        Me._IL_Imagenes.ImageSize = New System.Drawing.Size(32, 32)
        Me._IL_Imagenes.ImageStream = CType(resources.GetObject("_IL_Imagenes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me._IL_Imagenes.Images.SetKeyName(0, "SAVE_W4_32.ico")
        '
        '_LC_Content
        '
        Me._LC_Content.Controls.Add(Me._CE_Pago)
        Me._LC_Content.Controls.Add(Me._CE_TipoC)
        Me._LC_Content.Controls.Add(Me._CE_Metodo)
        Me._LC_Content.Controls.Add(Me._CE_ClaveT)
        Me._LC_Content.Controls.Add(Me._M_Cadena)
        Me._LC_Content.Controls.Add(Me._CE_PdfNH)
        Me._LC_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me._LC_Content.Location = New System.Drawing.Point(0, 0)
        Me._LC_Content.Name = "_LC_Content"
        Me._LC_Content.OptionsView.UseDefaultDragAndDropRendering = False
        Me._LC_Content.Root = Me._LCG_Main_Group
        Me._LC_Content.Size = New System.Drawing.Size(590, 318)
        Me._LC_Content.TabIndex = 0
        Me._LC_Content.Text = "_LC_Content"
        '
        '_M_Cadena
        '
        Me._M_Cadena.Location = New System.Drawing.Point(12, 158)
        Me._M_Cadena.MenuManager = Me.RibbonControl
        Me._M_Cadena.Name = "_M_Cadena"
        Me._M_Cadena.Properties.ReadOnly = True
        Me._M_Cadena.Size = New System.Drawing.Size(566, 148)
        Me._M_Cadena.StyleController = Me._LC_Content
        Me._M_Cadena.TabIndex = 5
        '
        '_CE_PdfNH
        '
        Me._CE_PdfNH.Location = New System.Drawing.Point(12, 12)
        Me._CE_PdfNH.MenuManager = Me.RibbonControl
        Me._CE_PdfNH.Name = "_CE_PdfNH"
        Me._CE_PdfNH.Properties.Caption = "EL PDF es Requerido"
        Me._CE_PdfNH.Size = New System.Drawing.Size(566, 19)
        Me._CE_PdfNH.StyleController = Me._LC_Content
        Me._CE_PdfNH.TabIndex = 4
        '
        '_LCG_Main_Group
        '
        Me._LCG_Main_Group.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me._LCG_Main_Group.GroupBordersVisible = False
        Me._LCG_Main_Group.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me._LCI_Cadena, Me._ESI_Desc_2, Me._LCI_PdfNH, Me._LCI_ClaveT, Me._LCI_Metodo, Me._LCI_Pago, Me._LCI_TipoC})
        Me._LCG_Main_Group.Name = "Root"
        Me._LCG_Main_Group.Size = New System.Drawing.Size(590, 318)
        Me._LCG_Main_Group.TextVisible = False
        '
        '_LCI_Cadena
        '
        Me._LCI_Cadena.Control = Me._CE_PdfNH
        Me._LCI_Cadena.Location = New System.Drawing.Point(0, 0)
        Me._LCI_Cadena.Name = "_LCI_Cadena"
        Me._LCI_Cadena.Size = New System.Drawing.Size(570, 23)
        Me._LCI_Cadena.TextSize = New System.Drawing.Size(0, 0)
        Me._LCI_Cadena.TextVisible = False
        '
        '_ESI_Desc_2
        '
        Me._ESI_Desc_2.AllowHotTrack = False
        Me._ESI_Desc_2.Location = New System.Drawing.Point(0, 115)
        Me._ESI_Desc_2.Name = "_ESI_Desc_2"
        Me._ESI_Desc_2.Size = New System.Drawing.Size(570, 15)
        Me._ESI_Desc_2.TextSize = New System.Drawing.Size(0, 0)
        '
        '_LCI_PdfNH
        '
        Me._LCI_PdfNH.Control = Me._M_Cadena
        Me._LCI_PdfNH.Location = New System.Drawing.Point(0, 130)
        Me._LCI_PdfNH.Name = "_LCI_PdfNH"
        Me._LCI_PdfNH.Size = New System.Drawing.Size(570, 168)
        Me._LCI_PdfNH.Text = "Leyenda de Excepción PDF"
        Me._LCI_PdfNH.TextLocation = DevExpress.Utils.Locations.Top
        Me._LCI_PdfNH.TextSize = New System.Drawing.Size(107, 13)
        '
        '_CE_ClaveT
        '
        Me._CE_ClaveT.Enabled = False
        Me._CE_ClaveT.Location = New System.Drawing.Point(12, 35)
        Me._CE_ClaveT.MenuManager = Me.RibbonControl
        Me._CE_ClaveT.Name = "_CE_ClaveT"
        Me._CE_ClaveT.Properties.Caption = "Clave de Tienda"
        Me._CE_ClaveT.Size = New System.Drawing.Size(566, 19)
        Me._CE_ClaveT.StyleController = Me._LC_Content
        Me._CE_ClaveT.TabIndex = 6
        '
        '_LCI_ClaveT
        '
        Me._LCI_ClaveT.Control = Me._CE_ClaveT
        Me._LCI_ClaveT.Location = New System.Drawing.Point(0, 23)
        Me._LCI_ClaveT.Name = "_LCI_ClaveT"
        Me._LCI_ClaveT.Size = New System.Drawing.Size(570, 23)
        Me._LCI_ClaveT.TextSize = New System.Drawing.Size(0, 0)
        Me._LCI_ClaveT.TextVisible = False
        '
        '_CE_Metodo
        '
        Me._CE_Metodo.Enabled = False
        Me._CE_Metodo.Location = New System.Drawing.Point(12, 58)
        Me._CE_Metodo.MenuManager = Me.RibbonControl
        Me._CE_Metodo.Name = "_CE_Metodo"
        Me._CE_Metodo.Properties.Caption = "Clave de Tienda"
        Me._CE_Metodo.Size = New System.Drawing.Size(566, 19)
        Me._CE_Metodo.StyleController = Me._LC_Content
        Me._CE_Metodo.TabIndex = 7
        '
        '_LCI_Metodo
        '
        Me._LCI_Metodo.Control = Me._CE_Metodo
        Me._LCI_Metodo.Location = New System.Drawing.Point(0, 46)
        Me._LCI_Metodo.Name = "_LCI_Metodo"
        Me._LCI_Metodo.Size = New System.Drawing.Size(570, 23)
        Me._LCI_Metodo.TextSize = New System.Drawing.Size(0, 0)
        Me._LCI_Metodo.TextVisible = False
        '
        '_CE_TipoC
        '
        Me._CE_TipoC.Enabled = False
        Me._CE_TipoC.Location = New System.Drawing.Point(12, 81)
        Me._CE_TipoC.MenuManager = Me.RibbonControl
        Me._CE_TipoC.Name = "_CE_TipoC"
        Me._CE_TipoC.Properties.Caption = "Clave de Tienda"
        Me._CE_TipoC.Size = New System.Drawing.Size(566, 19)
        Me._CE_TipoC.StyleController = Me._LC_Content
        Me._CE_TipoC.TabIndex = 8
        '
        '_LCI_Pago
        '
        Me._LCI_Pago.Control = Me._CE_TipoC
        Me._LCI_Pago.Location = New System.Drawing.Point(0, 69)
        Me._LCI_Pago.Name = "_LCI_Pago"
        Me._LCI_Pago.Size = New System.Drawing.Size(570, 23)
        Me._LCI_Pago.TextSize = New System.Drawing.Size(0, 0)
        Me._LCI_Pago.TextVisible = False
        '
        '_CE_Pago
        '
        Me._CE_Pago.Enabled = False
        Me._CE_Pago.Location = New System.Drawing.Point(12, 104)
        Me._CE_Pago.MenuManager = Me.RibbonControl
        Me._CE_Pago.Name = "_CE_Pago"
        Me._CE_Pago.Properties.Caption = "Clave de Tienda"
        Me._CE_Pago.Size = New System.Drawing.Size(566, 19)
        Me._CE_Pago.StyleController = Me._LC_Content
        Me._CE_Pago.TabIndex = 9
        '
        '_LCI_TipoC
        '
        Me._LCI_TipoC.Control = Me._CE_Pago
        Me._LCI_TipoC.Location = New System.Drawing.Point(0, 92)
        Me._LCI_TipoC.Name = "_LCI_TipoC"
        Me._LCI_TipoC.Size = New System.Drawing.Size(570, 23)
        Me._LCI_TipoC.TextSize = New System.Drawing.Size(0, 0)
        Me._LCI_TipoC.TextVisible = False
        '
        'xFEC1150010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 479)
        Me.Name = "xFEC1150010"
        Me.Text = "Modificar Paramétros de Generación"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._IL_Imagenes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me._LC_Content.ResumeLayout(False)
        CType(Me._M_Cadena.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._CE_PdfNH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCG_Main_Group, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_Cadena, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ESI_Desc_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_PdfNH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._CE_ClaveT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_ClaveT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._CE_Metodo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_Metodo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._CE_TipoC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_Pago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._CE_Pago.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._LCI_TipoC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
