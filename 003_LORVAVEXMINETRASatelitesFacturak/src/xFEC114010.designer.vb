Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.Facturak.Satelite_eFacturas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xFEC114010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private nt As System.ComponentModel.IContainer

    Private nu As DevExpress.XtraWizard.WizardControl
    Private nv As DevExpress.XtraWizard.WelcomeWizardPage
    Private nw As DevExpress.XtraWizard.WizardPage
    Private nx As DevExpress.XtraWizard.CompletionWizardPage
    Private ny As DevExpress.XtraEditors.GroupControl
    Private nz As DevExpress.XtraEditors.LabelControl
    Private oe As DevExpress.XtraEditors.TextEdit
    Private [of] As DevExpress.XtraEditors.LabelControl
    Private j As DevExpress.XtraEditors.TextEdit
    Private k As DevExpress.XtraEditors.GroupControl
    Private l As DevExpress.XtraEditors.LabelControl
    Private m As DevExpress.XtraEditors.LabelControl
    Private n As DevExpress.XtraEditors.LabelControl
    Private o As DevExpress.XtraEditors.LabelControl
    Private p As DevExpress.XtraEditors.TextEdit
    Private q As DevExpress.XtraEditors.TextEdit
    Private r As DevExpress.XtraEditors.TextEdit
    Private s As DevExpress.XtraEditors.TextEdit
    Private t As DevExpress.XtraEditors.GroupControl
    Private u As DevExpress.XtraEditors.LabelControl
    Private v As DevExpress.XtraEditors.LabelControl
    Private w As DevExpress.XtraEditors.TextEdit
    Private x As DevExpress.XtraEditors.TextEdit
    Private y As DevExpress.XtraWizard.WizardPage
    Private z As DevExpress.XtraWizard.WizardPage
    Private A As DevExpress.XtraWizard.WizardPage
    Private B As DevExpress.XtraWizard.WizardPage
    Private C As DevExpress.XtraEditors.GroupControl
    Private D As System.Windows.Forms.Label
    Private E As DevExpress.XtraEditors.GroupControl
    Private F As DevExpress.XtraGrid.GridControl
    Private G As DevExpress.XtraGrid.Views.Grid.GridView
    Private H As DevExpress.XtraEditors.PanelControl
    Private I As DevExpress.XtraEditors.GroupControl
    Private aa As DevExpress.XtraGrid.Columns.GridColumn
    Private ba As DevExpress.XtraGrid.Columns.GridColumn
    Private ca As DevExpress.XtraGrid.Columns.GridColumn
    Private da As DevExpress.XtraEditors.SimpleButton
    Private ea As DevExpress.XtraWaitForm.ProgressPanel
    Private fa As DevExpress.XtraWaitForm.ProgressPanel
    Private ga As DevExpress.XtraWaitForm.ProgressPanel
    Private ha As CachedRpt_Fctrk_Retencion
    Private ia As CLS_CapturaCambioV33INFO
    Private ja As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo
    Private ka As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CuentaContableInfo
    Private la As New DataTable
    Private ma As New DataTable
    Private na As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Private oa As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Private pa As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    Private qa As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private ra As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private sa As New Collection

    Private mCFDIVersion As String

    Private ua As New System.Collections.Generic.List(Of String)
    Private va As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
    Private wa As Boolean

    Private xa As String
    Private ya As Boolean
    Private za As String

#Region ""
    Public Sub New()
        Me.mCFDIVersion = ""

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        ya = True
        za = ""
    End Sub

    Public Sub New(ByVal CFDIVersion As String)
        Me.mCFDIVersion = CFDIVersion

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ya = True
        za = ""
    End Sub
#End Region


End Class
