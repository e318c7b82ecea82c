' Reads PDF documents with the DevExpress PdfDocumentProcessor and turns them into per-page text
' and annotations, embedded images, or whole-page bitmaps. Each kind of extraction has three
' public entry points, taking a FileInfo, a Stream or a path. Each entry point checks its input,
' loads it into a new processor, and hands that processor to a private overload of the same name
' that walks the pages. The document is then closed in a Finally block. Missing input returns
' Nothing rather than an empty list, and any failure is rethrown as a plain Exception prefixed
' with the method name.
Imports System.Drawing

Namespace BusinessLayer

    ''' <summary>
    ''' Holds no state; every call builds and disposes its own processor, so separate calls do not
    ''' share a loaded document.
    ''' </summary>
    Public Class CLS_PdfReader

#Region "Methods"

        ''' <summary>
        ''' Full extraction per page: text, annotation contents, embedded images and a rendered
        ''' bitmap of the page. Returns Nothing for a null or absent file, and an empty list only
        ''' when a loaded document has no pages.
        ''' </summary>
        Public Shared Function GetPdfData(fInfo As IO.FileInfo) As List(Of PDFREADER.PdfPageData)
            Try
                If fInfo Is Nothing Then Return Nothing

                ' FileInfo caches its Exists value from when it was created or last refreshed.
                ' Refresh makes the check reflect the file as it is now.
                fInfo.Refresh()
                If Not fInfo.Exists Then Return Nothing

                ' The processor is used only inside this call; Using disposes it after the Finally
                ' below has already tried CloseDocument.
                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(fInfo.FullName)

                        ' Return inside Try still runs the Finally, so the private overload
                        ' finishes building the whole list before the document is closed.
                        Return GetPdfData(PdfProcessor)
                    Finally
                        ' Errors from CloseDocument are swallowed so they cannot replace the
                        ' result already being returned, or the exception already propagating from
                        ' LoadDocument or extraction.
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                ' Only the message survives: the caller gets a plain Exception such as
                ' "GetPdfData: <original message>", with neither the original exception type nor
                ' an inner exception.
                Throw New Exception(String.Format("GetPdfData: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Stream variant; the stream is neither closed nor disposed here, so it stays owned by the
        ''' caller.
        ''' </summary>
        Public Shared Function GetPdfData(FileStream As IO.Stream) As List(Of PDFREADER.PdfPageData)
            Try
                If FileStream Is Nothing Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileStream)

                        Return GetPdfData(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfData: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Path variant; an empty or null path, or a path File.Exists rejects, yields Nothing
        ''' without creating a processor.
        ''' </summary>
        Public Shared Function GetPdfData(FileName As String) As List(Of PDFREADER.PdfPageData)
            Try
                If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileName)

                        Return GetPdfData(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfData: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Shared worker for the three GetPdfData entry points; it expects a processor that already
        ''' has a document loaded and leaves closing it to the caller.
        ''' </summary>
        Private Shared Function GetPdfData(PdfProcessor As DevExpress.Pdf.PdfDocumentProcessor) As List(Of PDFREADER.PdfPageData)
            ' Built before the null checks, so a processor without a document gives an empty list
            ' rather than Nothing.
            Dim l_Array As New List(Of PDFREADER.PdfPageData)

            If PdfProcessor IsNot Nothing AndAlso
                PdfProcessor.Document IsNot Nothing Then

                ' P indexes Document.Pages from 0, while the processor's page-number methods below
                ' take P + 1. For example, the first page is Pages(0) but GetPageText(1).
                For P As Integer = 0 To PdfProcessor.Document.Pages.Count - 1
                    Dim PageData As New PDFREADER.PdfPageData
                    PageData.Text = PdfProcessor.GetPageText(P + 1)

                    Dim pdfPage As DevExpress.Pdf.PdfPage = PdfProcessor.Document.Pages(P)
                    ' PageData.Annotations stays Nothing for a page without annotations. It
                    ' becomes an empty list when every annotation on the page has blank or
                    ' whitespace-only Contents.
                    If pdfPage.Annotations IsNot Nothing AndAlso pdfPage.Annotations.Count > 0 Then
                        PageData.Annotations = New List(Of String)

                        For Each annotation In pdfPage.Annotations
                            ' Only annotations whose Contents hold visible text are kept, so list
                            ' positions do not match the page's annotation order.
                            If Not String.IsNullOrWhiteSpace(annotation.Contents) Then
                                PageData.Annotations.Add(annotation.Contents)
                            End If
                        Next
                    End If

                    ' Extracts images lying inside the page's trim box, passed as a
                    ' PdfDocumentArea built from the 1-based page number. Images is left as
                    ' Nothing when none are found.
                    Dim ImageList As List(Of Bitmap) = PdfProcessor.GetImages(New DevExpress.Pdf.PdfDocumentArea(P + 1, pdfPage.TrimBox))
                    If ImageList IsNot Nothing AndAlso ImageList.Count > 0 Then
                        PageData.Images = New List(Of Image)

                        For Each img As Image In ImageList
                            PageData.Images.Add(img)
                        Next
                    End If

                    ' The size argument is four times the trim box width in PDF units. For
                    ' example, a trim box 595 units wide gives 595 * 4 = 2380. This rendering
                    ' makes GetPdfData heavier per page than GetPdfText.
                    PageData.PageAsImage = PdfProcessor.CreateBitmap(P + 1, pdfPage.TrimBox.Width * 4)

                    l_Array.Add(PageData)
                Next
            End If

            Return l_Array
        End Function

        ''' <summary>
        ''' Same input handling as GetPdfData, but the worker fills only Text and Annotations;
        ''' Images and PageAsImage are left unset on each PdfPageData.
        ''' </summary>
        Public Shared Function GetPdfText(fInfo As IO.FileInfo) As List(Of PDFREADER.PdfPageData)
            Try
                If fInfo Is Nothing Then Return Nothing

                fInfo.Refresh()
                If Not fInfo.Exists Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(fInfo.FullName)

                        Return GetPdfText(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfText: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Stream variant; as with GetPdfData, the caller keeps ownership of the stream.
        ''' </summary>
        Public Shared Function GetPdfText(FileStream As IO.Stream) As List(Of PDFREADER.PdfPageData)
            Try
                If FileStream Is Nothing Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileStream)

                        Return GetPdfText(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfText: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Path variant; a null, empty or nonexistent path returns Nothing before any loading.
        ''' </summary>
        Public Shared Function GetPdfText(FileName As String) As List(Of PDFREADER.PdfPageData)
            Try
                If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileName)

                        Return GetPdfText(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfText: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Same page loop as the GetPdfData worker minus image extraction and rendering, so
        ''' annotation filtering and page numbering behave identically.
        ''' </summary>
        Private Shared Function GetPdfText(PdfProcessor As DevExpress.Pdf.PdfDocumentProcessor) As List(Of PDFREADER.PdfPageData)
            Dim l_Array As New List(Of PDFREADER.PdfPageData)

            If PdfProcessor IsNot Nothing AndAlso
                PdfProcessor.Document IsNot Nothing Then

                For P As Integer = 0 To PdfProcessor.Document.Pages.Count - 1
                    Dim PageData As New PDFREADER.PdfPageData
                    PageData.Text = PdfProcessor.GetPageText(P + 1)

                    Dim pdfPage As DevExpress.Pdf.PdfPage = PdfProcessor.Document.Pages(P)
                    ' As in GetPdfData, Annotations is Nothing without annotations and may be an
                    ' empty list when all contents are blank.
                    If pdfPage.Annotations IsNot Nothing AndAlso pdfPage.Annotations.Count > 0 Then
                        PageData.Annotations = New List(Of String)

                        For Each annotation In pdfPage.Annotations
                            If Not String.IsNullOrWhiteSpace(annotation.Contents) Then
                                PageData.Annotations.Add(annotation.Contents)
                            End If
                        Next
                    End If

                    l_Array.Add(PageData)
                Next
            End If

            Return l_Array
        End Function

        ''' <summary>
        ''' Returns every embedded image of the document as one flat list, so the page each image
        ''' came from is not recorded.
        ''' </summary>
        Public Shared Function GetPdfImages(fInfo As IO.FileInfo) As List(Of Image)
            Try
                If fInfo Is Nothing Then Return Nothing

                fInfo.Refresh()
                If Not fInfo.Exists Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(fInfo.FullName)

                        Return GetPdfImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Stream variant; the stream is left open for the caller.
        ''' </summary>
        Public Shared Function GetPdfImages(FileStream As IO.Stream) As List(Of Image)
            Try
                If FileStream Is Nothing Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileStream)

                        Return GetPdfImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Path variant; returns Nothing for a null, empty or missing path.
        ''' </summary>
        Public Shared Function GetPdfImages(FileName As String) As List(Of Image)
            Try
                If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileName)

                        Return GetPdfImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Walks the pages in order, so images appear page by page, in the order GetImages returns
        ''' them within each page.
        ''' </summary>
        Private Shared Function GetPdfImages(PdfProcessor As DevExpress.Pdf.PdfDocumentProcessor) As List(Of Image)
            Dim l_Array As New List(Of Image)

            If PdfProcessor IsNot Nothing AndAlso
                PdfProcessor.Document IsNot Nothing Then

                For P As Integer = 0 To PdfProcessor.Document.Pages.Count - 1
                    Dim pdfPage As DevExpress.Pdf.PdfPage = PdfProcessor.Document.Pages(P)

                    ' Uses the same trim-box area and 1-based page number as the GetPdfData
                    ' worker, so both find the same images for a page.
                    Dim list As List(Of Bitmap) = PdfProcessor.GetImages(New DevExpress.Pdf.PdfDocumentArea(P + 1, pdfPage.TrimBox))
                    If list IsNot Nothing AndAlso list.Count > 0 Then

                        For Each B As Bitmap In list
                            ' Each Bitmap is kept as an Image; the null check drops any Nothing
                            ' entry the returned list may contain.
                            Dim I As Image = B

                            If I IsNot Nothing Then
                                l_Array.Add(I)
                            End If
                        Next
                    End If
                Next
            End If

            Return l_Array
        End Function

        ''' <summary>
        ''' One rendered bitmap per page, in page order, with the same size rule as PageAsImage in
        ''' GetPdfData.
        ''' </summary>
        Public Shared Function GetPdfPagesAsImages(fInfo As IO.FileInfo) As List(Of Image)
            Try
                If fInfo Is Nothing Then Return Nothing

                fInfo.Refresh()
                If Not fInfo.Exists Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(fInfo.FullName)

                        Return GetPdfPagesAsImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfPagesAsImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Stream variant; the stream is not disposed here.
        ''' </summary>
        Public Shared Function GetPdfPagesAsImages(FileStream As IO.Stream) As List(Of Image)
            Try
                If FileStream Is Nothing Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileStream)

                        Return GetPdfPagesAsImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfPagesAsImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Path variant; a null, empty or nonexistent path gives Nothing.
        ''' </summary>
        Public Shared Function GetPdfPagesAsImages(FileName As String) As List(Of Image)
            Try
                If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then Return Nothing

                Using PdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                    Try
                        PdfProcessor.LoadDocument(FileName)

                        Return GetPdfPagesAsImages(PdfProcessor)
                    Finally
                        Try
                            PdfProcessor.CloseDocument()
                        Catch ex As Exception

                        End Try
                    End Try
                End Using
            Catch ex As Exception
                Throw New Exception(String.Format("GetPdfPagesAsImages: {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' An empty list results when the processor or its document is Nothing, or when the
        ''' document has no pages.
        ''' </summary>
        Private Shared Function GetPdfPagesAsImages(PdfProcessor As DevExpress.Pdf.PdfDocumentProcessor) As List(Of Image)
            Dim l_Array As New List(Of Image)

            If PdfProcessor IsNot Nothing AndAlso
                PdfProcessor.Document IsNot Nothing Then

                For P As Integer = 0 To PdfProcessor.Document.Pages.Count - 1
                    Dim pdfPage As DevExpress.Pdf.PdfPage = PdfProcessor.Document.Pages(P)

                    ' CreateBitmap takes the 1-based page number, and its size is trim box width
                    ' times 4, e.g. a width of 612 gives 2448. The result is added to the list
                    ' without a null check, unlike in GetPdfImages.
                    l_Array.Add(PdfProcessor.CreateBitmap(P + 1, pdfPage.TrimBox.Width * 4))
                Next
            End If

            Return l_Array
        End Function

#End Region

    End Class

End Namespace
