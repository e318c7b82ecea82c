Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Received invoices (ValidaNET "Facturas Recibidas [CEA]"): the CFDIs of the received-invoices book
''' (eFact_ReceivedCFD), newest first; the XML of the focused one opens in the CFDI viewer (xFEC750010).
''' </summary>
Public Class xFEC630014

    Protected Const BookName As String = "eFact_ReceivedCFD"

    Private BookId As Integer

    Private Sub xFEC630014_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadReceived()
    End Sub

    Private Sub LoadReceived()
        Try
            Dim Book = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook(BookName)
            If Book Is Nothing Then Return
            BookId = Book.Id
            RecibidasGridControl.DataSource = New CLS_MAESTRA().ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 ORDER BY NUM_DOC DESC", Book.HeaderTableName))
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudieron leer las facturas recibidas: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub VerXmlSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VerXmlSimpleButton.Click
        Dim Row As DataRowView = TryCast(RecibidasGridView.GetFocusedRow(), DataRowView)
        If Row Is Nothing Then
            MessageBox.Show("Seleccione una factura.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobanteByBookIdNum_Doc(CInt(Row("NUM_DOC")), BookId)
            If Comprobante IsNot Nothing AndAlso Not String.IsNullOrEmpty(Comprobante.CFDXML) Then
                Using Viewer As New xFEC750010(Comprobante)
                    Viewer.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ActualizarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActualizarSimpleButton.Click
        LoadReceived()
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

End Class
