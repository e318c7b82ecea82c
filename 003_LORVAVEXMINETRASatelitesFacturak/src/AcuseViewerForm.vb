Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace Forms

    ''' <summary>
    ''' Shows the cancellation receipt (AcuseCancelado) of an invoice, as the cancellation monitor (InvoiceListForm) opens it, and saves it to a file.
    ''' </summary>
    Public Class AcuseViewerForm

        ''' <summary>
        ''' Set once by the constructor and may be Nothing, so both Load and the save handler check
        ''' it before reading it.
        ''' </summary>
        Private ReadOnly Comprobante As CLS_ComprobanteInfo

        Public Sub New(ByVal Comprobante As CLS_ComprobanteInfo)
            InitializeComponent()
            Me.Comprobante = Comprobante
        End Sub

        Private Sub AcuseViewerForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' With no comprobante, the caption and memo keep their designer values.
            If Comprobante Is Nothing Then Return
            Text = String.Format("Acuse de cancelación {0} {1}", Comprobante.FolioSeries, Comprobante.UUID)
            XmlMemoEdit.Text = Comprobante.AcuseCancelado
        End Sub

        Private Sub GuardarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GuardarSimpleButton.Click
            ' The suggested name is the UUID plus ".xml", or just ".xml" when there is no
            ' comprobante.
            Using Dialog As New SaveFileDialog With {.Filter = "XML (*.xml)|*.xml", .FileName = If(Comprobante Is Nothing, String.Empty, Comprobante.UUID) & ".xml"}
                ' The memo's current text is saved, not the stored receipt. Cancelling writes
                ' nothing, and an existing file is overwritten.
                If Dialog.ShowDialog(Me) = DialogResult.OK Then System.IO.File.WriteAllText(Dialog.FileName, XmlMemoEdit.Text, System.Text.Encoding.UTF8)
            End Using
        End Sub

        Private Sub CerrarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CerrarSimpleButton.Click
            Close()
        End Sub

    End Class

End Namespace
