' Holds the designer-side part of a ribbon form, declaring the ribbon, layout, tab and editor
' controls it shows together with fields for configuration, database connection, general settings
' and project data. The constructor calls InitializeComponent before anything else, so that the
' control fields are set before other code touches them. It then sets the loaded flag and only
' afterwards calls ShowClient, so that work ShowClient starts sees the form as loaded. Dispose
' releases the designer's component container on an explicit dispose and then always hands control
' to the base form.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CrystalReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class xFEC670011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Descripción: Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The ribbon command items and their page and groups are private fields with no initializer,
    ''' so they stay Nothing until InitializeComponent runs; code placed in the constructor before
    ''' that call must not use them.
    ''' </summary>
    Private BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Private RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    ''' <summary>
    ''' Layout items wrap the editors declared below, and the layout groups nest those items inside
    ''' the single LayoutControl; an editor has to be placed in an item to appear in the layout.
    ''' </summary>
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Private LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Check, spin, text, combo, lookup and button editors are declared here; the values the user
    ''' enters stay in these controls, and other code reads them through the fields.
    ''' </summary>
    Private CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Private SpinEdit1 As DevExpress.XtraEditors.SpinEdit
    Private CheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit3 As DevExpress.XtraEditors.CheckEdit

    Private LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem

    Private TextEdit1 As DevExpress.XtraEditors.TextEdit
    Private TextEdit2 As DevExpress.XtraEditors.TextEdit
    Private TextEdit3 As DevExpress.XtraEditors.TextEdit

    Private CheckEdit4 As DevExpress.XtraEditors.CheckEdit

    Private ComboBoxEdit3 As DevExpress.XtraEditors.ComboBoxEdit

    ''' <summary>
    ''' Simple label items and empty space items add caption text and padding to the layout; they
    ''' wrap no editor.
    ''' </summary>
    Private SimpleLabelItem2 As DevExpress.XtraLayout.SimpleLabelItem

    Private LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem

    Private SimpleLabelItem3 As DevExpress.XtraLayout.SimpleLabelItem

    Private CheckEdit5 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit6 As DevExpress.XtraEditors.CheckEdit
    Private SpinEdit2 As DevExpress.XtraEditors.SpinEdit
    Private ButtonEdit1 As DevExpress.XtraEditors.ButtonEdit
    Private ButtonEdit2 As DevExpress.XtraEditors.ButtonEdit

    Private LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Private LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Private EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem

    Private CheckEdit7 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit8 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem

    Private SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit9 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem

    Private LookUpEdit1 As DevExpress.XtraEditors.LookUpEdit
    Private LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem

    Private SimpleLabelItem4 As DevExpress.XtraLayout.SimpleLabelItem

    ''' <summary>
    ''' One tab control with two pages; editors or layouts placed on a page show only while that
    ''' page is selected.
    ''' </summary>
    Private XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Private XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Private XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Private CheckEdit10 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit11 As DevExpress.XtraEditors.CheckEdit
    Private ButtonEdit3 As DevExpress.XtraEditors.ButtonEdit

    Private SimpleLabelItem5 As DevExpress.XtraLayout.SimpleLabelItem
    Private EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Private LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem

    Private SimpleLabelItem6 As DevExpress.XtraLayout.SimpleLabelItem
    Private LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit12 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit13 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Private EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Private CheckEdit14 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Private TextEdit4 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem

    Private TextEdit5 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit15 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit16 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit17 As DevExpress.XtraEditors.CheckEdit

    Private CheckEdit18 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem

    Private EmptySpaceItem9 As DevExpress.XtraLayout.EmptySpaceItem
    Private EmptySpaceItem11 As DevExpress.XtraLayout.EmptySpaceItem
    Private EmptySpaceItem13 As DevExpress.XtraLayout.EmptySpaceItem
    Private EmptySpaceItem15 As DevExpress.XtraLayout.EmptySpaceItem

    Private CheckEdit19 As DevExpress.XtraEditors.CheckEdit
    Private EmptySpaceItem16 As DevExpress.XtraLayout.EmptySpaceItem
    Private SimpleLabelItem8 As DevExpress.XtraLayout.SimpleLabelItem
    Private LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Private ButtonEdit4 As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit20 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem

    Private CheckEdit21 As DevExpress.XtraEditors.CheckEdit
    Private EmptySpaceItem18 As DevExpress.XtraLayout.EmptySpaceItem
    Private LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Private ComboBoxEdit4 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit22 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Private ButtonEdit5 As DevExpress.XtraEditors.ButtonEdit
    Private EmptySpaceItem19 As DevExpress.XtraLayout.EmptySpaceItem
    Private SimpleLabelItem9 As DevExpress.XtraLayout.SimpleLabelItem
    Private LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Private ButtonEdit6 As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Private TextEdit6 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Private ComboBoxEdit5 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem44 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem45 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' This report object is held as a field like the controls around it, so it is created and kept
    ''' alive together with the form.
    ''' </summary>
    Private CachedRpt_Fctrk_Retencion2 As CachedRpt_Fctrk_Retencion
    Private TextEdit7 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem46 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit23 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem47 As DevExpress.XtraLayout.LayoutControlItem
    Private ComboBoxEdit6 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem48 As DevExpress.XtraLayout.LayoutControlItem
    Private ComboBoxEdit7 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem49 As DevExpress.XtraLayout.LayoutControlItem
    Private TextEdit8 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem50 As DevExpress.XtraLayout.LayoutControlItem
    Private ComboBoxEdit8 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem51 As DevExpress.XtraLayout.LayoutControlItem
    Private BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Private RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ButtonEdit7 As DevExpress.XtraEditors.ButtonEdit
    Private LayoutControlItem52 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem53 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' The two connection info fields share one type but are separate fields, so code that fills or
    ''' reads them has to pick the right one; they are Nothing until assigned.
    ''' </summary>
    Private configuracionInfo As CLS_ConfiguracionInfo
    Private databaseConnectionInfo1 As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo
    Private databaseConnectionInfo2 As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo
    Private generalConfigInfo As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

    ''' <summary>
    ''' Boolean fields start as False under the language rules; of these flags, only isFormLoaded is
    ''' set in the constructor shown here.
    ''' </summary>
    Private statusFlag1 As Boolean
    Private isFormLoaded As Boolean
    Private statusFlag2 As Boolean
    Private statusFlag3 As Boolean

    ''' <summary>
    ''' Project information object, which remains Nothing until some other code assigns it.
    ''' </summary>
    Private projectInfo As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo

    ''' <summary>
    ''' Construction order matters: first the base form, then InitializeComponent to create the
    ''' controls, then the loaded flag, then ShowClient. If these steps are reordered, code may run
    ''' against controls that are still Nothing or see the flag still False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Descripción: Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Descripcion: Indicador de Formulario cargado
        isFormLoaded = True

        ' ShowClient runs only after isFormLoaded is True, so any handler or check it sets off
        ' that tests the flag will find it set.
        Me.ShowClient()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when Dispose is called explicitly and False when called from the
        ' finalizer; managed objects such as the container are released only in the explicit case,
        ' because during finalization they may already be gone.
        If disposing Then
            ' The container can be Nothing if the designer never created it, and calling Dispose
            ' on Nothing would throw a NullReferenceException, which is why the check is made
            ' first.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether disposing is True or False, so the inherited ribbon form
        ' always gets to release its own resources and child controls after the container is
        ' handled.
        MyBase.Dispose(disposing)
    End Sub

End Class
