' Lets the user act on sales orders checked in the VDGVDatos grid: merge several orders of one
' series into a new operation, open a CFDI, transfer or receivable-link dialog for a single order,
' and add configured numeric columns to the grid. Each order action checks how many rows are
' marked in checkMarksPedidos, reads the operation id and series from the checked DataRowView,
' resolves the series with CLS_SerieBAL and loads the operation with CLS_OperacionBAL. When an
' action completes, the selection is cleared and VDGVDatos_FocusedRowChanged is called so the form
' shows the new state.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Fields
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.GLOBAL.CONFIG
Imports CFDLib

Partial Public Class xFEC500210
    Inherits XtraForm

    ''' <summary>
    ''' Check-mark selection over the grid, shared by every action below; GetSelectedRow(i) returns
    ''' the i-th checked row, which is cast to DataRowView and indexed by CLS_OperacionFields column
    ''' names.
    ''' </summary>
    Private checkMarksPedidos As GridCheckMarksSelection

#Region " Funciones "

    ''' <summary>
    ''' Merges two or more selected sales orders of one series into one new operation. Each source
    ''' order is deleted only after the merged operation has been saved, which happens after the
    ''' loop.
    ''' </summary>
    Private Sub MultiplesCfdi(sender As Object, e As ItemClickEventArgs)
        Try
            ' Zero and one checked rows are rejected separately, so a merge always starts with at
            ' least two orders.
            If checkMarksPedidos.SelectedCount = 0 Then
                MessageBox.Show("Seleccione los registros que van agrupar.")
                Exit Sub
            End If
            If checkMarksPedidos.SelectedCount = 1 Then
                MessageBox.Show("Seleccione más de un registro para generar un CFDI de tipo Global.")
                Exit Sub
            End If
            ' The first row's series is the reference; any later row with a different series stops
            ' the merge before anything is loaded or written.
            Dim vSerieTemp As String = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.Serie)
            For i As Integer = 1 To checkMarksPedidos.SelectedCount - 1
                If vSerieTemp <> TryCast(checkMarksPedidos.GetSelectedRow(i), DataRowView)(CLS_OperacionFields.Serie) Then
                    MessageBox.Show("Todos los registros deben de ser de la misma serie.")
                    Exit Sub
                End If
            Next
            For i As Integer = 0 To checkMarksPedidos.SelectedCount - 1
                ' Rows whose order number starts with FACTU in any letter case are rejected, so
                ' for example "factu0012" and "FACTU0012" both stop the merge.
                Select Case Mid(TryCast(checkMarksPedidos.GetSelectedRow(i), DataRowView)(CLS_OperacionFields.NumeroOrden).ToString(), 1, 5).ToUpper
                    Case "FACTU"
                        MessageBox.Show("Los registros deben de ser órdenes de venta.")
                        Exit Sub
                End Select
            Next
            ' The bar's maximum equals the checked count and PerformStep runs once per loaded
            ' order; DoEvents lets the bar repaint during the loop.
            pbProgreso.Visible = True
            pbProgreso.BringToFront()
            pbProgreso.Reset()
            pbProgreso.MaxValue = checkMarksPedidos.SelectedCount
            Application.DoEvents()

            Dim vOperacionFinal As New CLS_OperacionInfo
            Dim vOperacionesOrigen As New System.Collections.Generic.List(Of CLS_OperacionInfo)
            Dim vBook As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            Dim vSurcursalInfo As New CLS_SurcursalInfo
            ' The branch is fetched once before the loop and shared by the merged operation.
            vSurcursalInfo = New CLS_SucursalDAO With {.ConnectionString = SystemConnectionString}.GetSucursal(1)
            For iCount As Integer = 0 To checkMarksPedidos.SelectedCount - 1
                Dim vOperationId As Integer = TryCast(checkMarksPedidos.GetSelectedRow(iCount), DataRowView)(CLS_OperacionFields.OperacionId)
                vSerieTemp = TryCast(checkMarksPedidos.GetSelectedRow(iCount), DataRowView)(CLS_OperacionFields.Serie)
                Dim vOperacionBAL As New BusinessLayer.CLS_OperacionBAL
                Dim vOperacionInfo As CLS_OperacionInfo
                Dim vSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(vSerieTemp)
                Dim vTipoComprobanteBAL As New CLS_TipoComprobanteBAL
                vOperacionInfo = vOperacionBAL.GetOperacion(vSerieInfo, vOperationId)
                ' Header fields are copied only from the first order; later orders contribute only
                ' detail lines and the running totals below.
                If iCount = 0 Then
                    With vOperacionFinal
                        .FechaFactura = Now
                        .FormaPago = vOperacionInfo.FormaPago
                        .MetodoPago = vOperacionInfo.MetodoPago
                        .Moneda = vOperacionInfo.Moneda
                        ' The exchange rate is taken from the first order, matching its currency.
                        .Paridad = vOperacionInfo.Paridad
                        .Receptor = vOperacionInfo.Receptor
                        .TasaIva = vOperacionInfo.TasaIva
                        .ISHPorciento = vOperacionInfo.ISHPorciento
                        .ExtraNumerico2 = vOperacionInfo.ExtraNumerico2
                        .Observaciones1 = String.Empty
                        .Observaciones2 = String.Empty
                        .Observaciones3 = String.Empty
                        .Observaciones4 = String.Empty
                        .Observaciones5 = String.Empty
                        .Observaciones9 = String.Empty
                        Dim vNow As DateTime = Now
                        ' Builds "SU", then 14 digits of year, month, day, hour, minute and
                        ' second, then the series code, so series "A" gives a 17-character number
                        ' that is also used as NumeroControl.
                        .NumeroOrden = String.Format("SU{0}{1}{2}{3}{4}{5}{6}", vNow.Year.ToString("0000"),
                                                     vNow.Month.ToString("00"), vNow.Day.ToString("00"),
                                                     vNow.Hour.ToString("00"), vNow.Minute.ToString("00"),
                                                     vNow.Second.ToString("00"), vSerieInfo.Serie)
                        .Observaciones10 = String.Empty
                        .NumeroControl = .NumeroOrden
                        .NumCtaPago = "400"
                        .Serie = vSerieInfo
                        .BookId = vSerieInfo.BookId
                        .BookName = vBook.GetBook(vSerieInfo.BookId).HeaderTableName
                        .Sucursal = vSurcursalInfo
                        .UsoCFDI = vOperacionInfo.UsoCFDI
                    End With
                End If
                Dim vOperacionDetalleInfo As New CLS_OperacionDetalleInfo
                For Each vOperacionDetalleInfo In vOperacionInfo.Detalle
                    ' Each detail line is prefixed with its source order number, so the merged
                    ' document still shows which order each line came from.
                    vOperacionDetalleInfo.Descripcion = String.Format("{0} {1}", vOperacionInfo.NumeroOrden, vOperacionDetalleInfo.Descripcion)
                    vOperacionDetalleInfo.ExtraNumerico2 = vOperacionInfo.ExtraNumerico1
                    vOperacionDetalleInfo.ExtraNumerico3 = vOperacionInfo.ISHImporte
                    vOperacionDetalleInfo.ExtraNumerico4 = vOperacionInfo.IvaRetenido
                    vOperacionDetalleInfo.Observaciones8 = vOperacionInfo.NumeroOrden.Trim
                    vOperacionDetalleInfo.Observaciones9 = vOperacionInfo.Observaciones9
                    ' An order number starting with a digit is stored whole with that order's
                    ' Observaciones10; otherwise the first character is split off, so "P1234"
                    ' gives ExtraNumerico10 "1234" and Observaciones10 "P". An empty trimmed
                    ' number makes Substring throw, the catch shows the message, and nothing has
                    ' been saved yet.
                    If IsNumeric(vOperacionInfo.NumeroOrden.Trim.Substring(0, 1)) Then
                        vOperacionDetalleInfo.ExtraNumerico10 = vOperacionInfo.NumeroOrden.Trim
                        vOperacionDetalleInfo.Observaciones10 = vOperacionInfo.Observaciones10
                    Else
                        vOperacionDetalleInfo.ExtraNumerico10 = vOperacionInfo.NumeroOrden.Trim.Substring(1)
                        vOperacionDetalleInfo.Observaciones10 = vOperacionInfo.NumeroOrden.Trim.Substring(0, 1)
                    End If
                    vOperacionFinal.Detalle.Add(vOperacionDetalleInfo)
                Next
                ' Totals accumulate over all orders; ExtraNumerico1 and ExtraNumerico3 are summed
                ' but are not part of TotalImporte.
                vOperacionFinal.ISHImporte += vOperacionInfo.ISHImporte
                vOperacionFinal.TotalIva += vOperacionInfo.TotalIva
                vOperacionFinal.ExtraNumerico1 += vOperacionInfo.ExtraNumerico1
                vOperacionFinal.ExtraNumerico3 += vOperacionInfo.ExtraNumerico3
                vOperacionFinal.Subtotal += vOperacionInfo.Subtotal
                vOperacionesOrigen.Add(vOperacionInfo)
                pbProgreso.PerformStep()
                Application.DoEvents()
            Next
            ' For example, subtotals 100 and 200, IVA 16 and 32 and no ISH give 300 + 48 + 0 =
            ' 348.
            vOperacionFinal.TotalImporte = vOperacionFinal.Subtotal + vOperacionFinal.TotalIva + vOperacionFinal.ISHImporte
            Dim vOperacionBAL2 As New BusinessLayer.CLS_OperacionBAL With {.ConnectionString = SystemConnectionString}
            Dim vSerieBAL As New BusinessLayer.CLS_SerieBAL
            Dim vSerieInfo2 As New CLS_SerieInfo
            ' vSerieTemp now holds the last row's series, which equals the first row's because of
            ' the check above.
            vSerieInfo2 = vSerieBAL.GetSeriesBySerie(vSerieTemp)
            vOperacionBAL2.Save(vSerieInfo2, vOperacionFinal)
            ' If one Delete throws, the deletes before it have already run, later ones are
            ' skipped, and the merged operation stays saved; the catch reports the error.
            For Each vOrigen As CLS_OperacionInfo In vOperacionesOrigen
                Dim vOperacionBALDel As New BusinessLayer.CLS_OperacionBAL
                vOperacionBALDel.Delete(vOrigen.BookId, vOrigen.Id)
            Next
            ' The selection is cleared only when the grid still has rows;
            ' VDGVDatos_FocusedRowChanged runs in either case.
            If VDGVDatos.RowCount > 0 Then
                checkMarksPedidos.ClearSelection()
            End If
            Call VDGVDatos_FocusedRowChanged()
            pbProgreso.Visible = False
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al agrupar los documentos: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Opens the CFDI dialog for exactly one checked order, choosing the form by the configured CFD
    ''' version.
    ''' </summary>
    Private Sub CustomerPayment()
        Try
            If checkMarksPedidos.SelectedCount > 0 Then
                If checkMarksPedidos.SelectedCount > 1 Then
                    MessageBox.Show("La selección de registros no es valida para esta operación. Solo debe de seleccionar un pedido para facturar a la vez.")
                    Exit Sub
                End If
                Dim vOperationId As Integer = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.OperacionId)
                Dim vSerie As String = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.Serie)
                Dim vSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(vSerie)
                Dim vOperacionBAL As New CLS_OperacionBAL
                Dim vOperacionInfo As CLS_OperacionInfo = vOperacionBAL.GetOperacion(vSerieInfo, vOperationId)
                ' Both a series with a positive BookId and a loaded operation are required;
                ' otherwise only a message is shown.
                If vSerieInfo.BookId > 0 And vOperacionInfo IsNot Nothing Then
                    Dim vFEC As Object
                    ' Version v33 opens xFEC500211_33 and any other version opens xFEC500211; vFEC
                    ' is typed Object, so OperacionInfo and ShowDialog are resolved at run time on
                    ' whichever form was created.
                    If GeneralConfig.CFDVersion <> CLS_GeneralConfigInfo.eCFDVersion.v33 Then
                        vFEC = New xFEC500211
                    Else
                        vFEC = New xFEC500211_33
                    End If
                    vFEC.OperacionInfo = vOperacionInfo
                    ' ShowDialog is modal, so the selection is cleared and the grid refreshed only
                    ' after the dialog closes.
                    vFEC.ShowDialog()
                    checkMarksPedidos.ClearSelection()
                    Call VDGVDatos_FocusedRowChanged()
                Else
                    MessageBox.Show("No se detecto ninguna serie y/o talonario para el comprobante seleccionado.")
                End If
            Else
                MessageBox.Show("Seleccione el registro que desea facturar.")
            End If

        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al generar el CFD:" & ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Pipe-joined list of the first part of each configured field entry, built up by
    ''' LoadFieldOperation.
    ''' </summary>
    Private CamposOperacion As String
    ''' <summary>
    ''' Reads the configured field list, entries separated by "|" and parts by "&amp;", and adds one
    ''' grid column per entry, named and captioned by the entry's second part. An empty setting adds
    ''' no columns.
    ''' </summary>
    Private Sub LoadFieldOperation()
        Try
            Dim vGeneralConfig As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion
            FieldOperation = vGeneralConfig.FieldsOperation
            If FieldOperation = String.Empty Then Exit Sub
            Dim vArrayFields As String() = FieldOperation.Split(CChar("|"))
            For vCount As Integer = 0 To vArrayFields.Count - 1
                Dim vColumn As New GridColumn
                ' An entry without "&" makes vDetailField(1) throw; the empty catch then ends the
                ' loop, keeping the columns already added and skipping the rest.
                Dim vDetailField As String() = vArrayFields(vCount).Split(CChar("&"))
                ' Only part 0 of each entry is appended, because the format has no {1}. For
                ' example, "X&Importe|Y&Costo" builds CamposOperacion = "X|Y". CamposOperacion is never reset, so calling
                ' this again appends the same entries a second time.
                CamposOperacion &= String.Format("{0}{1}", IIf(CamposOperacion = String.Empty, String.Empty, "|"), vDetailField(0), vDetailField(1))
                vColumn.FieldName = vDetailField(1)
                vColumn.Caption = vDetailField(1)
                ' Chr(Asc("{")) is just "{", so both formats are "{0:n2}": two decimals with group
                ' separators, for example 1234.5 shown as 1,234.50 under an invariant-style
                ' culture.
                vColumn.SummaryItem.DisplayFormat = Chr(Asc("{")) & "0:n2" & Chr(Asc("}"))
                vColumn.DisplayFormat.FormatString = Chr(Asc("{")) & "0:n2" & Chr(Asc("}"))
                vColumn.DisplayFormat.FormatType = FormatType.Custom
                VDGVDatos.Columns.Add(vColumn)
            Next
        Catch
        End Try
    End Sub

#Region " EbookSat "
    ''' <summary>
    ''' Opens the document generation dialog for one checked order, picking the form by the series'
    ''' comprobante type.
    ''' </summary>
    Private Sub GeneracionComprobanteTraslado()
        Try
            If checkMarksPedidos.SelectedCount = 0 Then
                MessageBox.Show("Seleccione el registro que desea facturar.", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If checkMarksPedidos.SelectedCount > 1 Then
                ' More than one checked row also clears the selection, so the user must check a
                ' single row again.
                MessageBox.Show(String.Format("La selección de registros no es valida para esta operación.{0}Solo debe de seleccionar un pedido para facturar a la vez.", ControlChars.NewLine), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksPedidos.ClearSelection()
                Exit Sub
            End If
            If checkMarksPedidos.SelectedCount > 0 Then
                Dim vOperationId As Integer = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.OperacionId)
                Dim vSerie As String = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.Serie)
                Dim vSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(vSerie)
                Dim vOperacionBAL As New CLS_OperacionBAL
                Dim vOperacionInfo As CLS_OperacionInfo
                vOperacionInfo = vOperacionBAL.GetOperacion(vSerieInfo, vOperationId)
                ' A series without a positive BookId ends the method with no message and leaves
                ' the selection as it is.
                If vSerieInfo.BookId > 0 Then
                    Dim vTipoComprobanteBAL As New CLS_TipoComprobanteBAL
                    Dim vTipoComprobanteInfo As CLS_TipoComprobanteInfo
                    vTipoComprobanteInfo = vTipoComprobanteBAL.GetTipoComprobante(CInt(vSerieInfo.OperationType))
                    ' CartaPorte types open xFEC501011 and all other types open xEBC110014; both
                    ' receive the series' book, the operation id as DocumentNumber, and
                    ' OnlyOneDocument = True.
                    If vTipoComprobanteInfo.TipoOperacion = TipoOperacion.CartaPorte Then
                        Dim vGeneracionCP301 As New xFEC501011
                        vGeneracionCP301.BookId = vSerieInfo.BookId
                        vGeneracionCP301.OnlyOneDocument = True
                        vGeneracionCP301.DocumentNumber = vOperationId
                        vGeneracionCP301.ShowDialog()
                    Else
                        Dim vEBOOK As New xEBC110014
                        vEBOOK.BookId = vSerieInfo.BookId
                        vEBOOK.DocumentNumber = vOperationId
                        vEBOOK.OnlyOneDocument = True
                        vEBOOK.ShowDialog()
                    End If
                    checkMarksPedidos.ClearSelection()
                    Call VDGVDatos_FocusedRowChanged()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        End Try
    End Sub

    ''' <summary>
    ''' Configuration read by CustomerPayment to choose between the two CFDI dialog forms.
    ''' </summary>
    Private GeneralConfig As CLS_GeneralConfigInfo

    ''' <summary>
    ''' Opens the link dialog xFEC590110 for one checked order whose comprobante type is not
    ''' Percepciones. Any exception is swallowed by the empty catch with no message.
    ''' </summary>
    Private Sub EventoMenuCxC(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            If checkMarksPedidos.SelectedCount = 0 Then
                MessageBox.Show("Necesita seleccionar el comprobante a vincular", "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If checkMarksPedidos.SelectedCount > 1 Then
                MessageBox.Show(String.Format("La selección de registros no es válida para esta operación.{0}Solo debe de seleccionar un pedido para realizar la vinculación.", ControlChars.NewLine), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksPedidos.ClearSelection()
                Exit Sub
            End If
            If checkMarksPedidos.SelectedCount > 0 Then
                ' The id is read as Double because xFEC590110.OperationId receives it directly;
                ' GetOperacion gets it through CInt.
                Dim vOperationId As Double = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.OperacionId)
                Dim vSerie As String = TryCast(checkMarksPedidos.GetSelectedRow(0), DataRowView)(CLS_OperacionFields.Serie)
                Dim vSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(vSerie)
                Dim vOperacionBAL As New CLS_OperacionBAL
                Dim vOperacionInfo As CLS_OperacionInfo = vOperacionBAL.GetOperacion(vSerieInfo, CInt(vOperationId))
                Dim vTipoComprobanteBAL As New CLS_TipoComprobanteBAL
                Dim vTipoComprobanteInfo As New CLS_TipoComprobanteInfo
                vTipoComprobanteInfo = vTipoComprobanteBAL.GetTipoComprobante(CInt(vSerieInfo.OperationType))
                ' Only Percepciones is rejected; every other operation type goes on to the BookId
                ' check.
                Select Case vTipoComprobanteInfo.TipoOperacion
                    Case TipoOperacion.Percepciones
                        MessageBox.Show(String.Format("El tipo de comprobante Seleccionado no es valido para esta operación. {0} Solo debe de seleccionar el comprobante de una venta para realizar la vinculación.", ControlChars.NewLine), "Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                End Select
                If vSerieInfo.BookId > 0 Then
                    Dim vGestinOperacion As New xFEC590110
                    vGestinOperacion.SerieInfo = vSerieInfo
                    vGestinOperacion.OperationId = vOperationId
                    vGestinOperacion.ShowDialog()
                    checkMarksPedidos.ClearSelection()
                    Call VDGVDatos_FocusedRowChanged()
                End If
            End If
        Catch
        End Try
    End Sub

#End Region


End Class
