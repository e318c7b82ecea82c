' Drives a form that lists issued vouchers for a chosen year and month and runs actions on them:
' preview, Excel export, re-signing, XML view, rebuilding the linked operation from the stored
' XML, and a per-voucher version check. On first activation it builds a GridCheckMarksSelection
' over minetraGridView1 and seeds the year and month bar editors; the filter button turns those
' two values into a table from CLS_ComprobanteBAL that is bound to the grid. Every action reads
' the keys Id, ComprobanteBookId and FolioSeries from a grid row and asks
' CLS_ComprobanteBAL.GetComprobante for the full record before working on it. Most handlers share
' the bEnableEvents flag as a re-entry guard, clearing it on entry and restoring it in Finally,
' along with the wait cursor and the status message.
Imports System.Xml
Imports System.IO
Imports DevExpress
Imports CFDLib.Bussines
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Common
Imports LORVAVEX.EVRERA.BusinessLayer

''' <summary>
''' Handlers are wired through Handles clauses, so the button that runs an action is fixed by its
''' Handles clause and not by the method name.
''' </summary>
Public Class xFEC660010

    ''' <summary>
    ''' Multi-row checkbox selection over minetraGridView1, created in the Activated handler. The
    ''' batch handlers test it for Nothing, while VerXML and ACTUALIZAR use it directly and so
    ''' depend on activation having run first.
    ''' </summary>
    Private GridCheckMarks As GridCheckMarksSelection

#Region "Metodos"

    ''' <summary>
    ''' Runs setup once: bStart is cleared on the first activation, so later activations, such as
    ''' returning focus from a dialog, skip it. bEnableEvents is held False during setup, so guarded
    ''' button handlers do nothing meanwhile.
    ''' </summary>
    Private Sub xFEC660010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Me.bStart() Then
            Me.bStart = False
            If Me.bEnableEvents() Then
                Me.bEnableEvents = False
                Me.Text = My.Resources.xFEC660010_TEXT
                StatusMinetraXtraStatusBar.FormName = Me.Name
                '
                Cursor = Cursors.WaitCursor
                ' Showing the form before the grid setup lets it paint while the wait cursor is
                ' up.
                Me.Show()
                Try
                    ' Must exist before InitializeCheckBox and before any selection-based handler
                    ' runs. It attaches to the same view whose EsCancelado column then gets a
                    ' check editor.
                    GridCheckMarks = New GridCheckMarksSelection(minetraGridView1)
                    '
                    Me.InitializeCheckBox()
                    '
                    barEditItem2.EditValue = Now.Year
                    ' MonthName returns the month name in the current culture. GetMonthNumber must
                    ' be able to map that text back, otherwise filtering reports that no month is
                    ' selected.
                    barEditItem1.EditValue = MonthName(Now.Month)
                Catch ex As Exception
                    ' Setup failures go to the Application event log with the form title as source
                    ' and are then shown. The Finally still restores the cursor and bEnableEvents,
                    ' so the form stays usable.
                    CLS_EventLog.WriteToEventLog(String.Format(ConstMensajes.MSG_GENERIC_ERROR, ex.Message), My.Resources.xFEC660010_TEXT, EventLogEntryType.Error, "Application")
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Cursor = Cursors.Default
                    Me.bEnableEvents = True
                End Try
            End If
        End If
    End Sub

    Private Sub Salir(sender As Object, e As XtraBars.ItemClickEventArgs) Handles barLargeButtonItem1.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the issued vouchers for the selected year and month. Exit Sub inside the Try still
    ''' runs Finally, so the validation exits leave bEnableEvents restored.
    ''' </summary>
    Private Sub FILTRAR(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_Filter.ItemClick
        If Me.bEnableEvents() Then
            Me.bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                Dim _ComprobanteAD As New CLS_ComprobanteBAL
                ' Implicit conversion from the editor value; a non-numeric value throws and is
                ' reported by the Catch.
                Dim p_IntYear As Integer = barEditItem2.EditValue
                Dim p_IntMonth As Integer = Me.GetMonthNumber(barEditItem1.EditValue.ToString)
                ' Years up to and including 2008 are rejected: 2008 stops here and 2009 passes.
                If p_IntYear <= 2008 Then
                    MessageBox.Show("El Año debe ser Mayor a 2008.", ConstFormulariosCFD.CTR_MESSAGE_BAR_PATH, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' GetMonthNumber returns 0 for any text it does not recognise, so this catches
                ' both an empty choice and an unmatched month name.
                If p_IntMonth <= 0 Then
                    MessageBox.Show("Debe Seleccionar el Mes.", ConstFormulariosCFD.CTR_MESSAGE_BAR_PATH, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Dim TbComprobante As DataTable = _ComprobanteAD.GetComprobantesEmitidosTable(p_IntYear, p_IntMonth)

                'Filtra Todos
                Dim vwComprobante As New DataView(TbComprobante)
                ' Sorting by Id gives a fixed row order. Replacing DataSource discards the
                ' previous result set.
                vwComprobante.Sort = "Id"
                minetraGridControl1.DataSource = vwComprobante
            Catch ex As Exception
                MessageBox.Show(String.Format(MSG_GENERIC_ERROR, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Previews the focused row, not the checked rows, with the standard invoice template. Nothing
    ''' happens when the grid is empty or no row has focus.
    ''' </summary>
    Private Sub VistaPrevia(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_Exportar.ItemClick
        If Me.bEnableEvents() Then
            Me.bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Verificamos y Obtenemos el Focus del Row
                If minetraGridView1.RowCount > 0 Then
                    If Not minetraGridView1.GetFocusedRow Is Nothing Then
                        Dim oComprobanteInfo As CLS_ComprobanteInfo

                        ' The three key columns identify the voucher. They are copied into an info
                        ' object, which GetComprobante then replaces with the full record.
                        Dim intComprobanteId As Integer = CType(minetraGridView1.GetFocusedRow, DataRowView)("Id")
                        Dim intNumSerie As Integer = CType(minetraGridView1.GetFocusedRow, DataRowView)("ComprobanteBookId")
                        Dim strFolioSerie As String = CType(minetraGridView1.GetFocusedRow, DataRowView)("FolioSeries").ToString

                        Dim _ComprobanteAD As New CLS_ComprobanteBAL
                        oComprobanteInfo = New CLS_ComprobanteInfo

                        ' Asignamos Valores
                        oComprobanteInfo.Id = intComprobanteId
                        oComprobanteInfo.ComprobanteBookId = intNumSerie
                        oComprobanteInfo.FolioSeries = strFolioSerie

                        'Obtenemos el comprobante a previzualizar
                        oComprobanteInfo = _ComprobanteAD.GetComprobante(oComprobanteInfo)
                        ' Asignamos la Plantilla
                        CLS_FacturaPreview.ShowPreviewSelector(oComprobanteInfo, ConstPlantillas.FACTURA_ESTANDAR)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(MSG_GENERIC_ERROR, ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Paints cancelled vouchers with a salmon-to-seashell background. Negative row handles belong
    ''' to group or special rows with no data cells, so they are skipped.
    ''' </summary>
    Private Sub OnMinetraGridViewRowStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles minetraGridView1.RowStyle
        Dim oView As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.RowHandle >= 0 Then
            'Obtenemos si está Cancelado
            Dim blnCancelado As Boolean
            ' The cell value is converted implicitly to Boolean, and the EsCancelado column must
            ' exist in the view.
            blnCancelado = oView.GetRowCellValue(e.RowHandle, oView.Columns("EsCancelado"))
            If (blnCancelado) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the grid view as it is currently shown, with its columns, filter and sort, to an
    ''' Excel file and opens it, showing a status message during the export.
    ''' </summary>
    Private Sub EXPORTAR(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_Timbrar.ItemClick
        If Me.bEnableEvents() Then
            Me.bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Mostramos el Mensaje de Progreso
                Me.SetProgramMessage(ConstMensajesCFD.MSG_EXPORTING_TO_EXCEL)
                Classes.CLS_Excel.ExportAndOpenExcelFile(minetraGridView1)
            Catch ex As Exception
                MessageBox.Show(String.Format(ConstMensajes.MSG_GENERIC_ERROR, ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Re-signs each checked voucher after a Yes/No confirmation that shows the count. A failure on
    ''' one voucher is shown and flagged but does not stop the loop, and the final message reports
    ''' success only when no item failed.
    ''' </summary>
    Private Sub TIMBRAR(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_XML.ItemClick
        If Me.bEnableEvents() Then
            Me.bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Verificamos si existen Comprobantes a Timbrar
                If Not GridCheckMarks Is Nothing AndAlso GridCheckMarks.SelectedCount > 0 Then
                    ' Confirmación para Timbrar
                    If MessageBox.Show(String.Format(ConstMensajesCFD.MSG_STAMP_CONFIRM, GridCheckMarks.SelectedCount), ConstFormularios.TIMBRADO_FACTURA_DIGITAL, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' Mostramos la Barra de Progreso
                        minetraProgress.Visible = True
                        minetraProgress.BringToFront()
                        ' Configuramos la Barra de Progreso
                        minetraProgress.Reset()
                        ' The bar's maximum equals the checked count, and PerformStep runs once
                        ' per item whether it failed or not, so the bar reaches the end when the
                        ' loop finishes.
                        minetraProgress.MaxValue = GridCheckMarks.SelectedCount
                        ' Procesamos el Evento
                        Application.DoEvents()
                        Dim i As Integer
                        Dim blnHasError As Boolean
                        ' Recorremos los Comprobantes para ser Timbrados
                        For i = 0 To GridCheckMarks.SelectedCount - 1
                            ' Index i walks the selection in GridCheckMarks order, and each row
                            ' supplies the same three keys used elsewhere.
                            Dim intComprobanteId As Integer = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("Id")
                            Dim intNumSerie As Integer = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                            Dim strFolioSerie As String = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("FolioSeries").ToString
                            Dim _ComprobanteAD As New CLS_ComprobanteBAL
                            Dim oComprobanteInfo As New CLS_ComprobanteInfo
                            ' Obtenemos el Comprobante en Base de Datos
                            oComprobanteInfo.Id = intComprobanteId
                            oComprobanteInfo.ComprobanteBookId = intNumSerie
                            oComprobanteInfo.FolioSeries = strFolioSerie
                            ' GetComprobante sits outside the inner Try, so an error loading one
                            ' voucher ends the whole loop and goes to the outer Catch with
                            ' MSG_RESIGN_CANCEL_ERROR. Only ResignComprobante errors are handled
                            ' per item.
                            oComprobanteInfo = _ComprobanteAD.GetComprobante(oComprobanteInfo)
                            Try
                                ' Existe el Comprobante, entonces lo Timbramos
                                _ComprobanteAD.ResignComprobante(oComprobanteInfo)
                            Catch ex As Exception
                                ' blnHasError starts False and is only ever set True, so a single
                                ' failure, such as 1 of 5, switches the final message to
                                ' MSG_RESIGN_ERROR.
                                blnHasError = True
                                MessageBox.Show(ex.Message)
                            End Try
                            ' Avanzamos un Stamp
                            minetraProgress.PerformStep()
                            Application.DoEvents()
                        Next
                        ' Ocultamos la Barra de Progreso
                        minetraProgress.Visible = False
                        If Not blnHasError Then
                            MessageBox.Show(ConstMensajesCFD.MSG_RESIGN_SUCCESS, ConstFormularios.INFORMACION_FORMULARIOS, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(ConstMensajesCFD.MSG_RESIGN_ERROR)
                        End If
                    End If
                Else
                    ' No hay Comprobantes a Enviar
                    MessageBox.Show(ConstMensajesCFD.MSG_NO_RECORDS_TO_SEND, ConstMensajesCFD.MSG_NO_RECORDS_TO_SEND_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(ConstMensajesCFD.MSG_RESIGN_CANCEL_ERROR, ex.Message))
            Finally
                ' Mostramos el Mensaje de Progreso
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maps a month name to 1..12 by comparing its lower-cased text against the month label
    ''' constants; the literal "febrero" is also accepted for February. Unrecognised text gives 0,
    ''' which FILTRAR treats as no month selected.
    ''' </summary>
    Private Function GetMonthNumber(ByVal p_Month As String) As Integer
        ' p_Month must not be Nothing; FILTRAR passes the editor value through ToString before
        ' calling.
        Dim _Month As String = p_Month.ToLower
        Select Case _Month
            Case ConstFormularios.LABEL_MES_ENERO
                Return 1
            Case ConstFormularios.LABEL_MES_FEBRERO, "febrero"
                Return 2
            Case ConstFormularios.LABEL_MES_MARZO
                Return 3
            Case ConstFormularios.LABEL_MES_ABRIL
                Return 4
            Case ConstFormularios.LABEL_MES_MAYO
                Return 5
            Case ConstFormularios.LABEL_MES_JUNIO
                Return 6
            Case ConstFormularios.LABEL_MES_JULIO
                Return 7
            Case ConstFormularios.LABEL_MES_AGOSTO
                Return 8
            Case ConstFormularios.LABEL_MES_SEPTIEMBRE
                Return 9
            Case ConstFormularios.LABEL_MES_OCTUBRE
                Return 10
            Case ConstFormularios.LABEL_MES_NOVIEMBRE
                Return 11
            Case ConstFormularios.LABEL_MES_DICIEMBRE
                Return 12
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Registers a check editor named CTR_RICHECK_NAME in the grid control's repository and
    ''' attaches it to the EsCancelado column, so that flag is shown as a check box using the
    ''' Apply_32 picture when checked.
    ''' </summary>
    Private Sub InitializeCheckBox()
        ' Adicionamos el check en el Repository
        Dim RICheck As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = TryCast(minetraGridControl1.RepositoryItems.Add(CTR_RICHECK_NAME), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        RICheck.PictureChecked = My.Resources.Apply_32
        RICheck.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        ' Agregamos la columna
        Dim oColumn As DevExpress.XtraGrid.Columns.GridColumn = minetraGridView1.Columns("EsCancelado")
        oColumn.ColumnEdit = RICheck
        ' Establecemos Visibilidad u Opciones extras
        oColumn.Caption = If(oColumn.Caption, String.Empty)
    End Sub

    ''' <summary>
    ''' Opens xFEC750010 modally for the first checked voucher only; other checked rows are ignored.
    ''' The Finally hides the progress bar and clears all check marks on every path, including the
    ''' early exit when nothing is checked.
    ''' </summary>
    Private Sub VerXML(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_ReImprimir.ItemClick
        Dim CurrentRowId As Integer, CurrentRowBookId As Integer
        Dim CurrentRowSerie As String
        Try
            ' Verificamos si existen Comprobantes en la Selección del Grid
            If GridCheckMarks.SelectedCount = 0 Then
                MessageBox.Show(ConstMensajesCFD.MSG_NO_RECORDS_SELECTED)
                Exit Sub
            ElseIf GridCheckMarks.SelectedCount > 0 Then
                'Obtenemos el Id de la Factura Seleccionada
                CurrentRowId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("Id")
                'Obtenemos el BookId de la Factura Seleccionada
                CurrentRowBookId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                'Obtenemos la Serie de la Factura Seleccionada
                CurrentRowSerie = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("FolioSeries").ToString

                Dim _ComprobanteAD As New CLS_ComprobanteBAL
                Dim oComprobanteInfo As New CLS_ComprobanteInfo
                oComprobanteInfo.Id = CurrentRowId
                oComprobanteInfo.ComprobanteBookId = CurrentRowBookId
                oComprobanteInfo.FolioSeries = CurrentRowSerie
                'Obtenemos el comprobante a previzualizar
                oComprobanteInfo = _ComprobanteAD.GetComprobante(oComprobanteInfo)

                ' Mostramos el comprobante
                Dim frmComprobante As New xFEC750010(oComprobanteInfo)
                ' ShowDialog(Me) blocks this handler until the dialog closes; only then does the
                ' Finally clear the selection.
                frmComprobante.ShowDialog(Me)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(ConstMensajesCFD.MSG_XML_PREVIZUALIZACION_ERROR, ex.Message))
        Finally
            ' Mostramos el Mensaje de Progreso
            minetraProgress.Visible = False
            GridCheckMarks.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the operation linked to the first checked voucher from the voucher's stored XML and
    ''' saves it. It loads the voucher, its series and the operation, writes the XML to the temp
    ''' directory and parses it again with CLS_ImportCFDBAL. It then copies header, branch,
    ''' receiver, amounts and lines onto the operation, resolves the voucher type and series, and
    ''' updates the operation through CLS_OperacionDAO. Any exception, including those thrown for a
    ''' missing type or series, is shown with MSG_XML_PREVIZUALIZACION_ERROR.
    ''' </summary>
    Private Sub ACTUALIZAR(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_UUID.ItemClick
        Dim CurrentRowId As Integer, CurrentRowBookId As Integer
        Dim CurrentRowSerie As String
        Dim intOperacionId As Integer, intTipoOperacionId As Integer
        Try
            ' Verificamos si existen Comprobantes en la Selección del Grid
            If GridCheckMarks.SelectedCount = 0 Then
                MessageBox.Show(ConstMensajesCFD.MSG_NO_RECORDS_SELECTED)
                Exit Sub
            ElseIf GridCheckMarks.SelectedCount > 0 Then
                'Obtenemos el Id de la Factura Seleccionada
                CurrentRowId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("Id")
                'Obtenemos el BookId de la Factura Seleccionada
                CurrentRowBookId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                'Obtenemos los datos de la Operación de la Factura Seleccionada
                intOperacionId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("OperacionId")
                ' OperacionId and TipoOperacionId come from the grid row, not from the loaded
                ' voucher. Together with the series found by FolioSeries, they select the
                ' operation.
                intTipoOperacionId = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("TipoOperacionId")
                'Obtenemos la Serie de la Factura Seleccionada
                CurrentRowSerie = CType(GridCheckMarks.GetSelectedRow(0), DataRowView)("FolioSeries").ToString

                Dim _ComprobanteAD As New CLS_ComprobanteBAL
                Dim oComprobanteInfo As New CLS_ComprobanteInfo
                oComprobanteInfo.Id = CurrentRowId
                oComprobanteInfo.ComprobanteBookId = CurrentRowBookId
                oComprobanteInfo.FolioSeries = CurrentRowSerie
                'Obtenemos el comprobante a actualizar
                oComprobanteInfo = _ComprobanteAD.GetComprobante(oComprobanteInfo)

                Dim _OperacionBAL As New CLS_OperacionBAL
                Dim oOperacion As New CLS_OperacionInfo
                Dim oSerieInfo As New CLS_SerieInfo
                oSerieInfo = New CLS_SerieBAL().GetSeriesBySerie(CurrentRowSerie)
                oOperacion = _OperacionBAL.GetOperacionByComprobante(oSerieInfo, intOperacionId, intTipoOperacionId)

                ' Guardamos el XML del comprobante en el directorio temporal
                Dim xmlComprobante As Object = New XmlDocument
                ' The file name joins FolioSeries and FolioNumber with no separator: series "A"
                ' and number 15 give A15.xml. Save overwrites an earlier file with the same name.
                Dim strArchivo As String = Path.Combine(MOD_General.gSystemConfig.TempDirectory, String.Concat(oComprobanteInfo.FolioSeries, oComprobanteInfo.FolioNumber, ".xml"))
                ' Trim strips leading whitespace, which LoadXml rejects before an XML declaration.
                ' xmlComprobante is declared As Object, so these calls are late bound and resolved
                ' at run time.
                xmlComprobante.LoadXml(oComprobanteInfo.CFDXML.Trim())
                ' Save must run before LoadComprobante, because the importer reads strArchivo,
                ' which is the same path.
                xmlComprobante.Save(Path.Combine(MOD_General.gSystemConfig.TempDirectory, String.Concat(oComprobanteInfo.FolioSeries, oComprobanteInfo.FolioNumber, ".xml")))

                ' Cargamos el comprobante desde el XML
                Dim _ImportCFD As New CLS_ImportCFDBAL(CLS_ComprobanteInfo.eCFDDirection.Emitido, MOD_General.gSystemConfig.TempDirectory)
                ' The version comes from the document's Version attribute. It selects both how
                ' LoadComprobante parses the file and which exchange-rate branch runs below.
                Dim strVersion As String = New FacturaHandler().GetDocumentAttribute(xmlComprobante, "Version")
                ' oComprobante is late bound, so a member missing from the parsed type raises
                ' MissingMemberException at run time, which the outer Catch reports.
                Dim oComprobante As Object = _ImportCFD.LoadComprobante(strArchivo, strVersion)
                ' The direction is fixed to Emitido here, so the later Emitido tests always take
                ' their first branch in this method.
                Dim oDireccion As Object = CLS_ComprobanteInfo.eCFDDirection.Emitido

                Dim oRetencion As Object
                Dim oConcepto As Object
                Dim oDetalle As CLS_OperacionDetalleInfo
                Dim _TipoComprobanteBAL As CLS_TipoComprobanteBAL
                Dim oTipoComprobante As CLS_TipoComprobanteInfo
                Dim lstTipoComprobante As List(Of CLS_TipoComprobanteInfo)
                Dim strSerie As String

                With oOperacion
                    .FolioNumber = oComprobante.Folio
                    ' IIf evaluates both arguments; a missing Serie becomes an empty string.
                    .FolioSerie = IIf(oComprobante.Serie IsNot Nothing, oComprobante.Serie, String.Empty)
                    .FechaFactura = oComprobante.Fecha
                    .FormaPago = oComprobante.FormaPago
                    .CondicionesPago = oComprobante.CondicionesDePago
                    .MetodoPago = oComprobante.MetodoPago
                    .MotivoDescuento = oComprobante.MotivoDescuento

                    ' Moneda y Paridad
                    If strVersion = "4.0" OrElse strVersion = ConstCFDIVersiones.V1_1 OrElse strVersion = ConstCFDIVersiones.V3_3 Then
                        If oComprobante.Moneda IsNot Nothing Then
                            .Moneda = oComprobante.Moneda
                        End If
                        If oComprobante.TipoCambio IsNot Nothing Then
                            .Paridad = oComprobante.TipoCambio
                        End If
                    Else
                        If oComprobante.Total <> 0 Then
                            .Paridad = oComprobanteInfo.Total / oComprobante.Total
                        End If
                    End If
                    ' If TipoCambio is absent, Paridad keeps the value it had on the loaded
                    ' operation; only a 0 falls back to 1.
                    If .Paridad = 0 Then
                        .Paridad = 1
                    End If

                    ' Datos de la Sucursal
                    Dim oSucursal As New CLS_SurcursalInfo
                    ' Each branch field is copied from Emisor.ExpedidoEn. If ExpedidoEn is
                    ' Nothing, the first access throws and the handler stops before anything is
                    ' saved.
                    .Sucursal.Calle = oComprobante.Emisor.ExpedidoEn.Calle
                    .Sucursal.CodigoPostal = oComprobante.Emisor.ExpedidoEn.CodigoPostal
                    .Sucursal.Colonia = oComprobante.Emisor.ExpedidoEn.Colonia
                    .Sucursal.Estado = oComprobante.Emisor.ExpedidoEn.Estado
                    .Sucursal.Localidad = oComprobante.Emisor.ExpedidoEn.Localidad
                    .Sucursal.Municipio = oComprobante.Emisor.ExpedidoEn.Municipio
                    .Sucursal.NoExterior = oComprobante.Emisor.ExpedidoEn.NoExterior
                    .Sucursal.NoInterior = oComprobante.Emisor.ExpedidoEn.NoInterior
                    .Sucursal.Pais = oComprobante.Emisor.ExpedidoEn.Pais
                    .Sucursal.Referencia = oComprobante.Emisor.ExpedidoEn.Referencia

                    ' Datos del Receptor
                    .Receptor.Rfc = oComprobante.Receptor.Rfc
                    ' The receiver's single Nombre fills both the trade name and the legal name;
                    ' the fiscal address is copied field by field from Receptor.Domicilio.
                    .Receptor.NombreComercial = oComprobante.Receptor.Nombre
                    .Receptor.RazonSocial = oComprobante.Receptor.Nombre
                    .Receptor.DomicilioFical.Calle = oComprobante.Receptor.Domicilio.Calle
                    .Receptor.DomicilioFical.noExterior = oComprobante.Receptor.Domicilio.NoExterior
                    .Receptor.DomicilioFical.noInterior = oComprobante.Receptor.Domicilio.NoInterior
                    .Receptor.DomicilioFical.Referencia = oComprobante.Receptor.Domicilio.Referencia
                    .Receptor.DomicilioFical.Colonia = oComprobante.Receptor.Domicilio.Colonia
                    .Receptor.DomicilioFical.Localidad = oComprobante.Receptor.Domicilio.Localidad
                    .Receptor.DomicilioFical.Municipio = oComprobante.Receptor.Domicilio.Municipio
                    .Receptor.DomicilioFical.Estado = oComprobante.Receptor.Domicilio.Estado
                    .Receptor.DomicilioFical.Pais = oComprobante.Receptor.Domicilio.Pais
                    .Receptor.DomicilioFical.CodigoPostal = oComprobante.Receptor.Domicilio.CodigoPostal

                    ' Importes
                    .Subtotal = oComprobante.SubTotal * .Paridad
                    .DescuentoImporte = oComprobante.Descuento * .Paridad
                    ' Withheld totals are reset and summed only when retentions exist; otherwise
                    ' the operation keeps its earlier values. A retention whose Impuesto converts
                    ' to 0 goes to ISR and any other code to IVA: retentions coded 0 and 1 for 10
                    ' and 16 at rate 1 give IsrRetenido 10 and IvaRetenido 16.
                    If oComprobante.Impuestos IsNot Nothing AndAlso oComprobante.Impuestos.Retenciones IsNot Nothing AndAlso oComprobante.Impuestos.Retenciones.Length > 0 Then
                        .IsrRetenido = 0
                        .IvaRetenido = 0
                        For Each oRetencion In oComprobante.Impuestos.Retenciones
                            If CInt(oRetencion.Impuesto) = 0 Then
                                .IsrRetenido += oRetencion.Importe * .Paridad
                            Else
                                .IvaRetenido += oRetencion.Importe * .Paridad
                            End If
                        Next
                    End If
                    If oComprobante.Impuestos IsNot Nothing AndAlso oComprobante.Impuestos.Traslados IsNot Nothing AndAlso oComprobante.Impuestos.Traslados.Length > 0 Then
                        ' Only the first transfer entry sets the VAT rate and amount.
                        .TasaIva = oComprobante.Impuestos.Traslados.GetValue(0).Tasa
                        .TotalIva = oComprobante.Impuestos.Traslados.GetValue(0).Importe * .Paridad
                    End If
                    .TotalImporte = oComprobante.Total * .Paridad

                    ' Detalle de Conceptos
                    .Detalle.Clear()
                    If oComprobante.Conceptos IsNot Nothing AndAlso oComprobante.Conceptos.Length > 0 Then
                        For Each oConcepto In oComprobante.Conceptos
                            oDetalle = New CLS_OperacionDetalleInfo
                            oDetalle.Cantidad = oConcepto.Cantidad
                            oDetalle.Descripcion = oConcepto.Descripcion
                            oDetalle.Importe = oConcepto.Importe * .Paridad
                            oDetalle.Codigo = oConcepto.NoIdentificacion
                            oDetalle.Unidades = oConcepto.Unidad
                            oDetalle.ValorUnitario = oConcepto.ValorUnitario * .Paridad
                            .Detalle.Add(oDetalle)
                        Next
                    End If

                    ' Tipo de Comprobante
                    _TipoComprobanteBAL = New CLS_TipoComprobanteBAL
                    oTipoComprobante = Nothing
                    If oDireccion = CLS_ComprobanteInfo.eCFDDirection.Emitido Then
                        ' TipoDeComprobante 0 maps to key "I" and 1 to "E"; any other value leaves
                        ' the type Nothing, and Nothing is still assigned.
                        Select Case CInt(oComprobante.TipoDeComprobante)
                            Case 0
                                oTipoComprobante = _TipoComprobanteBAL.GetTipoComprobanteByClave("I")
                            Case 1
                                oTipoComprobante = _TipoComprobanteBAL.GetTipoComprobanteByClave("E")
                        End Select
                    Else
                        ' The Recibido path takes the first type whose CFDDirection is Recibido
                        ' and throws if there is none.
                        oTipoComprobante = New CLS_TipoComprobanteInfo
                        oTipoComprobante.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibido
                        lstTipoComprobante = _TipoComprobanteBAL.FindBy(oTipoComprobante)
                        If lstTipoComprobante IsNot Nothing AndAlso lstTipoComprobante.Count > 0 Then
                            oTipoComprobante = lstTipoComprobante(0)
                        Else
                            Throw New Exception("No se encontró el tipo de comprobante.")
                        End If
                    End If
                    .TipoComprobante = oTipoComprobante

                    ' Serie de la Operación
                    Dim _SerieBAL As New CLS_SerieBAL
                    ' For issued vouchers the series name comes from the parsed Serie, so the XML
                    ' must name a series known to CLS_SerieBAL; otherwise the exception below is
                    ' raised and nothing is saved.
                    strSerie = IIf(oDireccion = CLS_ComprobanteInfo.eCFDDirection.Emitido, .FolioSerie, "RECIBIDOS")
                    .Serie = _SerieBAL.GetSeriesBySerie(strSerie)
                    If .Serie IsNot Nothing Then
                        .BookId = .Serie.BookId
                        .IsGenerated = True
                        Dim _OperacionAD As New CLS_OperacionBAL
                        Dim _OperacionDAO As New CLS_OperacionDAO
                        ' The only write in this handler: it persists the operation with the
                        ' resolved series after BookId and IsGenerated are set.
                        _OperacionDAO.Update(.Serie, oOperacion)
                    Else
                        Throw New Exception(String.Format("No se encontró la serie {0}.", strSerie))
                    End If
                End With
                MessageBox.Show("El comprobante se actualizó correctamente.", ConstMensajesCFD.MSG_NO_RECORDS_TO_SEND_TITLE, MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(ConstMensajesCFD.MSG_XML_PREVIZUALIZACION_ERROR, ex.Message))
        Finally
            ' Mostramos el Mensaje de Progreso
            minetraProgress.Visible = False
            GridCheckMarks.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' For each checked voucher after confirmation, loads the voucher, finds its series by series
    ''' and folio, loads the operation by OperationId, then checks the version. V1_1 and V3_3 take
    ''' the first branch; other versions show MSG_REPRINT_UNSUPPORTED_VERSION for that voucher.
    ''' Errors in the check are shown and flagged while the loop continues, and the progress bar and
    ''' final message work as in TIMBRAR.
    ''' </summary>
    Private Sub ActualizarUUID(sender As Object, e As XtraBars.ItemClickEventArgs) Handles btn_Impresion.ItemClick
        Dim CurrentRowId As Integer
        Dim CurrentRowBookId As Integer
        Dim CurrentRowSerie As String
        Dim oQRCodeDAO As CLS_QRCodeDAO
        Dim oQRCodeBAL As CLS_QRCodeBAL
        If Me.bEnableEvents() Then
            Me.bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ' Verificamos si existen Comprobantes a Actualizar
                If Not GridCheckMarks Is Nothing AndAlso GridCheckMarks.SelectedCount > 0 Then
                    ' Confirmación para Actualizar
                    If MessageBox.Show(String.Format(ConstMensajesCFD.MSG_UPDATEQR_CONFIRM, GridCheckMarks.SelectedCount), ConstFormularios.TIMBRADO_FACTURA_DIGITAL, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' Mostramos la Barra de Progreso
                        minetraProgress.Visible = True
                        minetraProgress.BringToFront()
                        ' Configuramos la Barra de Progreso
                        minetraProgress.Reset()
                        minetraProgress.MaxValue = GridCheckMarks.SelectedCount
                        ' Procesamos el Evento
                        Application.DoEvents()
                        Dim i As Integer
                        Dim blnHasError As Boolean
                        Dim BookId As String
                        ' Recorremos los Comprobantes para ser Actualizados
                        For i = 0 To GridCheckMarks.SelectedCount - 1
                            CurrentRowId = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("Id")
                            CurrentRowBookId = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                            CurrentRowSerie = CType(GridCheckMarks.GetSelectedRow(i), DataRowView)("FolioSeries").ToString

                            Dim _ComprobanteAD As New CLS_ComprobanteBAL
                            Dim oComprobanteInfo As New CLS_ComprobanteInfo
                            oComprobanteInfo.Id = CurrentRowId
                            oComprobanteInfo.ComprobanteBookId = CurrentRowBookId
                            oComprobanteInfo.FolioSeries = CurrentRowSerie
                            'Obtenemos el comprobante a actualizar
                            oComprobanteInfo = _ComprobanteAD.GetComprobante(oComprobanteInfo)

                            ' These loads sit outside the inner Try, so a failure ends the loop
                            ' and reaches the outer Catch with MSG_UPDATEQR_CANCEL_ERROR.
                            Dim oSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerieFolio(oComprobanteInfo.FolioSeries, oComprobanteInfo.FolioNumber)
                            Dim _OperacionBAL As New CLS_OperacionBAL
                            Dim oOperacion As CLS_OperacionInfo = _OperacionBAL.GetOperacion(oSerieInfo, oComprobanteInfo.OperationId)
                            Try
                                ' Verificamos la Versión del Comprobante
                                oQRCodeDAO = New CLS_QRCodeDAO()
                                BookId = oComprobanteInfo.ComprobanteBookId()
                                ' Vouchers with an OperationId of 0 or less skip the version check
                                ' without a message but still advance the progress bar.
                                If Not oComprobanteInfo Is Nothing AndAlso oComprobanteInfo.OperationId > 0 Then
                                    ' Or evaluates both comparisons; the voucher's Version is
                                    ' matched against exactly these two constants.
                                    If oComprobanteInfo.Version = ConstCFDIVersiones.V1_1 Or oComprobanteInfo.Version = ConstCFDIVersiones.V3_3 Then
                                        oQRCodeBAL = New CLS_QRCodeBAL()
                                        oComprobanteInfo.ComprobanteBookId = BookId
                                    Else
                                        ' Avisamos del Error
                                        MessageBox.Show(ConstMensajesCFD.MSG_REPRINT_UNSUPPORTED_VERSION, ConstFormularios.INFORMACION_FORMULARIOS, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            Catch ex As Exception
                                blnHasError = True
                                MessageBox.Show(ex.Message)
                            End Try
                            ' Avanzamos un paso
                            minetraProgress.PerformStep()
                            Application.DoEvents()
                        Next
                        ' Ocultamos la Barra de Progreso
                        minetraProgress.Visible = False
                        If Not blnHasError Then
                            MessageBox.Show(ConstMensajesCFD.MSG_UPDATEQR_SUCCESS, ConstFormularios.INFORMACION_FORMULARIOS, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(ConstMensajesCFD.MSG_UPDATEQR_ERROR)
                        End If
                    End If
                Else
                    ' No hay Comprobantes a Actualizar
                    MessageBox.Show(ConstMensajesCFD.MSG_NO_RECORDS_TO_UPDATE, ConstMensajesCFD.MSG_NO_RECORDS_TO_SEND_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(ConstMensajesCFD.MSG_UPDATEQR_CANCEL_ERROR, ex.Message))
            Finally
                ' Mostramos el Mensaje de Progreso
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

#End Region
End Class
