''' <summary>
''' The list's data as the import screen (xFEC610114) hands it to the control: the table of its files, their refresh and print,
''' and the file being read with its size and progress, which the screen binds to the import's progress table.
''' </summary>
Partial Class XtraImportCFDGrid

    Public Property DataSource As Object
        Get
            Return ValidatedFilesGridControl.DataSource
        End Get
        Set(ByVal value As Object)
            ValidatedFilesGridControl.DataSource = value
        End Set
    End Property

    Public Property FileNameShown As String
    Public Property FileSizeShown As Integer
    Public Property Progress As Integer

    Public Sub RefreshDataSource()
        ValidatedFilesGridControl.RefreshDataSource()
    End Sub

    Public Sub ShowPrintPreview()
        ValidatedFilesGridControl.ShowPrintPreview()
    End Sub

End Class
