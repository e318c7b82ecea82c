<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC710010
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
        Me.BarButtonItemNew = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemEdit = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemClose = New DevExpress.XtraBars.BarButtonItem
        Me.GridControlRules = New DevExpress.XtraGrid.GridControl
        Me.GridViewRules = New DevExpress.XtraGrid.Views.Grid.GridView
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemNew, Me.BarButtonItemEdit, Me.BarButtonItemRefresh, Me.BarButtonItemClose})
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
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemNew)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemEdit)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemRefresh)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Reglas de impresión"
        '
        'BarButtonItemNew
        '
        Me.BarButtonItemNew.Caption = "Nueva regla"
        Me.BarButtonItemNew.Id = 1
        Me.BarButtonItemNew.Name = "BarButtonItemNew"
        '
        'BarButtonItemEdit
        '
        Me.BarButtonItemEdit.Caption = "Editar regla"
        Me.BarButtonItemEdit.Id = 2
        Me.BarButtonItemEdit.Name = "BarButtonItemEdit"
        '
        'BarButtonItemRefresh
        '
        Me.BarButtonItemRefresh.Caption = "Actualizar"
        Me.BarButtonItemRefresh.Id = 3
        Me.BarButtonItemRefresh.Name = "BarButtonItemRefresh"
        '
        'BarButtonItemClose
        '
        Me.BarButtonItemClose.Caption = "Salir"
        Me.BarButtonItemClose.Id = 4
        Me.BarButtonItemClose.Name = "BarButtonItemClose"
        '
        'GridControlRules
        '
        Me.GridControlRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlRules.MainView = Me.GridViewRules
        Me.GridControlRules.Name = "GridControlRules"
        Me.GridControlRules.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewRules})
        '
        'GridViewRules
        '
        Me.GridViewRules.GridControl = Me.GridControlRules
        Me.GridViewRules.Name = "GridViewRules"
        Me.GridViewRules.OptionsBehavior.Editable = False
        '
        'xFEC710010
        '
        Me.ClientPanel.Controls.Add(Me.GridControlRules)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xFEC710010"
        Me.Text = "Reglas de Impresión"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlRules As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewRules As DevExpress.XtraGrid.Views.Grid.GridView
End Class
