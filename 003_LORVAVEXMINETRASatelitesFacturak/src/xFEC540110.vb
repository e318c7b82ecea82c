' Declares the designer half of a DevExpress ribbon form that inherits eBookGeneralRibbonForm. It
' holds the grid and its two views, its columns, check-box editors, ribbon buttons, pages and
' groups, cached report objects, a progress control, and a block of class-level state. The
' constructor only calls InitializeComponent, so building the form also sets up its controls. The
' state fields are private to the partial class and shared by all of its members, and the Dispose
' override releases the components container before handing control to the base form.
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.WinForms, LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.Classes


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Progress control kept as a field so any member of the form can update it while longer work
    ''' runs.
    ''' </summary>
    Private Prgcrlxft As XtraProgressControl
    ''' <summary>
    ''' Grid control that hosts both GridView fields below, gr and Cnclds; a DevExpress grid control
    ''' can own more than one view.
    ''' </summary>
    Private grc As DevExpress.XtraGrid.GridControl
    Private gr As DevExpress.XtraGrid.Views.Grid.GridView
    Private gc1 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc2 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc3 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc4 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc5 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc6 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc7 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc8 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc9 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc10 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc11 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc12 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc13 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Check-box editor declared as a repository item, so one editor definition can be shared by
    ''' any grid column that points at it rather than each column making its own.
    ''' </summary>
    Private RIEC As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private gc20 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc21 As DevExpress.XtraGrid.Columns.GridColumn
    Private grpc As DevExpress.XtraEditors.PanelControl
    Private BTNFltr As DevExpress.XtraEditors.SimpleButton
    Private imgclx As DevExpress.Utils.ImageCollection
    Private bbiPrint As DevExpress.XtraBars.BarButtonItem
    Private rbpgrpxprtrprtscrrsplst As DevExpress.XtraBars.Ribbon.RibbonPage
    Private rbpgbrxrtngrp As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private bbiNewDoc As DevExpress.XtraBars.BarButtonItem
    Private bbiOpenDoc As DevExpress.XtraBars.BarButtonItem
    Private bbiSaveAll As DevExpress.XtraBars.BarButtonItem
    Private bbiCloseDoc As DevExpress.XtraBars.BarButtonItem
    Private bbiShowRibbon As DevExpress.XtraBars.BarButtonItem
    Private bbiShowStatusBar As DevExpress.XtraBars.BarButtonItem
    Private rbpgrbns As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private bbiRunPlugin As DevExpress.XtraBars.BarButtonItem
    Private bbiHidePlugin As DevExpress.XtraBars.BarButtonItem
    Private ndsng As DevExpress.XtraEditors.SpinEdit
    Private LBnstncds As DevExpress.XtraEditors.LabelControl
    Private sgnmnts As DevExpress.XtraEditors.LabelControl
    Private cmbxcnddms As DevExpress.XtraEditors.ComboBoxEdit
    Private bbiRefreshGrid As DevExpress.XtraBars.BarButtonItem
    Private clxgdfmrtp As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private bbiGeneraExcel As DevExpress.XtraBars.BarButtonItem
    Private gc14 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc15 As DevExpress.XtraGrid.Columns.GridColumn
    Private bbiEjecutar As DevExpress.XtraBars.BarButtonItem
    Private gc16 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc17 As DevExpress.XtraGrid.Columns.GridColumn
    Private bbitnginformacion As DevExpress.XtraBars.BarButtonItem
    Private gc18 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc19 As DevExpress.XtraGrid.Columns.GridColumn
    Private bbiEnviaCorreos As DevExpress.XtraBars.BarButtonItem
    Private bbiCancelaciones As DevExpress.XtraBars.BarButtonItem
    Private gc22 As DevExpress.XtraGrid.Columns.GridColumn
    Private RIECGn As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Cached report instance of CachedRpt_Fctrk_CFDsListado; this type is reused by several fields
    ''' below, each a separate report object.
    ''' </summary>
    Private rprt_Fctrk_CFDsListados As CachedRpt_Fctrk_CFDsListado
    Private rbpgrpXFEC540110 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private rbpgrps As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private bbiBajas As DevExpress.XtraBars.BarButtonItem
    Private RICntrl As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private rprt_Fctrk_CFDsListadoBaj As CachedRpt_Fctrk_CFDsListado
    Private gc23 As DevExpress.XtraGrid.Columns.GridColumn
    Private bbiRvldInvc As DevExpress.XtraBars.BarButtonItem
    Private rbpgrpprncplCfdctrk As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private rprt_Fctrk_CFDsListadoPrlcnESPR As CachedRpt_Fctrk_CFDsListado
    Private rprt_Fctrk_CFDsListadoAcsoria As CachedRpt_Fctrk_CFDsListado
    Private rprt_Fctrk_CFDsListadoACDMTVO As CachedRpt_Fctrk_CFDsListado
    Private rprt_Fctrk_CFDsListadoMNL As CachedRpt_Fctrk_CFDsListado
    Private gc25 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc1s As DevExpress.XtraGrid.Columns.GridColumn
    Private bbEnvíasMNL As DevExpress.XtraBars.BarButtonItem
    Private RprtFctrkCFDsLstdo As CachedRpt_Fctrk_CFDsListado
    Private bbiCFDi33Vigente As DevExpress.XtraBars.BarButtonItem
    Private bbiCFDi33Dinámicos As DevExpress.XtraBars.BarButtonItem
    Private bbiCFDi33Fijos As DevExpress.XtraBars.BarButtonItem
    Private bbiCFDi33FijosRelacionados As DevExpress.XtraBars.BarButtonItem
    Private bbiCFDi33Todos As DevExpress.XtraBars.BarButtonItem
    Private gc27 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc28 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Second GridView alongside gr; both belong to the same kind of grid, so a column declared
    ''' here is bound only to the view that lists it.
    ''' </summary>
    Private Cnclds As DevExpress.XtraGrid.Views.Grid.GridView
    Private gc29 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc30 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc31 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc32 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc33 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc34 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc35 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc36 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc37 As DevExpress.XtraGrid.Columns.GridColumn
    Private RIECCncl As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private gc24 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc26 As DevExpress.XtraGrid.Columns.GridColumn
    Private RIECRtn As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' The two report fields here use CachedRpt_Fctrk_Retencion, a different type from the
    ''' CachedRpt_Fctrk_CFDsListado fields above.
    ''' </summary>
    Private rprt_Fctrk_Rtncnes As CachedRpt_Fctrk_Retencion
    Private rprt_Fctrk_RtncneAcsoria As CachedRpt_Fctrk_Retencion
    Private gc38 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc39 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc40 As DevExpress.XtraGrid.Columns.GridColumn
    Private gc41 As DevExpress.XtraGrid.Columns.GridColumn

