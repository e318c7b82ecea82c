' Adds two behaviours to the form: a toolbar button that opens an xFEC510010 form limited to the
' configured ticket series, and a routine that adds currency-formatted grid columns from a
' configured field list. That routine also builds the select-list text in Campos.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports DevExpress.XtraGrid.Columns
Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub BarLargeButtonItemPendientes_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarLargeButtonItemPendientes.ItemClick
        Dim Form = New xFEC510010
        ' With a parent, the form opens as a non-modal MDI child; without one, it opens as a modal
        ' dialog.
        If Not Me.Parent Is Nothing Then
            Form.MdiParent = Me.Parent.FindForm()
            Form.ViewSeries = String.Format("'{0}'", Me.HamptomOnQConfigInfo.SerieBoletos)
            Form.Show()
        Else
            Form.ViewSeries = String.Format("'{0}'", Me.HamptomOnQConfigInfo.SerieBoletos)
            Form.ShowDialog()
        End If
    End Sub
#Region " Inicializar "
#End Region
#Region " Funciones Generales "
    Private Sub VerifyExtraColumnsOfOperation()
        Try
            Dim oGeneralConfigBAL As New CLS_GeneralConfigBAL
            Dim oGeneralConfigInfo As CLS_GeneralConfigInfo = oGeneralConfigBAL.LoadGeneralConfiguracion()
            FieldOperation = oGeneralConfigInfo.FieldsOperation
            If FieldOperation = "" Then Exit Sub
            ' Entries are separated by "|" and each holds "expression&alias".
            Dim Fields As String() = FieldOperation.Split("|"c)
            For i As Integer = 0 To Fields.Count - 1
                Dim Column As New DevExpress.XtraGrid.Columns.GridColumn
                Dim FieldProperty As String() = Fields(i).Split("&"c)
                ' Entries are appended comma-separated to any existing Campos text, so "A&X|B&Y"
                ' adds "A as X,B as Y".
                Campos &= String.Format("{0}{1} as {2}", IIf(Campos = "", "", ","), FieldProperty(0), FieldProperty(1))
                ' The alias becomes both the column's bound field name and its caption.
                Column.FieldName = FieldProperty(1)
                Column.Caption = FieldProperty(1)
                Column.SummaryItem.DisplayFormat = "{0:c2}"
                Column.DisplayFormat.FormatString = "{0:c2}"
                Column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                Me.GridView1.Columns.Add(Column)
            Next
        Catch ex As Exception
            ' An entry without "&" throws on the index, so its column and the rest are skipped and
            ' only the message shows.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region
End Class
