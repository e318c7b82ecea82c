Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces

''' <summary>
''' Conector ValidaNET-SAP (Evneren): the received CFDs registered between two dates, with their operation type and
''' supplier key (CLS_InterfazEvnerenDAO), exported to an Excel file for the ERP.
''' </summary>
Public Class xFEC820010

    Private Sub xFEC820010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The range opens as yesterday to today.
        Me.DateEditFrom.DateTime = Today.AddDays(-1)
        Me.DateEditTo.DateTime = Today
    End Sub

    Private Sub BarButtonItemQuery_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemQuery.ItemClick
        Try
            ' .Date drops the time of day from both edits, so the query gets two midnight values;
            ' how the end day is bounded is decided inside GetComprobantesReceived.
            Me.GridControlReceived.DataSource = New CLS_InterfazEvnerenDAO().GetComprobantesReceived(Me.DateEditFrom.DateTime.Date, Me.DateEditTo.DateTime.Date)
            SetProgramMessage(String.Format("{0} comprobantes recibidos.", Me.GridViewReceived.RowCount))
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: {1}", Me.Name, ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExport.ItemClick
        ' The suggested file name is the screen's Name plus the To date as yyyyMMdd; the derived
        ' connectors set their own Name, so their files carry it, as in xFEC820110_….xlsx.
        Using Dialog As New SaveFileDialog() With {.Filter = "Excel (*.xlsx)|*.xlsx", .FileName = String.Format("{0}_{1:yyyyMMdd}.xlsx", Me.Name, Me.DateEditTo.DateTime)}
            ' A cancelled dialog writes nothing; otherwise the grid's rows go to the chosen file.
            If Dialog.ShowDialog(Me) = DialogResult.OK Then Me.GridControlReceived.ExportToXlsx(Dialog.FileName)
        End Using
    End Sub

    Private Sub BarButtonItemClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClose.ItemClick
        Me.Close()
    End Sub

End Class
