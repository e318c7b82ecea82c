' Startup for a ribbon form that shows company and license details and, when requested, prepares
' two check-mark grids for assigning accounts to invoices. The Load handler fills the header text
' boxes from the company record and the global configuration. It points the license-validation
' control at a product that depends on ProjectCode. If AsignarCuentas is set, it then builds two
' report datasets and attaches check-mark selection to two grid views; otherwise it hides the
' second and third wizard pages. Callers must set ProjectCode and AsignarCuentas before the form
' loads, because the Load handler reads them.
Imports DevExpress.Utils
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Filtering
Imports DevExpress.Utils.Filtering.Internal
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Internal
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraBars.Customization
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports DevExpress.XtraBars.Frames
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars.Ribbon.Gallery
Imports DevExpress.XtraBars.ToolbarForm
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit.Utils
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Reports
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Utils
Imports LORVAVEX.MINETRA.CoreFoundation.Extensions
Imports LORVAVEX.MINETRA.CoreFoundation.Reports
Imports LORVAVEX.MINETRA.CoreFoundation.Extensions.Desktop
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports DevExpress.XtraRichEdit.Model
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Chk_Net
Imports DevExpress.XtraWaitForm
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Commands

Partial Public Class xFEC114010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ButtonEdit1 As ButtonEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonEdit2 As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BajaCheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn10 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn12 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SimpleButton1 As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFact As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCSD As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCUsuf As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFactCve As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCSDCve As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProgressPanel1 As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents ProgressPanel2 As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents ProgressPanel3 As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents rptAsignarProduccionFacturables As CachedRpt_Fctrk_Retencion

    ''' <summary>
    ''' Account records whose CveCtaContable keys are copied into ButtonEdit1 and ButtonEdit2 on
    ''' load. They are only read when AsignarCuentas is True, so they must be assigned before then
    ''' or reading them throws and the error is shown by the Load handler's Catch.
    ''' </summary>
    Private CuentaIngresoConsultoria As CLS_CuentaContableInfo
    Private CuentaEgresosColaboracion As CLS_CuentaContableInfo
    ''' <summary>
    ''' Report datasets for the main and sub assignments. Each is created only in the AsignarCuentas
    ''' path and gains two extra header columns, xEF_Counter and cy_Descripcion, after construction.
    ''' </summary>
    Private dsAsignarFacturas As CLS_BookDataset
    Private dsAsignarFacturasSub As CLS_BookDataset
    ''' <summary>
    ''' Check-mark selectors: csm is bound to GridView2 and sub_csm to GridView1. Both stay Nothing
    ''' unless AsignarCuentas is True.
    ''' </summary>
    Private csm As GridCheckMarksSelection
    Private sub_csm As GridCheckMarksSelection
    Private base_ConnectionName As String

    ''' <summary>
    ''' Has no backing field; the proxy is stored on the validation user control, so reading or
    ''' writing it needs that control to exist.
    ''' </summary>
    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Get
            Return ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy
        End Get
        Set(value As CLS_LicenseServiceProxy)
            ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy = value
        End Set
    End Property

    Public Property Project As CLS_ProjectInfo

    ''' <summary>
    ''' Reset to False on every load and never set to True by the code in this handler.
    ''' </summary>
    Public Property Completado As Boolean

    Public Property CxCConnectionString As String
    Public Property AsignarCuentas As Boolean

    Public Property ProjectCode As String
    Public WithEvents ValidateSatelliteSerialKeyXtraUserControl1 As ValidateSatelliteSerialKeyXtraUserControl
    Public WithEvents RadioGroup1 As RadioGroup

    ''' <summary>
    ''' Every step runs inside one Try, so a failure midway leaves the later steps undone while the
    ''' form still opens.
    ''' </summary>
    Private Sub xFEC1040_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        Try
            ' Shows the form's own Name in the status bar item.
            FormNameBarStaticItem.Caption = Me.Name
            ' The first button starts disabled; nothing in this handler enables it again.
            SimpleButton1.Enabled = False


            ' Only the two listed codes configure the validation control. Any other value,
            ' including Nothing, matches no Case, so the control keeps whatever ProgramCode and
            ' ProductUrl it already had.
            Select Case ProjectCode
                Case "V40MB2"
                    ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = "V40MB2"
                    ValidateSatelliteSerialKeyXtraUserControl1.ProductUrl = "https://www.licencias.example/validate/V40MB2"
                Case "V40ACLite"
                    ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = "V40ACLite"
                    ValidateSatelliteSerialKeyXtraUserControl1.ProductUrl = "https://www.licencias.example/validate/V40ACLite"
            End Select

            Completado = False
            Dim CompaniaBal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            Dim CompaniaInfo As New CLS_CompaniaInfo
            ' The CLS_CompaniaInfo created just above is replaced by the result of
            ' GetCompaniaInfo, so only the returned object is used.
            CompaniaInfo = CompaniaBal.GetCompaniaInfo

            TextEdit2.Text = CompaniaInfo.Rfc
            TextEdit3.Text = CompaniaInfo.RazonSocial
            TextEdit5.Text = CONFIG.LicenseSerial
            TextEdit6.Text = CONFIG.ProjectCode

            ' The first choice is disabled and the second (index 1) is selected, so the user
            ' cannot pick the first option from this form.
            RadioGroup1.Properties.Items(0).Enabled = False
            RadioGroup1.SelectedIndex = 1

            ValidateSatelliteSerialKeyXtraUserControl1.Enabled = True

            ' Runs before the AsignarCuentas branch, which reads the two account fields.
            Me.SetInitialValues()

            If AsignarCuentas Then

                ButtonEdit1.Text = CuentaIngresoConsultoria.CveCtaContable

                ' The table name and dataset name are passed as the same string. The two added
                ' columns are untyped, so they default to String.
                dsAsignarFacturas = New CLS_BookDataset("Repo_ASignarMasivoFacturasAMovimientosProduccion", "Repo_ASignarMasivoFacturasAMovimientosProduccion")
                dsAsignarFacturas.HeaderTable.Columns.Add("xEF_Counter")
                dsAsignarFacturas.HeaderTable.Columns.Add("cy_Descripcion")

                ' The selector's check column is moved to visible index 1, just after the first
                ' visible column.
                csm = New GridCheckMarksSelection(GridView2)
                csm.CheckMarkColumn.VisibleIndex = 1

                ButtonEdit2.Text = CuentaEgresosColaboracion.CveCtaContable

                ' Mirrors the main dataset setup so that both grids carry the same two extra
                ' header columns.
                dsAsignarFacturasSub = New CLS_BookDataset("Repo_ASignarMasivoFacturasAMovimientosProduccionSub", "Repo_ASignarMasivoFacturasAMovimientosProduccionSub")
                dsAsignarFacturasSub.HeaderTable.Columns.Add("xEF_Counter")
                dsAsignarFacturasSub.HeaderTable.Columns.Add("cy_Descripcion")

                sub_csm = New GridCheckMarksSelection(GridView1)
                sub_csm.CheckMarkColumn.VisibleIndex = 1

            Else
                ' Without account assignment the wizard keeps only its pages other than these two.
                WizardPage2.Visible = False
                WizardPage3.Visible = False
                ' Overwrites the project code written to TextEdit6 earlier with a
                ' "ConnectionName/…" label built from base_ConnectionName.
                TextEdit6.Text = String.Format("{0}/{1}", "ConnectionName", base_ConnectionName)
            End If

        Catch ex As Exception
            ' Any exception is reported with an Information icon and the exception message, and
            ' the form still opens.
            MessageBox.Show($"Ha ocurrido un error al cargar el formulario. {ex.Message}", "Problema al cargar el formulario", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

End Class
