' Loads a client's issued vouchers into a master-detail grid on a background task, reporting each
' stage through `_BackCallBack` events that carry a step code, messages, a table or a flag. CFDI
' 3.3 and 4.0 configurations read from the associated eBook database, whose name
' `FindEbookDbNameAsync` resolves. Other configurations read by the series typed in `cboSerie`.
' The loaded rows are filtered against the payment series and linked to detail rows. The options
' region lets the user open exactly one checked row in an `xFER150010` dialog.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports DevExpress.XtraEditors

Partial Public Class xFEC570010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Checkbox selection on the grid; its count and selected rows drive the view option.
    ''' </summary>
    Private _chkGrid As GridCheckMarksSelection
    ''' <summary>
    ''' Channel for every progress, table, error and completion event raised by the background load.
    ''' </summary>
    Private _BackCallBack As CLS_BackgroundCallBack

#Region " CORE "

    Private Sub LoadGridDataAsync(data As CLS_GeneralConfigInfo, RfcReceptor As String)
        Dim _watch As New Stopwatch()
        _watch.Start()
        Try
            ' Announces the request and then pushes a `Nothing` table so the grid is cleared
            ' before new data arrives.
            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessingData,
                .MssgGral = _strProcesandoComprobantes,
                .MssgDet = _strSolicitandoRegistros
                })
            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessingTable,
                .TableValue = Nothing
                })
            'Cargamos los Comprobantes PRIORIZANDO LA BD DEL EBOOK ASOCIADO  
            Dim comprobanteBAL As New CLS_ComprobanteBAL

            Dim dtEmitidos As New DataTable
            ' CFDI 3.3 and 4.0 are queried by receptor RFC against the eBook database, while any
            ' other version is queried by the trimmed series text.
            If data.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.cfdi33 OrElse data.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.cfdi40 Then
                _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessingData,
                .MssgGral = _strProcesandoComprobantes,
                .MssgDet = _strAgregadaInformacionNeg
                })
                Dim _eBookDatabaseName As String
                ' May return an empty string when neither the stored setting nor a project lookup
                ' yields a name.
                _eBookDatabaseName = FindEbookDbNameAsync(data)
                _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
             .StepCustom = _stepProcessingData,
             .MssgGral = _strProcesandoComprobantes,
             .MssgDet = _strSolicitandoRegistros
             })

                dtEmitidos = comprobanteBAL.GetComprobantesEmitidosCliente(RfcReceptor, _eBookDatabaseName)
            Else
                _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                                .StepCustom = _stepProcessingData,
                                .MssgGral = _strProcesandoComprobantes,
                                .MssgDet = _strSolicitandoRegistros
                                })
                dtEmitidos = comprobanteBAL.GetComprobantesEmitidosTable(cboSerie.Text.Trim)
            End If
            ' The table returned here is the one filtered below; if it is `Nothing`, no table
            ' event follows.
            dtEmitidos = WithListColumns(dtEmitidos)

            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessingData,
                .MssgGral = _strProcesandoComprobantes,
                .MssgDet = _strCreandoColumnasCalculadas
                })

            ' Per-row flag that is reset to `False` on each non-matching payment series, so it
            ' ends `True` only when the inner loop exits on a match.
            Dim validacionRepetido As Boolean = False
            If dtEmitidos IsNot Nothing Then
                Dim dtConsultaPago As DataTable = (New CLS_SerieBAL).GetSeriesPAG()
                Dim sSeriesNotasCredito As String = (New CLS_SerieBAL).GetSeriesNotasCreditoQueryPart()
                Dim seriesNotaCredito As New List(Of String)
                ' Collects each run of uppercase letters from the credit-note query fragment as a
                ' series name.
                Dim MyMatchesSerieNotaCre As MatchCollection = Regex.Matches(sSeriesNotasCredito, "[A-Z]{1,}")
                For i As Integer = 0 To MyMatchesSerieNotaCre.Count() - 1
                    seriesNotaCredito.Add(MyMatchesSerieNotaCre(i).Value.Replace("'", String.Empty))
                Next
                Dim listaRows As New List(Of DataRow)
                Dim serieDoctosNoEncontrados = String.Empty
                For Each row As DataRow In dtEmitidos.Rows
                    ' Rows whose series is a credit-note series have `Total`, `SubTotal` and
                    ' transferred tax negated, so a total of 100 becomes -100.
                    If Not IsDBNull(row(__complementoPago_serie)) AndAlso Not String.IsNullOrEmpty(row(__complementoPago_serie)) AndAlso seriesNotaCredito.Count > 0 AndAlso seriesNotaCredito.Contains(row(__complementoPago_serie).ToString) Then
                        row(_total_colName) = Convert.ToDouble(row(_total_colName).ToString) * -1
                        row(__subTotal_colName) = Convert.ToDouble(row(__subTotal_colName).ToString) * -1
                        row(__impTrasl_colName) = Convert.ToDouble(row(__impTrasl_colName).ToString) * -1
                    End If
                    ' A row whose series equals any payment series is queued for removal and skips
                    ' the ID list.
                    For Each row2 As DataRow In dtConsultaPago.Rows
                        If row(__complementoPago_serie).ToString = row2(___SERIE).ToString() Then
                            listaRows.Add(row)
                            validacionRepetido = True
                            Exit For
                        Else
                            validacionRepetido = False
                        End If
                    Next
                    ' Unmatched rows contribute their ID as a quoted SQL literal with single
                    ' quotes doubled, so IDs A and O'B build `'A','O''B'`.
                    If Not validacionRepetido Then
                        If String.IsNullOrEmpty(serieDoctosNoEncontrados) Then
                            serieDoctosNoEncontrados = String.Format("'{0}'", row(_ID).ToString().Replace("'", "''"))
                        Else
                            serieDoctosNoEncontrados = serieDoctosNoEncontrados & String.Format(",'{0}'", row(_ID).ToString().Replace("'", "''"))
                        End If
                    End If
                Next

                ' Detail rows are fetched for the IDs of rows that remain in the grid; the list is
                ' empty when every row matched a payment series.
                Dim dtDetalleCanceladas As DataTable = (New CLS_RecepcionPagosBAL).GetComprobantesByUUIDs(serieDoctosNoEncontrados, 0)
                ' Removal happens after the scan because rows cannot be removed from the
                ' collection while it is being enumerated.
                For Each item As DataRow In listaRows
                    dtEmitidos.Rows.Remove(item)
                Next

                ' When the detail query returns a table without columns, an `_ID` column is added
                ' so the relation below can still be built.
                If dtDetalleCanceladas.Columns.Count = 0 Then
                    dtDetalleCanceladas.Columns.Add(_ID, Type.GetType(___STRING))
                End If

                ' Adds a readable cancellation-status column translated from the numeric status,
                ' leaving it empty where the source is `DBNull`.
                If dtEmitidos.Columns.Contains(__ESTATUSCANCELACION) Then
                    If Not dtEmitidos.Columns.Contains(_StatusCancelacion_Form) Then _
                        dtEmitidos.Columns.Add(_StatusCancelacion_Form, GetType(String))
                    For Each row As DataRow In dtEmitidos.Rows
                        If Not IsDBNull(row(__ESTATUSCANCELACION)) Then _
                            row(_StatusCancelacion_Form) =
                                CLS_CancelacionCFDI.GetEstatusCancelacion(CInt(row(__ESTATUSCANCELACION)))
                    Next
                End If

                dtEmitidos.TableName = _MyTable
                dtDetalleCanceladas.TableName = _DetailTable
                Dim _ds As New DataSet(_LISTACFDComplementoPAGO)
                _ds.Tables.Add(dtEmitidos)
                _ds.Tables.Add(dtDetalleCanceladas)
                ' The relation is created without constraints, so parent IDs need not be unique
                ' and detail rows need no matching parent.
                Dim Rel As New DataRelation("data", dtEmitidos.Columns(_ID), dtDetalleCanceladas.Columns(_ID), False)
                _ds.Relations.Add(Rel)
                '-----
                _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                    .StepCustom = _stepProcessingTable,
                    .TableValue = _ds.Tables(_MyTable)
                    })
            End If
        Catch ex As Exception
            ' On any failure the message is reported and the grid is cleared with a `Nothing`
            ' table.
            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepEndListProcessedCustomError,
                .MssgGral = ex.Message
                })
            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessingTable,
                .TableValue = Nothing
                })
        Finally
            ' The `Finally` block runs on success and on error, so the elapsed time, the
            ' cache-write step and the completion flag are always sent in that order.
            _watch.Stop()

            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessedGridDataAsync,
                .MssgGral = _watch.Elapsed.ToString
                })

            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepProcessedWriteCacheData
                })

            _BackCallBack.FireEvent(New CLS_BackgroundResponseInfo With {
                .StepCustom = _stepLProcessedoadGridDataAsync,
                .BoolValue = True
                })
        End Try
    End Sub

    ''' <summary>
    ''' Uses the stored eBook database setting first. Only when that is blank does it resolve the
    ''' project by `IdSINFProject`. If the ID is 0, it is replaced with `CONFIG.ProjectCode`, which
    ''' changes the caller's config object. It then queries the system projects, falling back to the
    ''' license service.
    ''' </summary>
    Private Function FindEbookDbNameAsync(ByVal data As CLS_GeneralConfigInfo) As String
        Dim objProject As New CLS_ProjectInfo
        Dim _ebookDatabase As String
        _ebookDatabase = FindProjectSinfGuardata(_ProjectInfo_Ebook_DatabaseName)
        If String.IsNullOrWhiteSpace(_ebookDatabase) Then
            If data.IdSINFProject = 0 Then data.IdSINFProject = CInt(CONFIG.ProjectCode)
            Dim objLicService As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            ' The license service is activated before any project lookup in this branch.
            objLicService.LicenseServiceActive()
            objProject = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(data.IdSINFProject)
            If objProject Is Nothing Then
                objProject = objLicService.GetProject(data.IdSINFProject)
            End If
        End If
        ' If no project with a positive `Id` was obtained, the stored name is returned, or an
        ' empty string when that is blank.
        If (objProject Is Nothing OrElse objProject.Id <= 0) Then
            If String.IsNullOrWhiteSpace(_ebookDatabase) Then
                Return String.Empty
            Else
                Return _ebookDatabase
            End If
        Else
            Return objProject.EbookDatabase
        End If
    End Function

