' Declares a DevExpress ribbon form built around two grid views: one whose columns hold payment
' data (date, time, method, currency, exchange rate, amount, reference, operation number, bank
' accounts) and one whose columns hold related documents (installment number, previous balance,
' amount paid, remaining balance). It also declares the form's ribbon buttons and editors, plus
' private state shared by its members: an invoice, its series and folio, a list of payments,
' permission flags and mode flags. The constructor only calls InitializeComponent, and Dispose
' releases the designer's component container before handing off to the base form.
Imports System.ComponentModel
Imports CFDLib
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.CHK
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.eInvoice
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.eKuentaPayables
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.services.eInvoicing
Imports LORVAVEX.MINETRA.CoreFoundation.Utilities
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Utilities
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC540111
    Inherits eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As IContainer

    ''' <summary>
    ''' Each WithEvents field stays Nothing until something assigns it, and assigning a new instance
    ''' moves any Handles-clause handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents GridControl_Pago As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView_Pago As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Id_Pago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Id_Invoice As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Id_CFDComplement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Fecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Hora As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Forma As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Divisa As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Id_Customer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Monto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Referencia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_NumOperacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_Id_BankAccount As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' This column shares its row with the payment columns above, and
    ''' RepositoryItemCheckEditSeleccionar further down is a check-box editor that such a column can
    ''' use.
    ''' </summary>
    Friend WithEvents Seleccionar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Id_Currency As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BtnPrevisualizarPago As DevExpress.XtraEditors.SimpleButton
    Private WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents BtnAgregarPago As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnEliminarPago As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnPagoPrimeraFactura As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BtnEliminarPagoContabilidad As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A SpinEdit holds a numeric value, so the operation number entered here is numeric, while
    ''' Pago_NumOperacion is only a grid column.
    ''' </summary>
    Friend WithEvents TxtNumOperacion As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtFormaPago As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BtnAsignarImportes As DevExpress.XtraBars.BarButtonItem
    Private WithEvents DefaultLookAndFeel1 As DefaultLookAndFeel
    Friend WithEvents BtnAgregarAnticipoAplicado As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Pago_Serie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_Folio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_RFCEmisorCtaOrd As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_NomBancoOrdExt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnEliminarAnticipoAplicado As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Doc_Serie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TercerosRelacionados_RegistroFiscal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnEditarPago As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TercerosRelacionados_ToAttention As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RibbonPageGroup_DatosPersonalizados As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RepositoryItemCheckEditHasEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Pago_Comentario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_CtaBeneficiario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_CuentaOrdenante As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnGuardarPagos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnGenerarComplemento As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Pago_RFCEmisorCtaBen As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_CadenaPago As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' This second grid view is declared separately from GridView_Pago, and its columns carry the
    ''' Doc_ prefix; Doc_Id_Pago and Doc_Id_Customer repeat identifiers that also appear among the
    ''' payment columns.
    ''' </summary>
    Friend WithEvents GridView_Documentos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Doc_Id_Invoice As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_IdDocumento As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_Moneda As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_TipoCambio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_MetodoPago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_NumParcialidad As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_ImpSaldoAnt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_ImpPagado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_ImpSaldoInsoluto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Doc_Seleccionar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_Id_Pago As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditSeleccionar As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Doc_Id_Customer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Doc_Comentario As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A splash screen manager can show a wait form while long work runs on the UI thread.
    ''' </summary>
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents Doc_Folio As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Pago_NomBancoOrdExt1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnCombinarCFDs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnBorrarInformacion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnActivarDatosPersonalizados As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Customer_TradeName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Customer_RFC As DevExpress.XtraGrid.Columns.GridColumn

    Private CheckMarksSelection As GridCheckMarksSelection
    Private CLS_PERMISOS As CLS_PERMISOS
    Private factura As CLS_Invoices
    ''' <summary>
    ''' Both strings start as String.Empty rather than Nothing, so reading Length or comparing them
    ''' is valid before any invoice is loaded.
    ''' </summary>
    Private SerieFactura As String = String.Empty
    Private FolioFactura As String = String.Empty
    ''' <summary>
    ''' Both permission flags default to False, so create and modify count as denied until some code
    ''' sets them.
    ''' </summary>
    Private bPerCreate As Boolean = False
    Private bPerModify As Boolean = False
    ''' <summary>
    ''' In VB, field initializers run after the implicit MyBase.New call and before the rest of the
    ''' constructor body, so this list already exists, and is empty, when InitializeComponent runs.
    ''' </summary>
    Private ColeccionPagos As List(Of CLS_Pago) = New List(Of CLS_Pago)
    ''' <summary>
    ''' Edit mode and process mode both start off, so a newly constructed form is in neither mode.
    ''' </summary>
    Private bMododeEdicion As Boolean = False
    Private DatasetDatosPago As CLS_BookDataset
    Private bProcessMode As Boolean = False
    ''' <summary>
    ''' Both strings are declared together without an initializer, so each starts as Nothing, unlike
    ''' SerieFactura and FolioFactura, and callers must handle Nothing before using them.
    ''' </summary>
    Private CustomerAdvancesReferences, CustomerAdvancesSerie As String

    ''' <summary>
    ''' The implicit base constructor and the field initializers run first, then
    ''' InitializeComponent; any code that touches the controls before this point would find them
    ''' still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is never dereferenced when it is Nothing; when
        ' disposing is False, as in a finalizer call, the container is skipped and only the base
        ' class runs.
        If disposing AndAlso Me.components IsNot Nothing Then
            Me.components.Dispose()
        End If
        ' The base Dispose runs in both cases, and it runs after the container, so the form's own
        ' components are released first.
        MyBase.Dispose(disposing)
    End Sub

End Class
