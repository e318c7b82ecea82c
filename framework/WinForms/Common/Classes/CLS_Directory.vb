Namespace LORVAVEX.MINETRA.WinForms.Common.Classes

    ''' <summary>Folder choice of the screens.</summary>
    Public Class CLS_Directory

        ''' <summary>Asks for a folder; returns its path, or an empty text when the user cancels.</summary>
        Public Shared Function SelectPath() As String
            Using dlg As New FolderBrowserDialog With {.ShowNewFolderButton = True}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return String.Empty
        End Function

    End Class

End Namespace
