Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

''' <summary>
''' Review of a UUID (issued invoices, related documents): the documents that relate the CFDI UUID of receiver RFC,
''' as the related-documents book (eFact_DocumentoRelacion) holds them: the operation that relates it, the kind of
''' relation and the amount.
''' </summary>
Public Class xFER150010

    Public Property UUID As String
    Public Property RFC As String

    Private Sub xFER150010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            UUIDLabelControl.Text = String.Format("UUID: {0}    RFC: {1}", UUID, RFC)
            Dim Data As New CLS_MAESTRA
            Dim HeaderTable As String = Data.GetHeaderTableName("eFact_DocumentoRelacion")
            If String.IsNullOrEmpty(HeaderTable) Then Return
            Dim Parameters As New Hashtable From {{"@UUID", UUID}, {"@RFC", If(RFC, String.Empty)}}
            RelacionGridControl.DataSource = Data.ExecuteDatatable(
                "SELECT FolioSeries, FolioNumber, InvoiceDate, ReceptorRFC, ReceptorName, Total, Moneda, TipoRelacion, Monto, OperationBookId, OperationId FROM " &
                HeaderTable & " WHERE UUID = @UUID AND (@RFC = '' OR ReceptorRFC = @RFC) ORDER BY InvoiceDate", Parameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
