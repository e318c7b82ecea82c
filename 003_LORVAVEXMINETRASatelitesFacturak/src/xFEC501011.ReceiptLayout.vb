Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

Partial Public Class xFEC501011

    ' The tags of the editors with a help list, and the books their help lists.
    Private Const CF_SERIE_TAG As String = "CF_SERIE"
    ''' <summary>
    ''' CF_SERIE_TAG and CF_SERIE_HELP form a tag/book pair. EvalueteTag matches an editor's Tag
    ''' against these tags and passes the paired book name to GetHelp, with the columns from the
    ''' matching Get...HelpSource.
    ''' </summary>
    Private Const CF_SERIE_HELP As String = "eFact_Sucursales"
    Private Const CF_ID As String = "CF_ID"
    Private Const CF_ID_HELP As String = "eClient"
    Private Const IF_ID As String = "IF_ID"
    Private Const IF_ID_HELP As String = "eFact_MetodoPago"
    Private Const CF_CONDICIONES_PAGO As String = "CF_CONDICIONES_PAGO"
    Private Const CF_CONDICIONES_PAGO_HELP As String = "eFact_FormaPago"
    Private Const CF_VENDEDOR_ID As String = "CF_VENDEDOR_ID"
    ''' <summary>
    ''' The customer and the seller pairs both open the eClient book, with the same two key fields
    ''' under different captions.
    ''' </summary>
    Private Const CF_VENDEDOR_ID_HELP As String = "eClient"

    ''' <summary>
    ''' FormIsValid, ImportaCliente and ValidateTag all put their messages on this provider. The
    ''' Leave handler clears an editor's error before it checks the editor again.
    ''' </summary>
    Friend WithEvents GetCFDIVentas0DxErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmbCliente As ButtonEdit
    Friend WithEvents GetCFDIVentas0TextBox6 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox8 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox9 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox10 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox11 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox13 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox16 As ButtonEdit
    Friend WithEvents GetCFDIVentas0TextBox17 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox18 As TextEdit
    Friend WithEvents GetCFDIVentas0TextBox20 As TextEdit
    Friend WithEvents txtTipoComprobante As TextEdit
    Friend WithEvents txtImporte As TextEdit
    Friend WithEvents txtFormaPago As ButtonEdit
    Friend WithEvents txtUsoCFDI As TextEdit
    Friend WithEvents txtMonedaPago As TextEdit
    Friend WithEvents txtRazonSocial As TextEdit
    Friend WithEvents txtSubtotal As TextEdit
    Friend WithEvents txtIVA As TextEdit
    Friend WithEvents txtTotal As TextEdit
    Friend WithEvents txtCodigoPostal As TextEdit
    Friend WithEvents txtTipo As TextEdit
    Friend WithEvents txbRFCEmisor As TextEdit
    Friend WithEvents chkTasaIva As CheckEdit
    Friend WithEvents chkTasaIsh As CheckEdit
    Friend WithEvents chkAplicar As CheckEdit
    Friend WithEvents btnFacturar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCalcular As DevExpress.XtraBars.BarButtonItem
    ' The same editors under the names the load and the customer's help fill them by.
    Friend cbMetodoDePago As ButtonEdit
    Friend cbFormaDePago As ButtonEdit
    Friend cbTasaIVATrasladado As TextEdit
    Friend txtSucursal As TextEdit
    Friend txtRfc As TextEdit
    Friend txtNombreComercial As TextEdit
    Friend txtRegimenFiscal As TextEdit

    ''' <summary>
    ''' The receipt's editors, one under the other with their captions, and the ribbon's Facturar and Calcular.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GetCFDIVentas0DxErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmbSerie = New ButtonEdit() With {.Tag = CF_SERIE_TAG}
        Me.cmbCliente = New ButtonEdit() With {.Tag = CF_ID}
        Me.GetCFDIVentas0TextBox16 = New ButtonEdit() With {.Tag = IF_ID}
        Me.txtFormaPago = New ButtonEdit() With {.Tag = CF_CONDICIONES_PAGO}
        Me.txbRFCEmisor = New TextEdit() : Me.GetCFDIVentas0TextBox9 = New TextEdit() : Me.GetCFDIVentas0TextBox6 = New TextEdit()
        Me.GetCFDIVentas0TextBox11 = New TextEdit() : Me.txtRazonSocial = New TextEdit() : Me.GetCFDIVentas0TextBox18 = New TextEdit()
        Me.txtCodigoPostal = New TextEdit() : Me.GetCFDIVentas0TextBox8 = New TextEdit() : Me.txtUsoCFDI = New TextEdit()
        Me.txtMonedaPago = New TextEdit() With {.Text = "MXN"} : Me.GetCFDIVentas0TextBox13 = New TextEdit() With {.Text = "1"}
        Me.txtTipoComprobante = New TextEdit() : Me.GetCFDIVentas0TextBox20 = New TextEdit() : Me.GetCFDIVentas0TextBox10 = New TextEdit()
        Me.GetCFDIVentas0TextBox17 = New TextEdit() With {.Text = "Tasa"} : Me.txtTipo = New TextEdit()
        Me.txtImporte = New TextEdit() : Me.txtSubtotal = New TextEdit() : Me.txtIVA = New TextEdit() : Me.txtTotal = New TextEdit()
        Me.chkTasaIva = New CheckEdit() With {.Text = "IVA", .Checked = True}
        Me.chkTasaIsh = New CheckEdit() With {.Text = "ISH", .Visible = False}
        Me.chkAplicar = New CheckEdit() With {.Text = "Aplicar"}
        Me.txtEmail = Me.GetCFDIVentas0TextBox8
        Me.cbMetodoDePago = Me.GetCFDIVentas0TextBox16
        Me.cbFormaDePago = Me.txtFormaPago
        Me.cbTasaIVATrasladado = Me.GetCFDIVentas0TextBox17
        Me.txtSucursal = Me.GetCFDIVentas0TextBox9
        Me.txtRfc = Me.GetCFDIVentas0TextBox6
        Me.txtNombreComercial = Me.GetCFDIVentas0TextBox11
        Me.txtRegimenFiscal = Me.GetCFDIVentas0TextBox18
        Me.chbImpuestoIva = Me.chkTasaIva
        Me.chbImpuestoIsh = Me.chkTasaIsh

        Dim Editors As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
        For Each Item In {New With {.Caption = "Sucursal", .Editor = CType(Me.cmbSerie, Control)}, New With {.Caption = "Nombre sucursal", .Editor = CType(Me.GetCFDIVentas0TextBox9, Control)},
                          New With {.Caption = "RFC emisor", .Editor = CType(Me.txbRFCEmisor, Control)}, New With {.Caption = "Cliente", .Editor = CType(Me.cmbCliente, Control)},
                          New With {.Caption = "RFC", .Editor = CType(Me.GetCFDIVentas0TextBox6, Control)}, New With {.Caption = "Nombre comercial", .Editor = CType(Me.GetCFDIVentas0TextBox11, Control)},
                          New With {.Caption = "Razón social", .Editor = CType(Me.txtRazonSocial, Control)}, New With {.Caption = "Régimen fiscal", .Editor = CType(Me.GetCFDIVentas0TextBox18, Control)},
                          New With {.Caption = "Código postal", .Editor = CType(Me.txtCodigoPostal, Control)}, New With {.Caption = "Correo", .Editor = CType(Me.GetCFDIVentas0TextBox8, Control)},
                          New With {.Caption = "Uso CFDI", .Editor = CType(Me.txtUsoCFDI, Control)}, New With {.Caption = "Tipo de comprobante", .Editor = CType(Me.txtTipoComprobante, Control)},
                          New With {.Caption = "Método de pago", .Editor = CType(Me.GetCFDIVentas0TextBox16, Control)}, New With {.Caption = "Forma de pago", .Editor = CType(Me.txtFormaPago, Control)},
                          New With {.Caption = "Moneda", .Editor = CType(Me.txtMonedaPago, Control)}, New With {.Caption = "Tipo de cambio", .Editor = CType(Me.GetCFDIVentas0TextBox13, Control)},
                          New With {.Caption = "Orden", .Editor = CType(Me.GetCFDIVentas0TextBox20, Control)}, New With {.Caption = "Observaciones", .Editor = CType(Me.GetCFDIVentas0TextBox10, Control)},
                          New With {.Caption = "Tipo factor IVA", .Editor = CType(Me.GetCFDIVentas0TextBox17, Control)}, New With {.Caption = "Tipo", .Editor = CType(Me.txtTipo, Control)},
                          New With {.Caption = "Importe", .Editor = CType(Me.txtImporte, Control)}, New With {.Caption = "Impuestos", .Editor = CType(Me.chkTasaIva, Control)},
                          New With {.Caption = String.Empty, .Editor = CType(Me.chkTasaIsh, Control)}, New With {.Caption = String.Empty, .Editor = CType(Me.chkAplicar, Control)},
                          New With {.Caption = "Subtotal", .Editor = CType(Me.txtSubtotal, Control)}, New With {.Caption = "IVA", .Editor = CType(Me.txtIVA, Control)},
                          New With {.Caption = "Total", .Editor = CType(Me.txtTotal, Control)}}
            ' Each caption and editor keep their cell, whatever the error provider adds beside an editor.
            Editors.Controls.Add(New Label With {.Text = Item.Caption, .AutoSize = True}, 0, Editors.Controls.Count \ 2)
            Editors.Controls.Add(Item.Editor, 1, Editors.Controls.Count \ 2)
        Next
        For Each Editor In {Me.cmbSerie, Me.cmbCliente, Me.GetCFDIVentas0TextBox16, Me.txtFormaPago}
            AddHandler Editor.ButtonClick, AddressOf c_txtReciboSerieId_ButtonClick
            AddHandler Editor.KeyDown, AddressOf c_txtReciboSerieId_KeyDown
            AddHandler Editor.Leave, AddressOf c_txtReciboSerieId_Leave
        Next
        AddHandler Me.cmbCliente.DoubleClick, AddressOf btnImportaClientes_DoubleClick
        AddHandler Me.txtTipo.Leave, AddressOf gr_LostFocus
        Me.ClientPanel.Controls.Add(Editors)

        Me.btnFacturar = New DevExpress.XtraBars.BarButtonItem() With {.Caption = "Facturar", .Name = "btnFacturar"}
        Me.btnCalcular = New DevExpress.XtraBars.BarButtonItem() With {.Caption = "Calcular", .Name = "btnCalcular"}
        Dim Group As New DevExpress.XtraBars.Ribbon.RibbonPageGroup() With {.Text = "Recibo"}
        Dim Page As New DevExpress.XtraBars.Ribbon.RibbonPage() With {.Text = "Recibo"}
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnFacturar, Me.btnCalcular})
        Group.ItemLinks.Add(Me.btnFacturar)
        Group.ItemLinks.Add(Me.btnCalcular)
        Page.Groups.Add(Group)
        Me.RibbonControl.Pages.Add(Page)
        AddHandler Me.btnFacturar.ItemClick, AddressOf Facturar_ItemClick
        Me.Name = "xFEC501011"
        Me.Text = "Recibo"
    End Sub

    ''' <summary>
    ''' Calcular converts the amount with CDbl, which throws on blank or non-numeric text. The
    ''' message box reports that failure instead of letting it escape the ribbon click.
    ''' </summary>
    Private Sub btnCalcular_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCalcular.ItemClick
        Try
            Me.Calcular()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Description, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the load with the book's document: the series of the book, the document to edit, the branches, the
    ''' rates and the default line read by the load; then the document's data.
    ''' </summary>
    Private Sub CierraLibro()
        ' The first series whose BookId matches the book is used. With none, vSerieId stays 0, so
        ' GeneralConfiguration loads nothing and Calcular falls back to the stored amounts.
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeries().FirstOrDefault(Function(s) s.BookId = Me.m_BookId)
        Me.vSerieId = If(Serie Is Nothing, 0, Serie.Id)
        Me.vFacturaId = Me.m_DocumentNumber
        Me.rSucursal = Me.oSucursalBAL
        ' The IVA rate is scaled to a percentage for Calcular, so 0.16 becomes 16. The ISH rate is
        ' passed on unscaled.
        Me.rTasaIva = Me.dblTasaIva * 100
        Me.rTasaIsh = Me.dblTasaIsh
        ' SaveDate fills this default line for a new document and returns 0 without it.
        Me.vOperacionDetalle = Me.oDetalleDefault
        ' GeneralConfiguration runs after the fields above because it reads vSerieId, vFacturaId
        ' and rSucursal.
        Me.GeneralConfiguration()
        ' The document type is filled only from a series. FormIsValid rejects an empty type, so a
        ' book with no series cannot be saved.
        If Serie IsNot Nothing Then
            Dim Tipo As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(Serie.OperationType)
            If Tipo IsNot Nothing Then Me.txtTipoComprobante.Text = Tipo.Descripcion
        End If
    End Sub

    ''' <summary>
    ''' The customer of the key captured: its data on the screen, and the receiver of the document.
    ''' </summary>
    Private Sub ImportaCliente()
        ' A blank key returns at once and keeps the previous vCliente.
        If String.IsNullOrEmpty(Me.cmbCliente.Text.Trim) Then Return
        ' When the key is not found, vCliente becomes Nothing, and FormIsValid then rejects a new
        ' document.
        Me.vCliente = Me.oClienteBAL.GetClienteByClave(Me.cmbCliente.Text.Trim)
        If Me.vCliente Is Nothing Then
            Me.GetCFDIVentas0DxErrorProvider.SetError(Me.cmbCliente, My.Resources.MessageRes._3)
            Return
        End If
        Me.GetCFDIVentas0TextBox6.Text = Me.vCliente.Rfc
        Me.GetCFDIVentas0TextBox11.Text = Me.vCliente.NombreComercial
        Me.txtRazonSocial.Text = Me.vCliente.RazonSocial
        Me.GetCFDIVentas0TextBox18.Text = Me.vCliente.RegimenFiscalReceptor
        Me.GetCFDIVentas0TextBox8.Text = Me.vCliente.Email
        ' A customer without a CFDI use keeps whatever use is already on the screen.
        If Not String.IsNullOrEmpty(Me.vCliente.UsoCFDI) Then Me.txtUsoCFDI.Text = Me.vCliente.UsoCFDI
    End Sub

    ''' <summary>
    ''' Checks the receipt, works out its amounts, saves it and generates its CFDI; False when the receipt is not valid
    ''' or nothing was saved.
    ''' </summary>
    Private Function ImportCfdi33() As Boolean
        ' Calcular runs again here, so the saved amounts follow the current Importe even when
        ' Calcular was never pressed.
        If Not Me.FormIsValid() Then Return False
        Me.Calcular()
        Me.Numero = Me.SaveDate()
        ' SaveDate's result is both the saved number and the success flag. Zero or less means
        ' nothing was stored, and no CFDI is generated.
        If Me.Numero <= 0 Then Return False
        ' The CFDI is built from the operation read back by series and number, so it reflects what
        ' was stored.
        Dim Operacion As CLS_OperacionInfo = Me.vOperacionBAL.GetOperacion(Me.vSerieInfo, Me.Numero)
        Me.vOperacionBAL.CreateCfdWithLorvavexLibrary2(Operacion)
        Return True
    End Function

    ''' <summary>
    ''' The number of the document saved by the last Facturar.
    ''' </summary>
    Private Function GetBookDocumentNumber() As Integer
        ' Numero holds the last SaveDate result, which can be 0 after a failed save.
        Return Me.Numero
    End Function

    ''' <summary>
    ''' Opens the help list of the editor's tag in its book.
    ''' </summary>
    Private Sub GetHelp(ByVal sender As Object, ByVal BookName As String, ByVal Fields As CLS_Template_Field_Collection)
        ' Every tag in EvalueteTag goes through this overload. The one-argument GetHelp opens the
        ' tax-factor list instead.
        Me.gr_LookUpEditHelp(sender, BookName, Fields)
    End Sub

    Private Function GetSerieHelpSource() As CLS_Template_Field_Collection
        ' HelpFields numbers the columns in order, so NUM_DOC gets BaseField 1, Nombre 2 and Rfc
        ' 3.
        Return HelpFields("NUM_DOC", "Sucursal", "Nombre", "Nombre", "Rfc", "RFC")
    End Function

    Private Function GetCfIdHelpSource() As CLS_Template_Field_Collection
        Return HelpFields("ClaveCliente", "Cliente", "RazonSocial", "Razón social", "Rfc", "RFC")
    End Function

    Private Function GetIfIdHelpSource() As CLS_Template_Field_Collection
        ' The payment-method and payment-condition lists show the same Clave and Descripcion
        ' columns from different books.
        Return HelpFields("Clave", "Clave", "Descripcion", "Descripción")
    End Function

    Private Function GetCondicionesPagoHelpSource() As CLS_Template_Field_Collection
        Return HelpFields("Clave", "Clave", "Descripcion", "Descripción")
    End Function

    Private Function GetVendedorHelpSource() As CLS_Template_Field_Collection
        Return HelpFields("ClaveCliente", "Clave", "RazonSocial", "Nombre")
    End Function

    ''' <summary>The help's columns: field name, caption, field name, caption...</summary>
    Private Shared Function HelpFields(ByVal ParamArray NamesAndCaptions As String()) As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection()
        ' The arguments must come in pairs. With an odd count, i + 1 runs past the end of the
        ' array and throws.
        For i As Integer = 0 To NamesAndCaptions.Length - 1 Step 2
            ' i \ 2 + 1 numbers the pairs from 1, so the pair starting at i = 4 gets BaseField 3.
            Fields.Add(New CLS_Template_Fields() With {.FieldName = NamesAndCaptions(i), .Description = NamesAndCaptions(i + 1), .BaseField = i \ 2 + 1})
        Next
        Return Fields
    End Function

    ''' <summary>
    ''' Checks the value left in an editor with a help list: the branch of the series, the customer of the key.
    ''' </summary>
    Private Sub ValidateTag(ByVal sender As Object)
        Dim Editor As Control = TryCast(sender, Control)
        ' A blank editor gets no error here. The Leave handler has already cleared the old one, so
        ' blanks are caught only by FormIsValid.
        If Editor Is Nothing OrElse String.IsNullOrEmpty(Editor.Text.Trim) Then Return
        Select Case CStr(Editor.Tag)
            Case CF_SERIE_TAG
                ' IsNumeric keeps CInt from throwing. Text that is not a number gives no branch
                ' and shows the branch error.
                Me.vSucursal = If(IsNumeric(Editor.Text), Me.rSucursal.GetSucursal(CInt(Editor.Text)), Nothing)
                If Me.vSucursal Is Nothing Then
                    Me.GetCFDIVentas0DxErrorProvider.SetError(Editor, My.Resources.MessageRes._2)
                Else
                    ' The name and issuer RFC are refreshed only for a found branch. After a
                    ' failure, the previous ones stay on the screen.
                    Me.GetCFDIVentas0TextBox9.Text = Me.vSucursal.Nombre
                    Me.txbRFCEmisor.Text = Me.vSucursal.Rfc
                End If
            Case CF_ID
                ' Only the series and customer tags are checked on leave. The payment editors are
                ' accepted as typed.
                Me.ImportaCliente()
        End Select
    End Sub

End Class
