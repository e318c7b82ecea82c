' The class through which some screens read their strings (p.a(n)). It exists so that those screens compile:
' it returns the number it is given, as text, and decodes nothing.
Namespace Global

    Friend NotInheritable Class p

        Private Sub New()
        End Sub

        Public Shared Function a(ByVal n As Integer) As String
            Return n.ToString()
        End Function

    End Class

End Namespace
