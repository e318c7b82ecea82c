' Loads the issued CFDI invoices for one fiscal year and period into a grid. It also gives ribbon
' handlers that hand the grid's check-mark selection to an invoices helper, which exports, prints,
' adds addenda, sends or shows acknowledgements. The load works in stages: check the year and
' period, find the ebook database, pick a query by operation filter and CFD version, then reshape
' the rows. Reshaping flips credit-note amounts, drops payment-series rows and fetches related
' payments by UUID. The result is bound as a master/detail DataSet. All handlers share the
' bEnableEvents flag as a reentry guard, and all share pkGrid as the selection source.
Imports DevExpress.XtraEditors
Imports System.Linq
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects.Facturak
Imports System.Xml
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.WinForms.LogicLayer
Imports System.Collections.Generic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports CrystalDecisions.CrystalReports.Engine
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Classes.Constants
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.Odbc
Imports LORVAVEX.MINETRA.WinForms.Common.Utils
Imports CrystalDecisions.Windows.Forms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports DevExpress.XtraNavBar
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports DevExpress.XtraPrinting
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation


Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Private Variables"
    ''' <summary>
    ''' Check-mark selection over the invoice grid; the export, print, send and acuse handlers read
    ''' the checked rows from it. The load handler clears it in its Finally block, so checks never
    ''' carry over to a freshly loaded table.
    ''' </summary>
    Private pkGrid As GridCheckMarksSelection
    ''' <summary>
    ''' Helper that does the real work on the checked rows; the handlers below only wrap its calls
    ''' with busy state and error messages.
    ''' </summary>
    Private objInvoices As CLS_Invoices
    ''' <summary>
    ''' A blank value (after Trim) selects the unfiltered queries; any other value is passed as the
    ''' operation-type filter.
    ''' </summary>
    Private gTipoOperacion As String
    ''' <summary>
    ''' Read only by the CFDI v4.0/v4.0.1 queries that take an operation filter; the other filtered
    ''' query does not receive it.
    ''' </summary>
    Private gNumeroOrden As String
    ''' <summary>
    ''' In this file it only picks the window title text; the queries and payment lookup below use
    ''' the Emitidos variants.
    ''' </summary>
    Private bRecibidos As Boolean
#End Region


#Region "Ribbon Methods"

    ''' <summary>
    ''' Validates year and period, queries the invoices, post-processes them and binds the result.
    ''' Clearing bEnableEvents first blocks the other handlers that check the same flag until
    ''' Finally sets it back.
    ''' </summary>
    Private Sub btnView_ItemClick(sender As System.Object, e As System.EventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try

                ' Opened only when not already visible, matching the Finally block, which closes
                ' it only when visible.
                If Not Me.SplashScreenManager.IsSplashFormVisible Then
                    Me.SplashScreenManager.ShowWaitForm()
                End If

                Me.SplashScreenManager.SetWaitFormDescription(MESSAGE_LOADING_DATA)

                Dim objComprobantesBAL As New CLS_ComprobanteBAL()
                Dim rowComprobante As DataRow

                Dim iEjercicio As Integer = Convert.ToInt32(grpEjercicio.Value)
                ' The period text is padded by LeadingCero and later parsed with CDbl and CInt, so
                ' a non-numeric period throws and ends in the Catch message.
                Dim strPeriodo As String = CStr(Me.LeadingCero(CType(cbPeriodo, DevExpress.XtraEditors.TextEdit).Text))
                ' The title is set before validation, so it changes even when the checks below
                ' reject the input.
                Me.Text = String.Format("{0} del Año {1}", IIf(bRecibidos, "CFDI Recibidos", "CFDI Emitidos"), CType(grpEjercicio, DevExpress.XtraEditors.TextEdit).Text)
                ' Years up to 2008 are rejected; Exit Sub inside Try still runs Finally, which
                ' restores the flag, cursor and wait form.
                If iEjercicio <= 2008 Then
                    MessageBox.Show("Debe de consultar un año posterior al 2008.", MSG_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If CDbl(strPeriodo) <= 0 Then
                    MessageBox.Show("Debe de ingresar un periodo válido.", MSG_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Cleared before querying, so an empty or failed query leaves an empty grid rather
                ' than the previous results.
                gridControl.DataSource = Nothing

                ' General configuration is loaded lazily once and reused on later loads.
                If gGeneralConfig Is Nothing Then
                    gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                End If
                Dim projectInfo As New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo()
                ' If a project database name is found here, it is used directly. Otherwise the
                ' project is looked up by IdSINFProject, and a zero id first falls back to
                ' CONFIG.ProjectCode.
                Dim projectdatabase As String = FindProjectSinfGuardata(ProductCodes.PROYECTO_CFDI_FACTURAS_GUARDATA)
                If (String.IsNullOrWhiteSpace(projectdatabase)) Then
                    If gGeneralConfig.IdSINFProject = 0 Then
                        gGeneralConfig.IdSINFProject = CInt(CONFIG.ProjectCode)
                    End If
                    Dim licenceServiceProxy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    licenceServiceProxy.LicenseServiceActive()
                    projectInfo = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(gGeneralConfig.IdSINFProject)
                    ' The license service is asked only when the system lookup returned Nothing.
                    If (projectInfo Is Nothing) Then
                        projectInfo = licenceServiceProxy.GetProject(gGeneralConfig.IdSINFProject)
                    End If
                End If

                Dim dataTable As DataTable
                ' Four query paths. For v4.0/v4.0.1 the "33" variants are preferred: first with
                ' projectInfo.EbookDatabase when projectInfo.Id is positive, then with the found
                ' project database name. Without either, or for other versions, the plain queries
                ' without a database argument are used.
                If String.IsNullOrEmpty(gTipoOperacion.Trim()) Then
                    ' Si la versión de CFDI es v4.0 o v4.0.1 utilizar consulta especial para obtener razones sociales correctas desde ebook48
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version40 Or gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version401 Then
                        If (Not projectInfo Is Nothing AndAlso projectInfo.Id > 0) Then
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosTable33(iEjercicio, CInt(strPeriodo), projectInfo.EbookDatabase)
                        ElseIf (Not String.IsNullOrWhiteSpace(projectdatabase)) Then
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosTable33(iEjercicio, CInt(strPeriodo), projectdatabase)
                        Else
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosTable(iEjercicio, CInt(strPeriodo))
                        End If
                    Else
                        dataTable = objComprobantesBAL.GetComprobantesEmitidosTable(iEjercicio, CInt(strPeriodo))
                    End If

                Else
                    ' Si la versión de CFDI es v4.0 o v4.0.1 utilizar consulta especial para obtener razones sociales correctas desde ebook48
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version40 Or gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Version401 Then
                        If (Not projectInfo Is Nothing AndAlso projectInfo.Id > 0) Then
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosWithOperationTable33(iEjercicio, CInt(strPeriodo), gTipoOperacion, gNumeroOrden, projectInfo.EbookDatabase)
                        ElseIf (Not String.IsNullOrWhiteSpace(projectdatabase)) Then
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosWithOperationTable33(iEjercicio, CInt(strPeriodo), gTipoOperacion, gNumeroOrden, projectdatabase)
                        Else
                            ' This filtered fallback takes only the operation type, not
                            ' gNumeroOrden.
                            dataTable = objComprobantesBAL.GetComprobantesEmitidosWithOperationTable(iEjercicio, CInt(strPeriodo), gTipoOperacion)
                        End If
                    Else
                        dataTable = objComprobantesBAL.GetComprobantesEmitidosWithOperationTable(iEjercicio, CInt(strPeriodo), gTipoOperacion)
                    End If

                End If

                Me.SplashScreenManager.SetWaitFormDescription(MESSAGE_LOADING_PROCESS_DATA)

                ' With no rows, none of the reshaping runs and the grid stays cleared from above.
                If Not dataTable Is Nothing AndAlso dataTable.Rows.Count > 0 Then
                    Dim bInsertedFlag As Boolean = False

                    ' Series listed here are payment series; their rows are removed from the grid
                    ' further down.
                    Dim dtSeriesPag As DataTable = New CLS_SerieBAL().GetSeriesPAG()

                    Dim strSeriesQueryPart As String = New CLS_SerieBAL().GetSeriesNotasCreditoQueryPart()
                    Dim lstSeries As List(Of String) = New List(Of String)()

                    ' Extracts credit-note series from a query fragment. The pattern matches text
                    ' like LEFT("NCR",2)=Comprobantes.Serie, where group 2 is the literal and
                    ' group 3 is a single-digit length. The literal is cut to that length, so this
                    ' example adds "NC", and a length larger than the literal keeps it whole.
                    Dim colMatchesSeries As MatchCollection = Regex.Matches(strSeriesQueryPart, "(LEFT\(""(\w{1,})"",(\d{1})\)\=Comprobantes.Serie)")
                    For sCnt As Integer = 0 To colMatchesSeries.Count - 1
                        Dim strSerieLiteral As String = colMatchesSeries(sCnt).Groups(2).Value
                        lstSeries.Add(strSerieLiteral.Substring(0, Math.Min(CInt(colMatchesSeries(sCnt).Groups(3).Value), strSerieLiteral.Length)))
                    Next

                    Dim lstRowsToDelete As List(Of DataRow) = New List(Of DataRow)()
                    Dim strUUIDsToFind As String = String.Empty
                    ' A single pass over the rows does three things. Credit-note rows get their
                    ' amounts negated. Payment-series rows are queued for removal. Every other
                    ' row's UUID is appended to a quoted list, so UUIDs u1 and u2 give 'u1','u2'.
                    For Each rowComprobante In dataTable.Rows
                        ' A row is treated as a credit note when its Serie is non-null, non-empty
                        ' and exactly equal to one of the extracted prefixes.
                        If Not IsDBNull(rowComprobante(CLS_Comprobante.Columns.ComprobanteSerie)) AndAlso Not String.IsNullOrEmpty(CStr(rowComprobante(CLS_Comprobante.Columns.ComprobanteSerie))) _
                           AndAlso lstSeries.Count > 0 AndAlso lstSeries.Contains(rowComprobante(CLS_Comprobante.Columns.ComprobanteSerie).ToString()) Then
                            ' Amounts are negated through a string-to-double round trip, so a
                            ' total of 116.00 becomes -116.00 and sums in the grid subtract credit
                            ' notes.
                            rowComprobante(CLS_Comprobante.Columns.FolioTotal) = (Convert.ToDouble(rowComprobante(CLS_Comprobante.Columns.FolioTotal).ToString()) * -1)
                            rowComprobante(CLS_Comprobante.Columns.FolioSubtotal) = (Convert.ToDouble(rowComprobante(CLS_Comprobante.Columns.FolioSubtotal).ToString()) * -1)
                            rowComprobante(CLS_Comprobante.Columns.FolioTotalImpuestos) = (Convert.ToDouble(rowComprobante(CLS_Comprobante.Columns.FolioTotalImpuestos).ToString()) * -1)
                        End If

                        ' The flag ends True only when a payment serie matches; Exit For keeps it
                        ' True, and a later non-matching serie would otherwise reset it. With no
                        ' payment series at all, the flag stays False and every row is kept.
                        For Each rowPagSerie As DataRow In dtSeriesPag.Rows
                            If rowComprobante(CLS_Comprobante.Columns.ComprobanteSerie).ToString() = rowPagSerie(CLS_Serie.Columns.Serie).ToString() Then
                                lstRowsToDelete.Add(rowComprobante)
                                bInsertedFlag = True
                                Exit For
                            Else
                                bInsertedFlag = False
                            End If
                        Next

                        If bInsertedFlag = False Then
                            If String.IsNullOrEmpty(strUUIDsToFind) Then
                                strUUIDsToFind = String.Format("'{0}'", rowComprobante(CLS_Comprobante.Columns.UUID).ToString())
                            Else
                                strUUIDsToFind += String.Format(",'{0}'", rowComprobante(CLS_Comprobante.Columns.UUID).ToString())
                            End If
                        End If
                    Next

                    ' Related payments are fetched for the kept UUIDs; the list is empty when
                    ' every row belonged to a payment serie.
                    Dim dtPagos As DataTable = New CLS_RecepcionPagosBAL().GetComprobantesByUUIDs(strUUIDsToFind, CLS_ComprobanteInfo.eCFDDirection.Emitidos)

                    ' Removal happens after the loop because removing rows from the collection
                    ' being enumerated would throw.
                    For Each rowDelete As DataRow In lstRowsToDelete
                        dataTable.Rows.Remove(rowDelete)
                    Next

                    ' When the lookup returns a table with no columns, a UUID column is added so
                    ' the relation below has a child column to bind to.
                    If dtPagos.Columns.Count = 0 Then
                        dtPagos.Columns.Add(CLS_Comprobante.Columns.UUID, Type.[GetType]("System.String"))
                    End If

                    ' Crear column temporal para estatus de cancelación
                    If dataTable.Columns.Contains(CLS_Comprobante.Columns.EstatusCancelacion) Then
                        ' Text column holding the readable cancellation status; DBNull statuses
                        ' leave it empty.
                        If Not dataTable.Columns.Contains("EstatusCancelacionChar") Then
                            dataTable.Columns.Add("EstatusCancelacionChar", GetType(String))
                        End If

                        For Each rowComprobante In dataTable.Rows
                            If Not IsDBNull(rowComprobante(CLS_Comprobante.Columns.EstatusCancelacion)) Then
                                ' The stored integer is cast to the cancellation-status enum and
                                ' translated by GetEstatusCancelacion.
                                rowComprobante("EstatusCancelacionChar") = CLS_CancelacionCFDI.GetEstatusCancelacion(CType(CInt(rowComprobante(CLS_Comprobante.Columns.EstatusCancelacion)), CLS_ComprobanteInfo.eEstatusCancelacion))
                            End If
                        Next
                    End If

                    ' The names matter: the binding below looks up the master table by
                    ' CLS_Comprobante.TableName.
                    dataTable.TableName = CLS_Comprobante.TableName
                    dtPagos.TableName = CLS_RecepcionPagos.TableName

                    ' Create data set and add the two table to the data set
                    Dim docDataSet As DataSet = New DataSet(DS_COMPROBANTES_PRINCIPAL)
                    ' A DataTable can belong to only one DataSet; this works because both tables
                    ' are created fresh on every load.
                    docDataSet.Tables.Add(dataTable)
                    docDataSet.Tables.Add(dtPagos)

                    ' Create relationships
                    Dim relOperacionTraslados As DataRelation = New DataRelation(DREL_COMPROBANTES_PAGOS, dataTable.Columns(CLS_Comprobante.Columns.UUID), dtPagos.Columns(CLS_Comprobante.Columns.UUID), False)
                    docDataSet.Relations.Add(relOperacionTraslados)
                    ' Bind the data source of the report to the data adapter
                    gridControl.DataSource = docDataSet.Tables(CLS_Comprobante.TableName)
                End If
            Catch ex As Exception
                ' Chr(13) separates the heading from the exception text.
                MessageBox.Show($"Error al descargar datos desde la Base de datos.{Chr(13)}{Chr(13)}Detalle del error:{Chr(13)}{ex.Message}")
            Finally
                ' Runs on success, validation exit or error: drops checks, clears the status text,
                ' closes the wait form and re-enables events.
                pkGrid.ClearSelection()

                SetProgramMessage(String.Empty)
                If Me.SplashScreenManager.IsSplashFormVisible Then
                    Me.SplashScreenManager.CloseWaitForm()
                End If
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Opens the grid's search panel; failures are reported, not rethrown.
    ''' </summary>
    Private Sub Ribbon_ShowFindPanel(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ViewInvoices_GridView.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show("Error al mostrar panel de búsqueda." & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs objInvoices.CopyOperation on the checked rows and reports progress through
    ''' xtraProgressControl1. Like the handlers below, it restores bEnableEvents and the cursor in
    ''' Finally so an error cannot leave the form locked.
    ''' </summary>
    Private Sub ExportToXMLFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Exportando a Archivos XML")
                objInvoices.CopyOperation(pkGrid, xtraProgressControl1)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al exportar el archivo XML: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the checked rows to objInvoices.AddAddenda under the same busy guard.
    ''' </summary>
    Private Sub AddAddenda(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Agregando Addenda")
                objInvoices.AddAddenda(pkGrid)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al agregar la addenda al XML: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Single-file XML export of the checked rows; unlike ExportToXMLFile, it does not pass the
    ''' progress control.
    ''' </summary>
    Private Sub ExportXMLFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Exportando a Archivo XML")
                objInvoices.ExportXML(pkGrid)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al exportar el archivo XML: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' PDF export of the checked rows under the same busy guard.
    ''' </summary>
    Private Sub ExportPDFFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Exportando a Archivo PDF")
                objInvoices.ExportPDF(pkGrid)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al exportar el archivo PDF: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints the checked rows as PDF. It is the only export handler that also clears the selection
    ''' in Finally, so rows must be checked again afterwards.
    ''' </summary>
    Private Sub PrintPDFFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Imprimiendo Archivo PDF")
                objInvoices.PrintPDF(pkGrid)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al imprimir el archivo PDF: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
                pkGrid.ClearSelection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Word export of the checked rows under the same busy guard.
    ''' </summary>
    Private Sub ExportWordFile(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Exportando a Archivo Word")
                objInvoices.ExportWord(pkGrid)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al exportar el archivo Word: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first checked row. It follows a chain of lookups: comprobante by operation
    ''' id, book id and serie; then its serie; then the operation; then the addenda chosen by
    ''' receptor RFC, operation type and order number. Finally it loads the addenda document table.
    ''' It does not use bEnableEvents.
    ''' </summary>
    Private Sub CargarAdendaInfo(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim BookId As Integer
        Dim Id As Integer
        Dim ComprobanteId As String
        Try

            If pkGrid.SelectedCount > 0 Then

                Id = CInt(TryCast(pkGrid.GetSelectedRow(0), DataRowView)(CLS_COMPROBANTE.OPERATION_ID))
                BookId = CInt(TryCast(pkGrid.GetSelectedRow(0), DataRowView)(CLS_COMPROBANTE.Book_ID))
                ' Despite its name, this variable holds the row's Serie value, which is passed on
                ' as FolioSeries.
                ComprobanteId = TryCast(pkGrid.GetSelectedRow(0), DataRowView)(CLS_Comprobante.Columns.ComprobanteSerie).ToString()
                Dim objcComprobanteBal As New CLS_ComprobanteBAL
                Dim objComprobanteInfo As New CLS_ComprobanteInfo
                objComprobanteInfo.Id = Id
                objComprobanteInfo.ComprobanteBookId = BookId
                objComprobanteInfo.FolioSeries = ComprobanteId
                objComprobanteInfo = objcComprobanteBal.GetComprobante(objComprobanteInfo)
                Dim oserie As New CLS_SerieInfo
                Dim objoserieBal As New CLS_SerieBAL
                oserie = objoserieBal.GetSerie(objComprobanteInfo.SerieId)

                Dim oOperacionInfo As New CLS_OperacionInfo
                Dim objOperacionBal As New CLS_OperacionBAL

                ' The operation is located through the serie together with the operation book id
                ' and operation id stored on the comprobante.
                oOperacionInfo = objOperacionBal.GetOperacionByComprobante(oserie, objComprobanteInfo.OperationBookId, objComprobanteInfo.OperationId)

                ' The operation-type enum is passed as its integer written as text, so a value of
                ' 1 becomes "1".
                Dim objAddendaInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(oOperacionInfo.Receptor.Rfc, CStr(CInt(oOperacionInfo.TipoComprobante.TipoOperacion)), oOperacionInfo.NumeroOrden)

                Dim objAddendaBal As New CLS_AddendaBAL
                Dim dtAdenda As New DataTable
                dtAdenda = objAddendaBal.GetAddendaDocumentIdTable(objAddendaInfo.AddendaBookId, oOperacionInfo.Id, oOperacionInfo.BookId)


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sends the checked rows to the external invoice service after a Yes/No confirmation. The
    ''' confirmation text shows the folio and serie of the focused row, while the send itself uses
    ''' pkGrid.
    ''' </summary>
    Private Sub SendInvoice_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                If MessageBox.Show(String.Format("Desea enviar el CFDI con folio fiscal {0} serie {1} a Facturas-Fijas.com?", ViewInvoices_GridView.GetFocusedRowCellValue(grcFolioFolio), ViewInvoices_GridView.GetFocusedRowCellValue(grcFolioSerie)),
                                        MSG_CONFIRMATION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    SetProgramMessage("Enviando CFDI a Facturas-Fijas")
                    ' The success message appears only when the send returns True; a False result
                    ' ends without a message.
                    If (objInvoices.SendInvoiceToFacturasFijas(pkGrid, xtraProgressControl1)) Then
                        MessageBox.Show("La operación de envío a FacturasFijas terminó con éxito, revise su bandeja de entrada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Error al enviar el comprobante a Facturas-Fijas.com: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the acknowledgement for the checked rows, passing this form to the helper along with
    ''' the selection.
    ''' </summary>
    Private Sub ShowAcuse_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents Then

            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Procesando información...")

                objInvoices.ShowAcuse(pkGrid, Me)

            Catch ex As Exception
                MessageBox.Show(String.Format("Error al exportar el archivo PDF: {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


#End Region

End Class
