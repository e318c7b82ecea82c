' Declares a Windows Forms ribbon form built with DevExpress controls. The fields hold its ribbon
' buttons and menus, a grid with its columns, a navigation-bar filter panel, a progress panel and
' a splash screen manager. Other fields hold working state: a data table, a permissions object, an
' invoice object, a filter string, and a month and year. The field initializers run before
' InitializeComponent, so the invoice object and the date fields already have values when the
' controls are built. Disposal releases the components container, then hands off to the base form.
Imports CFDLib
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports LORVAVEX.PROCNASA.Classes
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.DATA.DATASETS.xFEC5001101
Imports LORVAVEX.PROCNASA.Forms
Imports LORVAVEX.MINETRA.DATA
Imports LORVAVEX.PROCNASA.Service.Facturas.eFK.CFDI40
Imports LORVAVEX.PROCNASA.Forms.Reportes
Imports System.Net.Mail
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.DATA.CFD40
Imports System.ServiceModel
Imports LORVAVEX.PROCNASA.Service.Nominas.eFK.CFDI40

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC500110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem23 As DevExpress.XtraBars.BarButtonItem
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private DefaultLookAndFeel2 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private GridControl3 As DevExpress.XtraGrid.GridControl
    Private GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Private GridColumn56 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn57 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn58 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn59 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn60 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn62 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn63 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn64 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn65 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn17 As DevExpress.XtraGrid.Columns.GridColumn
    Private NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Private NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Private NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Private ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Private LabelControl7 As DevExpress.XtraEditors.LabelControl
    Private CheckedComboBoxEdit2 As DevExpress.XtraEditors.CheckedComboBoxEdit
    Private SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private LabelControl12 As DevExpress.XtraEditors.LabelControl
    Private LabelControl13 As DevExpress.XtraEditors.LabelControl
    Private pnlProgress As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private GridColumn11 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Private Agregar As DevExpress.XtraBars.BarButtonItem
    Private Editar As DevExpress.XtraBars.BarButtonItem
    Private Borrar As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private AcepCance As DevExpress.XtraBars.BarButtonItem
    Private DevTrasp As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private Cancel As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private Enviar As DevExpress.XtraBars.BarButtonItem
    Private Exportar As DevExpress.XtraBars.BarSubItem
    Private XLS As DevExpress.XtraBars.BarButtonItem
    Private PDF As DevExpress.XtraBars.BarButtonItem
    Private TXT As DevExpress.XtraBars.BarButtonItem
    Private CSV As DevExpress.XtraBars.BarButtonItem
    Private BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Private Obtener As DevExpress.XtraBars.BarButtonItem
    Private Enviar_CFD As DevExpress.XtraBars.BarButtonItem
    Private SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private Imprimir As DevExpress.XtraBars.BarButtonItem
    Private btnReenviarCorreo As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Private GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Private GridCheckMarksSelection1 As GridCheckMarksSelection

    Private mTabla As System.Data.DataTable
    Private mPermisos As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
    ''' <summary>
    ''' Created at field initialization, so unlike mPermisos and mRecepcionPagos, which start as
    ''' Nothing, it holds an object from construction onward unless it is reassigned.
    ''' </summary>
    Private mInvoices As New CLS_Invoices()
    Private mTexto1 As String
    Private mTexto2 As String
    Private mTexto3 As String
    Private mEntero As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so it can be compared or appended to before
    ''' any filter has been chosen.
    ''' </summary>
    Private mFiltro As String = String.Empty
    Private mRecepcionPagos As CLS_RecepcionPagos
    ''' <summary>
    ''' Month and year are read from the local clock once, when the instance is created, and never
    ''' advance on their own. A form created at 23:59 on 31 March keeps mMes = 3 even if it is still
    ''' open in April. mMes is 1 to 12 at that point.
    ''' </summary>
    Private mMes As Integer = Now.Month
    Private mAnio As Integer = Now.Year

    ''' <summary>
    ''' In VB the field initializers run before this body, so mInvoices, mFiltro, mMes and mAnio are
    ''' set while InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This attribute makes the debugger step over the method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call. When disposing is False,
        ' managed objects are left alone. AndAlso skips the call when no container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in both cases, so the base ribbon form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
