Namespace Forms

    ''' <summary>
    ''' Replacement of the product text of the selected fixed invoices (xRALVONEX, xFEC840011): shows the current text
    ''' (SetOldText), takes the new one (getNewtext) and tells its screen with Acept or Cancel.
    ''' </summary>
    Public Class CTRL_FacFija

        Public Event Acept As EventHandler
        Public Event Cancel As EventHandler

        Public Sub SetOldText(ByVal Text As String)
            AnteriorMemoEdit.Text = Text
            NuevoMemoEdit.Text = Text
        End Sub

        Public Function getNewtext() As String
            Return NuevoMemoEdit.Text.Trim()
        End Function

        ''' <summary>True when there is a new text to write.</summary>
        Public Function ConfigurationIsValid() As Boolean
            Return Not String.IsNullOrWhiteSpace(NuevoMemoEdit.Text)
        End Function

        Private Sub AceptarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarSimpleButton.Click
            RaiseEvent Acept(Me, EventArgs.Empty)
        End Sub

        Private Sub CancelarSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelarSimpleButton.Click
            RaiseEvent Cancel(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
