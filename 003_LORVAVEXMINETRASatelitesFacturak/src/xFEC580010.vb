' Lists a company's issued invoice documents (CFD/CFDI) for a date range and lets the user
' preview, export or re-import the checked ones. Both search buttons get the company Rfc through
' CLS_CompaniaBAL, fetch a DataTable (one from a service proxy, one from a stored procedure) and
' bind it to ComprobanteGC sorted newest first. Row selection is tracked by a
' GridCheckMarksSelection over ComprobanteGV; every export path reads it, and each search clears
' it. The export handlers download each checked document's XML from blob storage, then write it to
' a chosen folder, show it in a dialog, or feed it back into CLS_ImportCFDBAL. The search, export
' and help handlers share bEnableEvents as a guard, so a second click is ignored until the first
' one's Finally block runs.
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Interfaces
Imports LORVAVEX.PROCNASA.[GLOBAL]

Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

Imports System.Xml
Imports System.IO

Public Class xFEC580010
    Implements iDocumentable

    Protected bStart As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard: each guarded handler sets it to False on entry and back to True in
    ''' Finally. The Async Sub handlers keep it False across their Await, so clicks that arrive
    ''' during a download, or during SetProgramMessage's DoEvents, fall through and do nothing.
    ''' </summary>
    Protected bEnableEvents As Boolean = True

    ''' <summary>
    ''' Created in Load over ComprobanteGV. The search handlers clear it in their Finally blocks,
    ''' and the export handlers read checked rows through SelectedCount and GetSelectedRow, so it
    ''' must exist before any of them runs.
    ''' </summary>
    Private CheckMarksSelectionArr As MINETRA.WinForms.Common.GridCheckMarksSelection

    Private mCLS_PERMISOS As CLS_PERMISOS

    Private mCLS_Invoices As CLS_Invoices

    ''' <summary>
    ''' An empty value means there is no help link: Load hides the help bar item, and the help click
    ''' skips Process.Start.
    ''' </summary>
    Private mUrlDocumentation As String = String.Empty

#Region "iDocumentable Implementation"
    Public Property UrlDocumentation As String Implements iDocumentable.UrlDocumentation
        Get
            Return mUrlDocumentation
        End Get
        Set(value As String)
            mUrlDocumentation = value
        End Set
    End Property
    Public Property ProgramadorAutor As String Implements iDocumentable.ProgramadorAutor
    Public Property FechaCreacionFormulario As Date Implements iDocumentable.FechaCreacionFormulario
    Public Property DescripcionFormulario As String Implements iDocumentable.DescripcionFormulario
    Public Property FechaModificacionFormulario As Date Implements iDocumentable.FechaModificacionFormulario
    Public Property ProgramadorUltimaModificacion As String Implements iDocumentable.ProgramadorUltimaModificacion
#End Region

#Region "Constructores Generales"

    Public Sub New()
        Me.InitializeComponent()
    End Sub

#End Region

#Region "Form Events"

    Private Sub xFEC580010_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub ExitBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarButtonItem.ItemClick
        Me.Close()
    End Sub

    Private Sub xFEC580010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VersionBarStaticItem.Caption = Application.ProductVersion
        ' If gUsuario is Nothing, the user-name caption keeps its designer value.
        If Not gUsuario Is Nothing Then
            UserNameBarStaticItem.Caption = gUsuario.Nombre
        End If
        ProgramMessageBarStaticItem.Caption = String.Empty
        If String.IsNullOrEmpty(UrlDocumentation) Then
            BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If
        FormNameBarStaticItem.Caption = MyBase.Name

        '
        ' Creamos el manejador de Selección de Marcas ...
        '
        CheckMarksSelectionArr = New MINETRA.WinForms.Common.GridCheckMarksSelection(ComprobanteGV)
    End Sub

#End Region

