' Supports the payment-complement form with a branch lookup and with the payment and
' related-document grids. BuscarSucursal builds four lookup columns with ObtenerCamposAyuda and
' hands them to OnHelpRequest, which opens a CLS_PERFORMHELP dialog for the control; the control's
' Tag is then resolved to a branch. DtComplementos and DtDocRelacionados get their columns from
' the CrearColumnas methods, which must run before the Agregar methods because rows are filled by
' column position. ReemplazarPago rewrites one entry of ProcPagos and PagoInfoExtra, then
' refreshes the grid rows whose UniqueId equals IdPagoActual. bEnableEvents is shared across these
' calls as a re-entrancy flag around the lookup.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.Classes


Partial Public Class xFEC1130012
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Campos"
#End Region

    ''' <summary>
    ''' Set by BuscarSucursal from the Tag left by the lookup; it becomes Nothing when GetSucursal
    ''' finds no branch, and SucursalIDAux then keeps its earlier value.
    ''' </summary>
    Private SucursalSeleccionada As CLS_SurcursalInfo

    ''' <summary>
    ''' Runs one branch lookup for a Control sender; a sender that is not a Control does nothing.
    ''' The While body exits on its first pass in every path, so it acts as an If.
    ''' </summary>
    Private Sub BuscarSucursal(ByVal sender As Object)
        Dim ctrl As System.Windows.Forms.Control
        ctrl = TryCast(sender, System.Windows.Forms.Control)

        While (Not ctrl Is Nothing)
            ' The Tag is saved before the lookup runs and written back at the end, so the control
            ' keeps its former Tag once the branch id has been copied to SucursalIDAux.
            Dim valor As String = ctrl.Tag
            OnHelpRequest(sender, "", ObtenerCamposAyuda())
            ' An empty Tag after the lookup returns at once and skips the restore at the end, so
            ' in that case the Tag stays empty.
            If sender.Tag.ToString = "" Then
                Exit Sub
            Else
                If Not String.IsNullOrEmpty(sender.Tag.ToString) Then
                    SucursalSeleccionada = PG_SurcursalBAL.GetSucursal(sender.Tag.ToString())
                    If Not SucursalSeleccionada Is Nothing Then
                        ' Only a branch that was found updates SucursalIDAux.
                        SucursalIDAux = SucursalSeleccionada.Id
                    End If
                End If
            End If
            sender.Tag = valor
            Exit Sub
        End While


    End Sub


    ''' <summary>
    ''' Every field gets BaseField = 1, and the order of the Add calls is the order handed to
    ''' OnHelpRequest.
    ''' </summary>
    Private Function ObtenerCamposAyuda() As CLS_Template_Field_Collection
        Try
            Dim coleccion As New CLS_Template_Field_Collection
            Dim campo As New CLS_Template_Fields
            campo.FieldName = "Cnclascve"
            campo.Description = "Cuenta bancaria origen de los recursos"
            campo.BaseField = 1
            coleccion.Add(campo)

            campo = New CLS_Template_Fields
            campo.FieldName = "CuentaPago"
            campo.Description = "CuentaPago"
            campo.BaseField = 1
            coleccion.Add(campo)

            campo = New CLS_Template_Fields
            campo.FieldName = "Cnctbnrfc"
            campo.Description = "Número de Cuenta Bancaria"
            campo.BaseField = 1
            coleccion.Add(campo)

            campo = New CLS_Template_Fields
            campo.FieldName = "Cnctbnfecha"
            campo.Description = "Cnctbnfecha"
            campo.BaseField = 1
            coleccion.Add(campo)

            Return coleccion
        Catch ex As Exception
            ' Any failure surfaces as a plain Exception that carries only the inner message.
            Throw New Exception(String.Format("Error en obtenerPermisosComplementos {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Shows the lookup dialog for ctl over the header table of the book named by bookCode. Nothing
    ''' happens while bEnableEvents is False, so a call made while another lookup is running is
    ''' ignored.
    ''' </summary>
    Private Sub OnHelpRequest(ByVal ctl As Object, ByVal bookCode As String, ByVal fields As CLS_Template_Field_Collection)
        Dim baseFields As New CLS_Template_Field_Collection
        Dim filtro As String = String.Empty

        If bEnableEvents = True Then
            Try
                ' Events stay off for the whole lookup; the Finally block turns them back on
                ' whether the dialog succeeds or throws.
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Dim bookname As String = New CLS_Book().GetBook(bookCode).HeaderTableName

                Dim Header As String = bookname

                Dim Tabpag As New CLS_TabEstInfo
                With Tabpag
                    .Description = "Tabla de Pagos"
                    .TableName = Header

                    If Not fields Is Nothing Then
                        If fields.Count > 0 Then
                            baseFields = CLS_Template_Field_Collection.getBaseFields(fields)

                            If Not baseFields Is Nothing Then
                                If baseFields.Count > 0 Then
                                    ' counttf counts only non-null fields, so a Nothing entry does
                                    ' not use up a slot; fields beyond the sixth still raise
                                    ' counttf but match no Case and are dropped.
                                    Dim counttf As Integer = 0
                                    For Each fi As CLS_Template_Fields In baseFields
                                        If Not fi Is Nothing Then

                                            Select Case counttf
                                                Case 0 : .Field1 = fi.FieldName : .Header1 = fi.Description
                                                Case 1 : .Field2 = fi.FieldName : .Header2 = fi.Description
                                                Case 2 : .Field3 = fi.FieldName : .Header3 = fi.Description
                                                Case 3 : .Field4 = fi.FieldName : .Header4 = fi.Description
                                                Case 4 : .Field5 = fi.FieldName : .Header5 = fi.Description
                                                Case 5 : .Field6 = fi.FieldName : .Header6 = fi.Description
                                            End Select

                                            counttf += 1
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If

                    ' Example: PredefinedFilter "Activo = 1" gives " and (Activo = 1)"; a blank or
                    ' spaces-only filter gives an empty string.
                    filtro = IIf(PredefinedFilter.Trim() <> String.Empty, " and (" & PredefinedFilter & ")", String.Empty)

                    ' A user with query rights but without account-statement rights sees only rows
                    ' they created. Single quotes in the login are doubled before it is put into
                    ' the filter text, so login ab'c appends " and (CreatorUserID = 'ab''c')"
                    ' after any predefined part.
                    If LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Permisos(E_PERMISOS.ESTADO_CUENTA) = False AndAlso LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Permisos(E_PERMISOS.CONSULTA) Then
                        Dim login As String = If(LORVAVEX.PROCNASA.[GLOBAL].gUsuario.Login, String.Empty).Replace("'", "''")
                        filtro = $"{filtro} and (CreatorUserID = '{login}')"
                    Else
                        filtro &= ""
                    End If
                    Dim helper As New CLS_PERFORMHELP(ctl, Tabpag, False, filtro, 0)
                    helper.PerformHelp()

                    ' When the dialog leaves a non-empty Tag, events are enabled only for
                    ' ProcessTabKey so that handlers on the next control fire, then disabled again
                    ' until Finally.
                    If CStr(ctl.Tag) <> String.Empty Then
                        bEnableEvents = True
                        Me.ProcessTabKey(True)
                        bEnableEvents = False
                    End If
                End With

                Return
            Catch ex As Exception
                Throw New Exception(String.Format("Error en onHelpRequest {0}", ex.Message))
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub CrearColumnasComplementos()

        ' Columns are added without a type, so each holds String; positions 0 to 18 are what
        ' AgregarRenglonComplemento writes by index, so adding or moving a column shifts every
        ' later assignment.
        DtComplementos.Columns.Add("UniqueId")
        DtComplementos.Columns.Add("ReferenceId")
        DtComplementos.Columns.Add("Cnclascve")
        DtComplementos.Columns.Add("CuentaPago")
        DtComplementos.Columns.Add("MonedaP")
        DtComplementos.Columns.Add("TipoCambioP")
        DtComplementos.Columns.Add("Monto")
        DtComplementos.Columns.Add("NumOperacion")
        DtComplementos.Columns.Add("RfcEmisorCtaOrd")
        DtComplementos.Columns.Add("NomBancoOrdExt")
        DtComplementos.Columns.Add("CtaOrdenante")
        DtComplementos.Columns.Add("RfcEmisorCtaBen")
        DtComplementos.Columns.Add("CtaBeneficiario")
        DtComplementos.Columns.Add("TipoCadPago")
        DtComplementos.Columns.Add("CertPago")
        DtComplementos.Columns.Add("CadPago")
        DtComplementos.Columns.Add("SelloPago")
        DtComplementos.Columns.Add("RFC")
        DtComplementos.Columns.Add("FechaPago")

    End Sub

    Private Sub AgregarRenglonComplemento()

        ' The next id is one more than the UniqueId of the last row, not of the largest one; an
        ' empty table starts from 0. Example: a last UniqueId of "3" gives UniqueId 4 and
        ' ReferenceId "Pago 4".
        Dim ultimoId As Integer = CInt(If(DtComplementos IsNot Nothing AndAlso DtComplementos.Rows.Count > 0, DtComplementos.Rows(DtComplementos.Rows.Count - 1)("UniqueId"), 0))
        Dim row As DataRow
        row = DtComplementos.NewRow()

        row(0) = ultimoId + 1
        row(1) = "Pago " & (ultimoId + 1)
        row(2) = String.Empty
        row(3) = String.Empty
        ' New payments default to currency MXN; every other field starts empty.
        row(4) = "MXN"
        row(5) = String.Empty
        row(6) = String.Empty
        row(7) = String.Empty
        row(8) = String.Empty
        row(9) = String.Empty
        row(10) = String.Empty
        row(11) = String.Empty
        row(12) = String.Empty
        row(13) = String.Empty
        row(14) = String.Empty
        row(15) = String.Empty
        row(16) = String.Empty
        row(17) = String.Empty
        row(18) = String.Empty
        DtComplementos.Rows.Add(row)

    End Sub

    Private Sub CrearColumnasDocRelacionados()

        ' The first eleven columns are String and line up by position with the writes in
        ' AgregarDocRelacionado.
        DtDocRelacionados.Columns.Add("UniqueId")
        DtDocRelacionados.Columns.Add("IdDocumento")
        DtDocRelacionados.Columns.Add("Serie")
        DtDocRelacionados.Columns.Add("Folio")
        DtDocRelacionados.Columns.Add("MonedaDR")
        DtDocRelacionados.Columns.Add("TipoCambioDR")
        DtDocRelacionados.Columns.Add("MetodoDePagoDR")
        DtDocRelacionados.Columns.Add("NumParcialidad")
        DtDocRelacionados.Columns.Add("ImpSaldoAnt")
        DtDocRelacionados.Columns.Add("ImpPagado")
        DtDocRelacionados.Columns.Add("ImpSaldoInsoluto")
        ' The kind of each document (2: a credit note), whether it is paid and the amount it paid, which Generar complemento reads.
        DtDocRelacionados.Columns.Add("TipoRelacion", GetType(Integer))
        DtDocRelacionados.Columns.Add("EstaPagada", GetType(Integer))
        DtDocRelacionados.Columns.Add("ImportePagado", GetType(Decimal))

    End Sub

    ''' <summary>
    ''' pagoId goes into UniqueId, tying the document to the payment row with that id; the three
    ''' typed columns are not written, so they stay DBNull.
    ''' </summary>
    Private Sub AgregarDocRelacionado(ByVal documento As CLS_DoctoRelacionado, ByVal pagoId As String)

        Dim rowDocumentosRelacionados As DataRow = DtDocRelacionados.NewRow()

        With documento

            rowDocumentosRelacionados(0) = pagoId
            rowDocumentosRelacionados(1) = .IdDocumento
            rowDocumentosRelacionados(2) = .Serie
            rowDocumentosRelacionados(3) = .Folio
            rowDocumentosRelacionados(4) = .MonedaDR
            ' A blank exchange rate is stored as 1.
            rowDocumentosRelacionados(5) = If(String.IsNullOrWhiteSpace(.TipoCambioDR), 1, .TipoCambioDR)
            rowDocumentosRelacionados(6) = .MetodoDePagoDR
            rowDocumentosRelacionados(7) = .NumParcialidad
            rowDocumentosRelacionados(8) = .ImpSaldoAnt
            rowDocumentosRelacionados(9) = .ImpPagado
            rowDocumentosRelacionados(10) = .ImpSaldoInsoluto

        End With

        DtDocRelacionados.Rows.Add(rowDocumentosRelacionados)

    End Sub

    Private Sub ActualizarPagoEnGrid(ByVal pago As CLS_Pago)

        ' FocusedRowHandle is negative when no data row has focus.
        Dim focusedRowIndex As Integer = Me.gvPagos.FocusedRowHandle

        ' When InitialPag is set, the row with UniqueId 1 is always the target. Otherwise the
        ' update needs a focused row or Fa, and matches the current IdPagoActual.
        If Not InitialPag Is Nothing Then
            IdPagoActual = 1
        Else
            If Not (focusedRowIndex >= 0 Or Me.FaFlag) Then
                Exit Sub
            End If
        End If

        ' Row handles 0 to DataRowCount - 1 cover the view's data rows.
        For i As Integer = 0 To Me.gvPagos.DataRowCount - 1

            ' The cell holds text and IdPagoActual is an Integer, so the comparison converts between them.
            ' Every row with a matching id is updated, not only the first.
            If Me.gvPagos.GetRowCellValue(i, "UniqueId") = IdPagoActual Then

                ' Column Cnclascve receives CuentaPago and column CuentaPago receives
                ' FormaDePagoP, so the column names do not map one to one onto the property names.
                Me.gvPagos.SetRowCellValue(i, "Cnclascve", pago.CuentaPago)
                Me.gvPagos.SetRowCellValue(i, "CuentaPago", pago.FormaDePagoP)
                Me.gvPagos.SetRowCellValue(i, "MonedaP", pago.MonedaP)
                ' A blank exchange rate is shown as 1, as in AgregarDocRelacionado.
                Me.gvPagos.SetRowCellValue(i, "TipoCambioP", If(String.IsNullOrWhiteSpace(pago.TipoCambioP), 1, pago.TipoCambioP))
                Me.gvPagos.SetRowCellValue(i, "Monto", pago.Monto)
                Me.gvPagos.SetRowCellValue(i, "NumOperacion", pago.NumOperacion)
                Me.gvPagos.SetRowCellValue(i, "RfcEmisorCtaOrd", pago.RfcEmisorCtaOrd)
                Me.gvPagos.SetRowCellValue(i, "NomBancoOrdExt", pago.NomBancoOrdExt)
                Me.gvPagos.SetRowCellValue(i, "CtaOrdenante", pago.CtaOrdenante)
                Me.gvPagos.SetRowCellValue(i, "RfcEmisorCtaBen", pago.RfcEmisorCtaBen)
                Me.gvPagos.SetRowCellValue(i, "CtaBeneficiario", pago.CtaBeneficiario)
                Me.gvPagos.SetRowCellValue(i, "TipoCadPago", pago.TipoCadPago)
                Me.gvPagos.SetRowCellValue(i, "CertPago", pago.CertPago)
                Me.gvPagos.SetRowCellValue(i, "CadPago", pago.CadPago)
                Me.gvPagos.SetRowCellValue(i, "SelloPago", pago.SelloPago)
                Me.gvPagos.SetRowCellValue(i, "RFC", pago.RFC)
                Me.gvPagos.SetRowCellValue(i, "FechaPago", pago.FechaPago)

            Else
                Continue For
            End If

        Next i

    End Sub

    ''' <summary>
    ''' index must be valid in both ProcPagos and PagoInfoExtra. The payment is changed in place, so any
    ''' existing reference to ProcPagos(index) sees the new values.
    ''' </summary>
    Private Sub ReemplazarPago(pagoOriginal As CLS_Pago, pagoNuevo As CLS_Pago, index As Integer, myselector As Integer)

        ' Fields are copied one by one onto the existing object rather than replacing the list
        ' entry.
        ProcPagos(index).CadPago = pagoNuevo.CadPago
        ProcPagos(index).CertPago = pagoNuevo.CertPago
        ProcPagos(index).ComprobanteBookId = pagoNuevo.ComprobanteBookId
        ProcPagos(index).ComprobanteId = pagoNuevo.ComprobanteId
        ProcPagos(index).CtaBeneficiario = pagoNuevo.CtaBeneficiario
        ProcPagos(index).CtaOrdenante = pagoNuevo.CtaOrdenante
        ProcPagos(index).CuentaPago = pagoNuevo.CuentaPago
        ProcPagos(index).FechaPago = pagoNuevo.FechaPago
        ProcPagos(index).FormaDePagoP = pagoNuevo.FormaDePagoP
        ProcPagos(index).GranTotalPago = pagoNuevo.GranTotalPago
        ProcPagos(index).Id = pagoNuevo.Id
        ProcPagos(index).Impuestos = pagoNuevo.Impuestos
        ProcPagos(index).IsGenerated = pagoNuevo.IsGenerated
        ProcPagos(index).MonedaP = pagoNuevo.MonedaP
        ' Monto goes through Double and back to text, so trailing zeros drop, for example
        ' "1500.00" becomes "1500"; text that is not a number throws here.
        ProcPagos(index).Monto = CStr(CDbl(pagoNuevo.Monto))
        ProcPagos(index).NomBancoOrdExt = pagoNuevo.NomBancoOrdExt
        ProcPagos(index).NumOperacion = pagoNuevo.NumOperacion
        ProcPagos(index).OperacionId = pagoNuevo.OperacionId
        ProcPagos(index).RFC = pagoNuevo.RFC
        ProcPagos(index).RfcEmisorCtaBen = pagoNuevo.RfcEmisorCtaBen
        ProcPagos(index).RfcEmisorCtaOrd = pagoNuevo.RfcEmisorCtaOrd
        ProcPagos(index).SelloPago = pagoNuevo.SelloPago
        ProcPagos(index).TipoCadPago = pagoNuevo.TipoCadPago
        ProcPagos(index).TipoCambioP = pagoNuevo.TipoCambioP
        ProcPagos(index).TotalPropina = pagoNuevo.TotalPropina
        ' Clear empties the list object held until now, so anything else holding that list sees it
        ' empty; afterwards the payment shares pagoNuevo's list rather than a copy.
        ProcPagos(index).Documentos.Clear()
        ProcPagos(index).Documentos = pagoNuevo.Documentos

        ' The slot takes the form's current InfoExtraPago, not data from pagoNuevo.
        PagoInfoExtra(index) = InfoExtraPago

        ' myselector is passed on as text; the grid is refreshed last, after ProcPagos and the
        ' documents have been updated.
        AgregarDocumentosPago(pagoNuevo, CStr(myselector))
        ActualizarPagoEnGrid(pagoNuevo)

    End Sub

End Class
