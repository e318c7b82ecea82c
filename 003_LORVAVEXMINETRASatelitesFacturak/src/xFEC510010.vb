' Lists comprobantes that are waiting to be delivered, in a DevExpress grid with check boxes, and
' lets the user preview one, email the ticked ones, mark them as sent, open or inspect one, or
' export the grid. Load runs in a fixed order: it sets permissions, adds the configured sum
' columns, loads and binds the data, adjusts column visibility, creates the check-mark selection,
' and then restores the saved grid layout. Closing the form saves that layout again. Each action
' reads the ticked rows, rebuilds a CLS_ComprobanteInfo from the Comprobante_Id, Conador_Id and
' Serie columns, and fetches the full record through CLS_ComprobanteBAL before acting on it. The
' send and mark actions write Cliente_Recibio = 1 into the rows that succeed, then rebind the grid
' from dtReportsInfo, and each action's Finally clears the ticks.
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

Public Class xFEC510010

    ''' <summary>
    ''' Check-box selection over gvDetalles, created in Load. Handlers read rows by index from 0 to
    ''' SelectedCount - 1 and clear the selection in Finally, so the user has to tick rows again
    ''' after every action.
    ''' </summary>
    Private MySelections As GridCheckMarksSelection
    ''' <summary>
    ''' Table loaded once by LoadGridReportsInfo. ShowGridReportsInfo only wraps it in a filtered
    ''' DataView, so values written through selected DataRowViews, such as Cliente_Recibio, are
    ''' stored in this table and survive a rebind.
    ''' </summary>
    Private dtReportsInfo As DataTable
    Private gCLS_PERMISOS As CLS_PERMISOS
    ''' <summary>
    ''' Created at the end of Load and used only by the PDF export, so that export must not run
    ''' before Load finishes.
    ''' </summary>
    Private P_CLS_Invoices As CLS_Invoices

    Public Property ViewOperation As String
    ''' <summary>
    ''' Narrows the grid to one series in ShowGridReportsInfo. Nothing and an empty string both mean
    ''' no series filter, because VB string comparison treats Nothing as equal to "".
    ''' </summary>
    Public Property ViewSeries As String
    ''' <summary>
    ''' Overwritten by LoadConfig with the configured field list, so a value set before Load does
    ''' not survive.
    ''' </summary>
    Public Property FieldOperation As String
    ''' <summary>
    ''' Chooses which pending list LoadGridReportsInfo queries. It has to be set before the form
    ''' loads, because the query runs only once, during Load.
    ''' </summary>
    Public Property IsRecibonet As Boolean

    ''' <summary>
    ''' Built up by LoadConfig, one fragment per configured entry, joined with ", ". For example,
    ''' "E1&amp;Bono|E2&amp;Vales" gives FORMAT(SUM(IIF(emp='E1',(Bono),0)),'0') AS Bono,
    ''' FORMAT(SUM(IIF(emp='E2',(Vales),0)),'0') AS Vales.
    ''' </summary>
    Private FieldDisplay As String = String.Empty

    ''' <summary>
    ''' The order matters. Configured columns are added before the data is bound, and the saved
    ''' layout is restored last so that it can place the columns that were just added.
    ''' </summary>
    Private Sub xFEC510010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadPermisions()
        LoadConfig()
        LoadGridReportsInfo()
        LoadTipoNomina()

        ' From here on, the rows ticked in gvDetalles drive every menu action.
        MySelections = New GridCheckMarksSelection(gvDetalles)
        xpcProgress.Visible = False

        'para habilitar el filtro
        gvDetalles.ShowFindPanel()

        ' Centers the hidden progress control now. Resize centers it again, so it stays centered
        ' when shown later.
        LoadForm_ProgressCenter()
        FormNameBarStaticItem.Caption = MyBase.Name
        ' Reads gSystemConfig.TempDirectory as it currently stands; in this form only
        ' SaveDevexpressLayout assigns that value.
        RestoreDevexpressLayout(Me, gvDetalles)

        P_CLS_Invoices = New CLS_Invoices

    End Sub

    Private Sub xFEC510010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Grabo los cambios de posicionamiento/tamaño de pantalla  y columnas del grid de los datos
        SaveDevexpressLayout(Me, gvDetalles)
    End Sub

    Private Sub xFEC510010_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LoadForm_ProgressCenter()
    End Sub

#Region "MENU PRINCIPAL"

    ''' <summary>
    ''' Previews exactly one comprobante. With no rows or more than one row ticked, it shows a
    ''' message and leaves, and Finally still clears the ticks. Payroll receipts are printed through
    ''' the report named "TipoNomina". Other types open the preview selector only when their type
    ''' has a ReportType; otherwise nothing is shown.
    ''' </summary>
    Private Sub btnReporte_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiReporte.ItemClick

        Dim TipoComprobante As CLS_TipoComprobanteInfo

        Try
            If MySelections.SelectedCount = 0 Then
                MessageBox.Show("Debe seleccionar un comprobante para visualizar")
                Exit Sub
            ElseIf MySelections.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Para visualizar debe seleccionar uno solo {0}.", "Reporte"), "Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MySelections.ClearSelection()
                Exit Sub
            ElseIf MySelections.SelectedCount > 0 Then
                ' The grid column Conador_Id supplies the book id. If the selected row is not a
                ' DataRowView, TryCast gives Nothing, and the NullReferenceException that follows
                ' ends up in the Catch message box.
                Dim _Comprobante_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Comprobante_Id"), Integer)
                Dim _Comprobante_Book_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Conador_Id"), Integer)
                Dim _Folio_Serie As String = TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Serie").ToString

                Dim oCLS_ComprobanteBAL As New CLS_ComprobanteBAL

                'se miran los id del libro asociado al comprobante 
                Dim oCLS_ComprobanteInfo As New CLS_ComprobanteInfo
                oCLS_ComprobanteInfo.Id = _Comprobante_Id
                oCLS_ComprobanteInfo.ComprobanteBookId = _Comprobante_Book_Id
                oCLS_ComprobanteInfo.FolioSeries = _Folio_Serie
                ' GetComprobante returns the object that is used from here on, so only Id,
                ' ComprobanteBookId and FolioSeries need to be filled in beforehand.
                oCLS_ComprobanteInfo = oCLS_ComprobanteBAL.GetComprobante(oCLS_ComprobanteInfo)

                If PerformSpecialCustomerInvoice(oCLS_ComprobanteInfo) = True Then
                    oCLS_ComprobanteBAL.Save(oCLS_ComprobanteInfo, Nothing)
                End If

                TipoComprobante = New CLS_TipoComprobanteBAL().GetTipoComprobante(oCLS_ComprobanteInfo.OperationType)
                ' A payroll receipt is recognised in either of two ways: the type description
                ' equals "Recibo de Nomina", or OperationType equals ReciboNomina. Either test
                ' alone is enough.
                If (Not TipoComprobante Is Nothing AndAlso TipoComprobante.Descripcion = "Recibo de Nomina") OrElse (Not oCLS_ComprobanteInfo Is Nothing AndAlso oCLS_ComprobanteInfo.OperationType = CLS_ComprobanteInfo.eTipoComprobante.ReciboNomina) Then
                    Dim oReport As CLS_ReportInfo = New CLS_ReportBAL().GetReport("TipoNomina")

                    If oReport Is Nothing Then
                        Throw New Exception("No se ha definido un reporte para el Recibo de Nómina")
                    End If

                    Dim _ListPatametros As New ArrayList

                    ' The report receives its parameters by position: the comprobante id as a
                    ' string, then the book id, then 0.
                    _ListPatametros.Add(_Comprobante_Id.ToString())
                    _ListPatametros.Add(_Comprobante_Book_Id)
                    _ListPatametros.Add(0)

                    'SEND QR FILES
                    Dim QRCodeBAL As New CLS_QRCodeBAL With {.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString}
                    ' The QR code is built and stored before the report runs, so the report can
                    ' read it.
                    QRCodeBAL.BuildAndInsertQRCode(oCLS_ComprobanteInfo)

                    Dim oCLS_Report = New LORVAVEX.MINETRA.WinForms.eBook.CLS_Report()
                    oCLS_Report.PerformReport(oReport.Id, _ListPatametros, 0)

                    ' The delete has its own Try, so a failure while removing the QR code does not
                    ' turn a preview that was shown into an error message.
                    Try
                        QRCodeBAL.DeleteQRCode(oCLS_ComprobanteInfo)
                    Catch ex As Exception

                    End Try

                Else
                    If Not TipoComprobante Is Nothing AndAlso Not String.IsNullOrEmpty(TipoComprobante.ReportType) Then
                        CLS_FacturaPreview.ShowPreviewSelector(oCLS_ComprobanteInfo, 0)
                    End If
                End If

            Else
                MessageBox.Show("Debe seleccionar un comprobante para visualizar")
                Exit Sub
            End If

        Catch Exception As Exception
            MessageBox.Show(Exception.Message)
        Finally
            ' This also runs on each Exit Sub inside the Try, so every path leaves the grid with
            ' no rows ticked.
            MySelections.ClearSelection()
        End Try

    End Sub

    Private Function PerformSpecialCustomerInvoice(ByRef comprobante As CLS_ComprobanteInfo) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Sends each ticked comprobante to its customer and keeps one failure flag for the whole
    ''' batch. Comprobantes that have an addenda code go through the special-customer sender.
    ''' Payroll receipts go through SendReciboNominaByRptDefault, and other types with a ReportType
    ''' go through CLS_Invoices. A type that matches neither branch keeps a result of 0 and is
    ''' counted as failed.
    ''' </summary>
    Private Sub btnEnviarComprobante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEnviarComprobante.ItemClick

        Try
            Me.Focus()
            ' Focus and UpdateCurrentRow commit any pending edit in the grid, such as a check box
            ' that was just clicked, before the selection is read.
            gvDetalles.UpdateCurrentRow()

            Dim oCLS_ComprobanteBAL As New CLS_ComprobanteBAL
            If Not MySelections Is Nothing AndAlso MySelections.SelectedCount > 0 Then
                Dim Result As DialogResult = MessageBox.Show(String.Format("¿Esta seguro que des enviar {0} seleccinados?", MySelections.SelectedCount), "Enviar al Cliente", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Not Result = DialogResult.Yes Then
                    Exit Sub
                End If

                ''Evento nuevo de progreso'''''''''''''''''''''''''''''''''''''
                xpcProgress.Visible = True
                xpcProgress.BringToFront()
                Me.xpcProgress.Reset()
                ' One progress step per ticked row; each loop pass calls PerformStep once.
                Me.xpcProgress.MaxValue = MySelections.SelectedCount
                Application.DoEvents()
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                Dim EmailFailed As Boolean = False

                For CategoriID As Integer = 0 To MySelections.SelectedCount - 1
                    Dim _Comprobante_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Comprobante_Id"), Integer)
                    Dim _Comprobante_Book_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Conador_Id"), Integer)
                    Dim _Folio_Serie As String = TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Serie").ToString
                    ' The customer's email address is read from the Nombre_Impreso column.
                    Dim _emailCliente As String = TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Nombre_Impreso").ToString

                    Dim Comprobante As New CLS_ComprobanteInfo
                    Comprobante.Id = _Comprobante_Id
                    Comprobante.ComprobanteBookId = _Comprobante_Book_Id
                    Comprobante.FolioSeries = _Folio_Serie

                    Comprobante = oCLS_ComprobanteBAL.GetComprobante(Comprobante)

                    Dim TipoComprobante As CLS_TipoComprobanteInfo

                    Dim _addendaCode = New CLS_AddendaTypeBAL().GetAddendaTypeCode(Comprobante)
                    If Not String.IsNullOrEmpty(_addendaCode) Then
                        Dim result1 As Boolean = CLS_SpecialCustomerSender.PerformSpecialCustomerAddendaSenderForm(_addendaCode, Comprobante)
                        ' The flag only ever goes from False to True, so one failed row is enough
                        ' for the error message at the end.
                        EmailFailed = EmailFailed OrElse result1 = False
                        If result1 Then
                            TryCast(MySelections.GetSelectedRow(CategoriID), DataRowView)("Cliente_Recibio") = 1
                        End If
                    Else
                        ' Only the non-addenda path assigns the grid's address to the record
                        ' before sending.
                        Comprobante.Email = _emailCliente
                        TipoComprobante = New CLS_TipoComprobanteBAL().GetTipoComprobante(Comprobante.OperationType)
                        Dim _EmailOperationResult As Integer = 0
                        If (Not TipoComprobante Is Nothing AndAlso TipoComprobante.Descripcion = "Recibo de Nomina") OrElse (Not Comprobante Is Nothing AndAlso Comprobante.OperationType = CLS_ComprobanteInfo.eTipoComprobante.ReciboNomina) Then
                            If PerformSpecialCustomerInvoice(Comprobante) Then
                                oCLS_ComprobanteBAL.Save(Comprobante, Nothing)
                            End If
                            _EmailOperationResult = SendReciboNominaByRptDefault(Comprobante)
                        ElseIf (Not TipoComprobante Is Nothing AndAlso Not String.IsNullOrEmpty(TipoComprobante.ReportType)) Then
                            Dim oCLS_Invoices As New CLS_Invoices()
                            _EmailOperationResult = oCLS_Invoices.SendByMailSelector(Comprobante)
                            ' A result of 0 from the invoice sender stores IsSent = False, so the
                            ' record stays unsent.
                            If _EmailOperationResult = 0 Then
                                Comprobante.IsSent = False
                                oCLS_ComprobanteBAL.Save(Comprobante, Nothing)
                            End If
                        End If

                        ' A result of 0 or less counts as a failure. For example, if three rows
                        ' are ticked and the second returns 0, rows one and three get
                        ' Cliente_Recibio = 1 and the error message is shown.
                        EmailFailed = EmailFailed OrElse _EmailOperationResult <= 0

                        If _EmailOperationResult > 0 Then
                            TryCast(MySelections.GetSelectedRow(CategoriID), DataRowView)("Cliente_Recibio") = 1
                        End If
                    End If
                    ''Evento nuevo de progreso'''''''''''''''''''''''''''''
                    Me.xpcProgress.PerformStep()
                    Application.DoEvents()
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Next

                xpcProgress.Visible = False
                ' Rebinds the grid before the result message, so rows updated in dtReportsInfo are
                ' already shown.
                ShowGridReportsInfo()

                If EmailFailed Then
                    MessageBox.Show("Hubo un error al enviar varios comprobantes, verifica que tengan direcciones electrónica validas.", "Envio de Email", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    MessageBox.Show("El comprobante ha sido enviado!", "Envio de Email", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                MessageBox.Show("Debe seleccionar al menos un comprobante")
            End If
        Catch Exception As Exception
            MessageBox.Show(Exception.Message, "Envio de Email", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            xpcProgress.Visible = False
            MySelections.ClearSelection()

            ' Refreshes the grid on every exit path, including after an exception part way through
            ' the loop.
            gcDatos.RefreshDataSource()
        End Try

    End Sub


    ''' <summary>
    ''' Marks the ticked comprobantes as sent without emailing anything. Each record gets IsSent =
    ''' True and the grid's address, and is then passed to SetStatusEnvio. Rows whose update returns
    ''' a count above 0 get Cliente_Recibio = 1. The final confirmation is shown even if some
    ''' updates returned 0.
    ''' </summary>
    Private Sub btnEnvioVarios_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEnviosVarios.ItemClick

        Dim EnviosExitosos As Integer
        Dim Result As Integer
        Dim oCLS_ComprobanteBAL As CLS_ComprobanteBAL
        Try
            If Not MySelections Is Nothing AndAlso MySelections.SelectedCount > 0 Then

                Dim oComprobante As CLS_ComprobanteInfo
                oCLS_ComprobanteBAL = New CLS_ComprobanteBAL

                Result = MessageBox.Show(String.Format("¿Esta seguro que desea marcar  {0} seleccionados como enviados?", MySelections.SelectedCount), "Enviar al Cliente", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If Not Result = DialogResult.Yes Then
                    Exit Sub
                End If


                ''Evento nuevo de progreso'''''''''''''''''''''''''''''''''''''
                xpcProgress.Visible = True
                xpcProgress.BringToFront()
                Me.xpcProgress.Reset()
                Me.xpcProgress.MaxValue = MySelections.SelectedCount
                Application.DoEvents()
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                For CategoriID As Integer = 0 To MySelections.SelectedCount - 1

                    Dim _Comprobante_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Comprobante_Id"), Integer)
                    Dim _Comprobante_Book_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Conador_Id"), Integer)
                    Dim _Folio_Serie As String = TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Serie").ToString
                    ' A DBNull in Nombre_Impreso becomes an empty string. IIf evaluates both
                    ' branches, which is harmless here because both only read the row.
                    Dim _emailCliente As String = IIf(IsDBNull(TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Nombre_Impreso")), String.Empty, TryCast(Me.MySelections.GetSelectedRow(CategoriID), DataRowView)("Nombre_Impreso"))

                    Dim oCLS_ComprobanteInfo As New CLS_ComprobanteInfo
                    oCLS_ComprobanteInfo.Id = _Comprobante_Id
                    oCLS_ComprobanteInfo.ComprobanteBookId = _Comprobante_Book_Id
                    oCLS_ComprobanteInfo.FolioSeries = _Folio_Serie

                    oComprobante = oCLS_ComprobanteBAL.GetComprobante(oCLS_ComprobanteInfo)
                    oComprobante.Email = _emailCliente
                    oComprobante.IsSent = True
                    EnviosExitosos = oCLS_ComprobanteBAL.SetStatusEnvio(oComprobante)
                    If EnviosExitosos > 0 Then
                        TryCast(MySelections.GetSelectedRow(CategoriID), DataRowView)("Cliente_Recibio") = 1
                    End If
                    ''Evento nuevo de progreso'''''''''''''''''''''''''''''
                    Me.xpcProgress.PerformStep()
                    Application.DoEvents()
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Next

                xpcProgress.Visible = False
                ShowGridReportsInfo()

                MessageBox.Show("Los comprobantes han sido marcados como enviados!", "Envio de Email", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show("Debe seleccionar al menos un comprobante")
            End If

        Catch Exception As Exception
            MessageBox.Show(Exception.Message)
        Finally
            xpcProgress.Visible = False
            MySelections.ClearSelection()
        End Try

    End Sub


    ''' <summary>
    ''' Exports what gcDatos currently contains and opens the resulting Excel file.
    ''' </summary>
    Private Sub btnVisor_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExportarExcel.ItemClick
        Dim ExcelLocationGrid As String = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(gcDatos)
    End Sub

    ''' <summary>
    ''' Requires exactly one ticked row. It fetches the full record and passes it to xFEC750010,
    ''' which is shown modally over this form.
    ''' </summary>
    Private Sub btnConsultarComprobante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiConsultarComprobante.ItemClick

        Try
            If MySelections.SelectedCount = 0 Then
                MessageBox.Show("Debe seleccionar un comprobante para visualizar")
                Exit Sub
            ElseIf MySelections.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Para visualizar debe seleccionar uno solo {0}.", "Reporte"), "Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MySelections.ClearSelection()
                Exit Sub
            ElseIf MySelections.SelectedCount > 0 Then
                Dim _Comprobante_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Comprobante_Id"), Integer)
                Dim _Comprobante_Book_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Conador_Id"), Integer)
                Dim _Folio_Serie As String = TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Serie").ToString

                'se miran los id del libro asociado al comprobante 
                Dim oCLS_ComprobanteBAL As New CLS_ComprobanteBAL
                Dim oCLS_ComprobanteInfo As New CLS_ComprobanteInfo
                oCLS_ComprobanteInfo.Id = _Comprobante_Id
                oCLS_ComprobanteInfo.ComprobanteBookId = _Comprobante_Book_Id
                oCLS_ComprobanteInfo.FolioSeries = _Folio_Serie
                oCLS_ComprobanteInfo = oCLS_ComprobanteBAL.GetComprobante(oCLS_ComprobanteInfo)

                Dim frm As New xFEC750010(oCLS_ComprobanteInfo)
                frm.ShowDialog(Me)
            End If

        Catch Exception As Exception
            MessageBox.Show(String.Format("Total Comprobantes : {0:n0}", Exception.Message))
        Finally
            xpcProgress.Visible = False
            MySelections.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' bEnableEvents is a re-entrancy guard. It is cleared while the work runs and restored in
    ''' Finally, so a second click during the call does nothing.
    ''' </summary>
    Private Sub bbiVerDetalles_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiVerDetalles.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                If MySelections.SelectedCount = 0 Then
                    MessageBox.Show("Debe seleccionar un comprobante para ver detalles")
                    Exit Sub
                ElseIf MySelections.SelectedCount > 1 Then
                    MessageBox.Show(String.Format("Para Ver Detalles debe seleccionar uno solo {0}.", "Reporte"), "Comprobantes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MySelections.ClearSelection()
                    Exit Sub
                ElseIf MySelections.SelectedCount > 0 Then
                    Dim _Comprobante_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Comprobante_Id"), Integer)
                    Dim _Comprobante_Book_Id As Integer = CType(TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Conador_Id"), Integer)
                    Dim _Folio_Serie As String = TryCast(Me.MySelections.GetSelectedRow(0), DataRowView)("Serie").ToString


                    Dim oCLS_ComprobanteBAL As New CLS_ComprobanteBAL
                    Dim oCLS_ComprobanteInfo As New CLS_ComprobanteInfo
                    oCLS_ComprobanteInfo.Id = _Comprobante_Id
                    oCLS_ComprobanteInfo.ComprobanteBookId = _Comprobante_Book_Id
                    oCLS_ComprobanteInfo.FolioSeries = _Folio_Serie

                    oCLS_ComprobanteInfo = oCLS_ComprobanteBAL.GetComprobante(oCLS_ComprobanteInfo)

                    ' A True result from VerifyAddenda is the case that reports there is no
                    ' addenda for the comprobante.
                    If CLS_Addenda.VerifyAddenda(oCLS_ComprobanteInfo) = True Then
                        MessageBox.Show("No existe ninguna addenda para este comprobante", "Consultar Addenda", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            Catch Exception As Exception
                MessageBox.Show(String.Format("Error al seleccionar comprobante {0}", Exception.Message))
            Finally
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnVerPrevia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnVerPrevia.ItemClick
        gvDetalles.ShowPrintPreview()
    End Sub

    Private Sub btnBuscar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBuscar.ItemClick
        gvDetalles.ShowFindPanel()
    End Sub

#End Region

    ''' <summary>
    ''' Passes the whole selection to PrintPDF, and shows a status message during the export that is
    ''' cleared afterwards. The same guard stops a second click from starting another export.
    ''' </summary>
    Private Sub bbiExportarPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExportarPDF.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Exportando a PDF...")
                P_CLS_Invoices.PrintPDF(MySelections)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al innferias {0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
                MySelections.ClearSelection()
            End Try

        End If
    End Sub

#Region "Helper"
    ''' <summary>
    ''' Reads FieldsOperation in the form "code&amp;field|code&amp;field". Each entry adds one
    ''' visible, currency-formatted grid column whose name and caption are the part after "&amp;",
    ''' and appends a summing fragment to FieldDisplay. An empty setting adds nothing.
    ''' </summary>
    Private Sub LoadConfig()

        Try
            Dim oCLS_GeneralConfigBAL = New CLS_GeneralConfigBAL

            Dim gGeneralConfiguracionInfo = oCLS_GeneralConfigBAL.LoadGeneralConfiguracion()

            FieldOperation = gGeneralConfiguracionInfo.FieldsOperation

            If FieldOperation = String.Empty Then Exit Sub

            Dim strSplitFields As String() = FieldOperation.Split("|"c)

            ' Split always returns at least one element, so the loop runs at least once for a
            ' non-empty setting.
            Dim i As Integer, iLength As Integer = strSplitFields.Count - 1
            For i = 0 To iLength

                Dim col As New DevExpress.XtraGrid.Columns.GridColumn()

                Dim strCodigoCampo As String()
                ' An entry with no "&" leaves strCodigoCampo(1) out of range. The Catch below reports that
                ' error, and that entry and every entry after it add no column.
                strCodigoCampo = strSplitFields(i).Split("&"c)

                FieldDisplay &= String.Format("{0}FORMAT(SUM(IIF(emp='{1}',({2}),0)),'0') AS {2}", IIf(FieldDisplay = String.Empty, String.Empty, ", "), strCodigoCampo(0), strCodigoCampo(1))

                col.FieldName = strCodigoCampo(1)
                col.Caption = strCodigoCampo(1)
                ' With this pattern, 1234.5 is shown as "$ 1,234.50" and 0 as "$ 0.00".
                col.SummaryItem.DisplayFormat = "$ ###,###,##0.00"
                col.DisplayFormat.FormatString = "$ ###,###,##0.00"
                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

                gvDetalles.Columns.Add(col)
                col.Visible = True

            Next

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar los campos configurados {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button is enabled from one indexed permission flag; note that bbiVerDetalles
    ''' follows the Imprimir flag. If no permissions come back, the buttons keep their designer
    ''' state.
    ''' </summary>
    Private Sub LoadPermisions()
        Try
            Dim oCLS_PermissionInfoBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_PermissionBAL
            gCLS_PERMISOS = oCLS_PermissionInfoBAL.GetUserPermissionsOverFacturak

            If Not gCLS_PERMISOS Is Nothing Then
                bbiReporte.Enabled = gCLS_PERMISOS(PercentKOn.Reporte)
                bbiEnviarComprobante.Enabled = gCLS_PERMISOS(PercentKOn.Enviar)
                bbiEnviosVarios.Enabled = gCLS_PERMISOS(PercentKOn.EnviosVarios)
                bbiConsultarComprobante.Enabled = gCLS_PERMISOS(PercentKOn.Consultar)
                bbiVerDetalles.Enabled = gCLS_PERMISOS(PercentKOn.Imprimir)
            End If


        Catch Exception As Exception
            MessageBox.Show(String.Format("Permisos sobre facturak {0}", Exception.Message))
        End Try
    End Sub

    ''' <summary>
    ''' IsRecibonet chooses between the pending-receipts query and the pending-comprobantes query,
    ''' and the grid is then bound from the result.
    ''' </summary>
    Private Sub LoadGridReportsInfo()

        Try
            Dim oCLS_ComprobanteBal As New CLS_ComprobanteBAL
            If IsRecibonet = True Then
                dtReportsInfo = oCLS_ComprobanteBal.GetRecibosPendientesEnvioTableSS()
            Else
                dtReportsInfo = oCLS_ComprobanteBal.GetComprobantesPendientesEnvioTableSS()
            End If


            ShowGridReportsInfo()
        Catch Exception As Exception
            MessageBox.Show(Exception.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears DataSource first so the grid drops its old binding. A missing or empty table leaves
    ''' the grid unbound.
    ''' </summary>
    Private Sub ShowGridReportsInfo()
        Try
            gcDatos.DataSource = Nothing
            Application.DoEvents()
            Dim dv As DataView


            If Not dtReportsInfo Is Nothing AndAlso dtReportsInfo.Rows.Count > 0 Then
                dv = New DataView(dtReportsInfo)

                ' Only enabled rows are shown, optionally narrowed by series. For example,
                ' ViewSeries = "A" gives "Habilitado = 1 AND Serie='A'".
                dv.RowFilter = "Habilitado = 1" & IIf(ViewSeries <> String.Empty, String.Format(" AND Serie='{0}'", ViewSeries), String.Empty)

                ' Sorting by MyId keeps the row order stable between rebinds.
                dv.Sort = "MyId"

                gcDatos.DataSource = dv
                Application.DoEvents()
            End If

        Catch Exception As Exception
            MessageBox.Show(String.Format("Error al cargar los resultados {0}", Exception.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the general configuration separately from LoadConfig. It hides colFechaCertificacion
    ''' and colConcepto only when the configuration has an Id above 0 and CFDVersion is OFv2.
    ''' </summary>
    Private Sub LoadTipoNomina()
        Try
            Dim _eFacturaConfigInfo = (New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion()

            If _eFacturaConfigInfo Is Nothing Then Exit Sub

            If _eFacturaConfigInfo.Id > 0 AndAlso _eFacturaConfigInfo.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.OFv2 Then
                colFechaCertificacion.Visible = False
                colConcepto.Visible = False
            End If
        Catch Exception As Exception
            MessageBox.Show(String.Format("Error al getTipoNomina {0}", Exception.Message))
        End Try

    End Sub

    Private Function GetCustomerInfoByComprobate(ByVal comprobanteId As Integer, ByVal comprobanteBookId As Integer, ByVal serie As String) As CLS_InformeInfo

        Dim oCLS_InformeInfo As CLS_InformeInfo = Nothing
        Dim oCL_OperacionBAL As CLS_OperacionBAL
        Dim oComprobanteInfo As CLS_ComprobanteInfo
        Dim oCLS_ComprobanteBAL As CLS_ComprobanteBAL
        Dim oCLS_CompaniaBAL As CLS_CompaniaBAL
        Dim oCLS_Operacion As CLS_OperacionInfo
        Dim oCLS_TipoComprobante As CLS_TipoComprobanteInfo
        Dim oCLS_CompaniaInfo As CLS_CompaniaInfo
        Dim oCLS_SerieBAL As CLS_SerieBAL
        Dim oCLS_Serie As CLS_SerieInfo

        Try
            oCLS_ComprobanteBAL = New CLS_ComprobanteBAL
            oCL_OperacionBAL = New CLS_OperacionBAL
            oCLS_CompaniaBAL = New CLS_CompaniaBAL
            oCLS_SerieBAL = New CLS_SerieBAL
            Dim oCLS_TipoComprobanteBal As New CLS_TipoComprobanteBAL

            oComprobanteInfo = New CLS_ComprobanteInfo
            oComprobanteInfo.Id = comprobanteId
            oComprobanteInfo.ComprobanteBookId = comprobanteBookId
            oComprobanteInfo = oCLS_ComprobanteBAL.GetComprobante(oComprobanteInfo)

            oCLS_CompaniaInfo = oCLS_CompaniaBAL.GetCompaniaInfo

            'buscar la serie
            oCLS_Serie = oCLS_SerieBAL.GetSeriesBySerie(serie)
            oCLS_TipoComprobante = oCLS_TipoComprobanteBal.GetTipoComprobante(oComprobanteInfo.OperationType)
            oCLS_Operacion = oCL_OperacionBAL.GetOperacion(oCLS_Serie, oComprobanteInfo.OperationId)

            oCLS_InformeInfo = New CLS_InformeInfo With {.Compania = oCLS_CompaniaInfo, .Comprobante = oComprobanteInfo, .Operacion = oCLS_Operacion, .TipoComprobante = oCLS_TipoComprobante}

        Catch Exception As Exception
            MessageBox.Show(Exception.Message)

        End Try

        Return oCLS_InformeInfo

    End Function

    ''' <summary>
    ''' Returns the value from SendReciboNomina. Any exception becomes 0, which the send loop counts
    ''' as a failure.
    ''' </summary>
    Public Function SendReciboNominaByRptDefault(ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Try

            Dim ReciboNomina = New CLS_ComprobanteBAL().SendReciboNomina(ComprobanteInfo, Nothing, Nothing, Nothing)


            Return ReciboNomina

        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Centers xpcProgress in the client area. For example, an 800x600 client area and a 300x60
    ''' control give Top 270 and Left 250.
    ''' </summary>
    Private Sub LoadForm_ProgressCenter()


        With xpcProgress
            .Top = ClientSize.Height / 2 - xpcProgress.Height / 2
            .Left = ClientSize.Width / 2 - xpcProgress.Width / 2
        End With

    End Sub

    ''' <summary>
    ''' Assigns both configuration directories before saving. The temporary directory is a Temp
    ''' folder under the current working directory, not under the startup path, and it is created if
    ''' it does not exist.
    ''' </summary>
    Public Function SaveDevexpressLayout(ByVal ParentForm As Form, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        '-------funcion general----------------------------------------
        'uso: layout , en esta funcion primer parametro el formulario y segundo parametro el gridview
        '------------------------------------------------
        gSystemConfig.ApplicationDirectory = String.Format("{0}", Application.StartupPath)
        gSystemConfig.TempDirectory = IO.Path.Combine(Environment.CurrentDirectory, "Temp") & IO.Path.DirectorySeparatorChar
        Dim vxml As String

        Try
            If Not IO.Directory.Exists(gSystemConfig.TempDirectory) Then IO.Directory.CreateDirectory(gSystemConfig.TempDirectory)

            ' For the form named xFEC510010 the file is "xfec510010gr1.xml" in the Temp folder
            ' under the current working directory.
            vxml = IO.Path.Combine(gSystemConfig.TempDirectory, ParentForm.Name.ToLower() & "gr1.xml")

            ' Writes the current column layout of gv to that file, replacing any earlier save.
            gv.SaveLayoutToXml(vxml)

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al guardar layout {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns True after restoring from the saved file and False when no file exists. On an
    ''' exception it shows the message and returns the Boolean default, False.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        '-------funcion general----------------------------------------
        'uso: layout , en esta funcion primer parametro el formulario y segundo parametro el gridview
        '------------------------------------------------
        Try

            Dim vxml As String = IO.Path.Combine(gSystemConfig.TempDirectory, ParentForm.Name.ToLower() & "gr1.xml")
            If IO.File.Exists(vxml) Then
                gv.RestoreLayoutFromXml(vxml)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Error al recuperar layout" & ex.Message)
        End Try

    End Function

#End Region

End Class
