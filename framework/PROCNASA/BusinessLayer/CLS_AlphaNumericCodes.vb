Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Letter codes in spreadsheet-column order: A … Z, AA … AZ, BA …
    ''' </summary>
    Public Class CLS_AlphaNumericCodes

        ''' <summary>
        ''' The code after the one given ("A" gives "B", "Z" gives "AA", "AZ" gives "BA"); "A" after an empty code.
        ''' </summary>
        Public Shared Function GetNextLetter(ByVal Letter As String) As String
            Dim Letters As Char() = If(Letter, String.Empty).Trim().ToUpperInvariant().ToCharArray()
            For Position As Integer = Letters.Length - 1 To 0 Step -1
                If Letters(Position) <> "Z"c Then
                    Letters(Position) = ChrW(AscW(Letters(Position)) + 1)
                    Return New String(Letters)
                End If
                Letters(Position) = "A"c
            Next
            Return "A" & New String(Letters)
        End Function

    End Class

End Namespace
