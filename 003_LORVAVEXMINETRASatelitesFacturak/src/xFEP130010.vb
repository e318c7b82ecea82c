Imports System.Xml

''' <summary>
''' Edits the XML of the document that xFEP120010 sends to the receipt service: the caller gives XMLData and reads it
''' back after an OK. The text must stay a well-formed XML document to be accepted.
''' </summary>
Public Class xFEP130010

    Public Property XMLData() As String
        Get
            Return XMLMemoEdit.Text
        End Get
        Set(ByVal value As String)
            XMLMemoEdit.Text = value
        End Set
    End Property

    Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
        Try
            Dim Document As New XmlDocument
            Document.LoadXml(XMLMemoEdit.Text)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As XmlException
            MessageBox.Show(String.Format("El XML no es válido: {0}", ex.Message), Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
