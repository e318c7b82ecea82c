Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects

''' <summary>
''' Splits a pre-invoice (xFEC500210 "Dividir"): the selected lines of OperationInfo go to a new pre-invoice of the
''' same series with the same header and reference (NoControl); the rest stay in the original. Both are saved in
''' place of the original, with their totals recomputed over their own lines.
''' </summary>
Public Class xFEC500215

    Public Property OperationInfo As CLS_OperacionInfo

    Private Sub xFEC500215_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If OperationInfo IsNot Nothing Then
            Text = String.Format("Dividir Pre-factura {0}", OperationInfo.NumeroOrden)
            DetalleGridControl.DataSource = OperationInfo.Detalle
        End If
    End Sub

    ''' <summary>
    ''' Rejects a split that would leave either pre-invoice empty: with 3 lines, 1 or 2 may be
    ''' selected, but 0 or 3 shows the notice.
    ''' </summary>
    Private Sub DividirSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DividirSimpleButton.Click
        Dim Rows As Integer() = DetalleGridView.GetSelectedRows()
        If OperationInfo Is Nothing OrElse Rows.Length = 0 OrElse Rows.Length >= OperationInfo.Detalle.Count Then
            MessageBox.Show("Seleccione los conceptos de la nueva Pre-factura; al menos uno debe quedar en la original.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            Cursor = Cursors.WaitCursor
            ' Every chosen line is read through the grid before any is removed from Detalle, which
            ' is the grid's data source.
            Dim Moved As New List(Of CLS_OperacionDetalleInfo)
            For Each Row As Integer In Rows
                Moved.Add(CType(DetalleGridView.GetRow(Row), CLS_OperacionDetalleInfo))
            Next
            Dim Nueva As New CLS_OperacionInfo With {
                .FechaFactura = Now, .FormaPago = OperationInfo.FormaPago, .MetodoPago = OperationInfo.MetodoPago,
                .Moneda = OperationInfo.Moneda, .Paridad = OperationInfo.Paridad, .Receptor = OperationInfo.Receptor,
                .TasaIva = OperationInfo.TasaIva, .ISHPorciento = OperationInfo.ISHPorciento, .UsoCFDI = OperationInfo.UsoCFDI,
                .NumeroOrden = OperationInfo.NumeroOrden, .NumeroControl = OperationInfo.NumeroControl,
                .NumCtaPago = OperationInfo.NumCtaPago, .Serie = OperationInfo.Serie, .BookId = OperationInfo.BookId,
                .BookName = OperationInfo.BookName, .Sucursal = OperationInfo.Sucursal}
            ' The original subtotal and lodging tax are read before SetTotales overwrites them on
            ' OperationInfo, so both halves share the same base.
            Dim SubtotalOriginal As Decimal = OperationInfo.Subtotal
            For Each Detalle As CLS_OperacionDetalleInfo In Moved
                OperationInfo.Detalle.Remove(Detalle)
                Nueva.Detalle.Add(Detalle)
            Next
            Dim ISHOriginal As Decimal = OperationInfo.ISHImporte
            ' Both calls take the same captured values, so their order does not matter.
            SetTotales(Nueva, ISHOriginal, SubtotalOriginal)
            SetTotales(OperationInfo, ISHOriginal, SubtotalOriginal)

            Dim OperacionBAL As New CLS_OperacionBAL() With {.ConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
            ' The original is deleted, then saved again with Id 0 next to the new one; an
            ' exception after the delete is only shown to the user.
            OperacionBAL.Delete(OperationInfo.BookId, OperationInfo.Id)
            OperationInfo.Id = 0
            OperacionBAL.Save(OperationInfo.Serie, OperationInfo)
            OperacionBAL.Save(Nueva.Serie, Nueva)
            ' OK tells the caller that both pre-invoices were saved.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(String.Format("Dividir Pre-factura: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>Totals over the operation's own lines; the lodging tax is shared in proportion to the subtotal.</summary>
    Private Shared Sub SetTotales(ByVal Operacion As CLS_OperacionInfo, ByVal ISHOriginal As Decimal, ByVal SubtotalOriginal As Decimal)
        ' The subtotal is rebuilt from zero over the lines the operation now holds.
        Operacion.Subtotal = 0
        For Each Detalle As CLS_OperacionDetalleInfo In Operacion.Detalle
            Operacion.Subtotal += Detalle.Importe
        Next
        ' With a subtotal of 400 and TasaIva 16, TotalIva is 64.00.
        Operacion.TotalIva = Math.Round(Operacion.Subtotal * Operacion.TasaIva / 100D, 2)
        ' With a lodging tax of 30 over an original subtotal of 1000, a 400 share gets 12.00 and
        ' the remaining 600 gets 18.00. Each share is rounded on its own, so the two can differ
        ' from the original by a cent. A zero original subtotal gives 0 and avoids dividing by
        ' zero.
        Operacion.ISHImporte = If(SubtotalOriginal = 0, 0D, Math.Round(ISHOriginal * Operacion.Subtotal / SubtotalOriginal, 2))
        ' The total has no other parts: 400 + 64 + 12 gives 476.
        Operacion.TotalImporte = Operacion.Subtotal + Operacion.TotalIva + Operacion.ISHImporte
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
