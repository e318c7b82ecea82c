Partial Public Class xFEC770010

    ' Messages of the screen.
    Private Const INFORMATION_XML As String = "XML del comprobante"
    Private Const LARGE_XML_UNABLE_TO_PRINT As String = "El XML se guardó en el archivo indicado; por su tamaño no se imprime."
    Private Const UNABLE_TO_FIND_TEMP_XML As String = "No se pudo guardar el XML: {0}"

    ''' <summary>Creates the temporary folder where the XML is written to be shown, when it is missing.</summary>
    Private Sub CheckingFolder()
        If Not IO.Directory.Exists(gSystemConfig.TempDirectory) Then IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
    End Sub

End Class
