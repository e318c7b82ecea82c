Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

''' <summary>
''' Facturas Recibidas: the received CFDs of the eFact_ReceivedCFD book, with their validation against the SAT
''' (CLS_Invoices.ValidarContraElSAT over the document numbers of the selected rows).
''' </summary>
Public Class xFEC630014

    Private Sub xFEC630014_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadReceived()
    End Sub

    ''' <summary>
    ''' The documents of the received-CFD book; an empty grid when the book does not exist.
    ''' </summary>
    Protected Overridable Sub LoadReceived()
        Try
            ' The book's header table is looked up by name on each load; an empty name means the
            ' book is not set up, so the grid is cleared rather than left showing an earlier load.
            Dim TableName As String = New CLS_MAESTRA().GetHeaderTableName("eFact_ReceivedCFD")
            If String.IsNullOrEmpty(TableName) Then
                Me.GridControlReceived.DataSource = Nothing
                SetProgramMessage("No se encuentra el book de facturas recibidas.")
                Exit Sub
            End If
            ' Only documents numbered above 0 are shown, newest number first, read through the
            ' system connection.
            Me.GridControlReceived.DataSource = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select * from {0} where num_doc > 0 order by num_doc desc", TableName), LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            ' RowCount is read after binding, so it counts the rows just loaded.
            SetProgramMessage(String.Format("{0} facturas recibidas.", Me.GridViewReceived.RowCount))
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        LoadReceived()
    End Sub

    Private Sub BarButtonItemValidateSAT_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemValidateSAT.ItemClick
        ' bEnableEvents stays cleared for the whole run and is restored in Finally, so a click
        ' while validation runs does nothing, and an exception from the validation still restores
        ' the flag and the cursor.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Ids As New List(Of String)
            ' GetSelectedRows gives the grid's row handles, and each row's num_doc is taken as
            ' text; two selected documents 120 and 118 reach the validation as "120,118".
            For Each RowHandle As Integer In Me.GridViewReceived.GetSelectedRows()
                Ids.Add(CStr(Me.GridViewReceived.GetRowCellValue(RowHandle, "num_doc")))
            Next
            If Ids.Count = 0 Then
                MessageBox.Show("Seleccione las facturas que desea validar.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Call New CLS_Invoices().ValidarContraElSAT(String.Join(",", Ids))
                ' Reloading makes the grid show the book as it stands after validation.
                LoadReceived()
            End If
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
