' Declares the designer-held part of a ribbon form that also implements
' IShowOrHideSplashScreenManager. It holds ribbon buttons and page groups, a layout control with a
' search button, a combo box, a button editor and a grid, several cached report objects, a
' splash-screen manager, and private state fields for import searches. The constructor builds the
' controls through InitializeComponent, then calls BindControls, then brings the grid to the
' front. Dispose releases the components container before the base form disposes itself.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.BusinessLayer.Interfaces
Imports DevExpress.XtraSplashScreen

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC610114
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private BarButtonItemImportCFDs As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemImportCFDsFTP As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemPreview As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemPrint As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemExport As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemCancel As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroupOptionsControls As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ImageCollection As DevExpress.Utils.ImageCollection
    Private DefaultLookAndFeelMain As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private BarButtonItemProcess As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemConfig As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The field has the same name as its type, so inside this class the name refers to the field.
    ''' </summary>
    Private XtraImportCFDGrid As XtraImportCFDGrid
    Private SimpleButtonSearch As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The field is typed as a plain ComboBoxEdit, not a checked variant, whatever its name
    ''' suggests.
    ''' </summary>
    Private CheckedComboBoxEditRFCsEmision As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItemRFCEmisor As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Private ButtonEditProveedor As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Private RibbonPageGroupStatus As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private RibbonPageGroupOptions As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' All the report fields share one report type, and each keeps its own reference, so one can be
    ''' replaced without affecting the others.
    ''' </summary>
    Private RptPdfCFD As CachedRpt_Fctrk_CFDsListado
    Private RptPdfCFDImprimir As CachedRpt_Fctrk_CFDsListado
    Private RptPdfCFDExportar As CachedRpt_Fctrk_CFDsListado
    Private RptPdfAutorizacion As CachedRpt_Fctrk_CFDsListado
    Private RptPdfAutorizacionImprimir As CachedRpt_Fctrk_CFDsListado
    Private RptPdfAutorizacionExportar As CachedRpt_Fctrk_CFDsListado
    Private BarButtonItemAuthorize As DevExpress.XtraBars.BarButtonItem
    Private RptPdfAcuseFechado As CachedRpt_Fctrk_CFDsListado
    Private BarButtonItemReporting As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItemAsignar As DevExpress.XtraBars.BarButtonItem
    Private SplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager

    Private GridCheckMarksSelection1 As GridCheckMarksSelection
    Private CLS_ImportCFDBALVilla As CLS_ImportCFDBALVilla
    Private XtraImportCFD As CLS_ImportCFD
    Private P_TABLE_CFDs_RFCs As System.Data.DataTable
    Private P_FORM_LOADED As Boolean

    ''' <summary>
    ''' This field is public and writable, so callers can set it after construction. It starts as
    ''' False.
    ''' </summary>
    Public ActivarFTP As Boolean = False

    Private _FirstFolderSearchForImport As Boolean = False
    ''' <summary>
    ''' These fields are declared on one line but are independent. _ClickSearch starts at 1, while
    ''' _ValueCounter starts at 0.
    ''' </summary>
    Private _ClickSearch As Integer = 1, _ValueCounter As Integer = 0, _ActivarSplashScreen As Boolean = False
    Private _StrFolderPath As String
    Private _DirectionEmision As CLS_ComprobanteInfo.eCFDDirection
    Private _CFDsImportStatus As eImportStatusCFD
    Private _BlnBndFolderFound As Boolean = False
    ''' <summary>
    ''' The field starts as String.Empty rather than Nothing, so comparing or concatenating it
    ''' before the first assignment needs no null check.
    ''' </summary>
    Private _StrFileHeadTracker As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' BindControls must follow InitializeComponent, because the designer-created controls
        ' exist only once InitializeComponent has run.
        BindControls()
        ' The designer adds the list behind its top panel: in front, it fills what the panel leaves.
        ImportCFDGrid1.BringToFront()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose call and only if the
        ' designer created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every path, including the finalizer path where disposing is
        ' False.
        MyBase.Dispose(disposing)
    End Sub

End Class
