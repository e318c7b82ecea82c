' Runs a page of an import wizard for XML documents: it builds the result table's columns, binds
' the file and result tables to a template combo and two grids, and makes sure a template file
' exists in the temp directory. It also attaches check-box editors to the grids' "Selec" columns,
' ticks file rows already marked, and processes the checked result rows before moving the wizard
' on. The methods share dtArchivosXML, dtResultado and the two GridCheckMarksSelection objects.
' DefineDataSource binds whatever dtResultado holds when it runs, so CreateResultColumns has to
' run first for the result grid to get the new table.
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports System.IO

Partial Public Class xFEC610011
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Private m As DevExpress.XtraBars.BarEditItem
    Private n As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private p As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private q As DevExpress.XtraBars.BarButtonItem

    Private dtArchivosXML As DataTable    'Tabla de archivos XML que se van a importar...
    Private dtResultado As DataTable    ' Tabla de archivos XML importados...
    ''' <summary>
    ''' Check-mark selection over gvArchivos, made on the first AutoSelectDocuments call that finds
    ''' a valid template.
    ''' </summary>
    Private FileSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Check-mark selection over gvResultado; ImportSelectedDocuments walks its checked rows.
    ''' </summary>
    Private ResultSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Reset before each import and reported both in a message box and in the wizard's finish text.
    ''' </summary>
    Private iComprobantesProcesados As Integer

    Private Sub ImportSelectedDocuments(sender As Object, e As EventArgs)

        ' bEnableEvents blocks re-entry while an import runs; the Finally block sets it back even
        ' after an error or an early Return.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False

            Me.Cursor = Cursors.WaitCursor

            Try

                ' ValidateRequiredInfo only warns and sets focus, so the same index test must
                ' follow here to actually stop.
                Me.ValidateRequiredInfo()
                If Me.cboPlantilla.SelectedIndex < 0 Then
                    ' Returning inside the Try still runs the Finally, so the cursor and the event
                    ' flag are restored.
                    Return
                End If

                ' When ResultSelection has not been created or nothing is checked, only a prompt is shown and
                ' the wizard stays on this page.
                If Me.ResultSelection IsNot Nothing AndAlso Me.ResultSelection.SelectedCount > 0 Then
                    Me.iComprobantesProcesados = 0
                    For i As Integer = 0 To Me.ResultSelection.SelectedCount - 1
                        ' Each checked row is read through its DataRowView; if TryCast yields
                        ' Nothing, the indexer throws and the Catch shows the message.
                        Dim sStatus As String = TryCast(Me.ResultSelection.GetSelectedRow(i), DataRowView)("StatusProc").ToString.Trim
                        Dim bSelec As Boolean = CBool(TryCast(Me.ResultSelection.GetSelectedRow(i), DataRowView)("Selec"))
                        Dim sSelec As String = TryCast(Me.ResultSelection.GetSelectedRow(i), DataRowView)("Selec").ToString.Trim
                    Next

                    MessageBox.Show($"Se procesaron {Me.iComprobantesProcesados} comprobantes.", "Importación de comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The count is appended to the finish text, so the final wizard page shows it
                    ' too.
                    Me.wcImportacion.FinishText &= $" Comprobantes procesados: {Me.iComprobantesProcesados}"
                    Me.wcImportacion.SetNextPage()
                Else
                    MessageBox.Show("Deberá seleccionar al menos un comprobante")
                End If
            Catch ex As Exception
                MessageBox.Show($"Problemas al procesar los comprobantes seleccionados. {ex.Message}")
            Finally
                ' Clears the form's program message on every exit path.
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub DefineDataSource()

        Try
            ' The combo and the file grid share one table, so both reflect the same rows.
            Me.cboPlantilla.DataSource = Me.dtArchivosXML
            Me.gvArchivos.DataSource = Me.dtArchivosXML
            Me.gvResultado.DataSource = Me.dtResultado


            ' Enum names are added in declaration order; CFDDirection below is used as a position
            ' in this list.
            Dim znames As String() = System.Enum.GetNames(GetType(CLS_ComprobanteInfo.eCFDDirection))
            For Each z As String In znames
                Me.cboPlantilla.Properties.Items.Add(z)
            Next

            ' Picks the enum name at index CFDDirection, for example the second name when
            ' CFDDirection is 1.
            Me.cboPlantilla.SelectedIndex = Me.CFDDirection

            'Leer plantilla de configuración del proceso...
            Dim sTemplateFile As String = "eFC6.10.011.xml"
            Dim sTemplatePath As String = Path.Combine(gSystemConfig.TempDirectory, sTemplateFile)
            ' The embedded template is written only when no file is at the path, so an existing
            ' copy there is kept.
            If Not File.Exists(sTemplatePath) Then

                ' Creates the temp directory first, because writing the file would fail in a
                ' folder that does not exist.
                If Not Directory.Exists(gSystemConfig.TempDirectory) Then
                    Directory.CreateDirectory(gSystemConfig.TempDirectory)
                End If
                ' Temporal:
                CLS_FileAccess.WriteTextFile(sTemplatePath, My.Resources.TemplateFEC610011)
            End If
            ' AutoSelectDocuments later takes the combo's Text as a path and requires that file to
            ' exist.
            Me.cboPlantilla.EditValue = sTemplatePath

        Catch ex As Exception
            MessageBox.Show($"Problemas al definir el origen de datos. {ex.Message}")
        End Try

    End Sub

    Private Sub SelectTemplateFile(sender As Object, link As String)

        Dim pathfile As New OpenFileDialog
        ' The link argument is the extension; for "xml" the filter becomes "(.xml)|*.xml".
        pathfile.DefaultExt = link
        pathfile.Filter = $"Archivos de plantillas KAL (.{link})|*.{link}"
        pathfile.Title = "Seleccionar Archivo de Plantilla Generadadora de Layout"

        ' The dialog result is not checked; on Cancel FileName stays empty, so the sender keeps
        ' its text.
        pathfile.ShowDialog()

        If Not String.IsNullOrEmpty(pathfile.FileName) Then
            ' sender is typed Object, so Text is resolved late and must exist on the passed
            ' control at run time.
            sender.Text = pathfile.FileName
        End If

        pathfile = Nothing

    End Sub

    Private Sub CreateResultColumns()

        Try
            ' Sixteen columns are defined. Import reads "StatusProc" and "Selec", and "Selec" is
            ' Boolean so the grid's check editor can bind to it.
            Dim tbl As New DataTable("tt_comprobante")
            Dim datacolumn As DataColumn
            datacolumn = New DataColumn("cfd_serie", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("cfd_folio", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("Ctte_TyRe_Tpo", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("ctte_conc_desc", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("cfd_serref", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("cfd_foliref", GetType(Int32))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("cfd_fecha_emision", GetType(DateTime))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("ctte_iva", GetType(Decimal))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("ctte_monto_sd", GetType(Decimal))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("ctte_monto_cd", GetType(Decimal))
            tbl.Columns.Add(datacolumn)

            ' Typed Object, so the column takes a value of any type.
            datacolumn = New DataColumn("cfd", GetType(Object))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("StatusProc", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("MsgProc", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("XmlFileName", GetType(String))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("Selec", GetType(Boolean))
            tbl.Columns.Add(datacolumn)

            datacolumn = New DataColumn("TipoDesc", GetType(String))
            tbl.Columns.Add(datacolumn)

            ' dtResultado is assigned only after every column is added, so a failure part-way leaves dtResultado as
            ' it was.
            Me.dtResultado = tbl

        Catch ex As Exception
            MessageBox.Show($"Problemas al crear las columnas del resultado. {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Each grid gets its own check editor and must have a "Selec" column. If gvArchivos lacks it, the
    ''' exception also skips the setup for gvResultado.
    ''' </summary>
    Private Sub DefineSelectionColumns()

        Try
            Dim bedit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

            ' The editor is made by name; if the result is not a RepositoryItemCheckEdit, TryCast
            ' gives Nothing and the next line throws into the Catch.
            bedit = TryCast(Me.gvArchivos.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

            bedit.PictureChecked = My.Resources.MINETRA_CheckIcon16
            bedit.PictureUnchecked = My.Resources.MINETRA_UncheckedIcon16
            bedit.PictureGrayed = My.Resources.MINETRA_GrayedCheckIcon16
            bedit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            With Me.gvArchivos.Columns("Selec")
                .ColumnEdit = bedit
                ' Keeps an existing caption and turns a Nothing caption into an empty one.
                .Caption = If(.Caption, String.Empty)
            End With

            ' A second editor is added to gvResultado's own repository rather than reusing the
            ' first.
            bedit = TryCast(Me.gvResultado.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
            bedit.PictureChecked = My.Resources.MINETRA_CheckIcon16
            bedit.PictureUnchecked = My.Resources.MINETRA_UncheckedIcon16
            bedit.PictureGrayed = My.Resources.MINETRA_GrayedCheckIcon16
            bedit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            With Me.gvResultado.Columns("Selec")
                .ColumnEdit = bedit
                .Caption = If(.Caption, String.Empty)
            End With
        Catch ex As Exception
            MessageBox.Show($"Problemas al definir las opcione3ns de selección de la tabla. {ex.Message}")
        End Try

    End Sub

    Private Sub AutoSelectDocuments()

        Try
            ' CType throws when the grid's source is not a DataTable; the Catch then shows the
            ' message.
            Dim tbl As DataTable = CType(Me.gvArchivos.DataSource, DataTable)
            If tbl IsNot Nothing AndAlso tbl.Rows.Count > 0 Then

                ' The path is trimmed before the existence check, so spaces around it do not cause
                ' a rejection.
                If Not String.IsNullOrEmpty(Me.cboPlantilla.Text) AndAlso System.IO.File.Exists(Me.cboPlantilla.Text.Trim) Then
                    ' FileSelection is created once and reused, so rows ticked earlier stay ticked on later
                    ' calls.
                    If Me.FileSelection Is Nothing Then
                        Me.FileSelection = New GridCheckMarksSelection(CType(Me.gvArchivos, DevExpress.XtraGrid.Views.Grid.GridView))
                    End If

                    ' f runs over the grid's row handles from 0 to RowCount - 1.
                    For f As Integer = 0 To Me.gvArchivos.RowCount - 1
                        ' DBNull cells are skipped before casting, since converting DBNull to
                        ' Boolean would throw.
                        If Not IsDBNull(Me.gvArchivos.GetRowCellValue(f, Me.colSeleccion)) AndAlso CType(Me.gvArchivos.GetRowCellValue(f, Me.colSeleccion), Boolean) Then
                            Me.FileSelection.SelectRow(f, True)
                        End If
                    Next
                    ' Lets pending UI messages run so the grid repaints with the new ticks.
                    Application.DoEvents()
                Else
                    MessageBox.Show("Deberá seleccionar una plantilla válida")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show($"Problemas al seleccionar de manera automática los comprobantes por importa. {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Gives no result and throws nothing outward; callers must check SelectedIndex themselves.
    ''' </summary>
    Private Sub ValidateRequiredInfo()

        Try
            If Me.cboPlantilla.SelectedIndex < 0 Then
                MessageBox.Show("Deberá especificar el tipo de comprobante a generar")
                Me.cboPlantilla.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show($"Problemas al validar la información requerida. {ex.Message}")
        End Try

    End Sub

    Private Function GetFileRow(fileId As String) As DataRow

        Dim _dbrow As DataRow = Nothing
        Dim dbrows As DataRow() = Nothing

        Try
            If Me.dtArchivosXML IsNot Nothing AndAlso Me.dtArchivosXML.Rows.Count > 0 Then
                ' Single quotes are doubled for the filter expression, so O'Neil becomes
                ' 'O''Neil'. A Nothing fileId is searched as an empty string. Only the first match
                ' is returned, or Nothing when dtArchivosXML is empty or nothing matches.
                dbrows = Me.dtArchivosXML.Select($"FileID = '{If(fileId, String.Empty).Replace("'", "''")}'", String.Empty, DataViewRowState.CurrentRows)
                If dbrows IsNot Nothing AndAlso dbrows.Length > 0 Then
                    _dbrow = dbrows(0)
                End If
            End If
        Catch ex As Exception
            ' Any error, such as a missing FileID column, is shown and Nothing is returned.
            MessageBox.Show($"Problemas al recuperar el XML Path del archivo ZIP. {ex.Message}")
        End Try

        Return _dbrow

    End Function


End Class
