Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Reading and writing of files, and the dialog that picks them.
    ''' </summary>
    Public Class CLS_FileAccess

        Public Shared Function WriteFile(ByVal FileName As String, ByVal Data As Byte()) As Boolean
            IO.File.WriteAllBytes(FileName, Data)
            Return True
        End Function

        Public Shared Function WriteTextFile(ByVal FileName As String, ByVal Text As String) As Boolean
            IO.File.WriteAllText(FileName, Text)
            Return True
        End Function

        Public Shared Function ReadTextFile(ByVal FileName As String) As String
            Return IO.File.ReadAllText(FileName)
        End Function

        ''' <summary>
        ''' Asks for a file (MultiSelect: files) to open: the name chosen (the names, as String()), or an empty
        ''' string (an empty array) when cancelled. Filter is a dialog filter ("XML (*.xml)|*.xml"); a filter
        ''' given as DefaultExt is taken as the filter.
        ''' </summary>
        Public Shared Function PerformOpenFileDialog(ByVal Title As String, ByVal Filter As String, Optional ByVal DefaultExt As String = "", Optional ByVal MultiSelect As Boolean = False) As Object
            If Not Filter.Contains("|") AndAlso DefaultExt.Contains("|") Then
                Filter = DefaultExt
                DefaultExt = String.Empty
            End If
            Using Dialog As New OpenFileDialog() With {.Title = Title, .Multiselect = MultiSelect, .DefaultExt = DefaultExt}
                If Filter.Contains("|") Then Dialog.Filter = Filter
                Dim Chosen As Boolean = Dialog.ShowDialog() = DialogResult.OK
                If MultiSelect Then Return If(Chosen, Dialog.FileNames, New String() {})
                Return If(Chosen, Dialog.FileName, String.Empty)
            End Using
        End Function

    End Class

End Namespace
