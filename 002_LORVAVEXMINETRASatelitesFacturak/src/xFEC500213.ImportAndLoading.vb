' Drives a pre-invoice maintenance form. Toolbar handlers read the checked grid rows, rebuild each
' operation from its series and voucher type, and pass it to the addenda editor, to the print
' preview selector or to deletion. Import handlers scan a configured input folder for CSV or XML
' files, strip spaces and commas from the file names, and hand each file to a parser chosen by
' configuration. InitData reloads the voucher type list, warns about series near their last folio
' and refills the pending-operations table, which LoadGridDataSource filters into the grid.
' HamptomOnQConfigInfo is shared state: it supplies the folder, the parser type and the grid's
' series filter, and only the XML import handler here reloads it.
Imports System.IO
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports CFDLib

Partial Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Opens the addenda editor for the first checked row only; any other checked rows are ignored
    ''' and then unchecked in Finally.
    ''' </summary>
    Private Sub AddendaBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarLargeButtonItem.ItemClick
        ' bEnableEvents works as a re-entry guard: a second click while this runs does nothing.
        ' Finally restores the flag and the cursor even when a lookup throws.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                    ' The row's num_doc and serie identify the operation. The series record
                    ' supplies both the operation type and the book used by GetOperacion.
                    Dim num_doc As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                    Dim SerieDescripcion As String = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")

                    Dim SerieBAL As New BusinessLayer.CLS_SerieBAL
                    Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(SerieDescripcion)
                    Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                    Dim TipoComprobante As CLS_TipoComprobanteInfo = TipoComprobanteBAL.GetTipoComprobante(SerieInfo.OperationType)
                    Dim OperacionBAL As New CLS_OperacionBAL
                    Dim OperacionInfo As CLS_OperacionInfo = OperacionBAL.GetOperacion(SerieInfo, num_doc)
                    ' The voucher type must be attached before SelectAddenda, because that call
                    ' reads TipoOperacion from it together with the receiver RFC and the order
                    ' number.
                    OperacionInfo.TipoComprobante = TipoComprobante

                    Dim addenda As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(OperacionInfo.Receptor.Rfc, OperacionInfo.TipoComprobante.TipoOperacion, OperacionInfo.NumeroOrden)
                    CLS_Addenda.PerformAddendaEditForm(OperacionInfo, addenda)
                End If
            Catch ex As Exception
                MessageBox.Show($"ExportExcelBarLargeButtonItem_ItemClick: {ex.Message}")
            Finally
                TempGridCheckMarksSelection.ClearSelection()
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the preview for the first checked row only. The progress bar is sized to the checked
    ''' count but advances once.
    ''' </summary>
    Private Sub PrintPreviewBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarLargeButtonItem.ItemClick
        Try
            Dim OperacionBAL As New CLS_OperacionBAL
            Dim SerieBAL As New BusinessLayer.CLS_SerieBAL
            Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL

            XtraProgressControl1.Visible = True
            XtraProgressControl1.BringToFront()
            XtraProgressControl1.Reset()
            XtraProgressControl1.MaxValue = TempGridCheckMarksSelection.SelectedCount
            ' DoEvents lets the progress control paint before the blocking data lookups start.
            Application.DoEvents()

            'PREPARACION DE LOS DATOS
            If TempGridCheckMarksSelection.SelectedCount > 0 Then

                Dim num_doc As String = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                Dim SerieDescripcion As String = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("serie")

                Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(SerieDescripcion)
                Dim TipoComprobante As CLS_TipoComprobanteInfo = TipoComprobanteBAL.GetTipoComprobante(SerieInfo.OperationType)

                'preparar la informacion agregando detalles.
                Dim OperacionInfo As CLS_OperacionInfo = OperacionBAL.GetOperacion(SerieInfo, num_doc)
                ' The invoice date is stamped with the current time so the preview shows today's
                ' date, not the stored one.
                OperacionInfo.InvoiceDate = Now
                OperacionInfo.TipoComprobante = TipoComprobante

                CLS_FacturaPreview.ShowPreviewSelector(OperacionInfo, SerieInfo, TipoComprobante)

                XtraProgressControl1.PerformStep()
                Application.DoEvents()
            End If

            ' The bar is hidden and the selection cleared both here and in Finally, so the form
            ' ends up in the same state whether the preview succeeds or throws.
            XtraProgressControl1.Visible = False

            TempGridCheckMarksSelection.ClearSelection()
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}")
        Finally
            XtraProgressControl1.Visible = False
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the grid's find panel, so the user can search the rows now shown in the grid.
    ''' </summary>
    Private Sub bbtnAutoFilter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAutoFilter.ItemClick
        Try
            GridView1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("bbtnAutoFilter_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each checked row, deletes the pre-invoice and then undoes the marks that linked source
    ''' records to it. The confirmation is asked once for the whole selection.
    ''' </summary>
    Private Sub BarLargeButtonItemEliminar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarLargeButtonItem.ItemClick
        Try
            Dim OperacionBAL As New CLS_OperacionBAL
            Dim OperacionInfo As New CLS_OperacionInfo
            Dim SerieBAL As New BusinessLayer.CLS_SerieBAL


            If MessageBox.Show("¿Confirma que desea eliminar la pre-factura seleccionada?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                'eliminar la pre-factura seleccionados.
                For ContRegistro As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                    ' GetSelectedRow is indexed by position in the check selection, not by grid
                    ' row handle.
                    Dim num_doc As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(ContRegistro), DataRowView)("num_doc")
                    Dim SerieDescripcion As String = TryCast(TempGridCheckMarksSelection.GetSelectedRow(ContRegistro), DataRowView)("serie")


                    Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSeriesBySerie(SerieDescripcion)
                    OperacionInfo = New CLS_OperacionInfo
                    ' The operation is read before Delete because its ExtraNumerico9 is needed
                    ' afterwards to find the book the pre-invoice was built from.
                    OperacionInfo = OperacionBAL.GetOperacion(SerieInfo, num_doc)
                    OperacionBAL.Delete(SerieInfo.BookId, num_doc)

                    Dim BookBAL As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
                    Dim BookInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo
                    Dim sSql As String

                    ' ExtraNumerico9 holds a book id. When it is zero or negative no source book
                    ' is released.
                    Dim ExtraNumerico9 As Integer = Convert.ToInt32(OperacionInfo.ExtraNumerico9)

                    If ExtraNumerico9 > 0 Then
                        BookInfo = BookBAL.GetBook(ExtraNumerico9)

                        ' Each of the three known source books marks its header rows by storing
                        ' num_doc in a flag column; resetting that column to 0 frees those rows to
                        ' be invoiced again. Any other book name is left untouched.
                        Select Case BookInfo.Name
                            Case "Hilton_FGRecepcion"
                                ' An empty header table name would produce invalid SQL, so the
                                ' update is skipped.
                                If BookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set extranumerico10 = 0 where extranumerico10 = {0}", num_doc, BookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If
                            Case "Hilton_Boletos"
                                If BookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set isfacturado = 0 where isfacturado = {0}", num_doc, BookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If
                            Case "Hilton_Consumos"
                                If BookInfo.HeaderTableName.Trim() <> "" Then
                                    sSql = String.Format("update {1} set isfacturado = 0 where isfacturado = {0}", num_doc, BookInfo.HeaderTableName)
                                    SqlHelper.ExecuteNonQuery(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 30)
                                End If
                        End Select

                    End If


                    ' The series' own book holds the header and detail rows that were tagged with
                    ' this num_doc through extranumerico7 and extranumericodet7.
                    BookInfo = BookBAL.GetBook(SerieInfo.BookId)

                    'recuperar el foliopre cp "Consec"
                    sSql = String.Format("select nocontrol from {0} where extranumerico7 = {1}", BookInfo.HeaderTableName, num_doc)
                    ' This lookup must run before the unlink update below, because it filters on
                    ' extranumerico7 = num_doc, which that update sets to 0.
                    Dim nocontrol As String = Convert.ToString(SqlHelper.ExecuteScalar(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300))


                    If Not String.IsNullOrEmpty(nocontrol) Then
                        ' A leading "X" means the prefix was put on nocontrol and nodeorden. SQL
                        ' substring is 1-based, so starting at 2 drops exactly that first
                        ' character, e.g. "X1234" becomes "1234".
                        If nocontrol.Substring(0, 1) = "X" Then
                            sSql = String.Format("update {0} set nocontrol = substring(rtrim(ltrim(nocontrol)),2,50) , nodeorden = substring(rtrim(ltrim(nodeorden)),2,50) where extranumerico7 = {1}", BookInfo.HeaderTableName, num_doc)
                        Else
                            ' Otherwise the detail rows carry the prefix in extranumericodet10.
                            ' str() right-pads the number, the trims remove that padding, and
                            ' substring from 3 drops the first two digits: 12345 becomes "12345",
                            ' then "345".
                            sSql = String.Format("update {0} set extranumericodet10 = substring(rtrim(ltrim(str(extranumericodet10))),3,50) where extranumericodet7 = {1} ", BookInfo.DetailTableName, num_doc)
                        End If
                    Else
                        ' An empty or null nocontrol takes the same detail-table path as a value
                        ' without the "X" prefix.
                        sSql = String.Format("update {0} set extranumericodet10 = substring(rtrim(ltrim(str(extranumericodet10))),3,50) where extranumericodet7 = {1} ", BookInfo.DetailTableName, num_doc)
                    End If

                    SqlHelper.ExecuteNonQuery(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)

                    ' Both tables are unlinked in one batch sent as a single command. The num_doc
                    ' > 0 condition leaves rows with a zero or negative num_doc alone.
                    sSql = String.Format("Update {0} set extranumerico7 = 0 where extranumerico7 = {2} and num_doc > 0 update {1} set extranumericodet7 = 0 where extranumericodet7 = {2} and num_doc > 0", BookInfo.HeaderTableName, BookInfo.DetailTableName, num_doc)
                    SqlHelper.ExecuteNonQuery(sSql, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, 300)

                Next

                ' The grid is reloaded only after every selected row has been handled. An
                ' exception part-way stops the loop, and rows already deleted stay deleted.
                TempGridCheckMarksSelection.ClearSelection()
                InitData()
            End If

        Catch ex As Exception
            MessageBox.Show("BarLargeButtonItem1_ItemClick : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Imports every CSV in the configured input folder using the parser type stored in
    ''' HamptomOnQConfigInfo. That object must already be loaded, since this handler does not reload
    ''' it.
    ''' </summary>
    Private Sub bbtnExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportOnQ.ItemClick
        Try
            Dim cont As Integer = 0
            Dim InputDirectory As String = HamptomOnQConfigInfo.DirectorioDeEntrada
            ' gSystemConfig keeps the raw configured path, before mod_path_ normalizes it for
            ' local use.
            gSystemConfig.InputDirectory = InputDirectory

            InputDirectory = PROCNASA.Funciones.mod_path_(InputDirectory.Trim())

            If String.IsNullOrEmpty(InputDirectory.Trim()) Then
                MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos CSV")
                Return
            End If

            If Not Directory.Exists(InputDirectory) Then
                MessageBox.Show("No existe el Directorio de Entrada para los Archivos CSV: " & InputDirectory)
                Return
            End If

            ' The first pass renames files by copy-then-delete to their name without spaces or
            ' commas. A file with no such characters maps to its own name, finds it existing and
            ' is skipped. A file whose cleaned name is taken by another file keeps its original
            ' name.
            Dim arrFiles As String() = Directory.GetFiles(InputDirectory, "*.csv")

            If arrFiles IsNot Nothing AndAlso arrFiles.Length > 0 Then
                For Each archivo In arrFiles
                    Dim fi As New FileInfo(archivo)
                    Dim nuevo_nombre As String
                    nuevo_nombre = comprobarArchivo(fi)
                    If Not File.Exists(IO.Path.Combine(fi.Directory.FullName, nuevo_nombre)) Then
                        File.Copy(fi.FullName, IO.Path.Combine(fi.Directory.FullName, nuevo_nombre))
                        File.Delete(fi.FullName)
                    End If
                Next

                ' The folder is listed again so the parsing loop sees the renamed files rather
                ' than the stale names.
                arrFiles = Directory.GetFiles(InputDirectory, "*.csv")

                For Each archivo In arrFiles
                    Dim fi As New FileInfo(archivo)
                    Dim GalbedexOnQBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_GalbedexOnQBAL

                    ' TipoInterfaz 0, 1 and 2 pick one of three CSV layouts. Any other value shows
                    ' a message and stops at the first file, so cont stays 0.
                    If HamptomOnQConfigInfo.TipoInterfaz = 0 Then
                        GalbedexOnQBAL.GetDataXLS(fi)
                    ElseIf HamptomOnQConfigInfo.TipoInterfaz = 1 Then
                        GalbedexOnQBAL.GetDataXLSTampico(fi)
                    ElseIf HamptomOnQConfigInfo.TipoInterfaz = 2 Then
                        GalbedexOnQBAL.GetDataXLSHilton(fi)
                    Else
                        MessageBox.Show("No existe este tipo de proceso, verifique la Configuración del OnQ.", "LORVAVEX")
                        Exit For
                    End If

                    ' cont counts files handed to a parser, not invoices inside them. The final
                    ' message reports that count.
                    cont += 1

                Next
            End If

            MessageBox.Show("Total de Facturas Importadas: " & cont)

            TempGridCheckMarksSelection.ClearSelection()
            InitData()

        Catch ex As Exception
            MessageBox.Show($"bbtnExcel_ItemClick: {ex.Message}")
        End Try
    End Sub



    ''' <summary>
    ''' When the general import process is 2, it reloads the shared interface configuration and, for
    ''' interface type 4, runs the XML import below instead. In every other case it imports XML
    ''' files with the second XML importer, using its own folder setting.
    ''' </summary>
    Private Sub bbtnImportNavision_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnImportNavision.ItemClick
        Try

            If GeneralConfig IsNot Nothing Then
                If GeneralConfig.ImportProcessPrefacturas = 2 Then '1= Navision ; 2=Excel;


                    'Cargamnos la configuracion de OnQ
                    Dim OnQBAL As New BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                    ' This assignment also replaces the configuration that the CSV handler and the
                    ' grid's series filter read later.
                    HamptomOnQConfigInfo = OnQBAL.LoadGeneralConfiguracion()


                    Select Case HamptomOnQConfigInfo.TipoInterfaz
                        Case 4  'XML
                            ImportXMLOnQ()
                            Return
                    End Select
                End If
            End If





            Dim cont As Integer = 0
            Dim XMLNavisionBAL As New BusinessLayer.Interfaces.CLS_XMLNavisionBAL
            Dim InputDirectory As String = XMLNavisionBAL.LoadGeneralConfiguracion.DirectorioEntrada
            gSystemConfig.InputDirectory = InputDirectory

            InputDirectory = PROCNASA.Funciones.mod_path_(InputDirectory.Trim())

            If String.IsNullOrEmpty(InputDirectory.Trim()) Then
                MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos XML")
                Return
            End If


            If Not Directory.Exists(InputDirectory) Then
                MessageBox.Show($"No existe el Directorio de Entrada para los Archivos XML: {InputDirectory}")
                Return
            End If

            Dim XMLNavisionInfo As EntityObjects.Interfaces.CLS_XMLNavisionInfo

            Dim XMLNavisionBAL1 As New BusinessLayer.Interfaces.CLS_XMLNavisionBAL
            ' The configuration passed to each ImportXMLMGARZA call is read once before the loop,
            ' so every file in the run uses the same settings.
            XMLNavisionInfo = XMLNavisionBAL1.LoadGeneralConfiguracion()

            Dim arrFiles As String() = Directory.GetFiles(InputDirectory, "*.xml")

            If arrFiles IsNot Nothing AndAlso arrFiles.Length > 0 Then
                For Each archivo In arrFiles
                    Dim fi As New FileInfo(archivo)
                    Dim nuevo_nombre As String
                    nuevo_nombre = comprobarArchivo(fi)

                    If Not File.Exists(IO.Path.Combine(fi.Directory.FullName, nuevo_nombre)) Then
                        File.Copy(fi.FullName, IO.Path.Combine(fi.Directory.FullName, nuevo_nombre))
                        File.Delete(fi.FullName)
                    End If
                Next

                ' The folder is listed again after the renames, as in the CSV import.
                arrFiles = Directory.GetFiles(InputDirectory, "*.xml")

                For Each archivo In arrFiles
                    Dim fi As New FileInfo(archivo)
                    Dim XMLNavision As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_XMLNavisionBAL
                    XMLNavision.ImportXMLMGARZA(fi, XMLNavisionInfo)
                    cont += 1
                Next
            End If

            MessageBox.Show($"Total de Facturas Importadas: {cont}")

            ' Clearing is done only when the grid has rows. Afterwards InitData rebuilds the data
            ' source anyway.
            If GridView1.RowCount > 0 Then
                TempGridCheckMarksSelection.ClearSelection()
            End If

            InitData()
        Catch ex As Exception
            MessageBox.Show($"bbtnImportNavision_ItemClick: {ex.Message}")
        End Try
    End Sub

    Private Sub SalirBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SalirBarLargeButtonItem.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps positions 0 to 4 of the returned permission list to the new, edit, preview, addenda and
    ''' CFD buttons. When the list is Nothing the buttons keep their designer state.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim PermissionBAL As New BusinessLayer.CLS_PermissionBAL
            FacturakPermissions = PermissionBAL.GetUserPermissionsOverFacturak()


            If FacturakPermissions IsNot Nothing Then
                bbtnNuevo.Enabled = FacturakPermissions(0)
                bbtnEditar.Enabled = FacturakPermissions(1)
                PrintPreviewBarLargeButtonItem.Enabled = FacturakPermissions(2)
                AddendaBarLargeButtonItem.Enabled = FacturakPermissions(3)
                bbtnCFD.Enabled = FacturakPermissions(4)
            End If

        Catch ex As Exception
            MessageBox.Show($"LoadUserPermissions: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Refills the operation-type combo, checks every series for the folio warning, reloads the
    ''' pending operations and the product catalog. The import and delete handlers call it so the
    ''' grid reflects their changes.
    ''' </summary>
    Private Sub InitData()
        Try

            Dim TipoComprobanteBAL As New CLS_TipoComprobanteBAL
            Dim lstTipoComprobante As List(Of CLS_TipoComprobanteInfo) = TipoComprobanteBAL.GetTiposComprobante
            Dim cbiCol As DevExpress.XtraEditors.Controls.ComboBoxItemCollection
            cbiCol = cmbOperacionType.Properties.Items
            With cbiCol
                ' BeginUpdate/EndUpdate batch the Clear and the Adds so the combo redraws once.
                .BeginUpdate()
                .Clear()

                For Each foo As CLS_TipoComprobanteInfo In lstTipoComprobante
                    .Add(foo.Descripcion)
                Next

                .EndUpdate()
            End With

            'COMPRUBEA SI EL ULTIMO FOLIO CAPTURADO ES MENOR QUE EL FOLIO INICAL
            'MUESTRA EL ALERTA
            Dim SerieBAL As New BusinessLayer.CLS_SerieBAL
            Dim lst As List(Of CLS_SerieInfo)
            lst = SerieBAL.GetSeries
            For Each Serie As CLS_SerieInfo In lst
                ' Each series is fetched again by Id, and the full record supplies LastFolio and
                ' NextFolio.
                Dim SerieInfo As CLS_SerieInfo = SerieBAL.GetSerie(Serie.Id)
                ' The warning mark is 90% of LastFolio, converted to Integer. With LastFolio = 500
                ' it is 500 - 50 = 450.
                Dim foliodesechable As Integer = (-(SerieInfo.LastFolio * (10 / 100)) + SerieInfo.LastFolio)
                ' Equality means the warning fires only when the last used folio (NextFolio - 1)
                ' sits exactly on the mark. With LastFolio = 500 and NextFolio = 451 the message
                ' reports 50 folios left; at NextFolio 452 there is no message.
                If foliodesechable = SerieInfo.NextFolio - 1 Then
                    MessageBox.Show($"La serie {SerieInfo.Serie.ToString().Trim()} está a {SerieInfo.LastFolio - foliodesechable} folios de terminar.", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Next

            Dim OperacionBAL As New CLS_OperacionBAL

            ' PreFacturasPorUsuario selects the per-user query. Otherwise the query uses the
            ' Campos field list with no extra filter.
            If PreFacturasPorUsuario Then
                dtOperationTable = OperacionBAL.GetOperacionesPendientesTablePorUsuario
            Else
                dtOperationTable = OperacionBAL.GetOperacionesPendientesTable(Campos, Nothing)
            End If


            LoadGridDataSource()

            ' dtCatalagoProductos is taken from the header table of the book named "eProduct".
            Dim dtBook As New CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eProduct")
            dtCatalagoProductos = dtBook.HeaderTable

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Wraps the pending-operations table in a filtered view. Setting DataSource to Nothing first
    ''' forces the grid to rebind even if the table object is the same.
    ''' </summary>
    Private Sub LoadGridDataSource()
        Try
            GridControl1.DataSource = Nothing
            Application.DoEvents()

            Dim dv As New DataView(dtOperationTable)
            ' Shows only rows not yet generated (isGenerated other than 1, or null) whose Serie
            ' equals the configured ticket series, so this depends on HamptomOnQConfigInfo being
            ' loaded.
            dv.RowFilter = String.Format("(isGenerated<>1 or isGenerated is null) and Serie = '{0}'", HamptomOnQConfigInfo.SerieBoletos)
            GridControl1.DataSource = dv


            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show($"LoadGridDataSource: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Centers the progress control in the client area. The "/" results are Doubles rounded on
    ''' assignment to the Integer Top/Left properties.
    ''' </summary>
    Private Sub CenterControls()
        XtraProgressControl1.Top = (Me.ClientSize.Height / 2) - (XtraProgressControl1.Height / 2)
        XtraProgressControl1.Left = (Me.ClientSize.Width / 2) - (XtraProgressControl1.Width / 2)
    End Sub


    ''' <summary>
    ''' Returns the file name, extension included, with every space and comma removed, e.g. "fact
    ''' 1,2.csv" becomes "fact12.csv". Mid is 1-based, hence the loop from 1 to Length. On an
    ''' exception it shows the message and returns "".
    ''' </summary>
    Public Function comprobarArchivo(ByVal fileName As FileInfo) As String
        Dim cadena As String = ""

        Try
            Dim nombre As String = ""
            For i As Integer = 1 To fileName.Name.Length
                If (Mid(fileName.Name, i, 1) = " ") Or (Mid(fileName.Name, i, 1) = ",") Then
                    nombre = nombre & ""
                Else
                    nombre = nombre & Mid(fileName.Name, i, 1)
                End If
            Next
            cadena = nombre
        Catch ex As Exception
            MessageBox.Show($"comprobarArchivo: {ex.Message}")
        End Try

        Return cadena
    End Function

    ''' <summary>
    ''' XML import for interface type 4, reached only from the import handler above. It returns
    ''' False when the folder is unset or missing, and True otherwise, even when no files are found.
    ''' </summary>
    Private Function ImportXMLOnQ() As Boolean
        Dim cont As Integer = 0
        Dim InputDirectory As String = HamptomOnQConfigInfo.DirectorioDeEntrada
        gSystemConfig.InputDirectory = InputDirectory

        InputDirectory = PROCNASA.Funciones.mod_path_(InputDirectory.Trim())


        If String.IsNullOrEmpty(InputDirectory.Trim()) Then
            MessageBox.Show("No está configurado el Directorio de Entrada para los Archivos XML")
            Return False
        End If

        If Not Directory.Exists(InputDirectory) Then
            MessageBox.Show($"No existe el Directorio de Entrada para los Archivos XML: {InputDirectory}")
            Return False
        End If

        ' Same rename-then-rescan sequence as the other imports, so the importer receives the
        ' names without spaces or commas.
        Dim arrFiles As String() = Directory.GetFiles(InputDirectory, "*.xml")

        If arrFiles IsNot Nothing AndAlso arrFiles.Length > 0 Then
            For Each archivo In arrFiles
                Dim fi As New FileInfo(archivo)
                Dim nuevo_nombre As String
                nuevo_nombre = comprobarArchivo(fi)
                If Not File.Exists(IO.Path.Combine(fi.Directory.FullName, nuevo_nombre)) Then
                    File.Copy(fi.FullName, IO.Path.Combine(fi.Directory.FullName, nuevo_nombre))
                    File.Delete(fi.FullName)
                End If
            Next

            arrFiles = Directory.GetFiles(InputDirectory, "*.xml")

            For Each archivo In arrFiles
                Dim fi As New FileInfo(archivo)
                Dim GalbedexOnQBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_GalbedexOnQBAL
                ' Each file is imported with the configuration loaded by the caller just before
                ' this method ran.
                GalbedexOnQBAL.ImportXML(fi, HamptomOnQConfigInfo)
                cont += 1
            Next
        End If

        MessageBox.Show($"Total de Facturas Importadas: {cont}")

        If GridView1.RowCount > 0 Then
            TempGridCheckMarksSelection.ClearSelection()
        End If

        InitData()

        Return True
    End Function

End Class
