' Ribbon handlers for a form whose grid lists operations. Export, print and find act on
' gridViewComprasGenerarFiscales, and the other handlers act on the rows checked in Marcador. Each
' editing handler requires exactly one checked row and reads the operation id from that row's
' DataRowView. Many also read its serie, resolve it to a CLS_SerieInfo and load the operation
' before opening a modal editor for one kind of complement. The delete handler is the one that
' works through several checked rows. Several handlers clear the check marks and call
' UpdateOperations afterwards so the grid shows the change.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.InformationEntities
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.BookDeAyudas
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasCore
Imports LORVAVEX.PROCNASA.GLOBAL

Partial Public Class xFEC500110
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Check-mark selection on gridViewComprasGenerarFiscales. Every handler reads the checked rows from here
    ''' rather than from the focused row, so it must be assigned before any button is clicked.
    ''' </summary>
    Private m_xCC As GridCheckMarksSelection

    ''' <summary>
    ''' Exports the grid's current view to an Excel file through CLS_Excel and opens that file.
    ''' </summary>
    Private Sub ExportTo(sender As Object, e As ItemClickEventArgs)
        Dim l_strExportFile As String = CLS_Excel.ExportAndOpenExcelFile(gridViewComprasGenerarFiscales)
    End Sub

    ''' <summary>
    ''' Bound to bbtnArchivoPDFEvento. Opens the DevExpress print preview of the grid, where the
    ''' user can print or export it.
    ''' </summary>
    Private Sub PrintGrid(sender As Object, e As ItemClickEventArgs) Handles bbtnArchivoPDFEvento.ItemClick
        gridViewComprasGenerarFiscales.ShowPrintPreview()
    End Sub

    ''' <summary>
    ''' Shows the grid's built-in find panel so the user can search the listed rows.
    ''' </summary>
    Private Sub Find(sender As Object, e As ItemClickEventArgs)
        Call gridViewComprasGenerarFiscales.ShowFindPanel()
    End Sub

    ''' <summary>
    ''' Opens xFEC860010 for the single checked operation. With zero checked rows a prompt is shown
    ''' and the handler leaves. With more than one, a prompt is shown and all check marks are
    ''' cleared so the user starts over. Only the operation id is passed, and the grid is not
    ''' refreshed after the dialog closes.
    ''' </summary>
    Private Sub cmdEditaOperacion_Click(sender As Object, e As ItemClickEventArgs)
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            ' The checked row is read as a DataRowView and its operation id column is converted to
            ' Integer. If the row is of another type, or the value doesn't convert, an exception
            ' is thrown and the Catch below shows its message.
            Dim l_lngOperationId As Integer = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
            Using xEditor As New xFEC860010
                xEditor.OperationId = l_lngOperationId
                xEditor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the used-vehicle complement editor for the single checked operation. The bEnableEvents
    ''' flag guards against a second run: while it is False, a click does nothing. The Finally block
    ''' restores the flag, clears the check marks and resets the cursor on every exit. That includes
    ''' the early Exit Sub paths inside the Try.
    ''' </summary>
    Private Sub cmdComplementoVehiculoUsado_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_lngOperationId As Integer, l_strSerie As String
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try

                If Marcador.SelectedCount = 0 Then
                    MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Marcador.SelectedCount > 1 Then
                    MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Marcador.ClearSelection()
                    Exit Sub
                End If

                If Marcador IsNot Nothing AndAlso Marcador.SelectedCount > 0 Then
                    l_lngOperationId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
                    l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)("Serie")

                    ' The serie is resolved first because both later lookups need it. The voucher
                    ' type is keyed by the serie's OperationType, and GetOperacion takes the serie
                    ' info. The voucher type is attached to the operation before the operation is
                    ' handed to the edit form, which gets Nothing as its second argument.
                    Dim l_oSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
                    Dim l_xTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(CInt(l_oSerieInfo.OperationType))
                    Dim l_oOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, l_lngOperationId)
                    l_oOperacion.TipoComprobante = l_xTipoComprobante

                    CLS_VehiculosUsados.PerformComplementoVehiculoUsadoEditForm(l_oOperacion, Nothing)

                Else
                    MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                ' Errors here are formatted into the complement-creation message and shown with no
                ' title or icon.
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_ERROR_CREATING_COMPLEMENT, ex.Message))

            Finally
                Marcador.ClearSelection()
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same flow, guard and Finally cleanup as the used-vehicle handler, except that the assembled
    ''' operation goes to the CLS_VentaVehiculos edit form.
    ''' </summary>
    Private Sub cmdComplementoVentaVehiculos_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_lngOperationId As Integer, l_strSerie As String
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If Marcador.SelectedCount = 0 Then
                    MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Marcador.SelectedCount > 1 Then
                    MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Marcador.ClearSelection()
                    Exit Sub
                End If

                If Marcador IsNot Nothing AndAlso Marcador.SelectedCount > 0 Then
                    l_lngOperationId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
                    l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)("Serie")

                    Dim l_oSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
                    Dim l_xTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(CInt(l_oSerieInfo.OperationType))
                    Dim l_oOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, l_lngOperationId)
                    l_oOperacion.TipoComprobante = l_xTipoComprobante

                    CLS_VentaVehiculos.PerformComplementoVentaVehiculosEditForm(l_oOperacion, Nothing)
                Else
                    MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_ERROR_CREATING_COMPLEMENT, ex.Message))
            Finally
                Marcador.ClearSelection()
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens xFEC890010 for the single checked operation and passes only its id. Before the dialog
    ''' opens, the book named by CLS_ServiciosParcialesBAL.BookName is fetched through CLS_Book.
    ''' </summary>
    Private Sub cmdComplementoServiciosParciales_Click(sender As Object, e As ItemClickEventArgs)
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            Dim l_lngOperationId As Integer = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)

            Dim l_oBook As New CLS_Book()
            l_oBook.GetBook(CLS_ServiciosParcialesBAL.BookName)
            Using xEditor As New xFEC890010
                xEditor.OperationID = l_lngOperationId
                xEditor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the xFEC900010 editor. Before any row data is read, it checks whether the
    ''' cceCodigosPostales book exists. If it does not, CLS_CFDIMaster40.ComercioExterior is called
    ''' first. The editor then receives the operation id and the BookId of the operation loaded
    ''' through the row's serie.
    ''' </summary>
    Private Sub cmdComplementoComercioExterior_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_lngOperationId As Integer, l_strSerie As String, l_oSerieInfo As CLS_SerieInfo
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            Dim l_oBook As cceCodigosPostales = New cceCodigosPostales
            ' BookIsCreated decides whether the CLS_CFDIMaster40 step runs. When the book already
            ' exists, that step is skipped on each later click.
            If Not l_oBook.BookIsCreated() Then
                Dim l_oCFDIMaster As CLS_CFDIMaster40 = New CLS_CFDIMaster40
                l_oCFDIMaster.ComercioExterior()
            End If

            l_lngOperationId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
            l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_SERIE)
            l_oSerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
            Dim l_oOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, l_lngOperationId)

            Using xEditor As New xFEC900010
                xEditor.OperationID = l_lngOperationId
                xEditor.OperationBookID = l_oOperacion.BookId
                xEditor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-row pattern: the book named by CLS_INEBAL.BookName is fetched, then xFEC960010
    ''' opens with only the operation id.
    ''' </summary>
    Private Sub cmdComplementoTuristaAA_Click(sender As Object, e As ItemClickEventArgs)
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            Dim l_lngOperationId As Integer = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)

            Dim l_oBook As New CLS_Book()
            l_oBook.GetBook(CLS_INEBAL.BookName)
            Using xEditor As New xFEC960010
                xEditor.OperationID = l_lngOperationId
                xEditor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens xFEC1020010 for the single checked operation. The operation is loaded through its
    ''' serie and given its voucher type. The editor receives only the operation id and the
    ''' operation's BookId.
    ''' </summary>
    Private Sub cmdEditComplInstEduc_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_lngOperationId As Integer, l_strSerie As String
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_OPERATION, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_OPERATION_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            l_lngOperationId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
            l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_SERIE)

            Dim l_oSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
            Dim l_xTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(CInt(l_oSerieInfo.OperationType))
            Dim l_oOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, l_lngOperationId)
            l_oOperacion.TipoComprobante = l_xTipoComprobante

            Using xEditor As New xFEC1020010
                xEditor.OperationID = l_lngOperationId
                xEditor.BookID = l_oOperacion.BookId
                xEditor.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Opens xFEC590010 for one checked complement. Besides the one-row rule, the serie's voucher
    ''' type must not be TipoOperacion.Normal. A row of that type gets the unable-to-edit message,
    ''' and its check mark stays. The editor opens only when the serie's BookId is above zero. With
    ''' a BookId of 0 or less, the handler ends with no message and no refresh.
    ''' </summary>
    Private Sub cmdComplementoDivisas_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_dblComplementoId As Double, l_strSerie As String, l_oSerieInfo As CLS_SerieInfo
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_COMPLEMENT, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_COMPLEMENT_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            If Marcador.SelectedCount > 0 Then
                l_dblComplementoId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
                l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_SERIE)
                l_oSerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
                Dim l_oOperacionComp As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, CInt(l_dblComplementoId))
                Dim l_oTipoComprobanteBAL As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL
                Dim l_oTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteInfo
                ' The voucher type is looked up by the serie's OperationType. Its TipoOperacion,
                ' not anything stored on the row, decides whether editing is allowed.
                l_oTipoComprobante = l_oTipoComprobanteBAL.GetTipoComprobante(CInt(l_oSerieInfo.OperationType))
                If l_oTipoComprobante.TipoOperacion = TipoOperacion.Normal Then
                    MessageBox.Show(String.Format(ResourceMessages.MSG_4_UNABLE_TO_EDIT_COMPLEMENT), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If l_oSerieInfo.BookId > 0 Then
                    ' The form receives the whole CLS_SerieInfo plus the id as read from the row.
                    ' It is not given the operation object loaded above.
                    Using fCFD As New xFEC590010
                        With fCFD
                            .SerieInfo = l_oSerieInfo
                            .OperationId = l_dblComplementoId
                            .ShowDialog()
                        End With
                    End Using
                    ' Runs only after the dialog closes. Clearing the check marks before
                    ' UpdateOperations means the reloaded grid starts with nothing checked.
                    Marcador.ClearSelection()
                    Call UpdateOperations()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Bound to bbtnEliminarEvento. Deletes every checked operation after a Yes/No confirmation.
    ''' With nothing checked, AndAlso short-circuits, so no prompt appears and nothing happens.
    ''' Answering No also leaves the grid and its check marks untouched.
    ''' </summary>
    Private Sub cmdEnviarOperacion_Click(sender As Object, e As ItemClickEventArgs) Handles bbtnEliminarEvento.ItemClick
        Try
            If Marcador.SelectedCount > 0 AndAlso MessageBox.Show(ResourceMessages.MSG_3_LAST_CHANCE_TO_CANCEL_THIS_RECORD, ResourceMessages.TITLE_ERROR, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                XtraProgressControl1.Visible = True
                XtraProgressControl1.BringToFront()                  'De la pila la manda hasta el frente
                XtraProgressControl1.Reset()
                ' The progress maximum equals the checked count, and each deleted row advances it
                ' one step. For example, three checked rows give MaxValue 3, and the loop runs for
                ' indexes 0, 1 and 2.
                XtraProgressControl1.MaxValue = Marcador.SelectedCount
                ' DoEvents lets the progress control repaint before the first delete and after
                ' each step, because the deletes run on the UI thread.
                Application.DoEvents()
                ' The upper bound is the count minus one because GetSelectedRow is indexed from
                ' zero.
                Dim l_lngTotalRows As Integer = Marcador.SelectedCount - 1
                For l_lngRenglon As Integer = 0 To l_lngTotalRows
                    ' Each iteration reads its own row's id and serie, so one confirmation can
                    ' cover rows from several series.
                    Dim l_dblOperationId As Double = TryCast(Marcador.GetSelectedRow(l_lngRenglon), System.Data.DataRowView)(CN_ID_OPERACION)
                    Dim l_strSerie As String = TryCast(Marcador.GetSelectedRow(l_lngRenglon), System.Data.DataRowView)(CN_SERIE)
                    Dim l_oSerieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
                    Dim lobol_OPeracionBAL As CLS_OperacionBAL = New CLS_OperacionBAL()
                    ' Each row is deleted under the BookId of its own serie, so checked rows
                    ' from different series go to different books. If an exception occurs, the
                    ' loop stops, rows already deleted stay deleted, the error is shown and the
                    ' grid is refreshed.
                    lobol_OPeracionBAL.Delete(l_oSerieInfo.BookId, CInt(l_dblOperationId))
                    XtraProgressControl1.PerformStep()
                    Application.DoEvents()
                Next
                ' Hidden again on success. The Catch also hides it, so the progress control does
                ' not stay on screen after a failed delete.
                XtraProgressControl1.Visible = False
                Marcador.ClearSelection()
                Call UpdateOperations()
            End If
        Catch ex As Exception
            ' After a failure the handler still clears the check marks and reloads the grid. Rows
            ' deleted before the failure therefore disappear from the list.
            XtraProgressControl1.Visible = False
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Marcador.ClearSelection()
            Call UpdateOperations()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a complement editor for one checked operation, choosing between two forms. The one-row
    ''' rule, the rejection of Normal voucher types and the BookId above zero condition work as in
    ''' cmdComplementoDivisas_Click.
    ''' </summary>
    Private Sub cmdEditaOperacionAuditar_Click(sender As Object, e As ItemClickEventArgs)
        Dim l_dblOperationId As Double, l_strSerie As String, l_oSerieInfo As CLS_SerieInfo
        Try
            If Marcador.SelectedCount = 0 Then
                MessageBox.Show(ResourceMessages.MSG_3_SELECT_ONE_COMPLEMENT, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Marcador.SelectedCount > 1 Then
                MessageBox.Show(String.Format(ResourceMessages.MSG_3_SELECT_ONE_COMPLEMENT_ONLY, ResourceMessages.MSG_3_ONE), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Marcador.ClearSelection()
                Exit Sub
            End If

            If Marcador.SelectedCount > 0 Then
                l_dblOperationId = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_ID_OPERACION)
                l_strSerie = TryCast(Marcador.GetSelectedRow(0), System.Data.DataRowView)(CN_SERIE)
                l_oSerieInfo = New CLS_SerieBAL().GetSeriesBySerie(l_strSerie)
                Dim l_oOperacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(l_oSerieInfo, CInt(l_dblOperationId))
                Dim l_oTipoComprobanteBAL As CLS_TipoComprobanteBAL = New CLS_TipoComprobanteBAL
                Dim l_oTipoComprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteInfo
                l_oTipoComprobante = l_oTipoComprobanteBAL.GetTipoComprobante(CInt(l_oSerieInfo.OperationType))
                If l_oTipoComprobante.TipoOperacion = TipoOperacion.Normal Then
                    MessageBox.Show(String.Format(ResourceMessages.MSG_4_UNABLE_TO_EDIT_COMPLEMENT), ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If l_oSerieInfo.BookId > 0 Then
                    ' When the configured license serial equals any of the four values listed
                    ' here, xFEC590111 is used. Every other serial gets xFEC590110. Both forms
                    ' receive the same SerieInfo and OperationId, so changing this list only
                    ' changes which form opens.
                    If PROCNASA.GLOBAL.CONFIG.LicenseSerial = "R3-52-M71" OrElse PROCNASA.GLOBAL.CONFIG.LicenseSerial = "RG-43-J9D" OrElse PROCNASA.GLOBAL.CONFIG.LicenseSerial = "QA-72-K3G" OrElse PROCNASA.GLOBAL.CONFIG.LicenseSerial = "WE-12-H6K" Then     'auditar
                        Using fCFD As New xFEC590111
                            With fCFD
                                .SerieInfo = l_oSerieInfo
                                .OperationId = l_dblOperationId
                                .ShowDialog()
                            End With
                        End Using
                    Else
                        Using fCFD As New xFEC590110
                            With fCFD
                                .SerieInfo = l_oSerieInfo
                                .OperationId = l_dblOperationId
                                .ShowDialog()
                            End With
                        End Using
                    End If
                    ' Runs after whichever form closes, so the grid is reloaded and the check
                    ' marks cleared on both branches.
                    Marcador.ClearSelection()
                    Call UpdateOperations()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceMessages.TITLE_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
