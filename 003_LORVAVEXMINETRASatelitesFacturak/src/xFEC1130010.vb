' Declares the controls and working state of a ribbon form whose fields cover three tab pages
' (operation, complements, related documents), several grids and their columns, layout items and
' action buttons. The form also holds two public DataTables, a public operation object and lists
' of operations and payments, alongside a business-layer object for payment receptions. The
' constructor builds the designer controls first and then runs the complement-control setup, so
' that setup can reach controls that already exist.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Comprobantes
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms

    Private RibbonPage7 As DevExpress.XtraBars.Ribbon.RibbonPage
    ''' <summary>
    ''' Control fields stay Nothing until InitializeComponent creates and places them, so no code
    ''' should touch them before the constructor's first call returns.
    ''' </summary>
    Private RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private btn_Adicionar As DevExpress.XtraEditors.SimpleButton
    Private btn_Generar_Layout As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The grid control and its GridView are declared separately; a column only displays once it is
    ''' added to a view's Columns collection.
    ''' </summary>
    Private grd_Preview_xml As DevExpress.XtraGrid.GridControl
    Private gvw_Preview_messages As DevExpress.XtraGrid.Views.Grid.GridView
    Private col_HORA_FACTURA As DevExpress.XtraGrid.Columns.GridColumn
    Private xtpOperacion As DevExpress.XtraTab.XtraTabPage
    Private xtpComplementos As DevExpress.XtraTab.XtraTabPage
    Private xtpDocRelacionados As DevExpress.XtraTab.XtraTabPage
    Private layControlOperacion As DevExpress.XtraLayout.LayoutControl
    Private btnGetSerieFolio As DevExpress.XtraEditors.SimpleButton
    Private laygrpOperacion As DevExpress.XtraLayout.LayoutControlGroup
    Private layItemOperacion As DevExpress.XtraLayout.LayoutControlItem
    Private layItemRetenciones As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' EmptySpaceItem entries only pad the layout and hold no control.
    ''' </summary>
    Private layItemSpace5 As DevExpress.XtraLayout.EmptySpaceItem
    Private colSERIE_FOLIO As DevExpress.XtraGrid.Columns.GridColumn
    Private colSERIE As DevExpress.XtraGrid.Columns.GridColumn
    Private colFOLIO As DevExpress.XtraGrid.Columns.GridColumn
    Private colFECHA As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A RepositoryItemCheckEdit is an in-place editor that a grid column uses to show its cells as
    ''' check boxes; it is shared by whichever columns point to it.
    ''' </summary>
    Private rpsitFolio As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private cmbVerSerie As DevExpress.XtraEditors.ComboBoxEdit
    Private spePagina As DevExpress.XtraEditors.SpinEdit
    Private btnNewXml As DevExpress.XtraEditors.SimpleButton
    Private colVER_PREVIEW As DevExpress.XtraGrid.Columns.GridColumn
    Private XtraLabelControl7 As DevExpress.XtraEditors.LabelControl
    Private grdDetConceptos As DevExpress.XtraGrid.GridControl
    Private gvwMaster As DevExpress.XtraGrid.Views.Grid.GridView
    Private colMst_SERIE_FOLIO As DevExpress.XtraGrid.Columns.GridColumn
    Private colMst_SERIE As DevExpress.XtraGrid.Columns.GridColumn
    Private colMst_FOLIO As DevExpress.XtraGrid.Columns.GridColumn
    Private colMst_FECHA_TIMBRADO As DevExpress.XtraGrid.Columns.GridColumn
    Private colClaveProdServ As DevExpress.XtraGrid.Columns.GridColumn
    Private colImporte_ As DevExpress.XtraGrid.Columns.GridColumn
    Private colIdFactura As DevExpress.XtraGrid.Columns.GridColumn
    Private colIdDetalleFacura As DevExpress.XtraGrid.Columns.GridColumn
    Private colTipoImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Private colImporte As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Two GridView fields, gvwMaster and gvwDet, are declared here; a view becomes a child level
    ''' of a grid only when it is registered in that grid's level tree.
    ''' </summary>
    Private gvwDet As DevExpress.XtraGrid.Views.Grid.GridView
    Private colClaveImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Private colTasaImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Private colEstatus As DevExpress.XtraGrid.Columns.GridColumn
    Private colTipoFactor As DevExpress.XtraGrid.Columns.GridColumn
    Private colBase As DevExpress.XtraGrid.Columns.GridColumn
    Private colSerieDoc As DevExpress.XtraGrid.Columns.GridColumn
    Private colFolioDoc As DevExpress.XtraGrid.Columns.GridColumn
    Private colUUID As DevExpress.XtraGrid.Columns.GridColumn
    Private colMoneda As DevExpress.XtraGrid.Columns.GridColumn
    Private colTipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Private colMetodoPago As DevExpress.XtraGrid.Columns.GridColumn
    Private colNumParcialidad As DevExpress.XtraGrid.Columns.GridColumn
    Private colImpSaldoAnt As DevExpress.XtraGrid.Columns.GridColumn
    Private colImpPagado As DevExpress.XtraGrid.Columns.GridColumn
    Private colImpSaldoInsoluto As DevExpress.XtraGrid.Columns.GridColumn
    Private colFechaPago As DevExpress.XtraGrid.Columns.GridColumn
    Private colFormaPago As DevExpress.XtraGrid.Columns.GridColumn
    Private colMonto As DevExpress.XtraGrid.Columns.GridColumn
    Private colNumOperacion As DevExpress.XtraGrid.Columns.GridColumn
    Private LayoutControGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private layColumn As DevExpress.XtraLayout.LayoutControlItem
    Private layColumn1 As DevExpress.XtraLayout.LayoutControlItem
    Private MaterialLayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Private colDID_EMISOR As DevExpress.XtraGrid.Columns.GridColumn
    Private colDID_RECEPTOR As DevExpress.XtraGrid.Columns.GridColumn
    Private colCERTIFICATE_NO As DevExpress.XtraGrid.Columns.GridColumn
    Private btn_New_xml As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The ImageCollection supplies images by index to the buttons and items that reference it.
    ''' </summary>
    Private collection_4 As DevExpress.Utils.ImageCollection
    Private layControlInsideOperacion As DevExpress.XtraLayout.LayoutControl
    Private btnGrabarComplementos As DevExpress.XtraEditors.SimpleButton
    Private layGroupComplementos As DevExpress.XtraLayout.LayoutControlGroup
    Private colCalcularImporte As DevExpress.XtraGrid.Columns.GridColumn
    Private rpsitCalcularImpuesto As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private btnRevisarFacturacion As DevExpress.XtraEditors.SimpleButton
    Private layGrpRelatedDocs As DevExpress.XtraLayout.LayoutControlItem
    Private layGrpComplementos As DevExpress.XtraLayout.LayoutControlItem
    Private layVerRelatedDocs As DevExpress.XtraLayout.LayoutControlItem
    Private layItemRevisarFacturacion As DevExpress.XtraLayout.LayoutControlItem
    Private layGrpOperacion1 As DevExpress.XtraLayout.EmptySpaceItem

    ''' <summary>
    ''' Each GridCheckMarksSelection instance is a separate helper object, so selections made
    ''' through one do not appear in the other.
    ''' </summary>
    Private CLS00010001L1 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private CLS00010001L2 As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Both paths start as String.Empty instead of Nothing, so string operations on them before
    ''' assignment do not raise a null reference error.
    ''' </summary>
    Private _FILE_LOCATION As String = String.Empty
    Private _APP_LOCATION As String = String.Empty

    ''' <summary>
    ''' Both tables are created empty with the form and are public, so other code can fill or read
    ''' them directly through the form instance.
    ''' </summary>
    Public DtComplementos As New DataTable
    Public DtDocRelacionados As New DataTable
    ''' <summary>
    ''' OperacionPago is Nothing until code assigns it, so callers must check it before use.
    ''' </summary>
    Public OperacionPago As CLS_OperacionInfo

    ''' <summary>
    ''' Unlike listaPagos, this list is not created here and stays Nothing until assigned, so adding
    ''' to it first would throw.
    ''' </summary>
    Private listaOperaciones As List(Of CLS_OperacionInfo)
    ''' <summary>
    ''' One business-layer object is created per form instance and lives as long as the form.
    ''' </summary>
    Private RecepcionPagosBAL As New CLS_RecepcionPagosBAL
    Private listaPagos As New List(Of CLS_Pago)
    Private rowLayControl As New List(Of String)
    Private Fuebaja As String = String.Empty
    Private nRegs As Integer = 0
    ''' <summary>
    ''' The DataSet is named "DataSource"; tables added to it are reached through its Tables
    ''' collection.
    ''' </summary>
    Private dtSource As New DataSet("DataSource")
    ''' <summary>
    ''' nReg is an Integer without an initializer, so VB starts it at 0, the same value nRegs gets
    ''' explicitly.
    ''' </summary>
    Private nReg As Integer

    ''' <summary>
    ''' InitializeComponent must run first because InitializeComplementControls is called on a form
    ''' whose designer controls would otherwise still be Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeComplementControls()
    End Sub

End Class
