' Declares the controls and working state of a DevExpress-based form that inherits
' MinetraGeneralXtraForm and presents invoice data: customer and stay fields, date editors, amount
' editors, lookups for payment and usage, grid columns, bar buttons and several cached report
' components. The Friend WithEvents fields let any handler in the class bind to those controls'
' events through Handles clauses. The private fields at the end hold per-form state: a book
' document, a client business object, DataTables for lookup data, configuration objects, two
' percentage values, a discount and a client key.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC500211
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one detaches every
    ''' Handles-bound handler from the old control and attaches it to the new one, so replacing a
    ''' control at run time keeps its event wiring.
    ''' </summary>
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditTelefono As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditHabitc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditHuesped As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditCP As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' The amount editors here and below (subtotal, IVA, total, ISH, tip, grand total, other
    ''' charges) are plain TextEdits, so any value they show or accept arrives as text and must be
    ''' parsed before arithmetic.
    ''' </summary>
    Friend WithEvents TextEditIVA As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditSubTotal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemIVA As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditTotal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextEditObservaciones As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButtonCatalogoClientes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditISH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemISH As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumnFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TextEditeMail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditGranTotal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditPropina As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' DateEdit controls hold a date value, unlike the TextEdits around them, so the entry and exit
    ''' dates need no parsing from text.
    ''' </summary>
    Friend WithEvents DateEditFhaSalida As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DateEditFhaEntrada As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFhaSalida As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumnGeneraISH As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButtonGlobal As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarLargeButtonItemRecalcular As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents NumCtaPagoTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents NumCtaPgoLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumnMedida As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Despite the TextEdit prefix, this field is a LookUpEdit, so the user picks a value from a
    ''' bound list instead of typing free text; TextEditFormaDePago is the same.
    ''' </summary>
    Friend WithEvents TextEditMetodoDePago As DevExpress.XtraEditors.LookUpEdit
    ''' <summary>
    ''' Seven fields share the type CachedRpt_Fctrk_CFDsListado, each a separate instance; a handler
    ''' bound to one does not see events from the others.
    ''' </summary>
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents BarLargeButtonItem4 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItemReferencia As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado6 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents TextEditOtrosCargos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado7 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents XtraImportCFDGrid1 As XtraImportCFDGrid

    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditNumInterior As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CachedRpt_Fctrk_Retencion1 As CachedRpt_Fctrk_Retencion
    Friend WithEvents GridColumnClaveUnidad As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnObjetoImpuesto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents TextEditANIO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ANIOLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditRegimenFiscal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RegimenFiscalLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditExportacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ExportacionLayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditMES As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditPeriodicidad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator3 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A second LookUpEdit with a misleading TextEdit prefix; treat it as a list selector when
    ''' changing its binding.
    ''' </summary>
    Friend WithEvents TextEditFormaDePago As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' UsoCFDILookUpEdit and the layout item named UsoCFDI are different objects; the layout item
    ''' only positions the editor.
    ''' </summary>
    Friend WithEvents UsoCFDILookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents UsoCFDI As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEditCondicionesPago As DevExpress.XtraEditors.TextEdit

#Region "Campos Formulario"
#Region "Campos formulario2"
    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned and must be checked before its
    ''' members are used.
    ''' </summary>
    Private bookDocument As CLS_Book_Document
    ''' <summary>
    ''' Created by a field initializer, so it exists as soon as the constructor body starts, before
    ''' any other code in the form runs.
    ''' </summary>
    Private m_ClienteBAL As New CLS_ClienteBAL
    ''' <summary>
    ''' These DataTables all start as Nothing; code that binds or reads them before they are filled
    ''' gets a null reference rather than an empty table.
    ''' </summary>
    Private dtClientes As DataTable
    Private dtPeriodicidad As DataTable
    Private dtMES As DataTable
    Private dtANIO As DataTable
    Private dtRegimen As DataTable
    Private dtExportacion As DataTable
    ''' <summary>
    ''' Created eagerly, unlike QR_Micros_ConfigInfo below, which has the same type but stays
    ''' Nothing until assigned.
    ''' </summary>
    Private HamptomOnQConfigInfo As New EntityObjects.Interfaces.CLS_GalbedexOnQInfo
    ''' <summary>
    ''' Doubles default to 0.0, so until these percentages are set any product with them is zero:
    ''' 1000 times 0.0 gives 0.
    ''' </summary>
    Private configInfo_pctjeIVA As Double
    Private configInfo_pctjeISH As Double
    Private QR_Micros_ConfigInfo As EntityObjects.Interfaces.CLS_GalbedexOnQInfo
    ''' <summary>
    ''' Neither the business object nor the configuration info is created here; both are Nothing
    ''' until assigned.
    ''' </summary>
    Private GeneralConfigBAL As CLS_GeneralConfigBAL
    Private GeneralConfig As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
    ''' <summary>
    ''' Starts at 0.0, so using it before it is set changes no amount.
    ''' </summary>
    Private descuentogral As Double
    ''' <summary>
    ''' A String field defaults to Nothing, not an empty string, so comparisons and method calls on
    ''' it must allow for Nothing.
    ''' </summary>
    Private ClaveCliente As String
#End Region
    'Agregado para maneajar factura desde galbedexOnQ
    Private _operationInfo As CLS_OperacionInfo


#End Region
End Class
