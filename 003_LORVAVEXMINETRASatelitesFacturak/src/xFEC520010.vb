''' <summary>
''' Date of the documents to generate: the screens that stamp pre-invoices ask it here when the general configuration
''' says so (MostrarFhaGenerarCFD) and read SelectedDate after an OK.
''' </summary>
Public Class xFEC520010

    ''' <summary>The chosen date, with the current time of day.</summary>
    Public ReadOnly Property SelectedDate() As Date
        Get
            Return FechaDateEdit.DateTime.Date.Add(Date.Now.TimeOfDay)
        End Get
    End Property

    Private Sub xFEC520010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FechaDateEdit.DateTime = Date.Today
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
