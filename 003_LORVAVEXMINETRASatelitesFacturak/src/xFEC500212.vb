''' <summary>
''' Cash advance (avance sobre caja) on a hotel pre-invoice: adds one line with the amount given to the detail table
''' of xFEC500211, which recalculates its totals after. The line is not part of the lodging tax (ISH) base.
''' </summary>
Public Class xFEC500212

    ''' <summary>The detail rows of the pre-invoice being edited.</summary>
    Public Property datatable As DataTable

    Private Sub xFEC500212_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DescripcionTextEdit.Text = Text
    End Sub

    Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
        Dim Importe As Decimal = ImporteSpinEdit.Value
        If Importe <= 0 Then
            MessageBox.Show("Indique el importe del avance.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If datatable IsNot Nothing Then
            Dim Renglon As DataRow = datatable.NewRow
            Renglon("Cantidad") = 1
            Renglon("ValorUnitario") = Importe
            Renglon("Descripcion") = DescripcionTextEdit.Text
            Renglon("ExtraNumericoDET1") = 0
            Renglon("ObservacionesDET") = String.Empty
            Renglon("Importe") = Importe
            datatable.Rows.Add(Renglon)
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
