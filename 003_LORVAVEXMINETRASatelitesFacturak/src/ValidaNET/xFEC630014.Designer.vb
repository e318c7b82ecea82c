<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC630014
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
        Me.BarButtonItemRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemValidateSAT = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemClose = New DevExpress.XtraBars.BarButtonItem
        Me.GridControlReceived = New DevExpress.XtraGrid.GridControl
        Me.GridViewReceived = New DevExpress.XtraGrid.Views.Grid.GridView
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemRefresh, Me.BarButtonItemValidateSAT, Me.BarButtonItemClose})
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
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemRefresh)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemValidateSAT)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Facturas Recibidas"
        '
        'BarButtonItemRefresh
        '
        Me.BarButtonItemRefresh.Caption = "Actualizar"
        Me.BarButtonItemRefresh.Id = 1
        Me.BarButtonItemRefresh.Name = "BarButtonItemRefresh"
        '
        'BarButtonItemValidateSAT
        '
        Me.BarButtonItemValidateSAT.Caption = "Validar contra el SAT"
        Me.BarButtonItemValidateSAT.Id = 2
        Me.BarButtonItemValidateSAT.Name = "BarButtonItemValidateSAT"
        '
        'BarButtonItemClose
        '
        Me.BarButtonItemClose.Caption = "Salir"
        Me.BarButtonItemClose.Id = 3
        Me.BarButtonItemClose.Name = "BarButtonItemClose"
        '
        'GridControlReceived
        '
        Me.GridControlReceived.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControlReceived.MainView = Me.GridViewReceived
        Me.GridControlReceived.Name = "GridControlReceived"
        Me.GridControlReceived.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewReceived})
        '
        'GridViewReceived
        '
        Me.GridViewReceived.GridControl = Me.GridControlReceived
        Me.GridViewReceived.Name = "GridViewReceived"
        Me.GridViewReceived.OptionsBehavior.Editable = False
        Me.GridViewReceived.OptionsSelection.MultiSelect = True
        '
        'xFEC630014
        '
        Me.ClientPanel.Controls.Add(Me.GridControlReceived)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xFEC630014"
        Me.Text = "Facturas Recibidas"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlReceived, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewReceived, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemValidateSAT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlReceived As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewReceived As DevExpress.XtraGrid.Views.Grid.GridView
End Class