#End Region

#Region " Opciones "

    Private Sub ViewComplementoPAGO(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Viewing requires exactly one checked row: with none a notice is shown, and with
            ' several the selection is also cleared.
            If _chkGrid.SelectedCount = 0 Then
                MessageBox.Show(_SeleccioneRegistrosViewPdf, _AtencionCap, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            If _chkGrid.SelectedCount > 1 Then
                MessageBox.Show(String.Format(_SeleccioneSoloUnRegistro, _icVisualizar), _AtencionCap, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                _chkGrid.ClearSelection()
                Exit Sub
            End If

            Dim data As CLS_GeneralConfigInfo = gGeneralConfig
            Dim RfcEmisor As String = txtRFCClient.Text.Trim
            ' Passes the client RFC textbox value as the dialog's RFC.
            LoadUUIDRelacion(data, RfcEmisor)
            _chkGrid.ClearSelection()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail dialog modally, owned by this form, for the ID of the first selected row.
    ''' </summary>
    Private Sub LoadUUIDRelacion(data As CLS_GeneralConfigInfo, RfcReceptor As String)
        Try
            Dim x As XtraForm = New xFER150010
            CType(x, xFER150010).UUID = CType(_chkGrid.GetSelectedRow(0), DataRowView)(_ID)
            CType(x, xFER150010).RFC = RfcReceptor
            x.ShowDialog(Me)
        Catch e As Exception
            ' Lookup or dialog errors are shown with their message inserted into the selection
            ' notice.
            MessageBox.Show(String.Format(_debeSeleccionarUnComp, e.Message))
        End Try

    End Sub

#End Region


End Class
