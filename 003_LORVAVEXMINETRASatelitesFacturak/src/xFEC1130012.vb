' Declares the controls and working state of a ribbon form that shows payment operations and
' payment complement rows in two grids, with serie, folio and UUID text inputs and the btnFirmar
' and btnEmitir ribbon buttons. The control fields hold Nothing until InitializeComponent assigns
' them. The constructor then calls InitializeComplementControls, so that second call can rely on
' the controls already existing. The data fields below the controls are set to their defaults as
' each instance is created, before the constructor body runs.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Nomina
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC1130012
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Ribbon buttons placed in RibbonPageGroup1 on RibbonPage1; ImageCollection1 can supply their
    ''' icons.
    ''' </summary>
    Private btnFirmar As DevExpress.XtraBars.BarButtonItem
    Private RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private btnEmitir As DevExpress.XtraBars.BarButtonItem
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Private GroupControl1 As DevExpress.XtraEditors.GroupControl
    Private LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Private txtSerie As DevExpress.XtraEditors.TextEdit
    Private txtFolio As DevExpress.XtraEditors.TextEdit
    Private txtUUID As DevExpress.XtraEditors.TextEdit
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private lciSerie As DevExpress.XtraLayout.LayoutControlItem
    Private lciFolio As DevExpress.XtraLayout.LayoutControlItem
    Private lciUUID As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Private lciRegPatronal As DevExpress.XtraLayout.LayoutControlItem
    Private emptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' GridControl2 shows GridView2, whose gc-prefixed columns below belong to that view.
    ''' </summary>
    Private GridControl2 As DevExpress.XtraGrid.GridControl
    Private GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Private gcClave As DevExpress.XtraGrid.Columns.GridColumn
    Private gcReferencia As DevExpress.XtraGrid.Columns.GridColumn
    Private gcFechaPago As DevExpress.XtraGrid.Columns.GridColumn
    Private gcTipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Private gcTipoCambioCaptura As DevExpress.XtraGrid.Columns.GridColumn
    Private gcConcepto As DevExpress.XtraGrid.Columns.GridColumn
    Private gcDivisaClave As DevExpress.XtraGrid.Columns.GridColumn
    Private gcFormaPagoClave As DevExpress.XtraGrid.Columns.GridColumn
    Private gcSaldoInsoluto As DevExpress.XtraGrid.Columns.GridColumn
    Private gcTotal As DevExpress.XtraGrid.Columns.GridColumn
    Private gcOperacionId As DevExpress.XtraGrid.Columns.GridColumn
    Private gcImpPagado As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Second grid view; the gcc-prefixed columns that follow belong to it, not to GridView2.
    ''' </summary>
    Private grdComplementosPagos As DevExpress.XtraGrid.Views.Grid.GridView
    Private gccSerie As DevExpress.XtraGrid.Columns.GridColumn
    Private gccFolio As DevExpress.XtraGrid.Columns.GridColumn
    Private gccUUID As DevExpress.XtraGrid.Columns.GridColumn
    Private gccDivisa As DevExpress.XtraGrid.Columns.GridColumn
    Private gccPagoInicial As DevExpress.XtraGrid.Columns.GridColumn
    Private gccPagoAnterior As DevExpress.XtraGrid.Columns.GridColumn
    Private gccPagoImporte As DevExpress.XtraGrid.Columns.GridColumn
    Private gccPagoAcumulado As DevExpress.XtraGrid.Columns.GridColumn
    Private gccPagoActual As DevExpress.XtraGrid.Columns.GridColumn
    Private gccImpSaldoInsoluto As DevExpress.XtraGrid.Columns.GridColumn
    Private gccParcialidad As DevExpress.XtraGrid.Columns.GridColumn
    Private gccMonto As DevExpress.XtraGrid.Columns.GridColumn
    Private gccMontoAnterior As DevExpress.XtraGrid.Columns.GridColumn
    Private gccSaldoInsoluto As DevExpress.XtraGrid.Columns.GridColumn
    Private gccSaldoInsolutoAnterior As DevExpress.XtraGrid.Columns.GridColumn
    Private gccMetodoPago As DevExpress.XtraGrid.Columns.GridColumn
    Private gccMetodoPagoDR As DevExpress.XtraGrid.Columns.GridColumn
    Private gccTipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Repository check editor, so it only takes effect once it is assigned to a grid column's
    ''' ColumnEdit.
    ''' </summary>
    Private chkAplicaPago As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Private SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private EmptySpaceItem17 As DevExpress.XtraLayout.EmptySpaceItem
    Private grouSucursal As DevExpress.XtraEditors.GroupControl
    Private LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Private btnProductosServicios As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Private LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem58 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem12 As DevExpress.XtraLayout.EmptySpaceItem
    Private teSerie As DevExpress.XtraEditors.TextEdit
    Private teFolio As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Private emptySpaceItem13 As DevExpress.XtraLayout.EmptySpaceItem
    Private LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Two separate check-mark selection helpers, so each one can track its own selected rows.
    ''' </summary>
    Private gridCheckMarksSelection1 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private GridCheckMarksSelection2 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Both titles start empty rather than Nothing, so string code that uses them does not fail on
    ''' Nothing.
    ''' </summary>
    Dim sTitleForm As String = String.Empty
    Dim sTitleGrid As String = String.Empty
    ''' <summary>
    ''' Protected so derived forms can read or replace it; an empty value means no filter text has
    ''' been set.
    ''' </summary>
    Protected PredefinedFilter As String = String.Empty
    ''' <summary>
    ''' Both tables are created with no columns; they must be given a schema before rows can be
    ''' added.
    ''' </summary>
    Public DtComplementos As New DataTable
    Public DtDocRelacionados As New DataTable
    ''' <summary>
    ''' Declared without New, so both are Nothing until assigned; code that reads them must check
    ''' for Nothing first.
    ''' </summary>
    Public OperacionPago As CLS_OperacionInfo
    Public OperacionList As List(Of CLS_OperacionInfo)
    Dim Bal_REP As New CLS_RecepcionPagosBAL
    ''' <summary>
    ''' Starts as an empty list, so it can be enumerated or added to without a Nothing check.
    ''' </summary>
    Private ProcPagos As List(Of CLS_Pago) = New List(Of CLS_Pago)
    Private PG_SurcursalInfo As New CLS_SurcursalInfo
    Private PG_SurcursalBAL As New CLS_SucursalBAL
    Private PG_SurcursalInfoList As New List(Of CLS_SurcursalInfo)
    Public PagoInfoExtra As New List(Of String)
    Private SerieSuc As String = String.Empty
    ''' <summary>
    ''' Starts at 0 because no account has been chosen yet.
    ''' </summary>
    Private CuentaBancaria As Integer = 0
    ''' <summary>
    ''' The DataSet name "RecepcionPagos" is used as the root element name if the set is written to
    ''' or read from XML.
    ''' </summary>
    Private DsCfdi As New DataSet("RecepcionPagos")
    ''' <summary>
    ''' An Integer field left without a value defaults to 0.
    ''' </summary>
    Private Condicion As Integer
    Public InitialPag As New CLS_Pago
    ''' <summary>
    ''' Created empty, unlike OperacionList, so callers can add to it right away.
    ''' </summary>
    Public Auto_OperacionList As New List(Of CLS_OperacionInfo)
    Private AutoOperacionListAux As List(Of CLS_OperacionInfo) = New List(Of CLS_OperacionInfo)
    ''' <summary>
    ''' Set to Nothing on purpose, so Nothing means no branch has been chosen yet.
    ''' </summary>
    Public PF_SucursalInfo As CLS_SurcursalInfo = Nothing
    Private PF_operacionId As Integer = 0
    Public SucursalIDAux As String = String.Empty
    ''' <summary>
    ''' Starts True and is the only Boolean flag on the form.
    ''' </summary>
    Private FlgLoadCfdi As Boolean = True

    ''' <summary>
    ''' The order of the two calls matters: InitializeComplementControls runs after the designer
    ''' controls exist, and before the form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeComplementControls()
    End Sub

End Class