#Region "Form Detail Methods"

    ''' <summary>
    ''' Searches through CLS_FacturakServiceProxy.GetCFDIsXFechas with the company Rfc and both
    ''' editor dates. Each Exit Sub below still runs the Finally block, so the guard flag, cursor
    ''' and check marks are restored even when the input is rejected.
    ''' </summary>
    Private Sub BuscarCFDxFechaSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles BuscarCFDxFechaSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            Dim objThisCursor = System.Windows.Forms.Cursors.WaitCursor
            Cursor = objThisCursor

            Try

                Dim _CLS_ComprobanteBAL = New CLS_ComprobanteBAL

                If DateEditDesde.EditValue Is Nothing Then
                    MessageBox.Show("Fecha Desde!!!")
                    DateEditDesde.Focus()
                    Exit Sub
                End If

                If DateEditHasta.EditValue Is Nothing Then
                    MessageBox.Show("Fecha Hasta!!!")
                    DateEditHasta.Focus()
                    Exit Sub
                End If

                ' Equal dates pass, so a one-day search uses the same date in both editors; only a
                ' Hasta earlier than Desde is rejected.
                If DateEditHasta.DateTime < DateEditDesde.DateTime Then
                    MessageBox.Show("La Fecha Hasta debe ser mayor o igual a la Fecha Desde")
                    DateEditDesde.Focus()
                    Exit Sub
                End If

                Dim CompaniaInfoInstace As CLS_CompaniaInfo

                CompaniaInfoInstace = New CLS_CompaniaBAL().GetCompaniaInfo()

                Dim dt As DataTable = New CLS_FacturakServiceProxy().GetCFDIsXFechas(CompaniaInfoInstace.Rfc, DateEditDesde.DateTime,
                                                                                     DateEditHasta.DateTime)

                Dim dv = New DataView(dt)

                ' The sort needs a FechaEmitido column in the returned table. If that column is
                ' missing, the exception lands in the Catch below, and the grid keeps its previous
                ' data source because the assignment is never reached.
                dv.Sort = "FechaEmitido DESC"

                ComprobanteGC.DataSource = (dv)

            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo la siguiente exception: {0}", ex.Message))
            Finally
                ' Clearing after every search, successful or not, drops check marks that would
                ' otherwise refer to rows of the old result.
                CheckMarksSelectionArr.ClearSelection()

                SetProgramMessage(String.Empty)
                bEnableEvents = True
                objThisCursor = System.Windows.Forms.Cursors.Default
                Cursor = objThisCursor

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Busca Facturas por Fechas del Tab Comprobantes ..
    ''' </summary>
    Private Sub BuscarSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles BuscarSimpleButton.Click

        ' Applies the same validation as the service search, but the rows come from the stored
        ' procedure sp_ComprobantesXFechas, run through SqlHelper with a decrypted connection
        ' string.
        If bEnableEvents Then
            bEnableEvents = False
            Dim objThisCursor = System.Windows.Forms.Cursors.WaitCursor
            Cursor = objThisCursor

            Try
                Dim _CLS_ComprobanteBAL = New CLS_ComprobanteBAL
                '
                ' Primero se validan el rango de fechas ...
                ' Checamos que esten capturadas ambas fechas...
                '
                If DateEditDesde.EditValue Is Nothing Then
                    MessageBox.Show("Fecha Desde!!!")
                    DateEditDesde.Focus()
                    Exit Sub
                End If

                If DateEditHasta.EditValue Is Nothing Then
                    MessageBox.Show("Fecha Hasta!!!")
                    DateEditHasta.Focus()
                    Exit Sub
                End If
                '
                ' Revisamos que el Desde no esté después que el Hasta ...
                ' 
                If DateEditHasta.DateTime < DateEditDesde.DateTime Then
                    MessageBox.Show("La Fecha Hasta debe ser mayor o igual a la Fecha Desde")
                    DateEditDesde.Focus()
                    Exit Sub
                End If

                Dim CompaniaInfoInstace As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()

                ' Each key pairs with its value as a parameter for sp_ComprobantesXFechas; both
                ' DateTime values go in with whatever time part the editors hold.
                Dim htParametros As New Hashtable
                htParametros.Add("@Rfc", CompaniaInfoInstace.Rfc)
                htParametros.Add("@FechaDesde", DateEditDesde.DateTime)
                htParametros.Add("@FechaHasta", DateEditHasta.DateTime)

                Dim strConnection As Object = CLS_Encryption.AES256_Decrypt("<ENCRYPTED_CONNECTION_STRING>")

                Dim dt As DataTable = SqlHelper.ExecuteDataTable("sp_ComprobantesXFechas", htParametros, strConnection)

                ' A Nothing result leaves the grid bound to its previous data, while the Finally
                ' block still clears the check marks.
                If dt IsNot Nothing Then
                    Dim dv = New DataView(dt)

                    '
                    ' Ordenamos por Fecha Emitido ...
                    '
                    dv.Sort = "FechaEmitido DESC"

                    ComprobanteGC.DataSource = (dv)
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo la siguiente exception: {0}", ex.Message))
            Finally
                CheckMarksSelectionArr.ClearSelection()

                SetProgramMessage(String.Empty)
                bEnableEvents = True
                objThisCursor = System.Windows.Forms.Cursors.Default
                Cursor = objThisCursor

            End Try
        End If
    End Sub

