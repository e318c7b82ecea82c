' Handles the toolbar actions of a pre-invoice list form, all working on the rows ticked in
' TempGridCheckMarksSelection over GridView1 and reading each row's serie, num_doc and Referencia
' columns. Most actions turn the ticked row into a series record through CLS_SerieBAL and a stored
' operation through CLS_OperacionBAL. They then either open an editor or dialog on it or, for
' grouping, build and save a new combined operation and delete the sources. Afterwards the
' handlers clear the tick marks and call InitData so the grid shows the stored state again. Modal
' dialogs do this right after ShowDialog, while the split dialog shown as an MDI child does it
' from its FormClosed handler. VerifyExtraColumnsOfOperation adds configured extra columns to the
' grid and builds the Campos field list.
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasBusinessLayer
Imports eFacturasEntityObjects = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCoreFoundation.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports eBookEntityObjects = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Sucursales
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataAccessLayer

Partial Public Class xFEC500210
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Members "
#End Region

#Region " Manejo "
    ''' <summary>
    ''' Opens the series dialog with this form's ViewSeries. It is modal when the form has no parent
    ''' control; otherwise it opens as a non-modal child of the same MDI parent and the handler
    ''' returns at once.
    ''' </summary>
    Private Sub BarLargeButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItem2.ItemClick
        Dim xDialogo As New xFEC540011()
        If MyBase.Parent Is Nothing Then
            xDialogo.ViewSeries = ViewSeries
            xDialogo.ShowDialog()
        Else
            xDialogo.MdiParent = Me.MdiParent
            xDialogo.ViewSeries = ViewSeries
            xDialogo.Show()
        End If
    End Sub

    ''' <summary>
    ''' Splits one pre-invoice. It requires exactly one ticked row with a non-empty Referencia that
    ''' does not start with "GRUPO" in any letter case, so a row produced by grouping cannot be
    ''' split. Any failed check shows a message and leaves through Exit Try before data is loaded.
    ''' </summary>
    Private Sub BarLargeButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DividirBarLargeButtonItem.ItemClick
        Dim SerieBAL As CLS_SerieBAL
        Dim NumControl As String
        Dim NumDocument As String
        Dim OperationBAL As CLS_OperacionBAL
        Dim SerieInfo As CLS_SerieInfo
        Dim TipoComprobanteBAL As CLS_TipoComprobanteBAL
        Dim xDialogo As xFEC500215
        Dim Ciclo As Integer

        Try

            If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No ha seleccionado ninguna Pre-factura para Dividir")
                Exit Try
            End If

            If Me.TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show("Favor de seleccionar solo una Pre-factura para Dividir")
                Exit Try
            End If

            'Valida las series
            Dim Serie As String = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")
            For Ciclo = 1 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                If Serie <> CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie") Then
                    MessageBox.Show("No se permite agrupar Pre-Facturas con serie diferente")
                    Exit Try
                End If
            Next

            'Valida las referencias
            If String.IsNullOrEmpty(CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("Referencia").ToString) Then
                MessageBox.Show("Para dividir una cuenta se requiere caprurar Referencia(NoControl).")
                Exit Try
            End If

            For Ciclo = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                NumControl = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("Referencia").ToString
                ' Mid is 1-based, so this takes the first five characters and upper-cases them;
                ' "Grupo..." and "grupo..." are both rejected, and a shorter Referencia yields a
                ' shorter string that cannot match.
                If Mid(NumControl, 1, 5).ToUpper = "GRUPO" Then
                    MessageBox.Show("No se permite dividir Pre-Facturas que ya esten agrupadas.")
                    Exit Try
                End If
            Next

            ' num_doc identifies the document within its series; GetOperacion needs both it and
            ' the SerieInfo looked up from the serie column to load the operation.
            NumDocument = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")

            OperationBAL = New CLS_OperacionBAL
            SerieBAL = New CLS_SerieBAL
            SerieInfo = New CLS_SerieInfo
            TipoComprobanteBAL = New CLS_TipoComprobanteBAL

            SerieInfo = SerieBAL.GetSeriesBySerie(Serie)

            xDialogo = New xFEC500215()
            xDialogo.OperationInfo = OperationBAL.GetOperacion(SerieInfo, NumDocument)
            ' Serie is overwritten with the SerieInfo just looked up, so the dialog receives the
            ' operation together with its full series record.
            xDialogo.OperationInfo.Serie = SerieInfo

            ' Show on an MDI parent returns immediately, so the selection is cleared and InitData
            ' reloads the grid once the split dialog is closed.
            If MyBase.Parent Is Nothing Then
                xDialogo.ShowDialog()

                If Me.GridView1.RowCount > 0 Then Me.TempGridCheckMarksSelection.ClearSelection()

                Call Me.InitData()
            Else
                xDialogo.MdiParent = Me.MdiParent
                AddHandler xDialogo.FormClosed, AddressOf DialogoDividir_FormClosed
                xDialogo.Show()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Dividir Factura: {0}", ex.Message))
        End Try
    End Sub

    Private Sub DialogoDividir_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' The split dialog can outlive this form inside the MDI parent; if this form was closed
        ' first, the handler returns without touching its grid.
        If Me.IsDisposed Then Exit Sub
        If Me.GridView1.RowCount > 0 Then Me.TempGridCheckMarksSelection.ClearSelection()
        Call Me.InitData()
    End Sub

    ''' <summary>
    ''' Merges two or more ticked pre-invoices of one series into a new operation. Validations run
    ''' first, then every source is loaded, its detail lines are appended to GrupoOperacion and its
    ''' amounts summed, the group is saved, and only after Save returns are the sources deleted. An
    ''' exception while loading or merging therefore leaves the stored drafts untouched, while one
    ''' during the deletions leaves the saved group alongside the drafts not yet deleted.
    ''' </summary>
    Private Sub BarLargeButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AgruparBarLargeButtonItem.ItemClick
        Dim NumControl As String
        Dim NumFactura As Integer
        Dim OperationBAL As CLS_OperacionBAL
        Dim OperationInfo As CLS_OperacionInfo
        Dim TipoComprobanteBAL As CLS_TipoComprobanteBAL
        Dim SerieInfo As CLS_SerieInfo
        Dim GrupoOperacion As CLS_OperacionInfo
        Dim Detalle As CLS_OperacionDetalleInfo
        Dim BookBAL As LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        Dim SucursalInfo As CLS_SurcursalInfo
        Dim SucursalDAO As CLS_SucursalDAO
        Dim Ciclo As Integer
        Dim SerieBAL As CLS_SerieBAL
        Dim OperacionBAL As CLS_OperacionBAL
        Dim Resultado As Integer
        Dim Serie As String
        Dim Borrar As New List(Of CLS_OperacionInfo)

        Try

            If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No ha seleccionado ninguna Pre-factura para Agrupar")
                Exit Try
            End If

            If Me.TempGridCheckMarksSelection.SelectedCount = 1 Then
                MessageBox.Show("Favor de seleccionar mas de una Pre-factura para Agrupar")
                Exit Try
            End If

            'Valida las series
            Serie = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")
            For Ciclo = 1 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                If Serie <> CType(Me.TempGridCheckMarksSelection.GetSelectedRow(Ciclo), DataRowView)("serie") Then
                    MessageBox.Show("No se permite agrupar Pre-Facturas con serie diferente")
                    Exit Try
                End If
            Next

            'Valida las referencias
            For Ciclo = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                NumControl = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(Ciclo), DataRowView)("Referencia").ToString
                If Mid(NumControl, 1, 5).ToUpper = "GRUPO" Then
                    MessageBox.Show("No se permite agrupar Pre-Facturas que ya esten agrupadas.")
                    Exit Try
                End If
            Next

            Me.XtraProgressControl1.Visible = True
            Me.XtraProgressControl1.BringToFront()
            Me.XtraProgressControl1.Reset()
            ' The bar's maximum is the number of ticked rows and it advances one step per deleted
            ' source, so it reaches the end only when every draft has been deleted.
            Me.XtraProgressControl1.MaxValue = Me.TempGridCheckMarksSelection.SelectedCount

            ' Lets the form paint the progress control before the synchronous loading loop starts.
            Application.DoEvents()

            GrupoOperacion = New CLS_OperacionInfo
            BookBAL = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            SucursalInfo = New CLS_SurcursalInfo
            SucursalDAO = New CLS_SucursalDAO With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
            ' The branch with key 1 is loaded once and assigned to the group; no source's Sucursal
            ' is carried over.
            SucursalInfo = SucursalDAO.GetSucursal(1)

            For Ciclo = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1

                NumFactura = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(Ciclo), DataRowView)("num_doc")
                Serie = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(Ciclo), DataRowView)("serie")

                OperationBAL = New CLS_OperacionBAL
                SerieBAL = New CLS_SerieBAL
                TipoComprobanteBAL = New CLS_TipoComprobanteBAL

                SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
                OperationInfo = OperationBAL.GetOperacion(SerieInfo, NumFactura)

                ' Header values come only from the first selected draft. Receptor, payment,
                ' currency, exchange rate, tax rates and UsoCFDI of the other drafts are ignored.
                If Ciclo = 0 Then
                    GrupoOperacion.FechaFactura = Now
                    GrupoOperacion.FormaPago = OperationInfo.FormaPago
                    GrupoOperacion.MetodoPago = OperationInfo.MetodoPago
                    GrupoOperacion.Moneda = OperationInfo.Moneda
                    GrupoOperacion.Paridad = OperationInfo.Paridad
                    GrupoOperacion.Receptor = OperationInfo.Receptor
                    GrupoOperacion.TasaIva = OperationInfo.TasaIva
                    GrupoOperacion.ISHPorciento = OperationInfo.ISHPorciento
                    GrupoOperacion.ExtraNumerico2 = OperationInfo.ExtraNumerico2

                    GrupoOperacion.Observaciones1 = ""
                    GrupoOperacion.Observaciones2 = ""
                    GrupoOperacion.Observaciones3 = ""
                    GrupoOperacion.Observaciones4 = ""
                    GrupoOperacion.Observaciones5 = ""
                    GrupoOperacion.Observaciones9 = ""
                    With Now
                        ' Builds the group identifier from the prefix "Grupo", the current year as
                        ' four digits, then month, day, hour, minute and second as two digits
                        ' each, and finally the series code. Its prefix is the same one the
                        ' Referencia checks compare against after upper-casing.
                        GrupoOperacion.NumeroOrden = String.Format("Grupo{0}{1}{2}{3}{4}{5}{6}", .Year.ToString("0000"), .Month.ToString("00"), .Day.ToString("00"), .Hour.ToString("00"), .Minute.ToString("00"), .Second.ToString("00"), SerieInfo.Serie)
                    End With
                    GrupoOperacion.Observaciones10 = ""
                    GrupoOperacion.NumeroControl = GrupoOperacion.NumeroOrden
                    GrupoOperacion.NumCtaPago = "NO IDENTIFICADO"

                    GrupoOperacion.Serie = SerieInfo
                    GrupoOperacion.BookId = SerieInfo.BookId
                    ' BookName is the header table name of the series' book, read through
                    ' CLS_Book.
                    GrupoOperacion.BookName = BookBAL.GetBook(SerieInfo.BookId).HeaderTableName
                    GrupoOperacion.Sucursal = SucursalInfo
                    GrupoOperacion.UsoCFDI = OperationInfo.UsoCFDI
                End If

                'Detalle--------------------------------------------------------------------------------------------------
                Detalle = New CLS_OperacionDetalleInfo
                ' Each source line is tagged with its origin before joining the group, since the
                ' group header only keeps sums. The description gets the source NumeroOrden in
                ' front, so "A123" and "Servicio" give "A123 - Servicio". The source's
                ' ExtraNumerico1, ISH amount and retained IVA move into the line's extra numeric
                ' fields.
                For Each Detalle In OperationInfo.Detalle
                    Detalle.Descripcion = String.Format("{0} - {1}", OperationInfo.NumeroOrden, Detalle.Descripcion)
                    Detalle.ExtraNumerico2 = OperationInfo.ExtraNumerico1
                    Detalle.ExtraNumerico3 = OperationInfo.ISHImporte
                    Detalle.ExtraNumerico4 = OperationInfo.IvaRetenido
                    Detalle.Observaciones8 = OperationInfo.NumeroOrden.Trim()
                    Detalle.Observaciones9 = OperationInfo.Observaciones9
                    ' Splits NumeroOrden into a letter prefix and a number: "A123" gives
                    ' ExtraNumerico10 "123" and Observaciones10 "A", while "123" keeps the whole
                    ' value and the source's Observaciones10. An empty NumeroOrden makes
                    ' Substring(0, 1) throw, which ends the grouping in the Catch before anything
                    ' is saved.
                    If IsNumeric(OperationInfo.NumeroOrden.Trim.Substring(0, 1)) Then
                        Detalle.ExtraNumerico10 = OperationInfo.NumeroOrden.Trim()
                        Detalle.Observaciones10 = OperationInfo.Observaciones10
                    Else
                        Detalle.ExtraNumerico10 = OperationInfo.NumeroOrden.Trim.Substring(1)
                        Detalle.Observaciones10 = OperationInfo.NumeroOrden.Trim.Substring(0, 1)
                    End If
                    GrupoOperacion.Detalle.Add(Detalle)
                Next

                ' Amounts accumulate over all sources; TotalImporte is derived from these sums
                ' once the loop ends.
                GrupoOperacion.ISHImporte += OperationInfo.ISHImporte
                GrupoOperacion.TotalIva += OperationInfo.TotalIva
                GrupoOperacion.ExtraNumerico1 += OperationInfo.ExtraNumerico1
                GrupoOperacion.ExtraNumerico3 += OperationInfo.ExtraNumerico3

                GrupoOperacion.Subtotal += OperationInfo.Subtotal


                Borrar.Add(OperationInfo)
            Next

            ' Example: sources with subtotals 100 and 200, IVA 16 and 32 and ISH 3 and 6 give 300
            ' + 48 + 9 = 357.
            GrupoOperacion.TotalImporte = GrupoOperacion.Subtotal + GrupoOperacion.TotalIva + GrupoOperacion.ISHImporte
            OperacionBAL = New CLS_OperacionBAL() With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
            SerieBAL = New CLS_SerieBAL
            SerieInfo = New CLS_SerieInfo
            ' Serie still holds the last row's value, which the series check above makes equal for
            ' all ticked rows.
            SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
            Resultado = OperacionBAL.Save(SerieInfo, GrupoOperacion)

            For Each Borrada As CLS_OperacionInfo In Borrar
                'Borra la prefactura
                OperationBAL.Delete(Borrada.BookId, Borrada.Id)
                ' Each source is deleted by its BookId and Id through the CLS_OperacionBAL left
                ' from the last loop pass; the bar steps after each one and DoEvents lets it
                ' repaint.
                Me.XtraProgressControl1.PerformStep()
                Application.DoEvents()
            Next

            ' ClearSelection runs only when the grid has rows; InitData then reloads so the new
            ' group shows and the deleted drafts disappear.
            If Me.GridView1.RowCount > 0 Then Me.TempGridCheckMarksSelection.ClearSelection()

            Call Me.InitData()

            Me.XtraProgressControl1.Visible = False
        Catch ex As Exception
            ' Hidden on failure as well, so the progress control does not stay over the grid after
            ' an error.
            Me.XtraProgressControl1.Visible = False
            MessageBox.Show(String.Format("Agrupar Factura: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the book editor for a single ticked pre-invoice, limited to that one document number.
    ''' A series whose voucher type is Nomina uses xFEC501011; any other uses xEBC110014. Ticking
    ''' several rows clears the selection and does nothing else, and a series with a BookId of zero
    ''' or less does nothing without a message.
    ''' </summary>
    Private Sub EdicionManual()
        Try
            If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Pre-Factura para Editar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf Me.TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Se ha seleccionado más de una Pre-Factura para editar,{0}Debe seleccionar únicamente una pre-factura a editar.{0}No se realizará ninguna acción.", vbNewLine), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.TempGridCheckMarksSelection.ClearSelection()
            ElseIf Me.TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim NumFactura As Integer = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                Dim Serie As String = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")

                Dim SerieBAL As New CLS_SerieBAL
                Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
                Dim OperationBAL As New CLS_OperacionBAL
                Dim OperationInfo As CLS_OperacionInfo = OperationBAL.GetOperacion(SerieInfo, NumFactura)

                If SerieInfo.BookId > 0 Then
                    ' The voucher type comes from the series' OperationType, so every document of
                    ' one series opens in the same editor.
                    Dim TipoComprobante As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(SerieInfo.OperationType)
                    If TipoComprobante.TipoOperacion = TipoOperacion.Nomina Then
                        With (New xFEC501011)
                            .BookId = SerieInfo.BookId
                            .OnlyOneDocument = True
                            .DocumentNumber = NumFactura
                            .ShowDialog()
                        End With
                        ' Both branches clear the tick marks and reload after the modal editor
                        ' closes, so changes made there show in the grid.
                        Me.TempGridCheckMarksSelection.ClearSelection()
                        Call Me.InitData()
                    Else
                        With New LORVAVEX.MINETRA.WinForms.eBook.xEBC110014
                            .BookId = SerieInfo.BookId
                            .DocumentNumber = NumFactura
                            .OnlyOneDocument = True
                            .ShowDialog()
                        End With
                        Me.TempGridCheckMarksSelection.ClearSelection()
                        Call Me.InitData()
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pre-invoice editor for exactly one ticked row, but only when the series has a
    ''' positive BookId and the operation was found; otherwise a message explains which condition
    ''' failed.
    ''' </summary>
    Private Sub EdicionPrefactura()
        Try
            If Me.TempGridCheckMarksSelection.SelectedCount > 0 Then
                If Me.TempGridCheckMarksSelection.SelectedCount > 1 Then
                    MessageBox.Show("Debe seleccionar solo una Pre-Factura para Editar.")
                Else

                    Dim NumFactura As Integer = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                    Dim Serie As String = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")
                    Dim SerieBAL As New CLS_SerieBAL
                    Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
                    Dim OperationBAL As New CLS_OperacionBAL
                    Dim OperationInfo As CLS_OperacionInfo = OperationBAL.GetOperacion(SerieInfo, NumFactura)

                    If SerieInfo.BookId > 0 And OperationInfo IsNot Nothing Then

                        ' Edicion has no declared type, so it is Object and the OperationInfo
                        ' assignment and ShowDialog below are bound at run time; either editor
                        ' form works as long as it exposes those members.
                        Dim Edicion
                        ' A configuration set to CFD version 3.2 selects xFEC500211; any other
                        ' version selects xFEC500211_33.
                        If Me.GeneralConfig.CFDVersion = eFacturasEntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v3_2 Then
                            Edicion = New xFEC500211
                        Else
                            Edicion = New xFEC500211_33
                        End If
                        Edicion.OperationInfo = OperationInfo
                        Edicion.ShowDialog()
                        Me.TempGridCheckMarksSelection.ClearSelection()
                        Call Me.InitData()
                    Else
                        MessageBox.Show("No existe Información de la Serie o de la Pre-Factura.")
                    End If
                End If
            Else
                MessageBox.Show("No a seleccionado ninguna Pre-Factura para Editar")
            End If
        Catch ex As Exception
            MessageBox.Show("bbtnEditar_ItemClick: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads FieldsOperation from the general configuration as entries separated by "|", each
    ''' written "expression&amp;alias". For every entry it appends "expression as alias" to Campos
    ''' and adds a grid column bound to and captioned with the alias. Example: "a&amp;X|b&amp;Y"
    ''' with Campos empty yields "a as X,b as Y" and columns X and Y. An empty setting adds nothing.
    ''' An entry without "&amp;" throws at Campo(1); the exception is swallowed, keeping only the
    ''' columns added before it.
    ''' </summary>
    Private Sub VerifyExtraColumnsOfOperation()
        Try
            Dim GeneralConfigBAL As CLS_GeneralConfigBAL = New CLS_GeneralConfigBAL()
            Dim GeneralConfig As eFacturasEntityObjects.Facturak.CLS_GeneralConfigInfo = GeneralConfigBAL.LoadGeneralConfiguracion()

            Me.FieldOperation = GeneralConfig.FieldsOperation
            If Me.FieldOperation = "" Then
                Exit Try
            End If

            Dim Campos() As String = Me.FieldOperation.Split("|")
            For i As Integer = 0 To Campos.Count - 1
                Dim Column As New DevExpress.XtraGrid.Columns.GridColumn
                Dim Campo() As String = Campos(i).Split("&")
                ' IIf puts a comma before each entry except the first, while Campos is still
                ' empty; Campos is only appended to here, never reset.
                Me.Campos &= String.Format("{0}{1} as {2}", IIf(Me.Campos = "", "", ","), Campo(0), Campo(1))

                Column.FieldName = Campo(1)
                Column.Caption = Campo(1)

                ' "{0:c2}" shows currency with two decimals in the current culture, for both the
                ' column summary and the cell values.
                Column.SummaryItem.DisplayFormat = "{0:c2}"

                Column.DisplayFormat.FormatString = "{0:c2}"
                Column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

                Me.GridView1.Columns.Add(Column)
            Next
        Catch ex As Exception
            'No se puede mostrar el mensaje por el proceso de consfate
        End Try
    End Sub

    ''' <summary>
    ''' Opens the related-documents dialog for one ticked pre-invoice, passing its series record and
    ''' num_doc. Documents whose voucher type is INGRESOS get a message instead of the dialog, and a
    ''' series with a BookId of zero or less does nothing.
    ''' </summary>
    Private Sub BarLargeButtonItem3_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItem3.ItemClick
        Try
            If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Pre-Factura para Relacionar Documentos.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf Me.TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Se ha seleccionado más de una Pre-Factura para Relacionar Documentos,{0}Debe seleccionar únicamente una pre-factura a relacionar.{0}No se realizará ninguna acción.", vbNewLine), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.TempGridCheckMarksSelection.ClearSelection()
            ElseIf Me.TempGridCheckMarksSelection.SelectedCount > 0 Then

                ' num_doc is read as Double here and passed on as OperationId, unlike the Integer
                ' used by the other handlers.
                Dim NumFactura As Double = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                Dim Serie As String = CType(Me.TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")
                Dim SerieBAL As New CLS_SerieBAL
                Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(Serie)
                Dim OperationBAL As New CLS_OperacionBAL
                Dim OperationInfo As CLS_OperacionInfo = OperationBAL.GetOperacion(SerieInfo, NumFactura)
                Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                Dim TipoComprobanteInfo As New CLS_TipoComprobanteInfo
                TipoComprobanteInfo = TipoComprobanteBAL.GetTipoComprobante(SerieInfo.OperationType)

                If TipoComprobanteInfo.TipoOperacion = TipoOperacion.INGRESOS Then
                    MessageBox.Show(String.Format("No tiene configurado el tipo de operación para este documento"), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Sub leaves from inside the Try, so the tick marks and grid stay as they
                    ' are.
                    Exit Sub
                End If

                If SerieInfo.BookId > 0 Then
                    With New xFEC590110
                        .SerieInfo = SerieInfo
                        .OperationId = NumFactura
                        .ShowDialog()
                    End With
                    Me.TempGridCheckMarksSelection.ClearSelection()
                    Call Me.InitData()
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Relacionar Documentos: {0}", ex.Message))
        End Try
    End Sub

    Private Sub bbtnCFD_ItemDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCFD.ItemDoubleClick

    End Sub
#End Region

End Class
