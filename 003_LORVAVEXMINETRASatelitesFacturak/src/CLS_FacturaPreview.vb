' Previews invoices and opens their stored files. A preview goes to one of two engines: a Crystal
' Reports form backed by a published .rpt file, or a DevExpress XtraReport fed from an XML dump of
' the report data set. The preview selectors choose the engine by a report type string, and the
' thinner overloads fill in the series or template and then forward to the full versions. The
' file-opening methods fetch an attachment's bytes from the attachment store, write them under a
' Temp folder of the current directory and launch the file through the shell. ShowPreviewPDF can
' first build the PDF with Crystal when none is stored. Every method catches its own exceptions
' and shows them in a message box rather than rethrowing.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing

Imports eFacturas
Imports eFacturas.BusinessLayer
Imports BlobStorage
Imports eFACT_CFDI.Library
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.[GLOBAL].CONFIG

''' <summary>
''' All members are Shared and the class holds no state; they share gSystemConfig.TempDirectory and
''' the current working directory as scratch space.
''' </summary>
Public Class CLS_FacturaPreview

    ''' <summary>
    ''' The report type comes first from the document type and is then overwritten by the print rule
    ''' when one exists. For example, a type of "CR.NET" with a rule of "XR" takes the DevExpress
    ''' path. idPAG reaches only the Crystal path.
    ''' </summary>
    Public Shared Sub ShowPreviewSelector(
                     ByVal ComprobanteInfo As CLS_ComprobanteInfo, Optional idPAG As Integer = 0)
        Try
            Dim _PrintTemplateInfo As CLS_PrintTemplateInfo = (New CLS_ComprobanteBAL).GetComprobantePrintRule(ComprobanteInfo)
            Dim _SerieInfo As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(ComprobanteInfo.FolioSeries)
            Dim _TipoComprobante As CLS_TipoComprobanteInfo = (New CLS_TipoComprobanteBAL).GetTipoComprobante(ComprobanteInfo.OperationType)

            Dim _TemplateType As String = String.Empty
            If _TipoComprobante IsNot Nothing Then
                _TemplateType = _TipoComprobante.ReportType
            End If
            If _PrintTemplateInfo IsNot Nothing Then
                _TemplateType = _PrintTemplateInfo.ReportType
            End If

            ' The comparison ignores case, so "cr.net" also matches. An empty type, when neither
            ' lookup returned anything, takes the DevExpress path.
            If String.Compare(_TemplateType, "CR.NET", True) = 0 Then
                ShowPreviewReport(ComprobanteInfo, _SerieInfo, _PrintTemplateInfo, idPAG)
            Else
                ShowPreviewReportEx(ComprobanteInfo, _SerieInfo, _PrintTemplateInfo)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No e puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comprobante from the operation with GetFakeComprobante. It uses the caller's series
    ''' and type instead of looking them up, and the Crystal form gets the default IdPAG of 0.
    ''' </summary>
    Public Shared Sub ShowPreviewSelector(ByVal OperacionInfo As CLS_OperacionInfo, ByVal SerieInfo As CLS_SerieInfo,
                                          ByVal TipoInfo As CLS_TipoComprobanteInfo)
        Try
            Dim _ComprobanteInfo As CLS_ComprobanteInfo = (New CLS_OperacionBAL).GetFakeComprobante(OperacionInfo, Nothing)
            Dim _PrintTemplateInfo As CLS_PrintTemplateInfo = (New CLS_ComprobanteBAL).GetComprobantePrintRule(_ComprobanteInfo)

            Dim _TemplateType As String = String.Empty
            If TipoInfo IsNot Nothing Then
                _TemplateType = TipoInfo.ReportType
            End If
            If _PrintTemplateInfo IsNot Nothing Then
                _TemplateType = _PrintTemplateInfo.ReportType
            End If

            If String.Compare(_TemplateType, "CR.NET", True) = 0 Then
                ShowPreviewReport(_ComprobanteInfo, SerieInfo, _PrintTemplateInfo)
            Else
                ShowPreviewReportEx(_ComprobanteInfo, SerieInfo, _PrintTemplateInfo)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Proceeds only when the series for FolioSeries exists and has BookId above 0. A null
    ''' comprobante returns without any message.
    ''' </summary>
    Public Shared Sub ShowPreviewReportEx(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
        Try
            If ComprobanteInfo IsNot Nothing Then
                Dim _SerieInfo As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                If _SerieInfo IsNot Nothing Then
                    If _SerieInfo.BookId > 0 Then
                        ShowPreviewReportEx(ComprobanteInfo, _SerieInfo)
                        Exit Sub
                    End If
                End If
                ' Reached only when the series is missing or its BookId is 0 or less. The Exit Sub
                ' above skips it on success, and the Catch below turns it into the message box.
                Throw New Exception("No es posible mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Passes Nothing as the print template, so only the document type's Report text can supply a
    ''' custom layout.
    ''' </summary>
    Public Shared Sub ShowPreviewReportEx(ByVal ComprobanteInfo As CLS_ComprobanteInfo,
                                          ByVal SerieInfo As CLS_SerieInfo)
        Try
            If ComprobanteInfo IsNot Nothing Then
                ShowPreviewReportEx(ComprobanteInfo, SerieInfo, Nothing)
            Else
                Throw New Exception("No es posible mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Dumps the report data set to XML, then loads a layout from template text when there is one,
    ''' or falls back to the built-in XtraReportFactura. The report reads its data from that XML
    ''' file through XmlDataPath.
    ''' </summary>
    Public Shared Sub ShowPreviewReportEx(ComprobanteInfo As CLS_ComprobanteInfo,
                                          SerieInfo As CLS_SerieInfo,
                                          PrintTemplateInfo As CLS_PrintTemplateInfo)
        ' Has a fixed name, so each preview overwrites the previous dump. A preview still open
        ' reads whatever file is there now.
        Dim _xmlPath As String = IO.Path.Combine(gSystemConfig.TempDirectory, "comprobanteX.xml")

        Dim _rptPath As String = gSystemConfig.TempDirectory

        Try
            If ComprobanteInfo IsNot Nothing Then
                Dim _TipoComprobanteInfo As CLS_TipoComprobanteInfo =
                    (New CLS_TipoComprobanteBAL).GetTipoComprobante(ComprobanteInfo.OperationType)

                ' A null set or a set with zero tables produces the message below instead of a
                ' preview.
                Dim _ReportDataSource As DataSet = (New CLS_ComprobanteBAL).GetReportDataSource(
                    ComprobanteInfo, SerieInfo)
                If _ReportDataSource IsNot Nothing AndAlso _ReportDataSource.Tables.Count > 0 Then
                    ' WriteXml(String) writes the data without the schema. The report rebuilds its
                    ' tables from the element structure alone.
                    _ReportDataSource.WriteXml(_xmlPath)

                    ' Uses the same override order as the selector: the print rule's Report text
                    ' replaces the document type's text when a rule was passed.
                    Dim _PrintTemplate As String = String.Empty
                    If _TipoComprobanteInfo IsNot Nothing Then
                        _PrintTemplate = _TipoComprobanteInfo.Report
                    End If
                    If PrintTemplateInfo IsNot Nothing Then
                        _PrintTemplate = PrintTemplateInfo.Report
                    End If

                    ' Null, empty or whitespace-only template text counts as no template.
                    If Not String.IsNullOrWhiteSpace(_PrintTemplate) Then
                        ' The layout is held as text and turned into a stream. The writer buffers
                        ' its output, so Flush must run, and the stream be rewound, before FromStream
                        ' reads the underlying MemoryStream.
                        Using _ms As New IO.StreamWriter(New IO.MemoryStream)
                            _ms.Write(_PrintTemplate)
                            _ms.Flush()
                            _ms.BaseStream.Position = 0

                            Dim _XRBase As DevExpress.XtraReports.UI.XtraReport
                            _XRBase = XtraReport.FromStream(_ms.BaseStream, True)

                            ' The cast requires the loaded layout's Watermark to be a
                            ' PageWatermark. Non-cancelled documents get empty text, which clears
                            ' any watermark text stored in the template.
                            CType(_XRBase.Watermark, PageWatermark).Text =
                                IIf(ComprobanteInfo.IsCancelled, "CANCELLED", String.Empty)

                            _XRBase.XmlDataPath = _xmlPath
                            ' ShowPreview returns without waiting for the window to close. The
                            ' Using block then disposes the writer and stream, which FromStream
                            ' has already read.
                            XtraReportPreviewExtensions.ShowPreview(_XRBase)

                        End Using
                    Else
                        ' The built-in layout is shown with ShowPreviewDialog, which blocks until
                        ' the preview closes, unlike the template branch.
                        Dim _XRBase As New XtraReportFactura
                        _XRBase.XmlDataPath = _xmlPath
                        XtraReportPreviewExtensions.ShowPreviewDialog(_XRBase)
                    End If

                Else
                    MessageBox.Show("No se puede mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
                End If
            End If
        Catch ex As Exception
            ' Shows only the exception text, with no prefix.
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try
    End Sub

    ''' <summary>
    ''' Uses GetComprobanteDataSource, which needs no series or template. It always uses the
    ''' built-in layout and writes the same comprobanteX.xml that the other DevExpress path writes.
    ''' </summary>
    Public Shared Sub ShowPreviewComprobanteEx(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
        Dim _xmlPath As String = IO.Path.Combine(gSystemConfig.TempDirectory, "comprobanteX.xml")

        Dim _rptPath As String = gSystemConfig.TempDirectory

        Try
            If ComprobanteInfo IsNot Nothing Then
                Dim _ReportDataSource As DataSet = (New CLS_ComprobanteBAL).GetComprobanteDataSource(ComprobanteInfo)
                If _ReportDataSource IsNot Nothing AndAlso _ReportDataSource.Tables.Count > 0 Then
                    _ReportDataSource.WriteXml(_xmlPath)
                    Dim _XRBase As New XtraReportFactura
                    _XRBase.XmlDataPath = _xmlPath
                    XtraReportPreviewExtensions.ShowPreview(_XRBase)
                Else
                    MessageBox.Show("No se puede mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Crystal counterpart of the one-argument ShowPreviewReportEx, with the same series and BookId
    ''' precondition.
    ''' </summary>
    Public Shared Sub ShowPreviewReport(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
        Try
            If ComprobanteInfo IsNot Nothing Then
                Dim _SerieInfo As CLS_SerieInfo = (New CLS_SerieBAL).GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                If _SerieInfo IsNot Nothing Then
                    If _SerieInfo.BookId > 0 Then
                        ShowPreviewReport(ComprobanteInfo, _SerieInfo)
                        Exit Sub
                    End If
                End If
                Throw New Exception("No es posible mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
            End If
        Catch ex As Exception
            MessageBox.Show(If(ex.Message, String.Empty))
        End Try
    End Sub

    ''' <summary>
    ''' Forwards with no print template and IdPAG 0, so the .rpt is located from the comprobante
    ''' itself.
    ''' </summary>
    Public Shared Sub ShowPreviewReport(ByVal ComprobanteInfo As CLS_ComprobanteInfo,
                                        SerieInfo As CLS_SerieInfo)
        Try
            If ComprobanteInfo IsNot Nothing Then
                ShowPreviewReport(ComprobanteInfo, SerieInfo, Nothing, 0)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Crystal preview form modally with the data set, the comprobante, the .rpt location
    ''' and IdPAG.
    ''' </summary>
    Public Shared Sub ShowPreviewReport(ByVal ComprobanteInfo As CLS_ComprobanteInfo,
                                        ByVal SerieInfo As CLS_SerieInfo,
                                        ByVal PrintTemplateInfo As CLS_PrintTemplateInfo, Optional IdPAG As Integer = 0)
        Try
            If ComprobanteInfo IsNot Nothing Then
                Dim _ComprobanteBAL As New CLS_ComprobanteBAL
                ' Uses the same data source call as the DevExpress path, so both engines receive
                ' the same tables for a given comprobante and series.
                Dim _ReportDataSource As DataSet = _ComprobanteBAL.GetReportDataSource(
                    ComprobanteInfo, SerieInfo)

                If _ReportDataSource IsNot Nothing AndAlso _ReportDataSource.Tables.Count > 0 Then
                    Dim _RPTPath As String
                    ' When a print template is given, the published .rpt is looked up from the
                    ' template; otherwise it is looked up from the comprobante. The result is
                    ' appended to TempDirectory by plain string concatenation, so the combined
                    ' path depends on how those two pieces meet.
                    If PrintTemplateInfo IsNot Nothing Then
                        Dim _PrintTemplateBAL As New CLS_PrintTemplateBAL
                        _RPTPath = gSystemConfig.TempDirectory + _PrintTemplateBAL.LookForRPTPublished(PrintTemplateInfo)
                    Else
                        _RPTPath = gSystemConfig.TempDirectory + _ComprobanteBAL.LookForRPTPublished(ComprobanteInfo)
                    End If

                    ' Makes sure the temp folder exists before the form opens and works with
                    ' RPTPath.
                    If (Not System.IO.Directory.Exists(gSystemConfig.TempDirectory)) Then
                        System.IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)
                    End If

                    ' ShowDialog blocks until the form closes, and the Using block then disposes
                    ' the form.
                    Using _ReportPreview As New xFER110012
                        _ReportPreview.ReportSource = _ReportDataSource
                        _ReportPreview.ComprobanteInfo = ComprobanteInfo
                        _ReportPreview.RPTPath = _RPTPath
                        _ReportPreview.WindowState = FormWindowState.Maximized
                        _ReportPreview.IdPAG = IdPAG
                        _ReportPreview.ShowDialog()
                    End Using
                Else
                    MessageBox.Show("No se puede mostrar vista previa. No esta definido el libro asociado a la serie asociada con number de serie")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No se puede cargar informacion para vista previa.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pre-invoicing form modally and returns when it closes.
    ''' </summary>
    Public Shared Sub ShowPreFacturas()
        Dim _PreFacturacion As New xFEC500010
        _PreFacturacion.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the stored XML attachment under the "CFD" book, using ComprobanteInfo.Id as the record
    ''' number. The name is read first, and the bytes are fetched only when that name is not blank.
    ''' A null ComprobanteInfo throws on the Id check and lands in the outer message box.
    ''' </summary>
    Public Shared Sub ShowPreviewCBB(ByVal ComprobanteInfo As CLS_ComprobanteInfo)
        Try
            Dim _ComprobanteBookId As Integer
            If ComprobanteInfo.Id > 0 Then
                _ComprobanteBookId = ComprobanteInfo.Id
                If _ComprobanteBookId > 0 Then
                    Dim _Book As New CLS_Book
                    Dim _FileFieldAttachmentBAL As New CLS_FileFieldAttachmentBAL
                    Dim _FileName As String
                    _FileName = _FileFieldAttachmentBAL.GetFileName(_Book.GetId("CFD"),
                                                             "XML", _ComprobanteBookId, "CoDIEF")
                    If Not String.IsNullOrWhiteSpace(_FileName) Then
                        Dim _LogPath As String
                        ' Uses Environment.CurrentDirectory rather than
                        ' gSystemConfig.TempDirectory, so the folder moves whenever the working
                        ' directory changes.
                        _LogPath = IO.Path.Combine(Environment.CurrentDirectory, "Temp")
                        Dim _LogPathDir As New System.IO.DirectoryInfo(_LogPath)
                        If Not _LogPathDir.Exists Then
                            _LogPathDir.Create()
                        End If

                        Dim _LocalTempFile As String
                        ' The 14-digit timestamp has one-second resolution, so two opens of the
                        ' same file within one second produce the same name.
                        Dim _id As String = Format(Now, "yyyyMMddHHmmss")
                        ' The folder, timestamp and stored name are concatenated as they stand.
                        ' For a folder ...\Temp and a file A.xml, the result is ...\Temp followed
                        ' by 14 digits and A.xml.
                        _LocalTempFile = _LogPath & _id & _FileName
                        ' This inner handler reports fetch, write or launch failures with the raw
                        ' message, without the outer prefix.
                        Try
                            Dim _Data As Byte() = _FileFieldAttachmentBAL.GetFileData(
                                _Book.GetId("CFD"), "XML", _ComprobanteBookId, "CoDIEF")
                            If _Data IsNot Nothing Then
                                PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(_LocalTempFile, _Data)

                                ' Starting a process on a data file depends on the shell opening
                                ' it with the program registered for its extension. The method
                                ' does not wait for that program.
                                Dim processInfo As New ProcessStartInfo(_LocalTempFile)
                                processInfo.WorkingDirectory = _LogPath

                                Dim _Process As New Process
                                _Process.StartInfo = processInfo
                                _Process.Start()
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("No se puedo obtener informacion del Comprobante.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Comprobante selects the record: true reads the comprobante book with Id, and false reads the
    ''' operation book with OperationId. The guard checks Id and OperationBookId whatever the flag
    ''' is. With true and no stored PDF, the method first exports one with Crystal, then opens
    ''' whatever the store returns.
    ''' </summary>
    Public Shared Sub ShowPreviewPDF(ByVal ComprobanteInfo As CLS_ComprobanteInfo, Optional Comprobante As Boolean = False)
        Try
            If ComprobanteInfo.Id > 0 AndAlso ComprobanteInfo.OperationBookId > 0 Then
                Dim _Book As New CLS_Book
                Dim _FileFieldAttachmentBAL As New CLS_FileFieldAttachmentBAL
                Dim _FileName As String
                If Comprobante Then
                    _FileName = _FileFieldAttachmentBAL.GetFileName(ComprobanteInfo.ComprobanteBookId, "XML", ComprobanteInfo.Id, "PDF")
                Else
                    _FileName = _FileFieldAttachmentBAL.GetFileName(ComprobanteInfo.OperationBookId, "XML", ComprobanteInfo.OperationId, "PDF")
                End If

                Dim _strFullFileName As String
                Dim _DiskFileDestinationOptions As CrystalDecisions.Shared.DiskFileDestinationOptions
                Dim _glbl_LogPath As String
                Dim _LocalTempFile As String
                Dim rptDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
                ' Generation happens only on the comprobante side. An operation with no stored PDF
                ' falls through and nothing is opened.
                If Comprobante And String.IsNullOrWhiteSpace(_FileName) Then
                    Dim _ComprobanteBAL As New CLS_ComprobanteBAL With {
                        .ConnectionString = CONFIG.SystemConnectionString
                    }

                    Dim _PrintTemplateInfo As CLS_PrintTemplateInfo = _ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo)

                    Dim _ClientConfigBAL As New CLS_ClientConfiguration
                    _ClientConfigBAL.GetConfig()

                    rptDoc = New ReportDocument
                    Dim _FileDataSet As DataSet = Nothing
                    Dim _RPTPath As String = String.Empty

                    ' If the series is not found, building the file name below throws on Serie,
                    ' and the outer handler reports it.
                    Dim _SerieInfo As CLS_SerieInfo = (New CLS_SerieBAL() With {
                        .ConnectionString = CONFIG.SystemConnectionString
                    }).GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                    _FileDataSet = _ComprobanteBAL.GetReportDataSource(ComprobanteInfo, _SerieInfo)

                    If _PrintTemplateInfo IsNot Nothing Then
                        Dim _PrintTemplateBAL As New CLS_PrintTemplateBAL
                        ' Locates the .rpt the same way ShowPreviewReport does, so the exported
                        ' PDF matches the Crystal preview layout.
                        _RPTPath = gSystemConfig.TempDirectory + _PrintTemplateBAL.LookForRPTPublished(_PrintTemplateInfo)
                    Else
                        _RPTPath = gSystemConfig.TempDirectory + _ComprobanteBAL.LookForRPTPublished(ComprobanteInfo)
                    End If

                    ' The layout is loaded, then given the data, then given the QR code
                    ' parameters, all before Export runs.
                    rptDoc.Load(_RPTPath)
                    rptDoc.SetDataSource(_FileDataSet)
                    _ComprobanteBAL.LoadQRCodeParameters(rptDoc, ComprobanteInfo)

                    ' For a TempDirectory of C:\Tmp\, a series " A " and folio 15, the name is
                    ' C:\Tmp\A_15_ followed by 14 timestamp digits and .pdf.
                    _strFullFileName = String.Format("{0}{1}_{2}_{3}.pdf",
                        gSystemConfig.TempDirectory, _SerieInfo.Serie.Trim(), ComprobanteInfo.FolioNumber, Format(Now, "yyyyMMddHHmmss"))

                    _DiskFileDestinationOptions = New CrystalDecisions.Shared.DiskFileDestinationOptions
                    _DiskFileDestinationOptions.DiskFileName = String.Format("{0}", _strFullFileName)

                    ' ExportFormatType is assigned twice. The later PortableDocFormat value is the
                    ' one Export uses, together with the PdfRtfWordFormatOptions and the disk
                    ' destination.
                    rptDoc.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                    rptDoc.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                    rptDoc.ExportOptions.ExportFormatOptions = New PdfRtfWordFormatOptions()
                    rptDoc.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                    rptDoc.ExportOptions.DestinationOptions = _DiskFileDestinationOptions
                    rptDoc.Export()

                    Dim _GeneralConfigBAL As New CLS_GeneralConfigBAL
                    Dim _GeneralConfigInfo As CLS_GeneralConfigInfo = _GeneralConfigBAL.LoadGeneralConfiguracion
                    ' Uploads the export into the comprobante's "PDF" slot only when the
                    ' configuration asks for it and PDFFile was blank. That is the same slot the
                    ' re-read below looks in.
                    If _GeneralConfigInfo.SavePDFInDB And (ComprobanteInfo.PDFFile.Trim = String.Empty) Then
                        ComprobanteInfo.PDFFile = String.Format("{0}", _strFullFileName)

                        If (Not String.IsNullOrEmpty(ComprobanteInfo.PDFFile)) AndAlso IO.File.Exists(ComprobanteInfo.PDFFile) Then
                            'UPDATE FILE
                            Dim _FileFieldAttachmentBAL_ As New CLS_FileFieldAttachmentBAL With {
                                .ConnectionString = CONFIG.SystemConnectionString
                            }
                            _FileFieldAttachmentBAL_.UploadFile(ComprobanteInfo.ComprobanteBookId, "XML", ComprobanteInfo.Id, "PDF", gUsuario.Iniciales, ComprobanteInfo.PDFFile)
                        End If
                    End If

                    ' PDFFile is set to the exported path whether or not it was uploaded, before
                    ' SetStatusEnvio receives the comprobante.
                    ComprobanteInfo.PDFFile = String.Format("{0}", _strFullFileName)
                    _ComprobanteBAL.SetStatusEnvio(ComprobanteInfo)
                    _DiskFileDestinationOptions = Nothing

                    ' Queries the name again so that a PDF uploaded above is found. Without an
                    ' upload, the result depends on what the store already held.
                    If Comprobante Then
                        _FileName = _FileFieldAttachmentBAL.GetFileName(
                        ComprobanteInfo.ComprobanteBookId, "XML", ComprobanteInfo.Id, "PDF")
                    Else
                        _FileName = _FileFieldAttachmentBAL.GetFileName(
                        ComprobanteInfo.OperationBookId, "XML", ComprobanteInfo.OperationId, "PDF")
                    End If
                End If

                ' From here the method repeats the open-and-launch steps of ShowPreviewCBB,
                ' reading the book and record chosen by the flag.
                If Not String.IsNullOrWhiteSpace(_FileName) Then

                    _glbl_LogPath = IO.Path.Combine(Environment.CurrentDirectory, "Temp")
                    Dim _LogPathDir As New System.IO.DirectoryInfo(_glbl_LogPath)
                    If Not _LogPathDir.Exists Then
                        _LogPathDir.Create()
                    End If


                    Dim _id As String = Format(Now, "yyyyMMddHHmmss")
                    _LocalTempFile = _glbl_LogPath & _id & _FileName
                    Try
                        Dim _Data As Byte() = Nothing
                        If Comprobante Then
                            _Data = _FileFieldAttachmentBAL.GetFileData(ComprobanteInfo.ComprobanteBookId,
                                                           "XML",
                                                           ComprobanteInfo.Id, "PDF")
                        Else
                            _Data = _FileFieldAttachmentBAL.GetFileData(ComprobanteInfo.OperationBookId,
                                                           "XML",
                                                           ComprobanteInfo.OperationId, "PDF")
                        End If
                        If _Data IsNot Nothing Then
                            PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(_LocalTempFile, _Data)

                            Dim processInfo As New ProcessStartInfo(_LocalTempFile)
                            processInfo.WorkingDirectory = _glbl_LogPath

                            Dim _Process As New Process
                            _Process.StartInfo = processInfo
                            _Process.Start()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("No se puedo obtener informacion del Comprobante.{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same selection and guard as ShowPreviewPDF but on the "PDF2" field, and it never generates a
    ''' file. When nothing is stored under "PDF2", the method does nothing.
    ''' </summary>
    Public Shared Sub ShowPreviewPDF2(ByVal ComprobanteInfo As CLS_ComprobanteInfo, Optional Comprobante As Boolean = False)
        Try
            If ComprobanteInfo.Id > 0 AndAlso ComprobanteInfo.OperationBookId > 0 Then
                Dim _Book As New CLS_Book
                Dim _FileFieldAttachmentBAL As New CLS_FileFieldAttachmentBAL
                Dim _FileName As String
                If Comprobante Then
                    _FileName = _FileFieldAttachmentBAL.GetFileName(
                        ComprobanteInfo.ComprobanteBookId, "XML", ComprobanteInfo.Id, "PDF2")
                Else
                    _FileName = _FileFieldAttachmentBAL.GetFileName(
                        ComprobanteInfo.OperationBookId, "XML", ComprobanteInfo.OperationId, "PDF2")
                End If


                If Not String.IsNullOrWhiteSpace(_FileName) Then
                    Dim _LogPath As String
                    _LogPath = IO.Path.Combine(Environment.CurrentDirectory, "Temp")
                    Dim _LogPathDir As New System.IO.DirectoryInfo(_LogPath)
                    If Not _LogPathDir.Exists Then
                        _LogPathDir.Create()
                    End If


                    Dim _LocalTempFile As String
                    Dim _id As String = Format(Now, "yyyyMMddHHmmss")
                    ' Builds the local path in the same way as the other open methods: folder,
                    ' then a one-second timestamp, then the stored name, joined without changes.
                    _LocalTempFile = _LogPath & _id & _FileName
                    Try
                        Dim _Data As Byte() = Nothing
                        If Comprobante Then
                            _Data = _FileFieldAttachmentBAL.GetFileData(ComprobanteInfo.ComprobanteBookId,
                                                           "XML",
                                                           ComprobanteInfo.Id, "PDF2")
                        Else
                            _Data = _FileFieldAttachmentBAL.GetFileData(ComprobanteInfo.OperationBookId,
                                                           "XML",
                                                           ComprobanteInfo.OperationId, "PDF2")
                        End If
                        If _Data IsNot Nothing Then
                            PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(_LocalTempFile, _Data)

                            Dim processInfo As New ProcessStartInfo(_LocalTempFile)
                            processInfo.WorkingDirectory = _LogPath

                            Dim _Process As New Process
                            _Process.StartInfo = processInfo
                            _Process.Start()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("No se puedo obtener informacion del Comprobante.{0}", ex.Message))
        End Try
    End Sub

End Class
