Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>
''' The grids and editors that the payment complement's code reads (its payments, their related documents, the
''' receptor, the project and the issuing branch) and its ribbon buttons, which its designer doesn't create; its
''' buttons and editors joined to their handlers; the related documents shown per payment; the receptor's data
''' filled from the customer of its RFC once the RFC is entered (its editor left), not at each key, and cleared when the
''' RFC changes.
''' </summary>
Partial Public Class xFEC1130012

    Friend WithEvents DGA_01 As GridControl
    Friend WithEvents gvPagos As GridView
    Friend WithEvents GridControlDoctoRelacionados As GridControl
    Friend WithEvents gvDoctoRelacionados As GridView
    Friend WithEvents TEProyecto As TextEdit
    Friend WithEvents LUEReceptor As TextEdit
    Friend WithEvents lkpRazonSocial As TextEdit
    Friend WithEvents LKPReceptor As ButtonEdit
    Friend WithEvents TEDomicilio As TextEdit
    Friend WithEvents txtRegimenFiscalReceptor As TextEdit
    Friend WithEvents txtSucursalID As ButtonEdit
    Friend WithEvents BtnAgregarPago As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bCrearComplemento_Electronico As DevExpress.XtraBars.BarButtonItem

    ''' <summary>The column of the related documents that holds the id of their payment row.</summary>
    Private Const Id_Pagos As String = "UniqueId"
    ''' <summary>The columns of the related documents with their balances, amount paid and partiality.</summary>
    Private Const gcSaldoAnt As String = "ImpSaldoAnt"
    Private Const gcSaldoIns As String = "ImpSaldoInsoluto"
    Private Const gcImporte As String = "ImpPagado"
    Private Const gcNumParcialidad As String = "NumParcialidad"

    ''' <summary>The UniqueId of the payment being changed and of the payment whose later partialities follow it.</summary>
    Private IdPagoSeleccionado As Integer
    Private IdPagoActual As Integer

    Private Sub InitializeComplementControls()
        Me.DGA_01 = New GridControl With {.Name = "DGA_01", .Dock = DockStyle.Fill}
        Me.gvPagos = New GridView(Me.DGA_01) With {.Name = "gvPagos"}
        Me.DGA_01.MainView = Me.gvPagos
        Me.GridControlDoctoRelacionados = New GridControl With {.Name = "GridControlDoctoRelacionados", .Dock = DockStyle.Fill}
        Me.gvDoctoRelacionados = New GridView(Me.GridControlDoctoRelacionados) With {.Name = "gvDoctoRelacionados"}
        Me.GridControlDoctoRelacionados.MainView = Me.gvDoctoRelacionados
        Me.DGA_01.DataSource = Me.DtComplementos
        Me.GridControlDoctoRelacionados.DataSource = Me.DtDocRelacionados
        ' The load (which follows this handler) makes the tables' columns: the grids show them once it is done.
        AddHandler Me.Load, Sub()
                                Me.gvPagos.PopulateColumns()
                                Me.gvDoctoRelacionados.PopulateColumns()
                            End Sub

        Me.TEProyecto = New TextEdit With {.Name = "TEProyecto"}
        Me.LUEReceptor = New TextEdit With {.Name = "LUEReceptor"}
        Me.lkpRazonSocial = New TextEdit With {.Name = "lkpRazonSocial"}
        Me.LKPReceptor = New ButtonEdit With {.Name = "LKPReceptor"}
        Me.TEDomicilio = New TextEdit With {.Name = "TEDomicilio"}
        Me.txtRegimenFiscalReceptor = New TextEdit With {.Name = "txtRegimenFiscalReceptor"}
        Me.txtSucursalID = New ButtonEdit With {.Name = "txtSucursalID"}
        Me.lciSucursal = New DevExpress.XtraLayout.LayoutControlItem With {.Name = "lciSucursal", .Control = Me.txtSucursalID}
        Dim Editors As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 4}
        For Each Editor As KeyValuePair(Of String, Control) In New Dictionary(Of String, Control) From {
                {"Proyecto", Me.TEProyecto}, {"RFC del receptor", Me.LUEReceptor}, {"Razón social", Me.lkpRazonSocial},
                {"Nombre comercial", Me.LKPReceptor}, {"Código postal", Me.TEDomicilio}, {"Régimen fiscal", Me.txtRegimenFiscalReceptor},
                {"Sucursal", Me.txtSucursalID}}
            Editor.Value.Width = 220
            Editors.Controls.Add(New Label With {.Text = Editor.Key, .AutoSize = True, .Anchor = AnchorStyles.Left})
            Editors.Controls.Add(Editor.Value)
        Next
        Dim Grids As New TableLayoutPanel With {.Dock = DockStyle.Fill, .RowCount = 2, .ColumnCount = 1}
        Grids.RowStyles.Add(New RowStyle(SizeType.Percent, 50.0F))
        Grids.RowStyles.Add(New RowStyle(SizeType.Percent, 50.0F))
        Grids.Controls.Add(Me.DGA_01, 0, 0)
        Grids.Controls.Add(Me.GridControlDoctoRelacionados, 0, 1)
        Me.LayoutControl2.Visible = False
        Me.ClientPanel.Controls.Add(Grids)
        Me.ClientPanel.Controls.Add(Editors)
        Grids.BringToFront()

        Me.BtnAgregarPago = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Actualizar pago", .Name = "BtnAgregarPago"}
        Me.bCrearComplemento_Electronico = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Generar complemento", .Name = "bCrearComplemento_Electronico"}
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnAgregarPago, Me.bCrearComplemento_Electronico})
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BtnAgregarPago)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bCrearComplemento_Electronico)

        AddHandler Me.BtnAgregarPago.ItemClick, AddressOf BtnAgregarPago_ItemClick
        AddHandler Me.bCrearComplemento_Electronico.ItemClick, AddressOf bCrearComplemento_Electronico_ItemClick
        AddHandler Me.LUEReceptor.Validated, AddressOf LKPReceptor_EditValueChanged
        ' A change of the RFC clears the receptor's data filled for the previous one, until the new one is looked up.
        AddHandler Me.LUEReceptor.EditValueChanged, Sub()
                                                        Me.lkpRazonSocial.EditValue = Nothing
                                                        Me.LKPReceptor.EditValue = Nothing
                                                        Me.TEDomicilio.EditValue = Nothing
                                                        Me.txtRegimenFiscalReceptor.EditValue = Nothing
                                                    End Sub
        AddHandler Me.LKPReceptor.ButtonClick, AddressOf LKPReceptor_EditValueChanging
        AddHandler Me.txtSucursalID.ButtonClick, Sub(sender, e) BuscarSucursal(sender)
    End Sub

    ''' <summary>Shows the related documents of a payment under its payment row id, in place of those it had.</summary>
    Private Sub AgregarDocumentosPago(ByVal Pago As CLS_Pago, ByVal PagoId As String)
        For Each Row As DataRow In Me.DtDocRelacionados.Select(String.Format("UniqueId = '{0}'", PagoId))
            Me.DtDocRelacionados.Rows.Remove(Row)
        Next
        For Each Documento As CLS_DoctoRelacionado In Pago.Documentos
            AgregarDocRelacionado(Documento, PagoId)
        Next
    End Sub

    ''' <summary>Fills the receptor's name, postal code and fiscal regime from the customer of the RFC captured, if any.</summary>
    Private Sub LUEReceptor_EditValueChanged(ByVal sender As Object)
        If String.IsNullOrEmpty(CStr(Me.LUEReceptor.EditValue)) Then Exit Sub
        Dim Cliente = New Client().GetClient(CStr(Me.LUEReceptor.EditValue))
        If Cliente Is Nothing Then Throw New Exception(CStr(Me.LUEReceptor.EditValue))
        Me.lkpRazonSocial.EditValue = Cliente.RazonSocial
        Me.LKPReceptor.EditValue = Cliente.NombreComercial
        Me.TEDomicilio.EditValue = Cliente.CodigoPostal
        Me.txtRegimenFiscalReceptor.EditValue = Cliente.RegimenFiscalReceptor
    End Sub

End Class
