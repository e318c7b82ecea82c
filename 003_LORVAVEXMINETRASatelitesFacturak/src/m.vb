' The class through which some screens read their images (m.y) and a hidden value (m.awd). It exists so that those screens compile: its
' images are blank placeholders and its value decodes nothing.
Namespace Global

    Friend NotInheritable Class m

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property y As System.Drawing.Image
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

        ''' <summary>A hidden value (the business unit of the interface's books): it decodes nothing and returns no text.</summary>
        Public Shared Function awd() As String
            Return String.Empty
        End Function

    End Class

End Namespace
