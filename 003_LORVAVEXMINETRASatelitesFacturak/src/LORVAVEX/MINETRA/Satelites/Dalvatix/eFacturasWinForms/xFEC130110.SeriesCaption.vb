Namespace Global.LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
    Partial Public Class xFEC130110

        ''' <summary>The caption names the series that the invoice read from the text file is saved into.</summary>
        Private Sub xFEC130110_Load(ByVal sender As Object, ByVal e As EventArgs)
            If Not String.IsNullOrEmpty(Serie) Then Text = String.Format("{0} - Serie {1}", Text, Serie)
        End Sub

    End Class
End Namespace
