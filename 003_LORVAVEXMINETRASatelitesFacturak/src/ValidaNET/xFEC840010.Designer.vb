<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC840010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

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
        Me.components = New System.ComponentModel.Container
        Me.RibbonPageGeneral = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.RibbonPageGroupMain = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemClose = New DevExpress.XtraBars.BarButtonItem
        Me.GridControlTemplates = New DevExpress.XtraGrid.GridControl
        Me.GridViewTemplates = New DevExpress.XtraGrid.Views.Grid.GridView
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemSave, Me.BarButtonItemRefresh, Me.BarButtonItemClose})
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageGeneral})
        '
        'RibbonPageGeneral
        '
        Me.RibbonPageGeneral.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupMain})
        Me.RibbonPageGeneral.Name = "RibbonPageGeneral"
        Me.RibbonPageGeneral.Text = "General"
        '
        'RibbonPageGroupMain
        '
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemSave)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemRefresh)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Reglas de envío"
        '
        'BarButtonItemSave
        '
        Me.BarButtonItemSave.Caption = "Guardar"
        Me.BarButtonItemSave.Id = 1
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
        '
        'BarButtonItemRefresh
        '
        Me.BarButtonItemRefresh.Caption = "Actualizar"
        Me.BarButtonItemRefresh.Id = 2
        Me.BarButtonItemRefresh.Name = "BarButtonItemRefresh"
        '
        'BarButtonItemClose
        '
        Me.BarButtonItemClose.Caption = "Salir"
        Me.BarButtonItemClose.Id = 3
        Me.BarButtonItemClose.Name = "BarButtonItemClose"
        '
        'GridControlTemplates
        '
        Me.GridControlTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlTemplates.MainView = Me.GridViewTemplates
        Me.GridControlTemplates.Name = "GridControlTemplates"
        Me.GridControlTemplates.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewTemplates})
        '
        'GridViewTemplates
        '
        Me.GridViewTemplates.GridControl = Me.GridControlTemplates
        Me.GridViewTemplates.Name = "GridViewTemplates"
        Me.GridViewTemplates.OptionsBehavior.Editable = True
        '
        'xFEC840010
        '
        Me.ClientPanel.Controls.Add(Me.GridControlTemplates)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xFEC840010"
        Me.Text = "Reglas de Plantillas de Correo"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlTemplates As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewTemplates As DevExpress.XtraGrid.Views.Grid.GridView
End Class
