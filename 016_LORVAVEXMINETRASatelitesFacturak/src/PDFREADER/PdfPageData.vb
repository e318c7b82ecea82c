Namespace PDFREADER

    ''' <summary>Lo leído de una página de un PDF: su texto, sus anotaciones, sus imágenes y la página como imagen.</summary>
    Public Class PdfPageData
        Public Property Text As String
        Public Property Annotations As New List(Of String)
        Public Property Images As New List(Of Image)
        Public Property PageAsImage As Image
    End Class

End Namespace