#End Region

#Region "BarraMenu Events"

    ''' <summary>
    ''' Process.Start hands the URL to the shell, which opens it with the registered handler. Any
    ''' failure to start is caught and shown in a message box.
    ''' </summary>
    Private Sub XtraToolTipHelpBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem1.ItemClick

        If bEnableEvents Then
            bEnableEvents = False
            Dim objThisCursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Cursor = objThisCursor
            Try
                If Not String.IsNullOrEmpty(UrlDocumentation) Then
                    Process.Start(UrlDocumentation)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo el siguiente error: {0}", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                bEnableEvents = True
                objThisCursor = System.Windows.Forms.Cursors.Default
                Me.Cursor = objThisCursor
            End Try
        End If
    End Sub

#End Region

#Region "Clases Pivot Grid Options"

    Private Sub BarStaticItem5_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem5.ItemClick
        ComprobanteGV.ShowPrintPreview()
    End Sub

    Private Sub BarStaticItem6_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem6.ItemClick
        Dim strFile As String = CLS_Excel.ExportAndOpenExcelFile(ComprobanteGV)
    End Sub

    Private Sub BarStaticItem7_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem7.ItemClick
        ComprobanteGV.ShowFindPanel()
    End Sub

    ''' <summary>
    ''' Pumps the message queue so the new caption repaints before long work continues. Pumping can
    ''' also deliver clicks, which the bEnableEvents guard turns away.
    ''' </summary>
    Protected Sub SetProgramMessage(ByVal Message As String)
        ProgramMessageBarStaticItem.Caption = Message
        Application.DoEvents()
    End Sub

#End Region

