Partial Public Class xFEC540011

    ''' <summary>The comprobante of the list's focused row: the current record that the sending to Guardata requires.</summary>
    Private Sub KeepCurrentPrimaryKey(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim Row As DataRow = GridView1.GetDataRow(e.FocusedRowHandle)
        mCurrentPrimaryKeyValue = If(Row Is Nothing OrElse IsDBNull(Row("ComprobanteId")), 0, CInt(Row("ComprobanteId")))
    End Sub

End Class
