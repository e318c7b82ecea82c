' Keeps the form's payment-complement data in two DataTables linked by an ID column.
' DtComplementos holds one row per payment and DtDocRelacionados holds the documents each payment
' settles, while ListaPagos holds the payment objects at the same positions as the DtComplementos
' rows. The table-building methods must run before rows are added, because the add methods fill
' cells by column position. Deleting a payment removes it from all three stores and rolls back the
' partial-payment numbers and balances of later payments on the same documents. Other helpers map
' payment-method names to numbers, load operations for checked invoices, pick a project database
' and check remaining balances.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Enumerations.Enumerations
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.Common

Partial Public Class xFEC1130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private layoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem


    ''' <summary>
    ''' Borrar fila
    ''' </summary>
    Private Sub BorrarFila(ByVal sender As Object, ByVal e As EventArgs)

        'Pagos del complemento
        If (Not gridCheckMarksSelection2 Is Nothing) Then

            ' Exactly one checked payment deletes that payment after confirmation. When every row
            ' is checked, both tables and ListaPagos are emptied. Any other count, including none,
            ' only shows a message.
            If (gridCheckMarksSelection2.SelectedCount = 1) Then
                Dim _i As Integer

                Dim m_ID As Integer = 0
                Dim m_DoctoRelacionado As LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos.CLS_DoctoRelacionado
                Dim m_Mensaje As String = String.Empty
                Dim lista As List(Of DataRow)
                lista = New List(Of DataRow)()
                Dim ListaDocInsert As New List(Of CLS_DoctoRelacionado)()
                Dim seDebeInsertar As Boolean = False

                ' This ID is the key shared by the payment row and its document rows in
                ' DtDocRelacionados.
                m_ID = CType(CType(gridCheckMarksSelection2.GetSelectedRow(0), DataRowView).Row.Item("ID").ToString, Integer)
                m_Mensaje = String.Format("Esta seguro de eliminar el complemento [{0}]", CType(CType(gridCheckMarksSelection2.GetSelectedRow(0), DataRowView).Row.Item("Cliente").ToString, String))
                Dim RegInsertar As Object = 0
                ' Cancelling skips every change, but the grid is still refreshed after this block.
                If Windows.Forms.DialogResult.OK = MessageBox.Show(m_Mensaje, "eFacturas", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) Then
                    ' The grid row index _i is also used as the DtComplementos row index and the
                    ' ListaPagos index, so this relies on the grid showing rows in the same order
                    ' as the table.
                    For _i = 0 To Grd_Partidas_CFDI_DatosGeneralesComplemento.DataRowCount - 1
                        If Grd_Partidas_CFDI_DatosGeneralesComplemento.GetRowCellValue(_i, "ID") = m_ID Then
                            Me.DtComplementos.Rows.RemoveAt(_i)

                            Dim RegSaldo As Integer = Me.DtDocRelacionados.Rows.Count - 1
                            ' The guard lets deletion go ahead even when ListaPagos holds fewer
                            ' entries than the table.
                            If (Me.ListaPagos.Count > _i) Then
                                Me.ListaPagos.RemoveAt(_i)
                            End If
                            'Cargar listado en variables
                            Dim drc As DataRow
                            ' Each document paid by the deleted payment is copied into
                            ' ListaDocInsert before its row goes. The amount it paid is needed
                            ' below to restore the balances of later payments on the same
                            ' document.
                            For Each drc In Me.DtDocRelacionados.Rows
                                If (drc.Item("ID")) = m_ID Then
                                    lista.Add(drc)

                                    m_DoctoRelacionado = New CLS_DoctoRelacionado()
                                    m_DoctoRelacionado.IdDocumento = drc.Item("UUIDRelacionado")
                                    m_DoctoRelacionado.NumParcialidad = drc.Item("NoParcialidad")
                                    m_DoctoRelacionado.ImpSaldoAnt = drc.Item("SaldoAnterior")
                                    m_DoctoRelacionado.ImpPagado = drc.Item("Importe")
                                    m_DoctoRelacionado.ImpSaldoInsoluto = drc.Item("NuevoSaldo")
                                    ListaDocInsert.Add(m_DoctoRelacionado)
                                End If
                            Next
                            'Eliminar de la tabla
                            For i As Integer = 0 To lista.Count - 1
                                ' Rows are removed only after the loop over DtDocRelacionados,
                                ' because changing a DataRowCollection while enumerating it raises
                                ' an exception.
                                Me.DtDocRelacionados.Rows.Remove(lista.Item(i))
                            Next
                            seDebeInsertar = True
                            gridCheckMarksSelection2.ClearSelection()
                            ' RegInsertar keeps the deleted row's position, which is the starting
                            ' value for m below.
                            RegInsertar = _i

                        End If
                    Next
                    ' Worked example: a document has payment 1 of 300 (parcialidad 1,
                    ' SaldoAnterior 1000, NuevoSaldo 700) and payment 2 of 200 (parcialidad 2, 700
                    ' down to 500). Deleting payment 1 turns payment 2 into parcialidad 1 with
                    ' SaldoAnterior 1000 and NuevoSaldo 800.
                    If seDebeInsertar = True Then
                        'Modificar el número de parcialidad
                        If ListaPagos IsNot Nothing AndAlso ListaPagos.Count > 0 Then
                            Dim m As New Integer()
                            m = 0
                            For Each objInsertar As CLS_DoctoRelacionado In ListaDocInsert
                                ' For each later row of that document, m is set to the position of
                                ' that row's payment in DtComplementos, which is also its position
                                ' in ListaPagos.
                                m = CInt(RegInsertar)
                                Dim dr As DataRow
                                For Each dr In Me.DtDocRelacionados.Rows
                                    ' Only payments with a higher ID are adjusted.
                                    ' AgregarNuevoComplemento gives each new payment the last
                                    ' row's ID plus one, so these are the payments added after the
                                    ' deleted one.
                                    If (dr.Item("ID") > m_ID) Then
                                        If dr.Item("UUIDRelacionado") = objInsertar.IdDocumento Then
                                            ' Each later installment moves down one number. It
                                            ' also gets back the amount the deleted payment had
                                            ' settled, in both its previous and its new balance.
                                            dr.Item("NoParcialidad") = dr.Item("NoParcialidad") - 1
                                            dr.Item("SaldoAnterior") = CDbl(dr.Item("SaldoAnterior")) + CDbl(objInsertar.ImpPagado)
                                            dr.Item("NuevoSaldo") = CDbl(dr.Item("NuevoSaldo")) + CDbl(objInsertar.ImpPagado)
                                            m = -1
                                            ' The payment's position is looked up again by ID,
                                            ' because the removal above shifts positions. A value
                                            ' of -1 means no match, and the ListaPagos update is
                                            ' then skipped.
                                            For k As Integer = 0 To Me.DtComplementos.Rows.Count - 1
                                                If Me.DtComplementos.Rows(k).Item("ID").ToString() = dr.Item("ID").ToString() Then
                                                    m = k
                                                    Exit For
                                                End If
                                            Next
                                            If m >= 0 AndAlso m < ListaPagos.Count Then
                                                For Inicio = 0 To ListaPagos(m).Documentos.Count - 1
                                                    ' Only the first entry for this UUID in that payment
                                                    ' is synced with the updated row.
                                                    If ListaPagos(m).Documentos(Inicio).IdDocumento = objInsertar.IdDocumento Then
                                                        ListaPagos(m).Documentos(Inicio).NumParcialidad = CInt(dr.Item("NoParcialidad"))
                                                        ListaPagos(m).Documentos(Inicio).ImpSaldoAnt = CType(dr.Item("SaldoAnterior"), Double)
                                                        ListaPagos(m).Documentos(Inicio).ImpSaldoInsoluto = CType(dr.Item("NuevoSaldo"), Double)
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            m = m + 1
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                End If
                GridControl_DatosGeneralesComplemento.RefreshDataSource()
            Else
                ' Or evaluates both sides. With all rows checked, the whole complement is reset,
                ' and the invoice selection in gridCheckMarksSelection1 is cleared as well.
                If gridCheckMarksSelection2.IsSelectedAll Or Grd_Partidas_CFDI_DatosGeneralesComplemento.RowCount = gridCheckMarksSelection2.SelectedCount Then
                    DtComplementos.Rows.Clear()
                    DtDocRelacionados.Rows.Clear()
                    ListaPagos.Clear()
                    gridCheckMarksSelection1.ClearSelection()
                    gridCheckMarksSelection2.ClearSelection()
                Else
                    MessageBox.Show("No hay fila seleccionada")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts a payment-method description, compared in lower case, to a number from 1 to 12. The
    ''' text "3" also maps to 2, and any unlisted text gives 0. Metodo must not be Nothing, since
    ''' ToLower is called on it.
    ''' </summary>
    Private Function GetNumberMeanNotAval(ByVal Metodo As String) As Integer
        Dim resultado As Integer
        Dim aString = Metodo.ToLower()

        Select Case aString
            Case "cheque nominativo"
                resultado = 1
            Case "transferencia electrónica de fondos", "3"
                resultado = 2
            Case "tarjeta de crédito"
                resultado = 3
            Case "monedero electrónico"
                resultado = 4
            Case "dinero electrónico"
                resultado = 5
            Case "vales de despensa"
                resultado = 6
            Case "dación en pago"
                resultado = 7
            Case "pago por subrogación"
                resultado = 8
            Case "pago por consignación"
                resultado = 9
            Case "condonación"
                resultado = 10
            Case "compensación"
                resultado = 11
            Case "otros"
                resultado = 12
            Case Else
                resultado = 0
        End Select

        Return resultado
    End Function

    ''' <summary>
    ''' Builds one operation per invoice row checked in gridCheckMarksSelection1, in selection
    ''' order. SerieFolio gives the series, and IDOperacion with BookIdOperacion loads the
    ''' comprobante. The comprobante's operation ids and the series then load the operation.
    ''' </summary>
    Private Function CrearOperacionesDeVenta() As List(Of CLS_OperacionInfo)

        Dim objCLS_SeriesBAL As New BusinessLayer.CLS_SerieBAL()
        Dim objCLS_ComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL()
        Dim objCLS_OperacionBAL As New CLS_OperacionBAL()
        Dim ListadoOperaciones As New List(Of CLS_OperacionInfo)()
        Dim i As Integer
        Dim objSerieInfo As CLS_SerieInfo
        Dim objComprobanteInfo As CLS_ComprobanteInfo
        Dim IdComprobante As Integer
        Dim BookIdComprobante As Integer
        Dim serieDescripcion As String

        For i = 0 To (gridCheckMarksSelection1.SelectedCount - 1)

            ' A negative Saldo Anterior on any checked row throws, so the caller gets either an
            ' operation for every checked row or no list at all.
            If (CDbl(TryCast(gridCheckMarksSelection1.GetSelectedRow(i), DataRowView).Item("Saldo Anterior")) < 0) Then
                ListadoOperaciones.Clear()
                Throw New Exception("No se puede crear la relacion de documentos con valor negativos, vuelva a generar el documento")
            Else
                IdComprobante = TryCast(gridCheckMarksSelection1.GetSelectedRow(i), DataRowView).Item("IDOperacion")
                BookIdComprobante = TryCast(gridCheckMarksSelection1.GetSelectedRow(i), DataRowView).Item("BookIdOperacion")
                serieDescripcion = TryCast(gridCheckMarksSelection1.GetSelectedRow(i), DataRowView).Item("SerieFolio").ToString()
                objSerieInfo = New CLS_SerieInfo()
                objComprobanteInfo = New CLS_ComprobanteInfo()
                objSerieInfo = objCLS_SeriesBAL.GetSeriesBySerie(serieDescripcion)
                objComprobanteInfo.Id = IdComprobante
                objComprobanteInfo.ComprobanteBookId = BookIdComprobante
                objComprobanteInfo = objCLS_ComprobanteBAL.GetComprobante(objComprobanteInfo)
                ListadoOperaciones.Add(objCLS_OperacionBAL.GetOperacionByComprobante(objSerieInfo, objComprobanteInfo.OperationBookId, objComprobanteInfo.OperationId))
            End If
        Next

        Return ListadoOperaciones
    End Function

    ''' <summary>
    ''' For "SINF" returns the matching project's EbookDatabase value as it is. For "Guardata"
    ''' returns a full SQL connection string built from the project's server, user, password and
    ''' database. Any other name gives Nothing.
    ''' </summary>
    Public Function FindProjectSinfGuardata(ByVal Proyecto As String) As String
        Dim minetraConnectionString As String = Nothing
        Try
            Dim objProyecto = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
            Dim ListaProyectos As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = objProyecto.DeserializeProjects()

            If ListaProyectos IsNot Nothing Then
                If ListaProyectos.Count > 0 Then
                    Select Case Proyecto
                        Case "SINF"
                            For Each Proy In ListaProyectos
                                ' When the configured project id is set, it picks the project; a
                                ' value of 0 falls back to the global ProjectCode. If several
                                ' projects match, the last one wins.
                                If MOD_General.gGeneralConfig.IdSINFProject = 0 Then
                                    If Proy.Id = PROCNASA.[GLOBAL].CONFIG.ProjectCode Then
                                        minetraConnectionString = Proy.EbookDatabase
                                    End If
                                Else
                                    If Proy.Id = MOD_General.gGeneralConfig.IdSINFProject Then
                                        minetraConnectionString = Proy.EbookDatabase
                                    End If
                                End If
                            Next
                        Case "Guardata"
                            For Each Proy In ListaProyectos
                                If MOD_General.gGeneralConfig.IdGuardataProject = 0 Then
                                    If Proy.Id = PROCNASA.[GLOBAL].CONFIG.ProjectCode Then
                                        minetraConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Proy.EbookServer, Proy.EbookUser, Proy.EbookPassword, Proy.EbookDatabase)
                                    End If
                                Else
                                    If Proy.Id = MOD_General.gGeneralConfig.IdGuardataProject Then
                                        minetraConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Proy.EbookServer, Proy.EbookUser, Proy.EbookPassword, Proy.EbookDatabase)
                                    End If
                                End If
                            Next
                    End Select

                End If
            End If
        Catch
        End Try
        ' Any exception while reading the projects is swallowed, so a Nothing result cannot tell a
        ' failure apart from a missing project.
        Return minetraConnectionString
    End Function

    ''' <summary>
    ''' Verifica que los documentos seleccionados conserven saldo insoluto en los pagos
    ''' </summary>
    Private Function ValidarSaldosPagos(ByVal Pagos As List(Of CLS_Pago)) As Boolean
        ' The result starts False. If payments are given but no invoice is checked, or the
        ' payments have no documents, it stays False.
        Dim resultado As Boolean = False
        Dim _i As Integer
        Dim uuidSeleccionado As String = String.Empty

        ' A missing or empty payment list always passes.
        If Pagos IsNot Nothing AndAlso Pagos.Count > 0 Then
            For Each pago As CLS_Pago In Pagos
                If gridCheckMarksSelection1 IsNot Nothing AndAlso gridCheckMarksSelection1.SelectedCount >= 1 Then
                    For _i = 0 To gridCheckMarksSelection1.SelectedCount - 1
                        uuidSeleccionado = CType(gridCheckMarksSelection1.GetSelectedRow(_i), DataRowView).Row.Item("UUID").ToString()
                        For Each docto As CLS_DoctoRelacionado In pago.Documentos
                            ' Suppose a checked invoice's UUID appears in any payment with
                            ' ImpSaldoInsoluto of 0 or less: the function returns False at once. A
                            ' document that matches no checked invoice only sets the result to
                            ' True.
                            If uuidSeleccionado = docto.IdDocumento Then
                                If CDbl(docto.ImpSaldoInsoluto) > 0 Then
                                    resultado = True
                                Else
                                    Return False
                                End If
                            Else
                                resultado = True
                            End If
                        Next
                    Next
                End If
            Next
        Else
            resultado = True
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Crea tabla de datos generales del complemento
    ''' </summary>
    Private Sub CreacionDtComplementos()

        ' The column order is fixed, because AgregarNuevoComplemento fills cells by index 0 to 18;
        ' adding or moving a column here must be matched there. Untyped Add creates String
        ' columns, so ID is compared as text elsewhere. Calling this twice throws, since the
        ' column names already exist.
        Me.DtComplementos.Columns.Add("ID")
        Me.DtComplementos.Columns.Add("Cliente")
        Me.DtComplementos.Columns.Add("CtaPago")
        Me.DtComplementos.Columns.Add("FormaPago")
        Me.DtComplementos.Columns.Add("MonedaP")
        Me.DtComplementos.Columns.Add("TipoCambioP")
        Me.DtComplementos.Columns.Add("Monto")
        Me.DtComplementos.Columns.Add("NumOperacion")
        Me.DtComplementos.Columns.Add("RFCEmisorCtaOrd")
        Me.DtComplementos.Columns.Add("NombreBancoOrdExt")
        Me.DtComplementos.Columns.Add("CtaOrdenante")
        Me.DtComplementos.Columns.Add("RFCEmisorCtaBen")
        Me.DtComplementos.Columns.Add("CtaBeneficiario")
        Me.DtComplementos.Columns.Add("TipoCadPago")
        Me.DtComplementos.Columns.Add("CertPago")
        Me.DtComplementos.Columns.Add("CadPago")
        Me.DtComplementos.Columns.Add("SelloPago")
        Me.DtComplementos.Columns.Add("RFC")
        Me.DtComplementos.Columns.Add("FechaPago")

    End Sub

    Private Sub AgregarNuevoComplemento()

        ' A new ID is the last row's ID plus one, or 1 for an empty table. With IDs 1, 2, 3 the
        ' next is 4; after deleting 3, the next is 3 again.
        Dim IdInicial As Integer = If(DtComplementos IsNot Nothing AndAlso DtComplementos.Rows.Count > 0, CType(DtComplementos.Rows(DtComplementos.Rows.Count - 1)("ID"), Integer), 0)
        Dim Drfv As DataRow = Me.DtComplementos.NewRow

        Drfv(0) = IdInicial + 1
        ' The Cliente cell starts as the ID in text form. BorrarFila shows this value in its
        ' confirmation message.
        Drfv(1) = "" + CType(IdInicial + 1, String)
        Drfv(2) = String.Empty
        Drfv(3) = String.Empty
        Drfv(4) = String.Empty
        ' TipoCambioP, Monto and NumOperacion start as the text "0%".
        Drfv(5) = "0%"
        Drfv(6) = "0%"
        Drfv(7) = "0%"
        Drfv(8) = String.Empty
        Drfv(9) = String.Empty
        Drfv(10) = String.Empty
        Drfv(11) = String.Empty
        Drfv(12) = String.Empty
        Drfv(13) = String.Empty
        Drfv(14) = String.Empty
        Drfv(15) = String.Empty
        Drfv(16) = String.Empty
        Drfv(17) = String.Empty
        Drfv(18) = String.Empty

        Me.DtComplementos.Rows.Add(Drfv)
    End Sub


    ''' <summary>
    ''' Crea la tabla de datos de los documentos relacionados
    ''' </summary>
    Private Sub CreacionDtDocumentosRelacionados()

        ' ID holds the owning payment's ID from DtComplementos. Antecedente is the only typed
        ' column, and the rest hold strings. AgregarNuevoDocumentoRelacionado writes by these
        ' positions, so order changes must be mirrored there.
        Me.DtDocRelacionados.Columns.Add("ID")
        Me.DtDocRelacionados.Columns.Add("Antecedente", System.Type.GetType("System.Boolean"))
        Me.DtDocRelacionados.Columns.Add("UUIDRelacionado")
        Me.DtDocRelacionados.Columns.Add("Serie")
        Me.DtDocRelacionados.Columns.Add("Folio")
        Me.DtDocRelacionados.Columns.Add("Moneda")
        Me.DtDocRelacionados.Columns.Add("TipoCambio")
        Me.DtDocRelacionados.Columns.Add("MetodoPago")
        Me.DtDocRelacionados.Columns.Add("NoParcialidad")
        Me.DtDocRelacionados.Columns.Add("SaldoAnterior")
        Me.DtDocRelacionados.Columns.Add("Importe")
        Me.DtDocRelacionados.Columns.Add("NuevoSaldo")

    End Sub


    ''' <summary>
    ''' Appends one document row under payment ID, with Antecedente False, copying the document's
    ''' installment number and amounts unchanged.
    ''' </summary>
    Private Sub AgregarNuevoDocumentoRelacionado(ByVal objInsertar As CLS_DoctoRelacionado, ByVal ID As String)

        If (Not Me.DtDocRelacionados.Rows Is Nothing) Then
            Dim drfv As DataRow = Me.DtDocRelacionados.NewRow()
            drfv(0) = ID
            drfv(1) = False
            drfv(2) = objInsertar.IdDocumento
            drfv(3) = objInsertar.Serie
            drfv(4) = objInsertar.Folio
            drfv(5) = objInsertar.MonedaDR
            ' A blank or whitespace exchange rate is stored as 1.
            drfv(6) = If(String.IsNullOrWhiteSpace(objInsertar.TipoCambioDR), 1, objInsertar.TipoCambioDR)
            drfv(7) = objInsertar.MetodoDePagoDR
            drfv(8) = objInsertar.NumParcialidad
            drfv(9) = objInsertar.ImpSaldoAnt
            drfv(10) = objInsertar.ImpPagado
            drfv(11) = objInsertar.ImpSaldoInsoluto

            Me.DtDocRelacionados.Rows.Add(drfv)
        End If

    End Sub

    ''' <summary>
    ''' dtComplementos
    ''' </summary>
    Private Sub ActualizarPagos(ByVal objCLS_Pago As CLS_Pago)

        Dim ID As Integer = CType(0, Integer)

        ' Writes the fields of objCLS_Pago into the grid row of the single checked payment; with
        ' none or several checked, nothing changes. Only the grid's bound row is touched, not
        ' ListaPagos or the document rows.
        If (Not gridCheckMarksSelection2 Is Nothing) Then

            If (gridCheckMarksSelection2.SelectedCount = 1) Then

                Dim _i As Integer

                ' The checked row's ID is compared with every grid row, so each row carrying that
                ' ID receives the values.
                ID = CType(CType(gridCheckMarksSelection2.GetSelectedRow(0), DataRowView).Row.Item("ID").ToString, String)

                For _i = 0 To Grd_Partidas_CFDI_DatosGeneralesComplemento.DataRowCount - 1
                    If Grd_Partidas_CFDI_DatosGeneralesComplemento.GetRowCellValue(_i, "ID") = ID Then
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "CtaPago", objCLS_Pago.CuentaPago)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "FormaPago", objCLS_Pago.FormaDePagoP)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "MonedaP", objCLS_Pago.MonedaP)
                        ' A blank exchange rate becomes 1, the same default used for document
                        ' rows.
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "TipoCambioP", If(String.IsNullOrWhiteSpace(objCLS_Pago.TipoCambioP), 1, objCLS_Pago.TipoCambioP))
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "Monto", objCLS_Pago.Monto)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "NumOperacion", objCLS_Pago.NumOperacion)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "RFCEmisorCtaOrd", objCLS_Pago.RfcEmisorCtaOrd)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "NombreBancoOrdExt", objCLS_Pago.NomBancoOrdExt)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "CtaOrdenante", objCLS_Pago.CtaOrdenante)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "RFCEmisorCtaBen", objCLS_Pago.RfcEmisorCtaBen)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "CtaBeneficiario", objCLS_Pago.CtaBeneficiario)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "TipoCadPago", objCLS_Pago.TipoCadPago)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "CertPago", objCLS_Pago.CertPago)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "CadPago", objCLS_Pago.CadPago)

                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "SelloPago", objCLS_Pago.SelloPago)
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "RFC", objCLS_Pago.RFC) '9-Nov RFC
                        Grd_Partidas_CFDI_DatosGeneralesComplemento.SetRowCellValue(_i, "FechaPago", objCLS_Pago.FechaPago) ' FechaPago

                    End If
                Next

            End If

        End If

    End Sub

End Class
