Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xFEC640110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private components As System.ComponentModel.IContainer
    Private ImageCollection1 As DevExpress.Utils.ImageCollection
    Private ImageCollection As DevExpress.Utils.ImageCollection
    Private DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Private RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Private XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Private XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Private LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Private EntityComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Private ID_Fctrk_C_Cliente As DevExpress.XtraEditors.TextEdit
    Private CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit2 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit3 As DevExpress.XtraEditors.CheckEdit
    Private ButtonEdit1 As DevExpress.XtraEditors.ButtonEdit
    Private ButtonEdit2 As DevExpress.XtraEditors.ButtonEdit
    Private ButtonEdit3 As DevExpress.XtraEditors.ButtonEdit
    Private CheckEdit4 As DevExpress.XtraEditors.CheckEdit
    Private ID_SAT_CatRegimenFiscal As DevExpress.XtraEditors.TextEdit
    Private CheckEdit5 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Private SpinEdit1 As DevExpress.XtraEditors.SpinEdit
    Private SpinEdit2 As DevExpress.XtraEditors.SpinEdit
    Private TextEdit1 As DevExpress.XtraEditors.TextEdit
    Private TextEdit2 As DevExpress.XtraEditors.TextEdit
    Private LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControl02 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Private SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Private SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Private BackupButton As DevExpress.XtraEditors.SimpleButton
    Private BackupComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Private ExportarComboBox As DevExpress.XtraEditors.SimpleButton
    Private ExportarTipoComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Private LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Private CTRL_SQLDatabaseConnectionXtraUserControl1 As LORVAVEX.MINETRA.WinForms.CTRL_SQLDatabaseConnectionXtraUserControl
    Private LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator2 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator3 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator4 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator5 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator6 As DevExpress.XtraLayout.SimpleSeparator
    Private SimpleSeparator7 As DevExpress.XtraLayout.SimpleSeparator
    Private CheckEdit6 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Private XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Private dgvZip As DataGridView
    Private CheckEdit8 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Private CachedRpt_Fctrk_CFDsListado1 As CachedRpt_Fctrk_CFDsListado
    Private ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Private LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Private SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Private LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit7 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Private XtraTabPage4 As DevExpress.XtraTab.XtraTabPage
    Private LayoutControl03 As DevExpress.XtraLayout.LayoutControl
    Private LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Private SpinEdit3 As DevExpress.XtraEditors.SpinEdit
    Private LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit9 As DevExpress.XtraEditors.CheckEdit
    Private CheckEdit10 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Private LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Private CheckEdit11 As DevExpress.XtraEditors.CheckEdit
    Private LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Private btnBackupSeleccion As Button
    Private LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem

    ' Declaración de miembros privados
    Private _configuracion As CLS_ConfiguracionInfo
    Private _baseDatosActiva As CLS_DatabaseConnectionInfo
    Private _baseDatosBackup As CLS_DatabaseConnectionInfo
    Private _panelControlForm As Object

    Public Sub New()
        InitializeComponent()
        InitializeInterfacePages()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
