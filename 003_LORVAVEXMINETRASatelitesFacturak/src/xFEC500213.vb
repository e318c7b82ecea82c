' Declares the controls of a DevExpress XtraForm together with the form's working state. The
' controls are a toolbar of large buttons, a navigation bar whose groups hold the filter editors
' and a results panel, a grid view with a check-mark selection column, progress indicators, and
' several cached report objects of one listing type. The state fields sit in a separate region.
' Some of them are given starting values here, and the rest stay at their defaults until other
' code sets them. The constructor runs InitializeComponent first, and Dispose releases the
' components container before the base form cleans up.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports LORVAVEX.CFD.v33
Imports LORVAVEX.CFD.v33.CONSTANTES.Versionable
Imports LORVAVEX.CHK_NETWinForms
Imports LORVAVEX.MINETRA.CoreFoundation.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.Automation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.Automation.UserConnection
Imports LORVAVEX.MINETRA.Framework
Imports LORVAVEX.MINETRA.Framework.ModuleSystem
Imports LORVAVEX.MINETRA.Framework.MVCBase
Imports LORVAVEX.MINETRA.Framework.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayerOLD
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.Fx
Imports LORVAVEX.MINETRA.Satelites.Facturak.Fx.FX_V33
Imports LORVAVEX.MINETRA.Satelites.Facturak.Fx.FX_V40
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.EntityObjects
Imports LBCommon = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Control fields are declared without values here, so each stays Nothing until
    ''' InitializeComponent or later code assigns it.
    ''' </summary>
    Private Bar3 As DevExpress.XtraBars.Bar
    Private btnSeleccionar As DevExpress.XtraBars.BarLargeButtonItem
    Private Grid As DevExpress.XtraGrid.Views.Grid.GridView
    Private NavBarFiltros As DevExpress.XtraNavBar.NavBarGroup
    Private barUnmarkAll As DevExpress.XtraBars.BarLargeButtonItem
    Private barMarkAll As DevExpress.XtraBars.BarLargeButtonItem
    Private barInvertMarks As DevExpress.XtraBars.BarLargeButtonItem
    Private navItemAnterior As DevExpress.XtraNavBar.NavBarItem
    Private navGrpContFiltros As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private cbxPeriodo As DevExpress.XtraEditors.ComboBoxEdit
    Private Label1 As DevExpress.XtraEditors.LabelControl
    Private cbxFacturaciones As DevExpress.XtraEditors.CheckedComboBoxEdit
    Private Label2 As DevExpress.XtraEditors.LabelControl
    Private btnBuscar As DevExpress.XtraEditors.SimpleButton
    Private NavGrpContPrincCFDs As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private lblTotalItemstitle As DevExpress.XtraEditors.LabelControl
    Private lblTotalItems As DevExpress.XtraEditors.LabelControl
    Private NavBarCFDs As DevExpress.XtraNavBar.NavBarGroup
    Private colNo As DevExpress.XtraGrid.Columns.GridColumn
    Private colTotal As DevExpress.XtraGrid.Columns.GridColumn
    Private colNomCliente As DevExpress.XtraGrid.Columns.GridColumn
    Private colRFCCliente As DevExpress.XtraGrid.Columns.GridColumn
    Private colIDEmpresa As DevExpress.XtraGrid.Columns.GridColumn
    Private colFechaFacturado As DevExpress.XtraGrid.Columns.GridColumn
    Private Column7 As DevExpress.XtraGrid.Columns.GridColumn
    Private colNoInt As DevExpress.XtraGrid.Columns.GridColumn
    Private colFechaVence As DevExpress.XtraGrid.Columns.GridColumn
    Private colIndisDelFolio As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' checkEdit1 is a repository editor, which can be shared by grid columns, rather than a
    ''' standalone control on the form.
    ''' </summary>
    Private checkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private colSel As DevExpress.XtraGrid.Columns.GridColumn
    Private progressBarControl As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private rpBarProgressBarGral As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Private barProcessStatus As DevExpress.XtraBars.BarStaticItem
    Private progressBar As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private barFilDets As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Private colNoCFDsEnLote As DevExpress.XtraGrid.Columns.GridColumn
    Private btnGenerar As DevExpress.XtraBars.BarLargeButtonItem
    Private btnEstadoPintura As DevExpress.XtraBars.BarLargeButtonItem
    Private btnVistaPrevia As DevExpress.XtraBars.BarLargeButtonItem
    Private barButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Private colNoCer As DevExpress.XtraGrid.Columns.GridColumn
    Private btnPrevio As DevExpress.XtraBars.BarLargeButtonItem
    Private btnTimbrar As DevExpress.XtraBars.BarLargeButtonItem
    Private defaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private btnMostrarXML As DevExpress.XtraBars.BarLargeButtonItem
    Private btnAutorizar As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' Five fields, from rptCFDs to rptFacBoletoWithComplement, share the type
    ''' CachedRpt_Fctrk_CFDsListado but are separate references, and each one must be assigned
    ''' before it is used.
    ''' </summary>
    Private rptCFDs As CachedRpt_Fctrk_CFDsListado
    Private rptNCs As CachedRpt_Fctrk_CFDsListado
    Private Ra_Pagos As CachedRpt_Fctrk_CFDsListado
    Private btnConfFolSeriePrefixCand As DevExpress.XtraBars.BarLargeButtonItem
    Private btnStatusUUID As DevExpress.XtraBars.BarLargeButtonItem
    Private btnSTCancelacion As DevExpress.XtraBars.BarLargeButtonItem
    Private rptFacBoleto As CachedRpt_Fctrk_CFDsListado
    Private rptFacBoletoWithComplement As CachedRpt_Fctrk_CFDsListado
    Private colCFDType As DevExpress.XtraGrid.Columns.GridColumn
    Private colDocumentoInvent As DevExpress.XtraGrid.Columns.GridColumn
    Private colFacturaInvent As DevExpress.XtraGrid.Columns.GridColumn
    Private btnSeleccionarRefProv As DevExpress.XtraBars.BarLargeButtonItem
    Private btnConfRefProv As DevExpress.XtraBars.BarLargeButtonItem

#Region "Campos definidos"
    ''' <summary>
    ''' bUsrRoot starts as True, so any check made before it is reassigned takes the root branch.
    ''' </summary>
    Private bUsrRoot As Boolean = True
    ''' <summary>
    ''' oGridCheckMarksSelection has no initializer, so nothing in this declaration links it to the
    ''' grid.
    ''' </summary>
    Private oGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private dtSATUsesVersions As DataTable
    Private oPerms As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Private dtGeneralConfigs As DataTable
    ''' <summary>
    ''' bCargarTodoComprobante has no initializer and starts as False, the Boolean default.
    ''' </summary>
    Private bCargarTodoComprobante As Boolean
    ''' <summary>
    ''' oGeneralConfigBAL is the only object field in this region that is created when the form is
    ''' constructed. It can be called at once, but oGeneralConfig and dtGeneralConfigs stay Nothing
    ''' until something fills them.
    ''' </summary>
    Private oGeneralConfigBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL
    Private oGeneralConfig As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
    Private oGalbedexOnQ As LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces.CLS_GalbedexOnQInfo
    ''' <summary>
    ''' bIsFirstTime starts as True, so a check on it can tell the first pass apart from later ones
    ''' once code sets it to False.
    ''' </summary>
    Private bIsFirstTime As Boolean = True
    ''' <summary>
    ''' sDocNoZeroPrefix has no initializer and is Nothing, while sRowNoZeroPlus below starts as
    ''' String.Empty. Code that treats the two alike must allow for this difference.
    ''' </summary>
    Private sDocNoZeroPrefix As String
    Private sRowNoZeroPlus As String = String.Empty
#End Region

    ''' <summary>
    ''' InitializeComponent runs first, so the control fields above are set up before any other
    ''' constructor code or event can use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. The Nothing
        ' check covers forms where components was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, whichever way the condition above turned out, so the
        ' XtraForm always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
