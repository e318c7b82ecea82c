' Validates, calculates and saves a single-line invoice operation for this form, and drives its
' lookup (help) controls. GeneralConfiguration runs first: it resolves the series and, when
' editing, loads the stored operation into the controls. Calcular then treats the entered amount
' as tax-inclusive and splits it into subtotal, IVA and ISH in the shared r* fields. SaveDate
' copies those fields and the control values onto vOperacion and inserts or updates it.
' FormIsValid gates the input, and the event handlers route lookup buttons, F4 and focus loss
' through EvalueteTag and ValidateTag.
Imports DevExpress.XtraEditors

Imports LORVAVEX.MINETRA.Shared.DataAccess
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.eBOOKEnums.Facturak

Imports LORVAVEX.MINETRA.WinForms.eBook.BusinessLayer

Partial Public Class xFEC501011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private c_txtReciboSerieId As DevExpress.XtraEditors.TextEdit

    ''' <summary>
    ''' These amounts are written by Calcular and read by SaveDate, so Calcular must run before a
    ''' save or stale values are stored.
    ''' </summary>
    Dim rimporte As Double
    Dim rIVA As Double
    Dim rISH As Double
    Dim rsubtotal As Double
    Dim rtotal As Double
    ''' <summary>
    ''' Percent rates, e.g. 16 for 16%; Calcular divides them by 100.
    ''' </summary>
    Dim rTasaIva As Double
    Dim rTasaIsh As Double


    'Se agrega propiedad requerida para acceder a info de cliente en modo ROUTER:
    Dim vCliente As CLS_ClienteInfo
    'Se agrega esta variable para saber en que sucursal esta ubicada la matriz
    Dim rSucursal As CLS_SucursalBAL
    ''' <summary>
    ''' Branch office that issues the invoice, set by GeneralConfiguration from the stored operation
    ''' or by EvalueteTag from the series lookup; SaveDate copies it to ExpedidoEn only when it is
    ''' not Nothing.
    ''' </summary>
    Dim vSucursal As CLS_SurcursalInfo
    Dim vOperacionBAL As CLS_OperacionBAL
    Dim vOperacion As CLS_OperacionInfo

    Dim vSeriesBAL As CLS_SerieBAL
    Dim vSerieInfo As CLS_SerieInfo
    'Se agrega propiedad que nos ayudara a controlar la entidad I/U del detalle del concepto !!
    Dim vOperacionDetalle As CLS_OperacionDetalleInfo
    ''' <summary>
    ''' Values above zero mean an existing invoice is being edited: GeneralConfiguration loads data
    ''' only when both ids are positive, and Calcular recomputes amounts only when vSerieId is
    ''' positive.
    ''' </summary>
    Dim vSerieId As Integer
    Dim vFacturaId As Integer

    ''' <summary>
    ''' Clears every error mark first so only the current failure shows, then checks fields in a
    ''' fixed order and stops at the first failure, marking and focusing that control. For branch
    ''' and client, a missing loaded object is tolerated when vFacturaId is positive, so an edited
    ''' invoice passes with its texts alone.
    ''' </summary>
    Private Function FormIsValid() As Boolean
        GetCFDIVentas0DxErrorProvider.SetError(cmbSerie, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(cmbCliente, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(GetCFDIVentas0TextBox6, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(GetCFDIVentas0TextBox18, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(txtTipoComprobante, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(txtImporte, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(txtFormaPago, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(txtUsoCFDI, Nothing)
        GetCFDIVentas0DxErrorProvider.SetError(txtMonedaPago, Nothing)

        If String.IsNullOrEmpty(cmbSerie.Text.Trim) OrElse ((vSucursal Is Nothing) AndAlso vFacturaId <= 0) Then
            GetCFDIVentas0DxErrorProvider.SetError(cmbSerie, MessageRes._2)
            cmbSerie.Focus()
            Return False
            'La clave del cliente debe ser obligatoria en modo ROUTER
        ElseIf String.IsNullOrEmpty((cmbCliente.Text.Trim)) OrElse ((vCliente Is Nothing) AndAlso vFacturaId <= 0) Then
            GetCFDIVentas0DxErrorProvider.SetError(cmbCliente, MessageRes._3)
            cmbCliente.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(GetCFDIVentas0TextBox6.Text.Trim) OrElse ((vCliente Is Nothing) AndAlso vFacturaId <= 0) Then
            GetCFDIVentas0DxErrorProvider.SetError(GetCFDIVentas0TextBox6, MessageRes._3)
            GetCFDIVentas0TextBox6.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(GetCFDIVentas0TextBox18.Text.Trim) OrElse ((vCliente Is Nothing) AndAlso vFacturaId <= 0) Then
            GetCFDIVentas0DxErrorProvider.SetError(GetCFDIVentas0TextBox18, MessageRes._3)
            GetCFDIVentas0TextBox18.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(txtMonedaPago.Text.Trim) Then
            GetCFDIVentas0DxErrorProvider.SetError(txtMonedaPago, My.Resources.MessageRes._105)
            txtMonedaPago.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(txtFormaPago.Text.Trim) Then
            GetCFDIVentas0DxErrorProvider.SetError(txtFormaPago, "Capture la forma de pago.")
            txtFormaPago.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(txtUsoCFDI.Text.Trim) Then
            GetCFDIVentas0DxErrorProvider.SetError(txtUsoCFDI, "Capture el uso del CFDI.")
            txtUsoCFDI.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(txtTipoComprobante.Text.Trim) Then
            GetCFDIVentas0DxErrorProvider.SetError(txtTipoComprobante, MessageRes._4)
            Return False
        ElseIf String.IsNullOrEmpty(txtImporte.Text.Trim) Then
            GetCFDIVentas0DxErrorProvider.SetError(txtImporte, MessageRes._5)
            txtImporte.Focus()
            Return False
        ElseIf CDbl(txtImporte.Text.Trim) = 0 Then
            GetCFDIVentas0DxErrorProvider.SetError(txtImporte, MessageRes._5)
            txtImporte.Focus()
            Return False
        ElseIf CDbl(txtImporte.Text.Trim) < 0 Then
            GetCFDIVentas0DxErrorProvider.SetError(txtImporte, MessageRes._7)
            txtImporte.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Creates the business objects and resolves vSerieInfo from the series whose SerieReciboId
    ''' equals vSerieId. vOperacion starts as a new empty instance, so for a new invoice it stays
    ''' blank but not Nothing, which lets SaveDate and Calcular use it.
    ''' </summary>
    Private Sub GeneralConfiguration()
        vSeriesBAL = New CLS_SerieBAL()
        vSerieInfo = New CLS_SerieInfo()

        vOperacionBAL = New CLS_OperacionBAL()
        vOperacion = New CLS_OperacionInfo
        Dim lFoliosControl As New CLS_FoliosControlBAL()

        Dim vSeries As DataTable = vSeriesBAL.GetSeriesTable()

        If Not (vSeries Is Nothing) Then
            ' Select returns an empty array when no row matches, so vSerieInfo then stays the new
            ' empty instance.
            Dim lResult As DataRow() = vSeries.Select(String.Format("SerieReciboId = {0}", vSerieId))

            If Not (lResult Is Nothing) And lResult.Length > 0 Then
                vSerieInfo = vSeriesBAL.GetSerie(CInt(lResult(0)("SerieReciboId")))
            End If
        End If

        ' Loading existing data needs both an invoice id and a series id; otherwise the form keeps
        ' its empty controls.
        If (vFacturaId > 0 AndAlso vSerieId > 0) Then
            If Not (vSerieInfo Is Nothing) Then
                vOperacion = vOperacionBAL.GetOperacion(vSerieInfo, vFacturaId) 'FolioId
            End If
            'Se cargan datos existentes para modificar
            If Not (vOperacion Is Nothing) Then

                'Se busca por NOMBRE en la ubicación de expedición.
                Dim vSucursalTableDAO As CLS_SucursalDAO = New CLS_SucursalDAO()
                Dim lSucursal As DataTable = vSucursalTableDAO.GetSucursalesTable()

                ' Single quotes are doubled because DataTable.Select filter syntax delimits string
                ' literals with them; a name such as O'Neil becomes O''Neil.
                Dim result As DataRow() = lSucursal.Select(String.Format("Nombre = '{0}'", vOperacion.ExpedidoEn.Nombre.ToString.Trim.Replace("'", "''")))

                If result IsNot Nothing AndAlso result.Length > 0 Then
                    vSucursal = rSucursal.GetSucursal(CInt(result(0)("NUM_DOC")))
                End If

                If Not (vSucursal Is Nothing) Then
                    ' The branch Rfc is shown in the series combo, so FormIsValid finds it
                    ' non-empty on an edited invoice.
                    cmbSerie.Text = vSucursal.Rfc
                    GetCFDIVentas0TextBox9.Text = vSucursal.Nombre
                End If

                cmbCliente.Text = vOperacion.Receptor.ClaveCliente.ToString.Trim
                GetCFDIVentas0TextBox6.Text = vOperacion.Receptor.Rfc.ToString.Trim
                GetCFDIVentas0TextBox11.Text = vOperacion.Receptor.NombreComercial.ToString.Trim
                txtRazonSocial.Text = vOperacion.Receptor.RazonSocial.ToString.Trim
                GetCFDIVentas0TextBox18.Text = vOperacion.Receptor.RegimenFiscalReceptor.ToString.Trim
                GetCFDIVentas0TextBox8.Text = vOperacion.Receptor.Email.ToString.Trim        'email
                txtFormaPago.Text = vOperacion.FormaPago.ToString.Trim
                GetCFDIVentas0TextBox16.Text = vOperacion.MetodoPago.ToString.Trim
                txtMonedaPago.Text = vOperacion.Moneda.ToString().Trim
                GetCFDIVentas0TextBox13.Text = vOperacion.Paridad.ToString.Trim
                txtUsoCFDI.Text = vOperacion.UsoCFDI.ToString.Trim
                GetCFDIVentas0TextBox20.Text = vOperacion.NumeroOrden
                GetCFDIVentas0TextBox10.Text = vOperacion.Observaciones2.ToString.Trim
                txtImporte.Text = vOperacion.TotalImporte
                ' The tax checkboxes are derived from stored amounts: any non-zero ISH or IVA
                ' total checks the matching box.
                chkTasaIsh.Checked = (vOperacion.ISHImporte <> 0)
                chkTasaIva.Checked = (vOperacion.TotalIva <> 0)
                'Debido al cambio de la vista pdf en facturación versión 4, se ligo el formato Tasa IVA a la fecha de expedición.
                Dim CFDITipoFactorDAL As New CLS_CFDITipoFactorDAL
                ' Reads the first detail line's transferred-IVA type id and shows its clave;
                ' ValidarTipoIVA performs the reverse lookup when saving.
                GetCFDIVentas0TextBox17.Text = CFDITipoFactorDAL.GetClaveById(vOperacion.Detalle(0).TipoIVATrasladado)
                ' An exempt factor disables the IVA checkbox so the user cannot switch IVA on for
                ' that line.
                If GetCFDIVentas0TextBox17.Text = enCFDITipoFactor.Exento Then
                    chkTasaIva.Enabled = False
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns the DAO result of the insert or update, or 0 when nothing can be saved: no
    ''' operation, a new operation with no detail object, or an existing one with an empty Detalle.
    ''' Any exception is wrapped in a new message, so callers see one exception type.
    ''' </summary>
    Private Function SaveDate() As Integer
        Try
            'Se corrige cuando se da de alta un nuevo registro
            If vOperacion Is Nothing Then
                Return 0
            End If

            ' A new operation gets a fresh one-item Detalle list built from vOperacionDetalle; an
            ' existing one has only its first detail line updated in place. Either way the invoice
            ' carries one concept whose unit value and amount both equal the subtotal.
            If vOperacion.Id <= 0 Then
                If Not (vOperacionDetalle Is Nothing) Then

                    'Se Agregan los elementos sin importar el estado !!
                    vOperacionDetalle.ValorUnitario = rsubtotal
                    vOperacionDetalle.Importe = rsubtotal
                    ' IVA amount and rate are zeroed when the box is unchecked, even if Calcular
                    ' left values in the fields.
                    vOperacionDetalle.IvaImporte = If(chkTasaIva.Checked, rIVA, 0)
                    vOperacionDetalle.IvaPorciento = If(chkTasaIva.Checked, rTasaIva, 0)
                    vOperacionDetalle.ObjetoImp = enObjetoImp.SI
                    vOperacionDetalle.TipoIVATrasladado = ValidarTipoIVA()

                    Dim vitems As New List(Of CLS_OperacionDetalleInfo)
                    vitems.Add(vOperacionDetalle)
                    vOperacion.Detalle = vitems
                Else

                    Return 0
                End If
            Else
                If vOperacion.Detalle.Count > 0 Then
                    'Actualizo el item
                    vOperacion.Detalle(0).ValorUnitario = rsubtotal
                    vOperacion.Detalle(0).Importe = rsubtotal
                    vOperacion.Detalle(0).IvaImporte = If(chkTasaIva.Checked, rIVA, 0)
                    vOperacion.Detalle(0).IvaPorciento = If(chkTasaIva.Checked, rTasaIva, 0)
                    vOperacion.Detalle(0).TipoIVATrasladado = ValidarTipoIVA()
                Else
                    Return 0
                End If
            End If


            If Not vSucursal Is Nothing Then
                vOperacion.ExpedidoEn = vSucursal
            End If

            ' Receptor is replaced only when a client object was loaded; otherwise the stored
            ' receiver is kept and only its email is refreshed.
            If Not vCliente Is Nothing Then
                vOperacion.Receptor = vCliente
            End If

            If Not vOperacion.Receptor Is Nothing Then
                vOperacion.Receptor.Email = GetCFDIVentas0TextBox8.Text.Trim
            End If

            vOperacion.MetodoPago = GetCFDIVentas0TextBox16.Text.Trim
            vOperacion.FormaPago = txtFormaPago.Text.Trim

            ' Header amounts come from Calcular's rounded fields, not from the text boxes.
            vOperacion.TotalImporte = rtotal
            vOperacion.Subtotal = rsubtotal
            vOperacion.TasaIva = If(chkTasaIva.Checked, rTasaIva, 0)
            vOperacion.TotalIva = If(chkTasaIva.Checked, rIVA, 0)
            vOperacion.ISHImporte = If(chkTasaIsh.Checked, rISH, 0)
            vOperacion.ISHPorciento = If(chkTasaIsh.Checked, rTasaIsh, 0)

            vOperacion.Moneda = txtMonedaPago.Text.Trim
            ' An empty exchange-rate box leaves the previous Paridad untouched instead of writing
            ' zero.
            If Not String.IsNullOrEmpty(GetCFDIVentas0TextBox13.Text.Trim) Then
                vOperacion.Paridad = CDbl(GetCFDIVentas0TextBox13.Text.Trim)
            End If
            vOperacion.UsoCFDI = txtUsoCFDI.Text.Trim
            ' The CFDI version of the document follows the global configuration: v4 maps to 4.0
            ' and any other setting to 3.3.
            vOperacion.Version = If(gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v4, eVersion.v40, eVersion.v33)
            vOperacion.Receptor.Email = GetCFDIVentas0TextBox8.Text
            vOperacion.Observaciones2 = GetCFDIVentas0TextBox10.Text.Trim
            vOperacion.NumeroOrden = GetCFDIVentas0TextBox20.Text.Trim
            ' Order number and control number are both filled from the same text box.
            vOperacion.NumeroControl = GetCFDIVentas0TextBox20.Text.Trim

            vOperacion.ExportacionSAT = enExportacionSAT._01_NoAplica

            Dim _OperacionDAO As New CLS_OperacionDAO

            ' Id at or below zero means the operation has never been stored, so it is inserted;
            ' otherwise it is updated.
            If vOperacion.Id <= 0 Then Return _OperacionDAO.Insert(vSerieInfo, vOperacion) 'Siempre que operaciones tenga un detalle !!

            Return _OperacionDAO.Update(vSerieInfo, vOperacion) 'Siempre que operaciones tenga un detalle !!
        Catch ex As Exception
            Throw New Exception(String.Format(MessageRes._8, ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Treats the entered amount as the total including the selected taxes and works back to the
    ''' subtotal. Example with IVA 16 and ISH 3 both checked and amount 1190: combined rate 19,
    ''' subtotal 1190 / 1.19 = 1000, IVA 160, ISH 30, total 1190. With vSerieId not positive the
    ''' stored operation's amounts are used instead and the typed amount is ignored.
    ''' </summary>
    Private Sub Calcular()
        Dim _TasaIva As Double = 0
        rimporte = CDbl(txtImporte.Text)
        rsubtotal = rimporte
        rIVA = 0
        rISH = 0
        rtotal = rimporte

        If vSerieId > 0 Then
            ' The checked rates are summed so one division extracts the subtotal for both taxes at
            ' once.
            If chkTasaIva.Checked Then _TasaIva += rTasaIva
            If chkTasaIsh.Checked Then _TasaIva += rTasaIsh

            rsubtotal = rimporte / (1 + _TasaIva / 100)
            If chkTasaIva.Checked Then rIVA = rsubtotal * (rTasaIva / 100)
            If chkTasaIsh.Checked Then rISH = rsubtotal * (rTasaIsh / 100)
            rtotal = rsubtotal + rIVA + rISH
        Else
            ' This branch reads vOperacion directly; GeneralConfiguration always assigns it a new
            ' instance, so for a new form these are that blank instance's values.
            rsubtotal = vOperacion.Subtotal
            rIVA = vOperacion.TotalIva
            rISH = vOperacion.ISHImporte
            rtotal = vOperacion.TotalImporte
        End If

        ' Each value is rounded on its own after the total is computed from the unrounded parts,
        ' so the rounded parts can differ from the rounded total by one cent.
        rsubtotal = Math.Round(rsubtotal, 2)
        rIVA = Math.Round(rIVA, 2)
        rISH = Math.Round(rISH, 2)
        rtotal = Math.Round(rtotal, 2)

        txtSubtotal.Text = rsubtotal.ToString(My.Resources.MessageRes._51)
        ' The tax box shows IVA and ISH added together; SaveDate still stores them separately.
        txtIVA.Text = (rIVA + rISH).ToString(My.Resources.MessageRes._51)
        txtTotal.Text = rtotal.ToString(My.Resources.MessageRes._51)
    End Sub

    ''' <summary>
    ''' Opens the lookup for tax factor types: the help definition is loaded by its field id, then
    ''' its fields and headers are overridden so only a single description column shows. The
    ''' selected value is written back through the sender control.
    ''' </summary>
    Private Sub GetHelp(sender As Object)
        Try
            Dim vCFDITipoFactorDAL As CLS_CFDITipoFactorDAL = New CLS_CFDITipoFactorDAL()
            Dim _FieldId As Integer = vCFDITipoFactorDAL.GetTipoFactorHelp()
            Dim vTabEstInfo As CLS_TabEstInfo = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_HELP().GetHelp(_FieldId)
            vTabEstInfo.Field1 = "Descripción"
            vTabEstInfo.Field2 = String.Empty
            vTabEstInfo.Header1 = "Descripción"
            vTabEstInfo.Header2 = String.Empty

            Dim vCLS_PERFORMHELP As CLS_PERFORMHELP = New CLS_PERFORMHELP(sender, vTabEstInfo, False, String.Empty, 0)
            vCLS_PERFORMHELP.PerformHelp()

        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.MessageRes._103, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Converts the tax factor clave shown in the form back to its id for the detail line; starts
    ''' at 0 and rethrows lookup errors with the form's own message.
    ''' </summary>
    Private Function ValidarTipoIVA() As Integer
        Dim lTipoIva As Integer = 0

        Try
            Dim vCFDITipoFactorDAL As New CLS_CFDITipoFactorDAL
            lTipoIva = vCFDITipoFactorDAL.GetIdByClave(GetCFDIVentas0TextBox17.Text)

        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.MessageRes._104, ex.Message))
        End Try
        Return lTipoIva
    End Function

    ''' <summary>
    ''' Handlers report errors in a message box instead of letting them escape the event; this one
    ''' formats the whole exception rather than only its message.
    ''' </summary>
    Private Sub HelpControl_Click(sender As Object, e As System.EventArgs)
        Try
            EvalueteTag(sender)
        Catch ex As Exception

            MessageBox.Show(String.Format("Error al evaluar el control: {0}", ex), eBOOK.eBook.cnGeneralOptions, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub c_txtReciboSerieId_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Try
            EvalueteTag(sender)
        Catch ex As Exception

            MessageBox.Show(String.Format(MessageRes._201, ex), eBOOK.eBook.cnGeneralOptions, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub c_txtReciboSerieId_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Try
            ' F4 opens the same lookup as the control's button.
            If e.KeyCode = Keys.F4 Then
                EvalueteTag(sender)
            End If

            'Se corrige cuando se eliminan o se borran los datos del combo, para evitar error del dxerrorprovider
            If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
                sender.Text = String.Empty
            End If

        Catch ex As Exception

            MessageBox.Show(String.Format("Ocurrió un error: {0}", ex.Message), eBOOK.eBook.cnGeneralOptions, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub c_txtReciboSerieId_Leave(sender As Object, e As System.EventArgs)
        Try
            ' The old error mark is cleared before ValidateTag checks the value again.
            GetCFDIVentas0DxErrorProvider.SetError(sender, Nothing)
            ValidateTag(sender)
        Catch ex As Exception

            MessageBox.Show(String.Format(MessageRes._209, ex.Message), eBOOK.eBook.cnGeneralOptions, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the lookup by the control's Tag text. For the series tag it then loads the branch
    ''' whose number is in the control's text; text that is not an integer makes CInt throw, which
    ''' the calling handler reports.
    ''' </summary>
    Private Sub EvalueteTag(sender As Object)
        'Botón help para los combos según su Tag.
        Dim cntrl As Control = TryCast(sender, Control)
        If cntrl IsNot Nothing Then
            Dim lTag As String
            lTag = cntrl.Tag
            Select Case lTag
                Case CF_SERIE_TAG
                    GetHelp(sender, CF_SERIE_HELP, GetSerieHelpSource())
                    ' If the text still equals the tag value, nothing was chosen, so no branch is
                    ' loaded; leaving here also skips the tag write-back below.
                    If sender.Text.ToString = CF_SERIE_TAG Then
                        Exit Sub
                    End If

                    If Not String.IsNullOrEmpty(sender.Text.ToString) Then

                        vSucursal = rSucursal.GetSucursal(CInt(sender.Text.ToString))

                        If Not vSucursal Is Nothing Then
                            GetCFDIVentas0TextBox9.Text = vSucursal.Nombre
                        End If
                    End If

                Case IF_ID
                    GetHelp(sender, IF_ID_HELP, GetIfIdHelpSource())

                Case CF_ID
                    GetHelp(sender, CF_ID_HELP, GetCfIdHelpSource())

                Case CF_CONDICIONES_PAGO
                    GetHelp(sender, CF_CONDICIONES_PAGO_HELP, GetCondicionesPagoHelpSource())

                Case CF_VENDEDOR_ID
                    GetHelp(sender, CF_VENDEDOR_ID_HELP, GetVendedorHelpSource())

            End Select

            ' Writes back the tag read before the lookup ran, so the next call dispatches the same
            ' way whatever the lookup did to it.
            sender.Tag = lTag
        End If

    End Sub
End Class
