' Declares the designer-side half of a ribbon form built on eBookGeneralRibbonForm: a progress
' control, an invoice grid with two views and their columns, in-place check editors, ribbon groups
' and buttons, a spin edit, a currency combo, a splash manager, and the form's private state
' fields. Field initializers set the state fields first, and then the constructor runs
' InitializeComponent, which creates the controls. Until InitializeComponent has run, every
' control field here is Nothing. Dispose releases the designer's components container before
' handing off to the base form.
Imports System.ComponentModel
Imports DevExpress.Office.History
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Polizas.ConceptosPoliza.Enums.Statopv
Imports LORVAVEX.MINETRA.CoreFoundation.Billing.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Billing.EntityObjects.Taxes
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.Classes
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Constants
Imports LORVAVEX.MINETRA.CoreFoundation.Billing.EntityObjects.Concepts
Imports LORVAVEX.PROCNASA.EntityObjects.Polizas
Imports LORVAVEX.MINETRA.Satelites.Facturak.Logic.Polizas
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Polizas
Imports LORVAVEX.MINETRA.Satelites.Facturak.Logic.Facturas
Imports LORVAVEX.PROCNASA.BusinessLayer.iFACTURAKServiceReference
Imports LORVAVEX.MINETRA.ModuleConfigurations
Imports LORVAVEX.MINETRA.CoreFoundation.Billing
Imports LORVAVEX.MINETRA.CoreFoundation.Billing.Logic
Imports LORVAVEX.PROCNASA.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.CFDLib
Imports LORVAVEX.MINETRA.Logic
Imports LORVAVEX.MINETRA.EnterpriseClasses
Imports DevExpress.Utils.Menu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms

    Private XvProgreso As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    ''' <summary>
    ''' The grid control hosts XtgFacturas as a view, so columns and editors only take effect once
    ''' they are attached to that view.
    ''' </summary>
    Private XgrdFacturas As DevExpress.XtraGrid.GridControl
    Private XtgFacturas As DevExpress.XtraGrid.Views.Grid.GridView
    Private xColCheck As GridColumn
    Private xFechaFactura As GridColumn
    Private xEmisorNombre As GridColumn
    Private xReceptorNombre As GridColumn
    Private xReceptorRFC As GridColumn
    Private xMoneda As GridColumn
    Private xSerie As GridColumn
    Private xFechaEmision As GridColumn
    Private xConceptos As GridColumn
    Private xDetalles As GridColumn
    Private xLokUUID As GridColumn
    Private xCFDI_LokID As GridColumn
    Private xFolio As GridColumn
    ''' <summary>
    ''' A RepositoryItemCheckEdit is an in-place editor, not a column. One instance can serve
    ''' several columns through their ColumnEdit setting, so changing it changes every column that
    ''' uses it.
    ''' </summary>
    Private xCheck As RepositoryItemCheckEdit
    Private xLokTotal As GridColumn
    Private xConceptosCFDI As GridColumn
    Private XbtnNuevoComplemento As DevExpress.XtraEditors.SimpleButton
    Private XimageCollection As DevExpress.Utils.ImageCollection
    Private XgrupoOperacion As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private xbarGuardar As DevExpress.XtraBars.BarButtonItem
    Private xbarImprimir As DevExpress.XtraBars.BarButtonItem
    Private xbarEnviarEmail As DevExpress.XtraBars.BarButtonItem
    Private xgrupoXPagar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private xbarDesasociar As DevExpress.XtraBars.BarButtonItem
    Private XseEvento As DevExpress.XtraEditors.SpinEdit
    Private xlblFecha As DevExpress.XtraEditors.LabelControl
    Private xlblMoneda As DevExpress.XtraEditors.LabelControl
    Private XcmbMoneda As DevExpress.XtraEditors.ComboBoxEdit
    Private xbarCargar As DevExpress.XtraBars.BarButtonItem
    Private xbarCancelarEmisor As DevExpress.XtraBars.BarButtonItem
    Private xColCodEmisor As GridColumn
    Private xColNombreEmisor As GridColumn
    Private xColTotalDoctosOPD As GridColumn
    Private xPreliminar As GridColumn
    Private xBarConsultarEmisor As DevExpress.XtraBars.BarButtonItem
    Private XColTotalRP As GridColumn
    Private XcolEstatusEmision As GridColumn
    Private xBarRevisionBalances As DevExpress.XtraBars.BarButtonItem
    Private Xcheque As DevExpress.XtraGrid.Columns.GridColumn
    Private xMaquila As RepositoryItemCheckEdit
    Private XgrupoHerramientas As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private xRepCheckSAT As RepositoryItemCheckEdit
    Private xColMetSat As GridColumn
    Private xColTotalCFDI As GridColumn
    Private xColCargoAdicionalMXN As GridColumn
    Private xbarValidarSAT As DevExpress.XtraBars.BarButtonItem
    Private xbarExportarExcel As DevExpress.XtraBars.BarButtonItem
    Private xColEmisionAdicional As GridColumn
    Private xColEstatusEmail As GridColumn
    ''' <summary>
    ''' A GridControl can hold more than one view. This second view owns the xColD columns declared
    ''' below, which keeps them apart from the columns of XtgFacturas.
    ''' </summary>
    Private xtgDetalleLotes As DevExpress.XtraGrid.Views.Grid.GridView
    Private xColDCFDI_LokID As GridColumn
    Private xColDCFDI_DLokID As GridColumn
    Private xColDLokTipoDeComprobante As GridColumn
    Private xColDLokNoFactura As GridColumn
    Private xColDCFDI_DLokTotal As GridColumn
    Private xColDLokUUIDDoctoRelacionado As GridColumn
    Private xColDCFDI_DLokMontoPago As GridColumn
    Private xColDLokEstatus As GridColumn
    Private xColDCFDI_DLokFecha As GridColumn
    Private xRepCheckLote As RepositoryItemCheckEdit
    Private xColDLokFechaPago As GridColumn
    Private xColLoteCerrado As GridColumn
    Private xRepCheckCerrado As RepositoryItemCheckEdit
    Private xcolMensajeError As GridColumn
    Private xCharCuenta As GridColumn
    ''' <summary>
    ''' The splash manager shows a wait form on a separate thread. Calls to open and close it need
    ''' to be balanced so that no wait form is left on screen.
    ''' </summary>
    Private XSplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private xbarboton1 As DevExpress.XtraBars.BarButtonItem
    Private xbarExportar As DevExpress.XtraBars.BarButtonItem
    Private xPorPago As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' The fields from here on hold form state rather than controls. Each one starts at the value
    ''' given in its declaration before InitializeComponent runs.
    ''' </summary>
    Private mSeleccion As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private mPermisos As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    Private mFacturas As CLS_Invoices
    ''' <summary>
    ''' mTextoA and mTextoB start as String.Empty, so they can be compared or concatenated without a
    ''' Nothing check.
    ''' </summary>
    Private mTextoA As String = String.Empty
    Private mTextoB As String = String.Empty
    ''' <summary>
    ''' Declaring False explicitly matches the Boolean default, so these flags start cleared either
    ''' way.
    ''' </summary>
    Private mBanderaA As Boolean = False
    Private mBanderaB As Boolean = False
    ''' <summary>
    ''' The list is created at field initialization, so mPagos is an empty, non-Nothing list from
    ''' construction onward.
    ''' </summary>
    Private mPagos As New System.Collections.Generic.List(Of LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_Pago)
    Private mBanderaC As Boolean = False
    Private mBookDataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Private mBanderaD As Boolean = False
    ''' <summary>
    ''' mTextoC and mTextoD have no initializer, so they start as Nothing, unlike mTextoA and
    ''' mTextoB. Code that reads them needs to allow for Nothing.
    ''' </summary>
    Private mTextoC As String
    Private mTextoD As String

    ''' <summary>
    ''' The implicit base constructor and the field initializers run before this body.
    ''' InitializeComponent must run before any control field is read.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is True, the call came through Dispose() rather than the finalizer, so
        ' managed components may be released. components stays Nothing if the designer added no
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is called whether disposing is True or False, so the form's own handle
        ' and child controls are always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
