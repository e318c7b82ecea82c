Namespace LORVAVEX.MINETRA.WinForms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class TabularBookXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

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
            Me.BookGridControl = New DevExpress.XtraGrid.GridControl()
            Me.BookGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
            CType(Me.BookGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.BookGridView, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'BookGridControl
            '
            Me.BookGridControl.Dock = System.Windows.Forms.DockStyle.Fill
            Me.BookGridControl.MainView = Me.BookGridView
            Me.BookGridControl.Name = "BookGridControl"
            Me.BookGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.BookGridView})
            '
            'BookGridView
            '
            Me.BookGridView.GridControl = Me.BookGridControl
            Me.BookGridView.Name = "BookGridView"
            Me.BookGridView.OptionsView.ShowGroupPanel = False
            Me.BookGridView.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
            '
            'TabularBookXtraUserControl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.BookGridControl)
            Me.Name = "TabularBookXtraUserControl"
            Me.Size = New System.Drawing.Size(600, 300)
            CType(Me.BookGridControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.BookGridView, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents BookGridControl As DevExpress.XtraGrid.GridControl
        Friend WithEvents BookGridView As DevExpress.XtraGrid.Views.Grid.GridView

    End Class

End Namespace
