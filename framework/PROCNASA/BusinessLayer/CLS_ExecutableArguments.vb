Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Reads the NAME=value arguments that a program is started with.
    ''' </summary>
    Public Class CLS_ExecutableArguments

        ''' <summary>
        ''' The value of the argument NAME=value whose name is ArgumentName (case does not count), or an empty string.
        ''' </summary>
        Public Shared Function ArgumentRequest(ByVal Arguments As IEnumerable(Of String), ByVal ArgumentName As String) As String
            For Each Argument As String In Arguments
                Dim Position As Integer = Argument.IndexOf("="c)
                If Position > 0 AndAlso String.Equals(Argument.Substring(0, Position).Trim(), ArgumentName, StringComparison.OrdinalIgnoreCase) Then
                    Return Argument.Substring(Position + 1)
                End If
            Next
            Return String.Empty
        End Function

    End Class

End Namespace
