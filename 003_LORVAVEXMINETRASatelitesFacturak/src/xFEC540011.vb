' Declares the designer half of a ribbon form: a grid with a view, columns and a check-box editor,
' a ribbon page with groups and buttons, a panel with a button, an image collection, a spin
' editor, a label, a progress control, and plain state fields. The constructor's only step is
' InitializeComponent, and Dispose releases the component container before the base form cleans
' up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private componentsContainer As System.ComponentModel.IContainer

    Private aaa As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private aab As DevExpress.XtraGrid.GridControl
    Private aac As DevExpress.XtraGrid.Views.Grid.GridView
    Private aad As DevExpress.XtraGrid.Columns.GridColumn
    Private aae As DevExpress.XtraGrid.Columns.GridColumn
    Private aaf As DevExpress.XtraGrid.Columns.GridColumn
    Private aag As DevExpress.XtraGrid.Columns.GridColumn
    Private aah As DevExpress.XtraGrid.Columns.GridColumn
    Private aai As DevExpress.XtraGrid.Columns.GridColumn
    Private aaj As DevExpress.XtraGrid.Columns.GridColumn
    Private aak As DevExpress.XtraGrid.Columns.GridColumn
    Private aal As DevExpress.XtraGrid.Columns.GridColumn
    Private aam As DevExpress.XtraGrid.Columns.GridColumn
    Private aan As DevExpress.XtraGrid.Columns.GridColumn
    Private aao As DevExpress.XtraGrid.Columns.GridColumn
    Private aap As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' RepositoryItemCheckEdit is an in-place check-box editor that grid columns can use for their
    ''' cells.
    ''' </summary>
    Private aaq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private aar As DevExpress.XtraGrid.Columns.GridColumn
    Private aas As DevExpress.XtraGrid.Columns.GridColumn
    Private aat As DevExpress.XtraEditors.PanelControl
    Private aau As DevExpress.XtraEditors.SimpleButton
    Private aav As DevExpress.Utils.ImageCollection
    Private aaw As DevExpress.XtraBars.BarButtonItem
    Private aax As DevExpress.XtraBars.Ribbon.RibbonPage
    Private aay As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private aaz As DevExpress.XtraBars.BarButtonItem
    Private aba As DevExpress.XtraBars.BarButtonItem
    Private C As DevExpress.XtraBars.BarButtonItem
    Private D As DevExpress.XtraBars.BarButtonItem
    Private E As DevExpress.XtraBars.BarButtonItem
    Private F As DevExpress.XtraBars.BarButtonItem
    Private G As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private H As DevExpress.XtraBars.BarButtonItem
    Private I As DevExpress.XtraBars.BarButtonItem
    Private J As DevExpress.XtraEditors.SpinEdit
    Private K As DevExpress.XtraEditors.LabelControl
    Private ua As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' These string fields start as String.Empty rather than Nothing, so string calls on them
    ''' before any assignment do not meet a null reference.
    ''' </summary>
    Private Wa As String = String.Empty
    Private Xa As String = String.Empty
    Private Ya As Boolean = False
    Private Za As Boolean = False
    ''' <summary>
    ''' The list is created at declaration, so it exists, empty, from construction and can be added
    ''' to without a null check.
    ''' </summary>
    Private ab As New List(Of EntityObjects.Complementos.CLS_Pago)
    Private bb As Boolean = False
    ''' <summary>
    ''' Unlike the other string fields, these two have no initializer and start as Nothing.
    ''' </summary>
    Private cb, db As String
    Private eb As Integer = 0
    Private fb As Boolean = False
    Private gb As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not during finalization, and the
        ' null check covers a container that was never assigned.
        If disposing AndAlso componentsContainer IsNot Nothing Then
            componentsContainer.Dispose()
        End If
        ' The base call sits outside the If, so the base form's cleanup runs on every path.
        MyBase.Dispose(disposing)
    End Sub
End Class
