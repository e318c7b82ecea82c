' Declares a DevExpress form, derived from MinetraGeneralXtraForm, as designer-managed fields: an
' image collection, a bar manager with static, button and edit bar items, and a wizard control
' with a welcome page and three wizard pages. Alongside them are layout controls, three grids with
' their views and columns, buttons, a button edit and a combo box. The class also keeps per-form
' working state: two DataTables, two check-mark selection helpers, a counter, an import object and
' an eCFDDirection value. Every control field is Nothing until the constructor's
' InitializeComponent call assigns it, so nothing may touch the controls before that call.
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.QRCode


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC610011
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Bar items such as SpinEdit and ComboBoxEdit are BarEditItem hosts; the editor they show
    ''' comes from a repository item such as RepositoryItemSpinEdit1, not from the bar item itself.
    ''' </summary>
    Private MinetraImageCollection As DevExpress.Utils.ImageCollection
    Private barManager As DevExpress.XtraBars.BarManager
    Private MinetraPresentationCred As DevExpress.XtraBars.BarStaticItem
    Private barDockControl1 As DevExpress.XtraBars.BarDockControl
    Private MinetraBarLabel1 As DevExpress.XtraBars.BarStaticItem
    Private MenuSidebarButton As DevExpress.XtraBars.BarLargeButtonItem
    Private SpinEdit As DevExpress.XtraBars.BarEditItem
    Private RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private ComboBoxEdit As DevExpress.XtraBars.BarEditItem
    Private barButtonItem1 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The wizard control is the page host; WelcomeWizardPage1 and the three WizardPage fields
    ''' below are its candidate pages, and their order decides the Next/Back sequence.
    ''' </summary>
    Private wcExtraccionPSE681001 As DevExpress.XtraWizard.WizardControl
    Private WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Private wpFacepts As DevExpress.XtraWizard.WizardPage
    Private LayoutControl4 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Private MinetraSimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Private MinetraSimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Each GridControl renders through a view (GridView1–3) that owns the GridColumn fields, so
    ''' column settings and row access go through the view rather than the grid.
    ''' </summary>
    Private GridFacepts As DevExpress.XtraGrid.GridControl
    Private GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Private Column1 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column2 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Repository items are editor templates that grid columns reference; RepositoryLink1 and
    ''' RepositoryLink4 supply hyperlink editors for cells.
    ''' </summary>
    Private RepositoryLink1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Private wpFacegas As DevExpress.XtraWizard.WizardPage
    Private LayoutControl41 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup31 As DevExpress.XtraLayout.LayoutControlGroup
    Private dirXMLThumbsT As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Private MinetraSimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Private GridFacegas As DevExpress.XtraGrid.GridControl
    Private GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private Column3 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column4 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column5 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column6 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryLink4 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Private wcImpcontpaqi As DevExpress.XtraWizard.WizardPage
    Private LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Private gridImpconta As DevExpress.XtraGrid.GridControl
    Private GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Private LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Private Column7 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column8 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column9 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column10 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column11 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column12 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column13 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column14 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column15 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column16 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column17 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column18 As DevExpress.XtraGrid.Columns.GridColumn
    Private ComboTipdoc As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Private MinetraSimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Private MinetraSimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Private Column19 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column20 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' This and RepositoryItemCheckEdit1–5 are check-box editor templates; a column shows a check
    ''' box in its cells only if it references one of them.
    ''' </summary>
    Private MinetraRepositoryCheck As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column21 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column22 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column23 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column24 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column25 As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column26 As DevExpress.XtraGrid.Columns.GridColumn
    Private Column27 As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' The two DataTables are declared but not created here; they stay Nothing until code assigns
    ''' them, so any use before that raises a NullReferenceException.
    ''' </summary>
    Private TablaDatos1 As DataTable
    Private TablaDatos2 As DataTable
    ''' <summary>
    ''' Two separate GridCheckMarksSelection instances are declared, so each can track its own set
    ''' of checked rows independently of the other.
    ''' </summary>
    Private Seleccion1 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private Seleccion2 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    ''' <summary>
    ''' Initialised on construction, so each new instance of the form starts counting from zero.
    ''' </summary>
    Private Contador As Integer = 0
    ''' <summary>
    ''' Declared with a type from the imported BusinessLayer.Interfaces namespace; it is not
    ''' instantiated here and remains Nothing until assigned.
    ''' </summary>
    Private ImportadorCFD As BusinessLayer.Interfaces.CLS_ImportCFDBAL
    ''' <summary>
    ''' As an enum field it holds 0 until assigned, so code reading it first must not assume a
    ''' meaningful direction was chosen.
    ''' </summary>
    Private Direccion As CLS_ComprobanteInfo.eCFDDirection

    ''' <summary>
    ''' InitializeComponent must run before any other member reads the control fields, because it is
    ''' the only call here that assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; when disposing is False the
        ' container is not touched, and the null check covers a form whose container was never
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whichever branch was taken, so the inherited form's own
        ' cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
