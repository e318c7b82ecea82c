' Declares the controls and shared state of a DevExpress XtraForm. The form lists records in a
' grid with columns for date, RFC, business name, city, state, series, subtotal, IVA, total, user
' and reference. A side navigation bar holds an operation-type combo, a checked series combo and a
' consult button. A BarManager carries a toolbar of large buttons and static status items. Field
' initializers run first, then the constructor builds the designer layout, and Dispose releases
' the components container.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.CoreFoundation.DataObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.Definitions
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Data
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Common
Imports LORVAVEX.PROCNASA.Classes
Imports MinetraTranslator
Imports LORVAVEX.PROCNASA.Definitions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xFEC500213

    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is WithEvents, so any method that uses a Handles clause on it is wired
    ''' or unwired whenever the field is assigned. Replacing a field at run time moves its handlers
    ''' to the new instance.
    ''' </summary>
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SmallImage As DevExpress.Utils.ImageCollection
    Friend WithEvents bbtnNuevo As DevExpress.XtraBars.BarLargeButtonItem
    ''' <summary>
    ''' GridControl1 hosts the record list. GridView1 is a GridView, the row-and-column view type;
    ''' the GridColumn fields below are its columns.
    ''' </summary>
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents bbtnEditar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnCFD As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnImportOnQ As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    ''' <summary>
    ''' The operation-type ComboBoxEdit and the multi-select series CheckedComboBoxEdit sit inside
    ''' the navigation group containers. Because the series control allows several checked items,
    ''' code that reads it gets a set of series rather than a single value.
    ''' </summary>
    Friend WithEvents cmbOperacionType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkcmbSerie As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnConsultar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents lblFoliosDisponibles As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NavBarGroup2 As DevExpress.XtraNavBar.NavBarGroup
    ''' <summary>
    ''' Each column field is its own designer member, so renaming or removing one breaks any code
    ''' that references that column by field name.
    ''' </summary>
    Friend WithEvents GridColumnId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFecha As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnRfc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnRazon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCiudad As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnEstado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnExpedidoEn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnSubtotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnIva As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnTotal As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Repository items are shared editor definitions. One check editor and two separate
    ''' progress-bar editors are declared; any column or bar item can reuse them without creating
    ''' its own editor.
    ''' </summary>
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' XtraProgressControl comes from the project's own WinForms library rather than from
    ''' DevExpress.
    ''' </summary>
    Friend WithEvents XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbpVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents GridColumnUsuario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AddendaBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents PrintPreviewBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Filtro As DevExpress.XtraBars.Bar
    Friend WithEvents bbtnAutoFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridColumnNoControl As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DeleteBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItemPendientes As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnImportMicrosPOS As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents bbtnImportNavision As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents SalirBarLargeButtonItem As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado2 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado3 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents bbtnPublicoGeneral As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnBoletos As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnConsumos As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents CachedRpt_Fctrk_CFDsListado4 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents CachedRpt_Fctrk_CFDsListado5 As CachedRpt_Fctrk_CFDsListado
    Friend WithEvents GridColumnHuesped As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnHabitacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnReferencia As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents blbRefacturar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem2 As DevExpress.XtraBars.BarLargeButtonItem

#Region " Crear miembros de formularios "

    ''' <summary>
    ''' Dim at class level declares a Private field. This flag starts True.
    ''' </summary>
    Dim bEnableEvents As Boolean = True

    ''' <summary>
    ''' Holds a GridCheckMarksSelection instance; it stays Nothing until the form's code assigns it.
    ''' </summary>
    Private TempGridCheckMarksSelection As GridCheckMarksSelection

    ''' <summary>
    ''' Nothing initializes these tables or the permissions object, so each stays Nothing until
    ''' assigned. Any code that reads them earlier must check for Nothing first.
    ''' </summary>
    Private dtOperationTable As DataTable
    Private FacturakPermissions As CLS_PERMISOS
    Private dtCatalagoProductos As DataTable
    ''' <summary>
    ''' A Boolean with no initializer, so it starts False.
    ''' </summary>
    Private bStart As Boolean

    ''' <summary>
    ''' Fields declared with New are instantiated when the form is constructed, before the
    ''' constructor body runs. GeneralConfig has no initializer, so it is Nothing until some method
    ''' assigns it.
    ''' </summary>
    Dim GeneralConfigBAL As New CLS_GeneralConfigBAL
    Dim GeneralConfig As CLS_GeneralConfigInfo
    Dim HamptomOnQConfigInfo As New CLS_GalbedexOnQInfo

    ''' <summary>
    ''' This flag defaults to True unless form code changes it.
    ''' </summary>
    Dim PreFacturasPorUsuario As Boolean = True

    Private Campos As String = ""

#End Region

    ''' <summary>
    ''' The field initializers above have already run by the time this line executes.
    ''' InitializeComponent must come first so that the control fields are assigned before anything
    ''' else in the form touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode lets the debugger skip this method when only user code is being stepped
    ''' through.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit Dispose (disposing = True) and
        ' only if it was created. The finalizer path (disposing = False) leaves it alone, because
        ' managed objects may already be finalized at that point.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base XtraForm Dispose runs on both paths, so the form's own resources are freed even
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
