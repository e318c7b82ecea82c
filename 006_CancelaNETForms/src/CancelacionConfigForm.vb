' A Windows Forms designer partial class that declares the controls of a ribbon form holding
' cancellation settings, plus the form's constructor and disposal. Its fields cover a save button,
' tabs, a split panel, layouts, numeric spin editors, check boxes, a time editor, a grid of times,
' a grid of projects with lookup and text editors, an e-mail box, combo boxes and a second layout
' with OK and Cancel buttons. The constructor builds every control through InitializeComponent
' before anything else can use them. Dispose frees the designer's component container and then
' hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CancelacionConfigForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that handlers elsewhere in the partial class can
    ''' attach to it with Handles clauses. Friend scope lets any code in the same assembly reach it.
    ''' Each field stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents GuardarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TimeIntervalSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AutomaticEnabledCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AgregarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HoraDiariaTimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The grid control is only the host, and GridView1 is the view that lays out its rows and
    ''' columns.
    ''' </summary>
    Friend WithEvents HorasGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents QuitarHoraSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AttempsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ReintentosCSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HorasGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A repository item is an editor template that a DevExpress grid can use to edit a column's
    ''' cells in place. It is not a standalone control on the form.
    ''' </summary>
    Friend WithEvents RepositoryItemTimeEdit As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents AfterHourSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SearchForSupplierCancellationCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RemoveProjectSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddProjectSimpleButton As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The projects grid follows the same host-plus-view pattern as the times grid, and its two
    ''' repository items are in-place editor templates that its columns can use.
    ''' </summary>
    Friend WithEvents ProjectsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ProjectsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IdProjectGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents repositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CancelSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OkSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents IdProjectLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents RFCTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SearchForClientCancellationCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents AdminEmailTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ConfigEmailSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' ImageCollection is a DevExpress container of images that other controls can reference by
    ''' index.
    ''' </summary>
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents cmbOrigen As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RejectAfterHoursSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents RejectPreviousMonthsSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents RejectLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RejectByDayLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbPeriodo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' The initializer runs when the form is constructed, after the base constructor and before
    ''' InitializeComponent. Each form therefore copies the configured code once. If the shared
    ''' setting is later given a new string, this field keeps the old one.
    ''' </summary>
    Private ProjectId As String = LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode

    ''' <summary>
    ''' InitializeComponent creates, configures and lays out the controls declared above. Any code
    ''' that touches those fields before this call would find Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form still releases its window and child controls
        ' even if disposing the container throws.
        Try
            ' The disposing flag is True when Dispose() is called explicitly and False when the
            ' finalizer calls it, and only in the first case may other managed objects be touched.
            ' The container stays Nothing when the designer added no components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class finishes teardown in both cases, so this call must always run,
            ' whatever the value of disposing.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