#Region "Variables de Clase"
    ''' <summary>
    ''' Splash screen manager held at class level so the same instance can be shown and closed from
    ''' different members.
    ''' </summary>
    Private WSplash As SplashScreenManager
    ''' <summary>
    ''' Check-mark selection helper for a grid, kept as a field so the selection it tracks persists
    ''' between calls.
    ''' </summary>
    Private GridCheckMarksSelection1 As GridCheckMarksSelection
    Private Pcn2 As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Private fcts As CLS_Invoices
    ''' <summary>
    ''' These string fields start as String.Empty rather than Nothing, so comparing or concatenating
    ''' them before any assignment needs no Nothing check.
    ''' </summary>
    Private vrstdccn As String = String.Empty
    Private prasbertxs As String = String.Empty
    ''' <summary>
    ''' Flags start False explicitly; this matches the Boolean default, so removing the initializer
    ''' would not change behaviour.
    ''' </summary>
    Private vrcnndecnsla As Boolean = False
    Private vrcnndenmro As Boolean = False
    Private vrcnndenmrotlfn As Boolean = False
    ''' <summary>
    ''' These two strings have no initializer, so unlike the fields around them they hold Nothing
    ''' until some member assigns them; code that reads them first must allow for Nothing.
    ''' </summary>
    Private smbltctcntrl As String
    Private vrmnd As String
    ''' <summary>
    ''' Counter starts at 0, the Integer default.
    ''' </summary>
    Private vrcnddtct As Integer = 0
    Private vrcrprtd As Boolean = False
    Private vrxptcn As String = String.Empty
#End Region

    ''' <summary>
    ''' Parameterless constructor; InitializeComponent must run here so the designer-declared fields
    ''' are set before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing, so the test guards the call; AndAlso short-circuits, so
        ' components is never read when disposing is False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether disposing is True or False, so the base form always does
        ' its own cleanup after the container.
        MyBase.Dispose(disposing)
    End Sub
End Class
