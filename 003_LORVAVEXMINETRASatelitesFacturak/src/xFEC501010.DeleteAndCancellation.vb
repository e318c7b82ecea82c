' Handles ribbon actions on the checked rows of the invoice grid. Each handler reads the operation
' id from column 0 and the series name from column 1 of the checked DataRowView. Bulk deletion
' resolves each series to its book id, deletes through CLS_OperacionBAL, and advances a progress
' control. It then clears the checks and reloads through cargarSeries. The cancellation and
' substitution handlers need exactly one checked row and pass its two values to a modal
' xFED100010.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Procnasa
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors

Partial Public Class xFEC501010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private gridSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Deletes every ticked invoice after confirmation. An exception stops the remaining
    ''' deletions and is shown to the user, and rows deleted before it stay deleted.
    ''' </summary>
    Private Sub bbiDeleteOperationn_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Try
            If checkMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("Deseas borrar el comprobante(s) seleccionado(s)?", MINETRA_APPLICATION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Me.XtraProgressControl.Visible = True
                    Me.XtraProgressControl.BringToFront()
                    Me.XtraProgressControl.Reset()
                    ' MaxValue matches the checked count, so each PerformStep advances by one row.
                    ' For example, three checked rows take three steps to fill the bar.
                    Me.XtraProgressControl.MaxValue = checkMarksSelection.SelectedCount
                    ' Lets the progress control paint before the deletion loop starts.
                    Application.DoEvents()
                    For Row As Integer = 0 To checkMarksSelection.SelectedCount - 1
                        ' The id is read as Double and later narrowed with CInt, which rounds to
                        ' the nearest integer, before it is passed to Delete.
                        Dim operationID As Double = CDbl((TryCast(checkMarksSelection.GetSelectedRow(Row), DataRowView))(0))
                        Dim serieName As String = CStr((TryCast(checkMarksSelection.GetSelectedRow(Row), DataRowView))(1))
                        ' Delete needs the book id, which comes only from the series record looked
                        ' up by name, with a fresh BAL instance for each row.
                        Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(serieName)
                        Call New CLS_OperacionBAL().Delete(serieInfo.BookId, CInt(operationID))
                        Me.XtraProgressControl.PerformStep()
                        Application.DoEvents()
                    Next
                    Me.XtraProgressControl.Visible = False
                    ' Clearing the checks before reloading keeps stale ticks off the rebuilt grid.
                    Me.checkMarksSelection.ClearSelection()
                    Me.cargarSeries()
                End If
            End If
        Catch ex As Exception
            ' Runs the same cleanup as the success path, so the reload shows whatever deletions
            ' finished before the failure.
            Me.XtraProgressControl.Visible = False
            Me.checkMarksSelection.ClearSelection()
            Me.cargarSeries()
            MessageBox.Show(ex.Message, MINETRA_APPLICATION, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub bbiCancelacion_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(LOCAL_XML_SELECT_DOCUMENT, MINETRA_APPLICATION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Rejecting several rows also clears every check, so the user must tick one row again.
            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format(LOCAL_XML_SELECT_UNIQUE_DOCUMENT, PDF), LOCAL_CFD_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksSelection.ClearSelection()
                Return
            End If

            ' Column 0 is converted straight to Integer here, unlike the Double step used in
            ' deletion.
            Dim operationId As Integer = CInt((TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView))(0))
            Dim serie As String = CStr((TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView))(1))
            ' Using disposes the dialog once it closes; the grid is not reloaded afterwards.
            Using cancelProcess As New xFED100010
                cancelProcess.OperationID = operationId
                cancelProcess.SerieName = serie
                cancelProcess.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, LOCAL_CFD_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same single-row checks as cancellation and opens the same xFED100010 dialog with
    ''' the same two values.
    ''' </summary>
    Private Sub bbiSustitucion_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If checkMarksSelection.SelectedCount = 0 Then
                MessageBox.Show(LOCAL_XML_SELECT_DOCUMENT, MINETRA_APPLICATION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If checkMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format(LOCAL_XML_SELECT_UNIQUE_DOCUMENT, PDF), LOCAL_CFD_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                checkMarksSelection.ClearSelection()
                Return
            End If

            Dim operationId As Integer = CInt((TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView))(0))
            Dim serie As String = CStr((TryCast(checkMarksSelection.GetSelectedRow(0), DataRowView))(1))
            Using cancelProcess As New xFED100010
                cancelProcess.OperationID = operationId
                cancelProcess.SerieName = serie
                cancelProcess.ShowDialog()
            End Using
        Catch ex As Exception
            ' Errors here are shown with an information icon under the CFD title, not the
            ' application title.
            MessageBox.Show(ex.Message, LOCAL_CFD_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
