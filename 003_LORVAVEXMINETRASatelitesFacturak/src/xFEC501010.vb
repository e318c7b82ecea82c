' Declares the controls and state of a ribbon form derived from eBookGeneralRibbonForm: ribbon
' buttons with an image collection, a grid with its view and columns, and a navigation bar hosting
' labels, a combo box, a checked combo box, a button and a progress control, plus a grid
' check-mark selection helper. Next to the controls it keeps a DataTable, a CLS_PERMISOS object, a
' CLS_RecepcionPagos object, several string fields, and a month and year taken from the clock. The
' constructor builds the controls through InitializeComponent, and Dispose releases the component
' container before handing off to the base form.
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Helpers
Imports LORVAVEX.PROCNASA.Processes
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.Enumeraciones
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Helpers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC501010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds the form's non-visual components; Dispose releases it only when it has been created
    ''' and disposal is explicit.
    ''' </summary>
    Private componentsContainer As System.ComponentModel.IContainer
    Private xr As DevExpress.XtraBars.BarButtonItem
    Private xs As DevExpress.XtraBars.BarButtonItem
    Private xt As DevExpress.XtraBars.BarButtonItem
    Private xu As DevExpress.XtraBars.BarButtonItem
    Private xv As DevExpress.XtraBars.BarButtonItem
    Private xw As DevExpress.XtraBars.BarButtonItem
    Private xx As DevExpress.XtraBars.Ribbon.RibbonPage
    Private xy As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private xz As DevExpress.Utils.ImageCollection
    Private ye As DevExpress.LookAndFeel.DefaultLookAndFeel

    Private yf As DevExpress.XtraGrid.GridControl
    Private yg As DevExpress.XtraGrid.Views.Grid.GridView
    Private yh As DevExpress.XtraGrid.Columns.GridColumn
    Private yi As DevExpress.XtraGrid.Columns.GridColumn
    Private yj As DevExpress.XtraGrid.Columns.GridColumn
    Private yk As DevExpress.XtraGrid.Columns.GridColumn
    Private yl As DevExpress.XtraGrid.Columns.GridColumn
    Private ym As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnT As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnU As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnV As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnW As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnX As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnY As DevExpress.XtraGrid.Columns.GridColumn
    Private gridColumnZ As DevExpress.XtraGrid.Columns.GridColumn
    Private navBarControl As DevExpress.XtraNavBar.NavBarControl
    Private B As DevExpress.XtraNavBar.NavBarGroup
    Private C As DevExpress.XtraNavBar.NavBarItem
    Private D As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private E As DevExpress.XtraEditors.LabelControl
    Private F As DevExpress.XtraEditors.ComboBoxEdit
    Private G As DevExpress.XtraEditors.LabelControl
    Private H As DevExpress.XtraEditors.CheckedComboBoxEdit
    Private I As DevExpress.XtraEditors.SimpleButton
    Private J As DevExpress.XtraEditors.LabelControl
    Private K As DevExpress.XtraEditors.LabelControl
    Private L As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private M As DevExpress.XtraGrid.Columns.GridColumn
    Private N As DevExpress.XtraGrid.Columns.GridColumn
    Private O As DevExpress.XtraBars.BarButtonItem
    Private P As DevExpress.XtraBars.BarButtonItem
    Private checkMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    Private ha As DataTable
    Private ia As CLS_PERMISOS

    Private _viewOperation As String
    Private _viewSeries As String
    Private _fieldOperation As String

    Dim ma As String = String.Empty

    Private na As CLS_RecepcionPagos

    ''' <summary>
    ''' Month (1 to 12) and year are each read from Now once, when the instance is created. A form
    ''' opened in month 3 and left open keeps 3 after the calendar moves on to month 4.
    ''' </summary>
    Private oa As Integer = Now.Month
    Private pa As Integer = Now.Year

    ''' <summary>
    ''' Field initializers such as ma, oa and pa have already run by the time InitializeComponent is called, so it
    ''' can rely on their values.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method and treat it as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer. componentsContainer stays
        ' Nothing when no component was registered with it, hence the check.
        If disposing AndAlso componentsContainer IsNot Nothing Then
            componentsContainer.Dispose()
        End If
        ' The base form's Dispose runs on both the explicit and the finalizer path, after this
        ' form's own components have been released.
        MyBase.Dispose(disposing)
    End Sub

End Class
