<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC820010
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
        Me.BarButtonItemQuery = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemExport = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemClose = New DevExpress.XtraBars.BarButtonItem
        Me.GridControlReceived = New DevExpress.XtraGrid.GridControl
        Me.GridViewReceived = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControlDates = New DevExpress.XtraEditors.PanelControl
        Me.LabelControlFrom = New DevExpress.XtraEditors.LabelControl
        Me.DateEditFrom = New DevExpress.XtraEditors.DateEdit
        Me.LabelControlTo = New DevExpress.XtraEditors.LabelControl
        Me.DateEditTo = New DevExpress.XtraEditors.DateEdit
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemQuery, Me.BarButtonItemExport, Me.BarButtonItemClose})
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
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemQuery)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemExport)
        Me.RibbonPageGroupMain.ItemLinks.Add(Me.BarButtonItemClose)
        Me.RibbonPageGroupMain.Name = "RibbonPageGroupMain"
        Me.RibbonPageGroupMain.Text = "Conector"
        '
        'BarButtonItemQuery
        '
        Me.BarButtonItemQuery.Caption = "Consultar"
        Me.BarButtonItemQuery.Id = 1
        Me.BarButtonItemQuery.Name = "BarButtonItemQuery"
        '
        'BarButtonItemExport
        '
        Me.BarButtonItemExport.Caption = "Exportar"
        Me.BarButtonItemExport.Id = 2
        Me.BarButtonItemExport.Name = "BarButtonItemExport"
        '
        'BarButtonItemClose
        '
        Me.BarButtonItemClose.Caption = "Salir"
        Me.BarButtonItemClose.Id = 3
        Me.BarButtonItemClose.Name = "BarButtonItemClose"
        '
        'PanelControlDates
        '
        Me.PanelControlDates.Controls.Add(Me.LabelControlFrom)
        Me.PanelControlDates.Controls.Add(Me.DateEditFrom)
        Me.PanelControlDates.Controls.Add(Me.LabelControlTo)
        Me.PanelControlDates.Controls.Add(Me.DateEditTo)
        Me.PanelControlDates.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControlDates.Name = "PanelControlDates"
        Me.PanelControlDates.Size = New System.Drawing.Size(900, 36)
        Me.LabelControlFrom.Location = New System.Drawing.Point(8, 10)
        Me.LabelControlFrom.Name = "LabelControlFrom"
        Me.LabelControlFrom.Text = "Desde:"
        Me.DateEditFrom.Location = New System.Drawing.Point(60, 6)
        Me.DateEditFrom.Name = "DateEditFrom"
        Me.DateEditFrom.Size = New System.Drawing.Size(130, 20)
        Me.LabelControlTo.Location = New System.Drawing.Point(210, 10)
        Me.LabelControlTo.Name = "LabelControlTo"
        Me.LabelControlTo.Text = "Hasta:"
        Me.DateEditTo.Location = New System.Drawing.Point(260, 6)
        Me.DateEditTo.Name = "DateEditTo"
        Me.DateEditTo.Size = New System.Drawing.Size(130, 20)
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
        '
        'xFEC820010
        '
        Me.ClientPanel.Controls.Add(Me.GridControlReceived)
        Me.ClientPanel.Controls.Add(Me.PanelControlDates)
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "xFEC820010"
        Me.Text = "Conector ValidaNET-SAP"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlReceived, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewReceived, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonPageGeneral As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroupMain As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemExport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlReceived As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewReceived As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControlDates As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControlFrom As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DateEditFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControlTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DateEditTo As DevExpress.XtraEditors.DateEdit
End Class
