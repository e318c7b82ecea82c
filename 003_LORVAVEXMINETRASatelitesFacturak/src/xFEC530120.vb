''' <summary>
''' New print format (print formats xFEC530011 "Nuevo"): the layout file chosen becomes the format of the document
''' type chosen.
''' </summary>
Public Class xFEC530120

    ''' <summary>
    ''' Binding Id as the value member makes EditValue the chosen type's Id, which the save reads;
    ''' if loading fails, the error is shown and the list stays empty.
    ''' </summary>
    Private Sub xFEC530120_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            TipoLookUpEdit.Properties.DataSource = New CLS_TipoComprobanteBAL().GetTiposComprobanteTable()
            TipoLookUpEdit.Properties.ValueMember = "Id"
            TipoLookUpEdit.Properties.DisplayMember = "Descripcion"
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ArchivoButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ArchivoButtonEdit.ButtonClick
        Using Dialog As New OpenFileDialog With {.Filter = "Formatos (*.repx;*.xml)|*.repx;*.xml|Todos (*.*)|*.*"}
            If Dialog.ShowDialog(Me) = DialogResult.OK Then ArchivoButtonEdit.Text = Dialog.FileName
        End Using
    End Sub

    Private Sub GuardarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarSimpleButton.Click
        ' Both a chosen type and an existing file are required; otherwise the form stays open for
        ' the user to complete them.
        If TipoLookUpEdit.EditValue Is Nothing OrElse Not IO.File.Exists(ArchivoButtonEdit.Text) Then
            MessageBox.Show("Seleccione el tipo de comprobante y el archivo del formato.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            ' The format is named after the file without its extension, e.g. "C:\F\Factura.repx"
            ' gives "Factura", and is stored as "Por Omisión" rather than the designer's
            ' "Personalizado".
            Dim Info As New CLS_TipoComprobanteInfo With {.Id = CInt(TipoLookUpEdit.EditValue), .ReportName = IO.Path.GetFileNameWithoutExtension(ArchivoButtonEdit.Text), .ReportType = "Por Omisión"}
            Call New CLS_TipoComprobanteBAL().SaveReportLayout(Info, IO.File.ReadAllText(ArchivoButtonEdit.Text))
            ' OK is set only after the layout is saved, so a failed save leaves the dialog open
            ' with its inputs.
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
