Namespace LORVAVEX.MINETRA.WinForms.eBook

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xEBC110014
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.DocumentRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
            Me.DocumentRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
            Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.PreviousBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.NextBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.DocumentBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
            Me.HeaderPanel = New System.Windows.Forms.FlowLayoutPanel()
            Me.DetailGridControl = New DevExpress.XtraGrid.GridControl()
            Me.DetailGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.DetailGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.DetailGridView, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.ClientPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'RibbonControl
            '
            Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.PreviousBarButtonItem, Me.NextBarButtonItem, Me.CloseBarButtonItem, Me.DocumentBarStaticItem})
            Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.DocumentRibbonPage})
            '
            'DocumentRibbonPage
            '
            Me.DocumentRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.DocumentRibbonPageGroup})
            Me.DocumentRibbonPage.Name = "DocumentRibbonPage"
            Me.DocumentRibbonPage.Text = "Documento"
            '
            'DocumentRibbonPageGroup
            '
            Me.DocumentRibbonPageGroup.ItemLinks.Add(Me.SaveBarButtonItem)
            Me.DocumentRibbonPageGroup.ItemLinks.Add(Me.PreviousBarButtonItem)
            Me.DocumentRibbonPageGroup.ItemLinks.Add(Me.NextBarButtonItem)
            Me.DocumentRibbonPageGroup.ItemLinks.Add(Me.DocumentBarStaticItem)
            Me.DocumentRibbonPageGroup.ItemLinks.Add(Me.CloseBarButtonItem)
            Me.DocumentRibbonPageGroup.Name = "DocumentRibbonPageGroup"
            Me.DocumentRibbonPageGroup.Text = "Documento"
            '
            'SaveBarButtonItem
            '
            Me.SaveBarButtonItem.Caption = "Guardar"
            Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
            '
            'PreviousBarButtonItem
            '
            Me.PreviousBarButtonItem.Caption = "Anterior"
            Me.PreviousBarButtonItem.Name = "PreviousBarButtonItem"
            '
            'NextBarButtonItem
            '
            Me.NextBarButtonItem.Caption = "Siguiente"
            Me.NextBarButtonItem.Name = "NextBarButtonItem"
            '
            'CloseBarButtonItem
            '
            Me.CloseBarButtonItem.Caption = "Cerrar"
            Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
            '
            'DocumentBarStaticItem
            '
            Me.DocumentBarStaticItem.Name = "DocumentBarStaticItem"
            '
            'ClientPanel
            '
            Me.ClientPanel.Controls.Add(Me.DetailGridControl)
            Me.ClientPanel.Controls.Add(Me.HeaderPanel)
            '
            'HeaderPanel
            '
            Me.HeaderPanel.AutoScroll = True
            Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
            Me.HeaderPanel.Name = "HeaderPanel"
            Me.HeaderPanel.Size = New System.Drawing.Size(780, 200)
            '
            'DetailGridControl
            '
            Me.DetailGridControl.Dock = System.Windows.Forms.DockStyle.Fill
            Me.DetailGridControl.MainView = Me.DetailGridView
            Me.DetailGridControl.Name = "DetailGridControl"
            Me.DetailGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.DetailGridView})
            '
            'DetailGridView
            '
            Me.DetailGridView.GridControl = Me.DetailGridControl
            Me.DetailGridView.Name = "DetailGridView"
            Me.DetailGridView.OptionsView.ShowGroupPanel = False
            Me.DetailGridView.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
            '
            'xEBC110014
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(784, 562)
            Me.Name = "xEBC110014"
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.DetailGridControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.DetailGridView, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ClientPanel.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Protected Friend WithEvents DocumentRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
        Protected Friend WithEvents DocumentRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Protected Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Protected Friend WithEvents PreviousBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Protected Friend WithEvents NextBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Protected Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Protected Friend WithEvents DocumentBarStaticItem As DevExpress.XtraBars.BarStaticItem
        Protected Friend WithEvents HeaderPanel As System.Windows.Forms.FlowLayoutPanel
        Protected Friend WithEvents DetailGridControl As DevExpress.XtraGrid.GridControl
        Protected Friend WithEvents DetailGridView As DevExpress.XtraGrid.Views.Grid.GridView

    End Class

End Namespace
