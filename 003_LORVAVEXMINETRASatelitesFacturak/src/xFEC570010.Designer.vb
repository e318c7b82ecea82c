Imports System.ComponentModel
Imports DevExpress.Accessibility
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Win
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xFEC570010

    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing) 'Estas dos lineas ya  deben existir, en el caso que no existan deben ser agregadas.
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private GridControl1 As DevExpress.XtraGrid.GridControl
    Private PanelControl1 As DevExpress.XtraEditors.PanelControl
    Private LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private TextEdit1 As DevExpress.XtraEditors.TextEdit
    Private SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem9 As DevExpress.XtraBars.BarButtonItem

    Private XtraProgressControl1 As WinForms.XtraProgressControl
    Private BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Private GridColumn16 As GridColumn
    Private GridColumn17 As GridColumn
    Private GridView2 As GridView
    Private GridColumn18 As GridColumn
    Private GridColumn19 As GridColumn
    Private GridColumn20 As GridColumn
    Private GridColumn21 As GridColumn
    Private GridColumn22 As GridColumn
    Private GridColumn23 As GridColumn
    Private RepositoryItemCheckEdit3 As RepositoryItemCheckEdit
    Private BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Private SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Private BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Private GridColumn24 As DevExpress.XtraGrid.Columns.GridColumn
End Class