#Region "Export Methods"

    ''' <summary>
    ''' Re-imports the checked documents. It downloads their XML into a fresh CFDTemp folder, loads
    ''' every file from that folder with CLS_ImportCFDBAL as issued (Emitido) documents, and imports
    ''' each row, counting successes.
    ''' </summary>
    Private Async Sub ExportarXLSClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem4.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try
                ' The folder is resolved against the process's current directory at click time.
                Dim strPath As String = IO.Path.Combine(Environment.CurrentDirectory, "CFDTemp")

                ' The folder is deleted recursively before each run, so files left from an earlier
                ' run are not imported again alongside the current selection.
                If IO.Directory.Exists(strPath) Then
                    IO.Directory.Delete(strPath, True)
                End If

                If Not IO.Directory.Exists(strPath) Then
                    IO.Directory.CreateDirectory(strPath)
                End If

                Await ExportarCFDs(strPath)

                Dim objImportCFDBAL As CLS_ImportCFDBAL
                Dim row As DataRow
                Dim nCount As Integer
                Dim xmlDoc As XmlDocument

                Dim objGeneralConfigBAL As New CLS_GeneralConfigBAL

                ' The shared configuration is loaded on the first click that finds it Nothing and
                ' reused by later clicks.
                If gGeneralConfig Is Nothing Then
                    gGeneralConfig = objGeneralConfigBAL.LoadGeneralConfiguracion()
                End If

                objImportCFDBAL = New CLS_ImportCFDBAL(CLS_ComprobanteInfo.eCFDDirection.Emitido, gGeneralConfig.ImportedDirectory) With {.TempPath = strPath}

                objImportCFDBAL.LoadFilesFromDirectory(strPath)

                nCount = 0

                If objImportCFDBAL.ImportCFDXMLTable IsNot Nothing AndAlso objImportCFDBAL.ImportCFDXMLTable.Rows.Count > 0 Then
                    For Each row In objImportCFDBAL.ImportCFDXMLTable.Rows
                        Dim objFacturaHandler As New CFDLib.Bussines.FacturaHandler

                        xmlDoc = New XmlDocument

                        xmlDoc.LoadXml(row("XML").ToString())

                        ' RfcEmisor is overwritten from the parsed XML before ImportCFD reads it,
                        ' so the import uses the value carried by the document itself rather than
                        ' whatever the loader placed in that column.
                        row("RfcEmisor") = objFacturaHandler.GetDocumentAttribute(xmlDoc, "RfcEmisor")

                        ' nCount counts only rows for which ImportCFD returns True; a False result
                        ' is passed over silently. An exception ends the loop, and the summary
                        ' message is not shown.
                        If objImportCFDBAL.ImportCFD(row("UUID").ToString().Trim(), row("RfcEmisor").ToString().Trim(), row, "Importacion", False, Nothing) Then
                            nCount += 1
                        End If
                    Next
                End If

                MessageBox.Show(String.Format("Se importaron {0} comprobantes", nCount), "Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Catch er As Exception

                MessageBox.Show(String.Format("Se produjo un Error: {0}", er.Message))

            Finally

                Me.SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Downloads the blob of the first checked row only, however many rows are checked, and opens
    ''' its XML in a modal xFEC750010 dialog owned by the parent form. It writes no file.
    ''' </summary>
    Private Async Sub ExportarXMLClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem3.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try

                If CheckMarksSelectionArr.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar al menos un documento a exportar")
                    ' Exit Try jumps to Finally, so the flag, cursor and status text are reset.
                    Exit Try
                End If

                Me.SetProgramMessage("Exportando Datos...")

                Dim bc As New BlobStorage.BlobStorage

                ' The blob name is built from two grid columns. For example, FolioInterno 120 and
                ' EstadoFactura E give CFD_120_E.xml, the same name ExportarCFDs builds for that
                ' row.
                Dim strBlobName As String = "CFD_" + TryCast(CheckMarksSelectionArr.GetSelectedRow(0), DataRowView)("FolioInterno") + "_" + TryCast(CheckMarksSelectionArr.GetSelectedRow(0), DataRowView)("EstadoFactura") + ".xml"

                ' While the download is awaited, the UI thread stays free, and bEnableEvents stays
                ' False until Finally.
                Dim ms As MemoryStream = Await bc.GetBlob(CLS_Encryption.Decrypt(EncriptaBAL.valor), "minetra", strBlobName)

                ms.Flush()

                ' Rewinding to 0 makes ReadToEnd start at the first byte, wherever the download
                ' left the stream position.
                ms.Position = 0

                Dim comprobante As New CLS_ComprobanteInfo

                Dim myMemoryStreamReader As New StreamReader(ms)

                comprobante.CFDXML = myMemoryStreamReader.ReadToEnd()

                Call New xFEC750010(comprobante).ShowDialog(Me.ParentForm)

            Catch er As Exception

                MessageBox.Show(String.Format("Se produjo un Error: {0}", er.Message))

            Finally

                Me.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes every checked document's XML into a folder the user picks, after a Yes/No
    ''' confirmation; answering No ends without a message.
    ''' </summary>
    Private Async Sub ExportarPDFClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarStaticItem2.ItemClick
        If bEnableEvents Then
            bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try

                If CheckMarksSelectionArr.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar al menos un documento a exportar")
                    Exit Try
                End If

                Me.SetProgramMessage("Exportando Datos...")

                If CheckMarksSelectionArr.SelectedCount = 0 Then
                    MessageBox.Show("No hay documentos seleccionados para exportar")
                    Exit Try
                End If

                If CheckMarksSelectionArr.SelectedCount > 0 AndAlso MessageBox.Show("¿Desea exportar los documentos seleccionados?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    Dim FolderBrowserDialog1 As New FolderBrowserDialog

                    ' The dialog result is not examined. Cancelling leaves SelectedPath empty,
                    ' which the test below catches.
                    FolderBrowserDialog1.ShowDialog()

                    Dim directory As String = FolderBrowserDialog1.SelectedPath

                    If directory = String.Empty Then
                        MessageBox.Show("Debe seleccionar un directorio")
                        Exit Try
                    End If

                    directory = String.Format("{0}", directory)

                    ' Files are saved under the chosen folder; existing files are never
                    ' overwritten, because ExportarCFDs picks a free name for each one.
                    Await ExportarCFDs(directory)

                    MessageBox.Show(String.Format("Los documentos se exportaron en: {0}", directory), "Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                End If

            Catch er As Exception

                MessageBox.Show(String.Format("Se produjo un Error: {0}", er.Message))

            Finally

                Me.SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Downloads each checked row's blob in selection order and saves it as
    ''' CFD_&lt;Serie&gt;&lt;Folio&gt;.xml in strPath. An exception on any row stops the loop and
    ''' propagates to the caller's Catch, and files saved before it stay on disk.
    ''' </summary>
    Private Async Function ExportarCFDs(strPath As String) As Task
        For nIndex As Integer = 0 To CheckMarksSelectionArr.SelectedCount - 1 Step 1

            Dim bc As New BlobStorage.BlobStorage

            Dim strBlobName As String = "CFD_" + TryCast(CheckMarksSelectionArr.GetSelectedRow(nIndex), DataRowView)("FolioInterno") + "_" + TryCast(CheckMarksSelectionArr.GetSelectedRow(nIndex), DataRowView)("EstadoFactura") + ".xml"

            ' Each download is awaited before the next starts, so rows are fetched one at a time,
            ' using the same blob naming as ExportarXMLClick.
            Dim ms As MemoryStream = Await bc.GetBlob(CLS_Encryption.Decrypt(EncriptaBAL.valor), "minetra", strBlobName)

            Dim nCount As Integer

            ms.Flush()

            ms.Position = 0

            Dim comprobante = New CLS_ComprobanteInfo

            Dim strFileName As String

            Dim xmlDoc As XmlDocument

            Dim strNumero As String

            Dim strCfdXml As String = New StreamReader(ms).ReadToEnd()

            ' Serie and Folio are trimmed, so padded column values do not put spaces into the file
            ' name; an empty Serie simply drops out, giving for example CFD_15.xml.
            Dim strSerie As String = TryCast(CheckMarksSelectionArr.GetSelectedRow(nIndex), DataRowView)("Serie").ToString().Trim()

            Dim strFolio As String = TryCast(CheckMarksSelectionArr.GetSelectedRow(nIndex), DataRowView)("Folio").ToString().Trim()

            xmlDoc = New XmlDocument

            ' Parsing before saving means a blob that is not well-formed XML throws here instead
            ' of producing a broken file. xmlDoc.Save re-serializes the parsed document rather
            ' than copying the downloaded bytes.
            xmlDoc.LoadXml(strCfdXml)

            strFileName = String.Empty

            nCount = 0

            strNumero = String.Empty

            ' Picks the first free name. With Serie A and Folio 15, the first pass has nCount 0
            ' and tries CFD_A15.xml; if that exists, nCount is 1 and CFD_A15(1).xml is tried, then
            ' CFD_A15(2).xml, and so on. Two rows with the same Serie and Folio, or files from an
            ' earlier export, therefore get distinct names.
            Do
                If nCount > 0 Then
                    strNumero = String.Format("({0})", nCount)
                End If

                Dim strArchivo As String = String.Format("CFD_{0}{1}{2}.xml", strSerie, strFolio, strNumero)

                strFileName = IO.Path.Combine(strPath, _
                                            strArchivo)
                nCount += 1
            Loop While IO.File.Exists(strFileName)

            xmlDoc.Save(strFileName)

        Next
    End Function

#End Region

End Class
