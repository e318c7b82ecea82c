' Sets up the form once on its first Load, which restores the invoices grid layout, sets a default
' query period and sets ribbon item visibility, and saves that layout again when the form closes.
' The Load handler switches event handling off, runs a fixed chain of setup routines, and then
' restores the layout through a CLS_Invoices instance. That instance is kept in mInvoices for the
' closing handler. Two row-style handlers shade grid rows from boolean and status cell values, one
' for the invoices view and one for GridView1.
Imports System.Windows.Forms


Imports LORVAVEX.MINETRA.CoreFoundation.Util
Imports LORVAVEX.MINETRA.Satelites.Facturak.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.BusinessLayer.LibraryTerceros

Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.LibraryWinForms

Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' When True, the window title set during load names payroll receipts instead of invoices.
    ''' </summary>
    Public Property IsReciboNet As Boolean
    Public Property ViewSeries As String
    Public Property FieldOperation As String

    Friend WithEvents GridView1 As GridView
    Friend WithEvents colId_TipoCambio As GridColumn
    Friend WithEvents colTipoDeCambio As GridColumn
    Friend WithEvents colSerie As GridColumn
    Friend WithEvents colFolio As GridColumn
    Friend WithEvents colSerieFolio As GridColumn
    Friend WithEvents colId_TipoComprobante As GridColumn
    Friend WithEvents colFechaHora As GridColumn
    Friend WithEvents colMes As GridColumn
    Friend WithEvents colAnio As GridColumn
    Friend WithEvents repCheckClosed As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colTotal As GridColumn
    Friend WithEvents colIdFiscal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repCheckCertified As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colIsCertified As GridColumn
    Friend WithEvents colPersonComputer As GridColumn
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents colComputerFolio As GridColumn
    Friend WithEvents colSN As GridColumn
    Friend WithEvents PrintMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ViewXMLMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ResendFileBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colInvoiceStatus As GridColumn
    Friend WithEvents colSalesmenReceipt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents CancelInvoiceMenuItem As DevExpress.XtraBars.BarButtonItem
    Private mGridCheckMarks As GridCheckMarksSelection
    ''' <summary>
    ''' Created during load and read on closing; it stays Nothing if load failed before reaching it,
    ''' so no layout is saved then.
    ''' </summary>
    Private mInvoices As CLS_Invoices

    Private Sub CommonFormConfiguration(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes the body run only on the first Load; bEnableEvents is cleared while setup
        ' runs and set back in Finally.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name

                Try

                    InvoicesGridView.ShowFindPanel()
                    mGridCheckMarks = New GridCheckMarksSelection(InvoicesGridView)

                    ' The general configuration is shared and loaded only once, and it must be
                    ' present before SavePDFInDB is read further down.
                    If gGeneralConfig Is Nothing Then

                        Dim oConfig As New CLS_GeneralConfigBAL
                        gGeneralConfig = oConfig.LoadGeneralConfiguracion

                    End If

                    ' These setup routines run in this order before the year and period defaults
                    ' are assigned.
                    ItemIniciar_Click()
                    IniciarDatasourcesEntidades()
                    ItemAplicarFiltro_Click()
                    ItemRestaurarConfiguracion_Click()
                    IniciarControles()

                    'Establecer año actual a la consulta
                    '---------------------------------------------
                    AnioSpinEdit.Value = Now.Year
                    ' MonthName returns the month name in the current culture, so in March the
                    ' combo shows the culture's name for month 3.
                    PeriodoComboBoxEdit.Text = MonthName(Now.Month)
                    '---------------------------------------------
                    For i As Integer = 0 To InvoicesGridView.Columns.Count - 1
                        ' The auto filter row of every column matches on a substring rather than
                        ' on the start of the value.
                        InvoicesGridView.Columns(i).OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
                    Next

                    '-----------------------------------------------------------
                    'Carga el layout para el form
                    mInvoices = New CLS_Invoices()
                    ' The saved layout is restored after the columns are configured, and the same
                    ' object saves it in CloseForm.
                    mInvoices.RestoreDevexpressLayout(Me, InvoicesGridView)
                    '-----------------------------------------------------------
                    ' Operación en Facturas y Recibos de nómina
                    Me.Text = CStr(IIf(_IsReciboNet, "CAR101100 Ingresos sobre recibos de nómina", "CAR101100 Ingresos sobre facturas"))

                    ' The administration button is made visible only when this subset
                    ' configuration exists; otherwise it keeps its designer visibility.
                    If Not IsNothing(New CLS_SubSet().GetSubSetConfiguration("subFacturakAdministration")) Then
                        AdministracionCatalogosBarButtonItem.Visibility = BarItemVisibility.Always
                    End If

                    ' Viewing PDFs is offered only when PDFs are stored in the database.
                    ViewPDFBarButtonItem.Visibility = IIf(gGeneralConfig.SavePDFInDB, BarItemVisibility.Always, BarItemVisibility.Never)

                Catch ex As Exception
                    ' A failure during setup is shown to the user, and the form stays open.
                    MessageBox.Show(String.Format("Error al inicializar el formulario: {0}", ex.Message))
                Finally

                    ' Runs whether or not setup failed, so events are re-enabled and the cursor is
                    ' reset even after an error.
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default

                End Try
            End If
        End If
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        If mInvoices IsNot Nothing Then
            mInvoices.SaveDevexpressLayout(Me, InvoicesGridView)
        End If

    End Sub

    Private Sub InvoicesRowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)

        Dim mView As GridView = CType(sender, GridView)

        ' Negative handles belong to group rows and other non-data rows, which keep their default
        ' look.
        If e.RowHandle >= 0 Then
            ' A payment complement takes precedence, so a row with IsPaymentComplement True and
            ' Estatus 6 is colored salmon rather than orange.
            If CType(mView.GetRowCellValue(e.RowHandle, mView.Columns("IsPaymentComplement")), Boolean) Then

                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell

            Else
                ' The DBNull check comes first so a row without a status is never converted to
                ' Integer; only status 6 gets the orange-to-yellow gradient.
                If IsDBNull(mView.GetRowCellValue(e.RowHandle, mView.Columns("Estatus"))) = False AndAlso CType(mView.GetRowCellValue(e.RowHandle, mView.Columns("Estatus")), Integer) = 6 Then
                    e.Appearance.BackColor = Color.FromArgb(255, 200, 100)
                    e.Appearance.BackColor2 = Color.LightYellow
                End If
            End If

        End If

    End Sub

    Private Sub SalesmenRowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        Dim mView As GridView = CType(sender, GridView)

        If e.RowHandle >= 0 Then

            ' Rows flagged IsSalesman get the same salmon-to-seashell gradient used for payment
            ' complements in the invoices view.
            If CType(mView.GetRowCellValue(e.RowHandle, mView.Columns("IsSalesman")), Boolean) Then

                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell

            End If

        End If

    End Sub


End Class
