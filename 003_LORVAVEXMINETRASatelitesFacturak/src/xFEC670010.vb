' Defines the WinForms designer half of a settings window built on MinetraGeneralXtraForm with
' DevExpress controls. It holds a toolbar run by a bar manager, a tab page whose layout control
' hosts check boxes, combo boxes, text, spin and button editors, and four private state fields for
' configuration and database connection objects. The constructor runs InitializeComponent once,
' after the base form is built. Dispose releases the designer's component container before handing
' off to the base class.
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.eBookResources
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Core
Imports LORVAVEX.MINETRA.Core.CapaNegocios
Imports LORVAVEX.MINETRA.Minetra.Win
Imports LORVAVEX.MINETRA.CoreFoundation.EntityObjects.Info
Imports LORVAVEX.MINETRA.Satelites.Facturak.Reportes
Imports LORVAVEX.MINETRA.Core.Compartidas
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Facturak.Readers
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.eBookForms.Exports
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.eBookForms
Imports DevExpress.Mvvm
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasViewModels
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports System.Linq.Expressions
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid.ConditionalFormatting
Imports DevExpress.XtraPivotGrid.Configuration
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.Exporter
Imports DevExpress.XtraPivotGrid.Fields
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraPivotGrid.OLAP
Imports DevExpress.XtraPivotGrid.Printing
Imports DevExpress.XtraPivotGrid.Selection
Imports DevExpress.XtraPivotGrid.Utils
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Extensions
Imports LORVAVEX.MINETRA.CoreFoundation.ViewModels
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasEntities
Imports LORVAVEX.MINETRA.CoreFoundation.Framework
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasInterfaces
Imports netReportEF20.Global
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasViewModels.DataVisualizers
Imports LORVAVEX.MINETRA.CoreFoundation.Helpers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xFEC670010
    Inherits MinetraGeneralXtraForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the form; InitializeComponent must run here because each control field below stays
    ''' Nothing until it does.
    ''' </summary>
    Public Sub New()
        ' The base form is constructed first so inherited state exists before the designer adds
        ' controls and bar items to it.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Releases designer-owned components only on an explicit dispose, then always lets the base
    ''' form clean up.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' On the finalizer path disposing is False, so the managed components are left alone; the
        ' null check covers a form whose designer never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, even when the container was skipped, so base resources are released
        ' on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Two separate image collections, so toolbar glyphs and option images can be indexed
    ''' independently.
    ''' </summary>
    Private imagenes As DevExpress.Utils.ImageCollection
    Private imagenesOpciones As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' Owns the bar items declared below, including the static status items, the large buttons and
    ''' the bar edit items.
    ''' </summary>
    Private yBarManager As DevExpress.XtraBars.BarManager
    Private bs_Empresa As DevExpress.XtraBars.BarStaticItem
    Private Bar4 As DevExpress.XtraBars.Bar
    Private bb_Grabar As DevExpress.XtraBars.BarLargeButtonItem
    Private bb_Regresar As DevExpress.XtraBars.BarLargeButtonItem
    Private bs_User As DevExpress.XtraBars.BarStaticItem
    Private bb_Ayuda As DevExpress.XtraBars.BarLargeButtonItem
    Private be_EsquemaImpresion As DevExpress.XtraBars.BarEditItem
    ''' <summary>
    ''' Repository items are editor templates that bar edit items display; rs_Cantidad is a spin
    ''' editor and rs_EsquemaImpresion a text editor.
    ''' </summary>
    Private rs_Cantidad As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private yBar_Boton As DevExpress.XtraBars.BarEditItem
    Private mibr As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private bb_Imprimir As DevExpress.XtraBars.BarButtonItem
    Private rs_EsquemaImpresion As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    ''' <summary>
    ''' The tab control holds the DatosGenerales page, which hosts the gcDatos layout control and
    ''' its editors.
    ''' </summary>
    Private yXTabControl As DevExpress.XtraTab.XtraTabControl
    Private DatosGenerales As DevExpress.XtraTab.XtraTabPage
    Private gcDatos As DevExpress.XtraLayout.LayoutControl
    Private chk_Activo As DevExpress.XtraEditors.CheckEdit
    Private chk_DefaultEDE As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Root group of gcDatos; the LayoutControlItem, LayoutControlGroup and SimpleSeparator fields
    ''' are arranged under it.
    ''' </summary>
    Private gcDatos_Root As DevExpress.XtraLayout.LayoutControlGroup
    Private GroupControl1_Empresa As DevExpress.XtraLayout.LayoutControlItem
    Private ce_MetodosValidacionProcesosSalida As DevExpress.XtraEditors.ComboBoxEdit
    Private GroupControl1_Tipo As DevExpress.XtraLayout.LayoutControlItem
    Private lce_MetodoValidacionXML As DevExpress.XtraEditors.ComboBoxEdit
    Private GroupControl1_Metodo As DevExpress.XtraLayout.LayoutControlItem
    Private chk_GeneraDocumento As DevExpress.XtraEditors.CheckEdit
    Private te_CarpetaSalidas As DevExpress.XtraEditors.TextEdit
    Private te_RutaArchivos As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Declared as a ButtonEdit, not a SpinEdit, so it carries buttons rather than spin arrows
    ''' despite its prefix.
    ''' </summary>
    Private se_NumeroDificesEdicion As DevExpress.XtraEditors.ButtonEdit
    Private se_NumeroReintentos As DevExpress.XtraEditors.SpinEdit
    Private chk_GeneraCopia As DevExpress.XtraEditors.CheckEdit
    Private chk_AgregaMetodoCancelacion As DevExpress.XtraEditors.CheckEdit
    Private lce_MeotodosValidacionCancelacion As DevExpress.XtraEditors.ComboBoxEdit
    Private sb_BuscaCarpetaSalidas As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Also a ButtonEdit, so its action comes from its embedded buttons.
    ''' </summary>
    Private b_AbreCarpeta As DevExpress.XtraEditors.ButtonEdit
    Private lgc_DatosGenerales As DevExpress.XtraLayout.LayoutControlGroup
    Private lgc_GeneralesrDatos As DevExpress.XtraLayout.LayoutControlGroup
    Private lgc_GeneralesOpciones As DevExpress.XtraLayout.LayoutControlGroup
    Private ss_LayoutControlItem15 As DevExpress.XtraLayout.SimpleSeparator
    Private lci_ProviderPac As DevExpress.XtraLayout.LayoutControlItem
    Private bb_ImportaArchivos As DevExpress.XtraBars.BarLargeButtonItem
    Private chk_IncluyeComentariosCancelacion As DevExpress.XtraEditors.CheckEdit
    Private se_NumeroParametroVariableCancelacion As DevExpress.XtraEditors.SpinEdit
    ''' <summary>
    ''' A DefaultLookAndFeel component, which sets the default skin for DevExpress controls rather
    ''' than holding data.
    ''' </summary>
    Private dl_MetodoLiberacionLotes As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private te_Adicional1 As DevExpress.XtraEditors.TextEdit
    Private te_Adicional2 As DevExpress.XtraEditors.TextEdit

#End Region

    ''' <summary>
    ''' Runtime state of the form; none of these four fields is assigned in this declaration, so
    ''' each is Nothing until other code of the class sets it.
    ''' </summary>
    Private m_ConfiguracionInfo As CLS_ConfiguracionInfo
    Private m_DatabaseConnectionInfo As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo
    ''' <summary>
    ''' A second connection object of the same type as the previous field, so two connections can be
    ''' held at once.
    ''' </summary>
    Private m_DatabaseConnectionInfo2 As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo
    Private m_GeneralConfigInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
End Class
