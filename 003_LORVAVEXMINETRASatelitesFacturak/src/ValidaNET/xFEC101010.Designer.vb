<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC101010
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
        Me.BarButtonItemUp = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemDown = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem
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
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemUp, Me.BarButtonItemDown, Me.BarButtonItemSave, Me.BarButtonItemClose})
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
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemUp)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemDown)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemSave)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Orden de las reglas"
        '
        'BarButtonItemUp
        '
        Me.BarButtonItemUp.Caption = "Subir"
        Me.BarButtonItemUp.Id = 1
        Me.BarButtonItemUp.Name = "BarButtonItemUp"
        '
        'BarButtonItemDown
        '
        Me.BarButtonItemDown.Caption = "Bajar"
        Me.BarButtonItemDown.Id = 2
        Me.BarButtonItemDown.Name = "BarButtonItemDown"
        '
        'BarButtonItemSave
        '
        Me.BarButtonItemSave.Caption = "Guardar"
        Me.BarButtonItemSave.Id = 3
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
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
        'xFEC101010
        '
        Me.ClientPanel.Controls.Add(Me.GridControlRules)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xFEC101010"
        Me.Text = "Reordenar Reglas de Impresión"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlRules As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewRules As DevExpress.XtraGrid.Views.Grid.GridView
End Class
