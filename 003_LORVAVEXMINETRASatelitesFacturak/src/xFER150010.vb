''' <summary>
''' Review of a UUID (issued invoices, "Ver complementos de pago"): the payment complements whose documents carry the
''' CFDI UUID (shown with its receiver's RFC), as the payments book stores them (RecepcionPagosDoctoRelacionado, each document's
''' OperacionId the payment in RecepcionPagosPago): the series and folio of the payment's comprobante, its date, the
''' amount paid of that document and its part number.
''' </summary>
Public Class xFER150010

    Public Property UUID As String
    Public Property RFC As String

    Private Sub xFER150010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            UUIDLabelControl.Text = String.Format("UUID: {0}    RFC: {1}", UUID, RFC)
            Dim Payments As New Complementos.CLS_RecepcionPagosBAL
            Dim Table As New DataTable("Pagos")
            For Each Column As String In {"Serie", "Folio", "FechaPago", "ImpPagado", "NumParcialidad"}
                Table.Columns.Add(Column)
            Next
            For Each Documento In Payments.GetDocumentsByUUID(UUID)
                Dim Pago = Payments.GetComplementoByNumDoc(Documento.OperacionId)
                If Pago.Id <= 0 Then Continue For
                Dim Comprobante = If(Pago.ComprobanteId > 0, New CLS_ComprobanteBAL().GetComprobanteByBookIdNum_Doc(Pago.ComprobanteId, Pago.ComprobanteBookId), Nothing)
                Table.Rows.Add(Comprobante?.FolioSeries, Comprobante?.FolioNumber, Pago.FechaPago, Documento.ImpPagado, Documento.NumParcialidad)
            Next
            RelacionGridControl.DataSource = Table
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
