Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class eBookGeneralRibbonForm
        Inherits DevExpress.XtraBars.Ribbon.RibbonForm

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Protected Friend components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
            Me.FormNameBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
            Me.UserNameBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
            Me.ProgramMessageBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
            Me.ProgressBarEditItem = New DevExpress.XtraBars.BarEditItem()
            Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
            Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
            Me.ClientPanel = New DevExpress.XtraEditors.PanelControl()
            Me.GeneralSmallImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
            Me.GeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'RibbonControl
            '
            Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.FormNameBarStaticItem, Me.UserNameBarStaticItem, Me.ProgramMessageBarStaticItem, Me.ProgressBarEditItem})
            Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
            Me.RibbonControl.Name = "RibbonControl"
            Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
            Me.RibbonControl.Size = New System.Drawing.Size(784, 143)
            Me.RibbonControl.StatusBar = Me.RibbonStatusBar
            '
            'FormNameBarStaticItem
            '
            Me.FormNameBarStaticItem.Caption = "FormName"
            Me.FormNameBarStaticItem.Name = "FormNameBarStaticItem"
            '
            'UserNameBarStaticItem
            '
            Me.UserNameBarStaticItem.Name = "UserNameBarStaticItem"
            '
            'ProgramMessageBarStaticItem
            '
            Me.ProgramMessageBarStaticItem.Name = "ProgramMessageBarStaticItem"
            '
            'ProgressBarEditItem
            '
            Me.ProgressBarEditItem.Edit = Me.RepositoryItemProgressBar1
            Me.ProgressBarEditItem.Name = "ProgressBarEditItem"
            Me.ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            '
            'RepositoryItemProgressBar1
            '
            Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
            '
            'RibbonStatusBar
            '
            Me.RibbonStatusBar.ItemLinks.Add(Me.FormNameBarStaticItem)
            Me.RibbonStatusBar.ItemLinks.Add(Me.UserNameBarStaticItem)
            Me.RibbonStatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
            Me.RibbonStatusBar.ItemLinks.Add(Me.ProgressBarEditItem)
            Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 536)
            Me.RibbonStatusBar.Name = "RibbonStatusBar"
            Me.RibbonStatusBar.Ribbon = Me.RibbonControl
            Me.RibbonStatusBar.Size = New System.Drawing.Size(784, 26)
            '
            'ClientPanel
            '
            Me.ClientPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ClientPanel.Location = New System.Drawing.Point(0, 143)
            Me.ClientPanel.Name = "ClientPanel"
            Me.ClientPanel.Size = New System.Drawing.Size(784, 393)
            Me.ClientPanel.TabIndex = 0
            '
            'eBookGeneralRibbonForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(784, 562)
            Me.Controls.Add(Me.ClientPanel)
            Me.Controls.Add(Me.RibbonStatusBar)
            Me.Controls.Add(Me.RibbonControl)
            Me.Name = "eBookGeneralRibbonForm"
            Me.Ribbon = Me.RibbonControl
            Me.StatusBar = Me.RibbonStatusBar
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Protected Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
        Protected Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
        Protected Friend WithEvents FormNameBarStaticItem As DevExpress.XtraBars.BarStaticItem
        Protected Friend WithEvents UserNameBarStaticItem As DevExpress.XtraBars.BarStaticItem
        Protected Friend WithEvents ProgramMessageBarStaticItem As DevExpress.XtraBars.BarStaticItem
        Protected Friend WithEvents ProgressBarEditItem As DevExpress.XtraBars.BarEditItem
        Protected Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Protected Friend WithEvents ClientPanel As DevExpress.XtraEditors.PanelControl
        Protected Friend WithEvents GeneralSmallImageCollection As DevExpress.Utils.ImageCollection
        Protected Friend WithEvents GeneralLargeImageCollection As DevExpress.Utils.ImageCollection

    End Class

End Namespace
