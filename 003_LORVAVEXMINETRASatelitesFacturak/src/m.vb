' The class through which some screens read their images (m.y). It exists so that those screens compile: its
' images are blank placeholders.
Namespace Global

    Friend NotInheritable Class m

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property y As System.Drawing.Image
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

    End Class

End Namespace
