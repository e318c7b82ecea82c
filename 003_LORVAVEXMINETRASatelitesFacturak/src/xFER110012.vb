Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>
''' Preview of a document through its published print template (CLS_FacturaPreview): the template RPTPath bound to the
''' document's data (ReportSource), shown, exported to PDF or printed.
''' </summary>
Public Class xFER110012

    ''' <summary>
    ''' One report object serves preview, export and printing. It is loaded on Load and closed when
    ''' the form closes.
    ''' </summary>
    Private ReadOnly Report As New ReportDocument

    Public Property ReportSource As DataSet
    Public Property ComprobanteInfo As CLS_ComprobanteInfo
    Public Property RPTPath As String

    ''' <summary>Payment (complemento de pago) of the document, when the preview is of a payment.</summary>
    Public Property IdPAG As Integer

    Private Sub xFER110012_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If ComprobanteInfo IsNot Nothing Then Text = String.Format("Vista previa {0} {1}", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber)
            ' A null, empty or missing template path leaves the report unloaded, but the data
            ' source is still set below and the grid still shows the data.
            If Not String.IsNullOrEmpty(RPTPath) AndAlso IO.File.Exists(RPTPath) Then Report.Load(RPTPath)
            If ReportSource IsNot Nothing Then
                Report.SetDataSource(ReportSource)
                ' The grid shows only the first table of the data set. A set with no tables leaves
                ' the grid without a source.
                If ReportSource.Tables.Count > 0 Then ReporteGridControl.DataSource = ReportSource.Tables(0)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo mostrar la vista previa: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ExportarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportarSimpleButton.Click
        ' The suggested name is the document's UUID, or "Comprobante.pdf" when no document was
        ' given.
        Using Dialog As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .FileName = If(ComprobanteInfo Is Nothing, "Comprobante", ComprobanteInfo.UUID) & ".pdf"}
            ' Cancelling the dialog exports nothing.
            If Dialog.ShowDialog(Me) = DialogResult.OK Then Report.ExportToDisk(ExportFormatType.PortableDocFormat, Dialog.FileName)
        End Using
    End Sub

    Private Sub ImprimirSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImprimirSimpleButton.Click
        ' Prints one uncollated copy. Start and end pages of 0 ask for every page.
        Report.PrintToPrinter(1, False, 0, 0)
    End Sub

    Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
        Close()
    End Sub

    Private Sub xFER110012_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the report document together with the form.
        Report.Close()
    End Sub

End Class
