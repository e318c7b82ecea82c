' Declares the controls, reports and import state of a ribbon form built on
' eBookGeneralRibbonForm, and handles its construction and disposal. The constructor has the
' designer create the controls, then runs BindControls, then reorders the panels. Dispose releases
' the designer's component container before the base form disposes itself.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC610015
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Declaraciones"

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private XtraImportCFDGrid1 As XtraImportCFDGrid
    Private SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Private ButtonEdit1 As DevExpress.XtraEditors.ButtonEdit
    Private SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Private RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' The seven report fields share one type, so each holds a separate instance of
    ''' CachedRpt_Fctrk_CFDsListado.
    ''' </summary>
    Private CachedRptListado1 As CachedRpt_Fctrk_CFDsListado
    Private CachedRptListado2 As CachedRpt_Fctrk_CFDsListado
    Private CachedRptListado3 As CachedRpt_Fctrk_CFDsListado
    Private CachedRptListado4 As CachedRpt_Fctrk_CFDsListado
    Private CachedRptListado5 As CachedRpt_Fctrk_CFDsListado
    Private CachedRptListado6 As CachedRpt_Fctrk_CFDsListado
    Private BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Private CachedRptListado7 As CachedRpt_Fctrk_CFDsListado
    Private XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl
    Private BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Private BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Private SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    ''' <summary>
    ''' Declared here but not created anywhere in this file.
    ''' </summary>
    Private checkMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private importCfdBal As CLS_ImportCFDBAL
    Private importCfd As CLS_ImportCFD
    Private cfdTable As DataTable
    ''' <summary>
    ''' Has no initializer, so it starts False, like the flags that set False explicitly.
    ''' </summary>
    Private bandera1 As Boolean
    ''' <summary>
    ''' Public, so code outside the form can read or set it; it starts False.
    ''' </summary>
    Public ActivarFTP As Boolean = False
    Private bandera2 As Boolean = False
    ''' <summary>
    ''' Until assigned, the enum field holds the member whose value is zero, not an explicit choice.
    ''' </summary>
    Private importStatus As eImportStatusCFD
    Private bandera3 As Boolean = False
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private valorTexto As String = String.Empty
    ''' <summary>
    ''' Starts at 1, not 0.
    ''' </summary>
    Private contador As Integer = 1

#End Region

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the fields it could work on are only created
        ' there; called earlier, they would still be Nothing.
        BindControls()
        ' The designer puts its top panel in front of the list's panel: the list's panel in front fills what the ribbon and the top panel leave.
        ClientPanel.BringToFront()
    End Sub

    'Descartar reemplazos de formulario despues de limpiar el componente
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, hence
        ' the check; when disposing is False, nothing managed is released here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
