' Loads and invoices a document from a ribbon form. On load it reads the tax rates, builds a
' default invoice line from the tax record, fills the issuer RFC from the first branch and then
' calls CierraLibro. Toggling either tax box reruns ImportaCliente. The Facturar click runs
' ImportCfdi33 and, on success, stores the resulting book document number in SavedDocumentNumber.
' Callers set DocumentNumber and OnlyOneDocument before showing the form: the first decides
' whether payment defaults are filled at load, and the second decides whether a successful run
' closes the form with OK.
Option Explicit On
Option Infer Off
Option Strict On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.Data
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Business
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.ComprobanteFiscal
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business.Containers
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

''' <summary>
''' Describes <see cref="xFEC501011"/> class.
''' </summary>
Partial Public Class xFEC501011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private pTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents L As System.Windows.Forms.Label
    Friend WithEvents M As DevExpress.XtraEditors.TextEdit
    Friend WithEvents N As System.Windows.Forms.Label
    Friend WithEvents chbImpuestoIva As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents P As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Q As System.Windows.Forms.Label
    Friend WithEvents R As DevExpress.XtraEditors.TextEdit
    Friend WithEvents S As System.Windows.Forms.Label
    Friend WithEvents T As DevExpress.XtraEditors.TextEdit
    Friend WithEvents U As System.Windows.Forms.Label
    Friend WithEvents chbImpuestoIsh As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents W As DevExpress.XtraEditors.TextEdit
    Friend WithEvents X As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Y As System.Windows.Forms.Label
    Friend WithEvents Z As DevExpress.XtraEditors.TextEdit
    Friend WithEvents aa As System.Windows.Forms.Label
    Friend WithEvents ba As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ca As System.Windows.Forms.Label
    Friend WithEvents da As System.Windows.Forms.Label
    Friend WithEvents ea As DevExpress.XtraEditors.ButtonEdit
    ''' <summary>
    ''' Set False at load when a positive DocumentNumber was supplied.
    ''' </summary>
    Private lblnCargarCliente As Boolean
    ''' <summary>
    ''' Read at load from the TasaOCuota column of tax 2, where an empty cell counts as 0; the same
    ''' rate becomes the default line's IvaPorciento.
    ''' </summary>
    Private dblTasaIva As Double
    Private dblTasaIsh As Double
    Private oClienteBAL As CLS_ClienteBAL
    Private oSucursalBAL As LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SucursalBAL
    ''' <summary>
    ''' Default line with quantity 1, built from the first row of the tax query; it stays Nothing
    ''' when that query returns no rows.
    ''' </summary>
    Private oDetalleDefault As CLS_OperacionDetalleInfo
    Private m_BookId As Integer
    ''' <summary>
    ''' A positive value marks an existing document, so payment defaults are skipped at load; zero
    ''' or negative means a new one.
    ''' </summary>
    Private m_DocumentNumber As Integer
    ''' <summary>
    ''' When True, a successful Facturar run sets DialogResult to OK and closes the form; a failed
    ''' run leaves it open.
    ''' </summary>
    Private m_OnlyOneDocument As Boolean
    ''' <summary>
    ''' Filled from GetBookDocumentNumber after ImportCfdi33 succeeds; a value of 0 or less is
    ''' reported as processed but without a generated document.
    ''' </summary>
    Private m_SavedDocumentNumber As Integer

    ''' <summary>
    ''' Gets or sets <see cref="BookId"/> property value.
    ''' </summary>
    Public Property BookId() As Integer
        Get
            Return Me.m_BookId
        End Get
        Set(ByVal Value As Integer)
            Me.m_BookId = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets <see cref="DocumentNumber"/> property value.
    ''' </summary>
    Public WriteOnly Property DocumentNumber() As Integer
        Set(ByVal Value As Integer)
            Me.m_DocumentNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets <see cref="OnlyOneDocument"/> property value.
    ''' </summary>
    Public WriteOnly Property OnlyOneDocument() As Boolean
        Set(ByVal Value As Boolean)
            Me.m_OnlyOneDocument = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets <see cref="BookDocument"/> property value.
    ''' </summary>
    Public Property BookDocument() As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document
        Get
            Return Me.m_BookDoc
        End Get
        Set(ByVal Value As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book_Document)
            Me.m_BookDoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets <see cref="SavedDocumentNumber"/> property value.
    ''' </summary>
    Public Property SavedDocumentNumber() As Integer
        Get
            Return Me.m_SavedDocumentNumber
        End Get
        Set(ByVal Value As Integer)
            Me.m_SavedDocumentNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Any exception stops the remaining steps, CierraLibro included, and is shown as a message
    ''' instead of propagating to the caller.
    ''' </summary>
    Private Sub xFEC501011_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The lodging-tax rate is loaded only when the config file exists. Otherwise dblTasaIsh keeps
            ' its default of 0.
            If System.IO.File.Exists(CLS_GalbedexOnQBAL.c_NombreArchivoConfiguracionXML) Then
                Dim galbedexBal As New CLS_GalbedexOnQBAL
                ' Only this branch makes the lodging-tax box visible, so without the config file
                ' the box keeps whatever visibility it already had.
                With galbedexBal.LoadGeneralConfiguracion()
                    Me.dblTasaIsh = .ISH
                    Me.chbImpuestoIsh.Visible = True
                End With
            End If

            Me.FormNameBarStaticItem.Caption = Me.Name

            If Me.m_DocumentNumber > 0 Then
                Me.lblnCargarCliente = False
            End If
            Me.oSucursalBAL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SucursalBAL
            Me.oClienteBAL = New CLS_ClienteBAL

            Me.BitacoraBAL = New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora

            ' For a new document the payment method defaults to PPD only when the catalog holds
            ' that key, while the payment form text is always set.
            If Me.m_DocumentNumber <= 0 Then
                If New CLS_CFDIMetodoPagoBAL().ExisteEnCatalogo("PPD") Then
                    Me.cbMetodoDePago.Text = "PPD"
                End If
                Me.cbFormaDePago.Text = "99-Por Definir"
            End If


            ' Tax id 2 is requested through the stored procedure, and only the first row of its
            ' header table is used.
            Dim IVADataTable As DataTable = New CLS_BookDataset("spd_Impuesto_Select", "tin_ImpuestoId = 2").HeaderTable()
            ' With no tax row, oDetalleDefault stays Nothing and no default invoice line is prepared.
            If IVADataTable IsNot Nothing AndAlso IVADataTable.Rows.Count > 0 Then
                ' An empty cell is replaced by "0" before CDbl, so it yields 0 and triggers the
                ' warning below; "0.16" would yield 0.16. Non-numeric text throws and lands in the
                ' Catch.
                Me.dblTasaIva = CDbl(If(IVADataTable.Rows(0)("TasaOCuota").ToString() = String.Empty, "0", IVADataTable.Rows(0)("TasaOCuota").ToString))

                ' A zero rate doesn't stop loading; it only attaches a warning to the
                ' transferred-rate combo through the error provider.
                If (Me.dblTasaIva = 0D) Then
                    Me.GetCFDIVentas0DxErrorProvider.SetError(Me.cbTasaIVATrasladado, "IVA de la factura es 0. El concepto debe trasladarse el IVA?")
                End If

                Me.oDetalleDefault = New CLS_OperacionDetalleInfo
                Me.oDetalleDefault.Identificacion = IVADataTable.Rows(0)("Articulo").ToString
                Me.oDetalleDefault.Descripcion = IVADataTable.Rows(0)("Nombre").ToString
                Me.oDetalleDefault.ClaveProdServ = IVADataTable.Rows(0)("ClaveProdServ").ToString
                Me.oDetalleDefault.ClaveUnidad = IVADataTable.Rows(0)("ClaveUnidad").ToString
                ' The Double rate is converted to Decimal for the line.
                Me.oDetalleDefault.IvaPorciento = CDec(Me.dblTasaIva)
                Me.oDetalleDefault.Cantidad = 1D
            End If


            ' Only the first branch returned supplies the issuer RFC; with no branches the text
            ' box keeps its current text.
            Dim sucursalesTemp As List(Of CLS_SurcursalInfo) = Me.oSucursalBAL.GetSucursales()
            If Not IsNothing(sucursalesTemp) AndAlso sucursalesTemp.Count > 0 Then
                Me.txbRFCEmisor.Text = sucursalesTemp(0).Rfc
            End If


            ' Runs last, after all defaults are set.
            Me.CierraLibro()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error al cargar la forma:{0}", ex.Message.ToString), My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnImportaClientes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Any error is turned into a message box here.
            Me.ImportaCliente()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error al buscar y/o importar cliente:{0}", ex.Message.ToString), My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Both tax boxes share this handler, so a change to either one reruns ImportaCliente,
    ''' including changes made from code.
    ''' </summary>
    Private Sub chbImpuesto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbImpuestoIva.CheckedChanged, chbImpuestoIsh.CheckedChanged
        Try
            Me.ImportaCliente()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error al buscar y/o importar cliente:{0}", ex.Message.ToString), My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


#Region " Facturar "

    ''' <summary>
    ''' Handles the BarItemClick event of the Facturar control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="DevExpress.XtraBars.ItemClickEventArgs" /> instance containing the event data.</param>
    Private Sub Facturar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents guards against reentry: it is cleared at the start and restored in
        ' Finally, so a click that arrives mid-run returns at once.
        If bEnableEvents = False Then Return

        Dim bEnCierre As Boolean = True
        Try
            bEnableEvents = False : Me.Cursor = Cursors.WaitCursor
            ProgressBarEditItem.EditValue = RepositoryItemProgressBar1.Minimum
            ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ' DoEvents lets the progress bar and wait cursor paint before the long call. It also
            ' pumps pending input, which is why bEnableEvents is cleared first.
            Application.DoEvents()
            ' Moving focus away from the current editor and onto the ribbon makes that editor lose
            ' focus and validate before the invoice data is read.
            Me.ProcessTabKey(True)
            Me.RibbonControl.Focus()

            If ImportCfdi33() Then

                ' The number is read only after ImportCfdi33 returns True; a failed import never
                ' reaches this lookup.
                Me.SavedDocumentNumber = Me.GetBookDocumentNumber()

                If Me.SavedDocumentNumber > 0 Then
                    MessageBox.Show("La factura se ha generado y timbrado exitosamente.", My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("La factura se procesó exitosamente, pero no se pudo generar el documento.", My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' A False result from ImportCfdi33 clears this flag, as does an exception, so the
                ' form closes with OK only on success.
                bEnCierre = False
            End If
        Catch ex As Exception
            ' An exception also clears the flag, so a single-document form stays open after an
            ' error.
            bEnCierre = False
            MessageBox.Show(String.Format("Ocurrió el siguiente error inesperado al procesar la factura.{0}", ex.Message))
        Finally
            ' Runs on success, on a False result and on an exception alike: progress, status text
            ' and cursor are reset and events are re-enabled.
            If ProgressBarEditItem IsNot Nothing Then ProgressBarEditItem.EditValue = RepositoryItemProgressBar1.Maximum
            If ProgressBarEditItem IsNot Nothing Then ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            If Me.ProgramMessageBarStaticItem IsNot Nothing Then Me.ProgramMessageBarStaticItem.Caption = String.Empty
            Application.DoEvents()
            Me.Cursor = Cursors.Default : bEnableEvents = True

            ' The form closes only in single-document mode and only while bEnCierre is still True;
            ' otherwise it stays open.
            If Me.m_OnlyOneDocument = True Then
                If bEnCierre Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End Try

    End Sub

#End Region


End Class
