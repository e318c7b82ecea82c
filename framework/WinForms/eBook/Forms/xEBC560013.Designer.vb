Namespace LORVAVEX.MINETRA.WinForms.eBOOK.Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xEBC560013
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
            Me.SubsetRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
            Me.SubsetRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
            Me.RefreshBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.CloseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
            Me.SubsetGridControl = New DevExpress.XtraGrid.GridControl()
            Me.SubsetGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.SubsetGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.SubsetGridView, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.ClientPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'RibbonControl
            '
            Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RefreshBarButtonItem, Me.CloseBarButtonItem})
            Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.SubsetRibbonPage})
            '
            'SubsetRibbonPage
            '
            Me.SubsetRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.SubsetRibbonPageGroup})
            Me.SubsetRibbonPage.Name = "SubsetRibbonPage"
            Me.SubsetRibbonPage.Text = "Subconjunto"
            '
            'SubsetRibbonPageGroup
            '
            Me.SubsetRibbonPageGroup.ItemLinks.Add(Me.RefreshBarButtonItem)
            Me.SubsetRibbonPageGroup.ItemLinks.Add(Me.CloseBarButtonItem)
            Me.SubsetRibbonPageGroup.Name = "SubsetRibbonPageGroup"
            Me.SubsetRibbonPageGroup.Text = "Subconjunto"
            '
            'RefreshBarButtonItem
            '
            Me.RefreshBarButtonItem.Caption = "Actualizar"
            Me.RefreshBarButtonItem.Name = "RefreshBarButtonItem"
            '
            'CloseBarButtonItem
            '
            Me.CloseBarButtonItem.Caption = "Cerrar"
            Me.CloseBarButtonItem.Name = "CloseBarButtonItem"
            '
            'ClientPanel
            '
            Me.ClientPanel.Controls.Add(Me.SubsetGridControl)
            '
            'SubsetGridControl
            '
            Me.SubsetGridControl.Dock = System.Windows.Forms.DockStyle.Fill
            Me.SubsetGridControl.MainView = Me.SubsetGridView
            Me.SubsetGridControl.Name = "SubsetGridControl"
            Me.SubsetGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.SubsetGridView})
            '
            'SubsetGridView
            '
            Me.SubsetGridView.GridControl = Me.SubsetGridControl
            Me.SubsetGridView.Name = "SubsetGridView"
            Me.SubsetGridView.OptionsBehavior.Editable = False
            '
            'xEBC560013
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(784, 562)
            Me.Name = "xEBC560013"
            Me.Text = "Subconjunto"
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.SubsetGridControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.SubsetGridView, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ClientPanel.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Friend WithEvents SubsetRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
        Friend WithEvents SubsetRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents RefreshBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents CloseBarButtonItem As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents SubsetGridControl As DevExpress.XtraGrid.GridControl
        Friend WithEvents SubsetGridView As DevExpress.XtraGrid.Views.Grid.GridView

    End Class

End Namespace
