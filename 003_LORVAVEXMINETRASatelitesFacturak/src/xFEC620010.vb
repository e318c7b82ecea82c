Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CFD

''' <summary>
''' Choice of the addenda of a document when several fit its receiver and document type (CLS_Addenda.SelectAddenda):
''' the list given in AddendaList, the focused row is SelectedAddenda after an OK.
''' </summary>
Public Class xFEC620010

    Public Property AddendaList As List(Of CLS_AddendaInfo)

    ''' <summary>Order number of the document, shown above the list.</summary>
    Public Property OrderNumber As String

    Public ReadOnly Property SelectedAddenda As CLS_AddendaInfo
        Get
            Return TryCast(AddendasGridView.GetFocusedRow(), CLS_AddendaInfo)
        End Get
    End Property

    Private Sub xFEC620010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        OrdenLabelControl.Text = If(String.IsNullOrEmpty(OrderNumber), String.Empty, String.Format("Orden de compra: {0}", OrderNumber))
        AddendasGridControl.DataSource = AddendaList
    End Sub

    Private Sub AddendasGridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles AddendasGridView.DoubleClick
        AceptarSimpleButton.PerformClick()
    End Sub

    Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
