' Declares a DevExpress form that lists CFD records in a grid, with bar buttons for authorising,
' refreshing, SAT validation and cancellation, generating payments and printing several list
' reports, plus a navigation panel holding series and status filters. The designer-generated
' InitializeComponent, run from the constructor, creates and wires the controls held in these
' fields. Until it runs, every control field is Nothing. The form also keeps selection, permission
' and configuration state in private fields, and Dispose releases the component container before
' handing off to the base form.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Presentation
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.Classes

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Declaraciones"
    ''' <summary>
    ''' Container that Dispose releases. It can be Nothing, so Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private PanelControl1 As DevExpress.XtraEditors.PanelControl
    Private PanelControl2 As DevExpress.XtraEditors.PanelControl
    Private BarManager1 As DevExpress.XtraBars.BarManager
    Private Bar3 As DevExpress.XtraBars.Bar
    Private Bar1 As DevExpress.XtraBars.Bar
    Private BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Private BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Private BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Private BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Private ImageCollection2 As DevExpress.Utils.ImageCollection
    Private bliAutorizar As DevExpress.XtraBars.BarLargeButtonItem
    Private GridControl1 As DevExpress.XtraGrid.GridControl
    Private GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Private NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Private bliRefresh As DevExpress.XtraBars.BarLargeButtonItem
    Private bliPrintList As DevExpress.XtraBars.BarLargeButtonItem
    Private bliNew As DevExpress.XtraBars.BarLargeButtonItem
    Private NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Private NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private cboSeries As DevExpress.XtraEditors.ComboBoxEdit
    Private LabelControl2 As DevExpress.XtraEditors.LabelControl
    Private ccbeStatus As DevExpress.XtraEditors.CheckedComboBoxEdit
    Private me_UpdBalanceInfo As DevExpress.XtraEditors.LabelControl
    Private cmd_UpdBalance As DevExpress.XtraEditors.SimpleButton
    Private NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private labSerie As DevExpress.XtraEditors.LabelControl
    Private LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private NavBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    ''' <summary>
    ''' Grid columns whose names match the CFD record fields the grid shows, such as version,
    ''' status, series and folio, dates, RFCs and client name.
    ''' </summary>
    Private Column_ID As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_CFDVersion As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_CFDStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_SerieNumFolio As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_DateCFD As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_DateCancelled As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_CFDNumber As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_EmisorRFC As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_ReceptorRFC As DevExpress.XtraGrid.Columns.GridColumn
    Private Column_Magnitude As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private Column_CFDXMLAvailability As DevExpress.XtraGrid.Columns.GridColumn
    Private RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    ''' <summary>
    ''' Progress control from the application's own WinForms library, separate from the two grid
    ''' repository progress bars above.
    ''' </summary>
    Private XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private Column_ClientName As DevExpress.XtraGrid.Columns.GridColumn
    Private bliSATValidation As DevExpress.XtraBars.BarLargeButtonItem
    Private bliSATCancellation As DevExpress.XtraBars.BarLargeButtonItem
    Private Bar4 As DevExpress.XtraBars.Bar
    Private Column_SATCFDStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private bliSATDeductionCancellation As DevExpress.XtraBars.BarLargeButtonItem
    Private sbSATValidacionCancelacion As DevExpress.XtraBars.BarLargeButtonItem
    Private sbSATValidacionDescancelacion As DevExpress.XtraBars.BarLargeButtonItem
    Private bliGeneratePagos As DevExpress.XtraBars.BarLargeButtonItem
    Private bliPrintListInvoice As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Several instances of the same cached list report type are kept as separate fields.
    ''' </summary>
    Private CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Private ReportBase1 As CachedRpt_Fctrk_CFDsListado
    Private bliPrintListNota As DevExpress.XtraBars.BarLargeButtonItem
    Private bliPrintListPayment As DevExpress.XtraBars.BarLargeButtonItem
    Private bliPrintListOtros As DevExpress.XtraBars.BarLargeButtonItem
    Private CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Private CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Private Column_IsRelated As DevExpress.XtraGrid.Columns.GridColumn
    Private bliDefinirTimbradoPorSucursal As DevExpress.XtraBars.BarLargeButtonItem
    Private CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Private barButtonCibVerform As DevExpress.XtraBars.BarButtonItem
    Private bliPrintListNominas As DevExpress.XtraBars.BarLargeButtonItem
    Private bliListadoVentas As DevExpress.XtraBars.BarLargeButtonItem
    Private bliReporte1 As DevExpress.XtraBars.BarLargeButtonItem
    Private bliReporte2 As DevExpress.XtraBars.BarLargeButtonItem
    Private Barlistadodeventa As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Starts as True when the form is built, before InitializeComponent has run.
    ''' </summary>
    Private _IsInitializing As Boolean = True
    ''' <summary>
    ''' Check-mark selection helper for the grid, together with DataTables holding saved row and
    ''' criteria selections and the user's permissions object.
    ''' </summary>
    Private myChked As GridCheckMarksSelection
    Private saveSelectedRows As DataTable
    Private myPermisos As CLS_PERMISOS
    Private saveSelectedCriterios As DataTable
    Private _IsLoadingValues As Boolean

    ''' <summary>
    ''' Only srvFacturakBAL is created by its field initializer. srvFacturakENT and
    ''' srvCFDGalbedexInfo stay Nothing until assigned.
    ''' </summary>
    Private srvFacturakBAL As New CLS_GeneralConfigBAL
    Private srvFacturakENT As CLS_GeneralConfigInfo
    Private srvCFDGalbedexInfo As CLS_GalbedexOnQInfo
    ''' <summary>
    ''' Starts as True.
    ''' </summary>
    Private isValid As Boolean = True

#End Region
    Private _sConfig_PymntAmntType As System.String
    ''' <summary>
    ''' Initialised to String.Empty rather than Nothing, so instance calls on it don't throw before
    ''' it is assigned.
    ''' </summary>
    Private _sAdenda As String = String.Empty

    ''' <summary>
    ''' VB runs the field initializers, such as srvFacturakBAL and _IsInitializing, after the base
    ''' XtraForm constructor and before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization and managed components must
        ' not be touched. AndAlso short-circuits, so a Nothing container is never dereferenced.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always releases its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
