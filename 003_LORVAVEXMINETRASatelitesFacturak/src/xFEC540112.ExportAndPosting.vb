' Handles the form's ribbon commands for the rows checked in the movements grid: exporting them to
' XML, PDF or Word, sending invoices, showing a print preview, toggling the find panel, and
' generating the receivable payment complement and its policy. The export, send and policy
' handlers leave at once while bEnableEvents is False. Apart from the menu shortcut in the policy
' handler, each one clears the flag while it works and sets it back in Finally, so a second click
' cannot start overlapping work. The export and send handlers pass oCheckMarks straight to
' oInvoices. The policy handler instead turns each checked row into an operation through
' GetOperaciones, checks it against the client's account and the invoice balance, and only then
' calls the generator chosen by gGeneralConfig.TipoPagoClientes. FindProjectSinfGuardata looks up
' either a database name or a full connection string in the deserialized project list.
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports CheckBox = System.Windows.Forms.CheckBox
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports LORVAVEX.MINETRA.WinForms.Common
Imports System.Data.SqlClient
Imports LORVAVEX.PROCNASA.DataAccess
Imports System.Xml

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Public Class xFEC540112
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Private p As GridColumn
    ''' <summary>
    ''' Check-box selection over the grid; GetSelectedRow(i) yields the i-th checked row as a
    ''' DataRowView, which every export handler and GetOperaciones read.
    ''' </summary>
    Private oCheckMarks As GridCheckMarksSelection
    ''' <summary>
    ''' Receives the checked-row selection for the XML, PDF, Word and send actions.
    ''' </summary>
    Private oInvoices As CLS_Invoices

    ''' <summary>
    ''' Toggles the find panel: it is shown when hidden and hidden when shown, and any error is
    ''' reported in a message box instead of being raised.
    ''' </summary>
    Private Sub xBarBtnShowFindPanel(sender As Object, e As ItemClickEventArgs)
        Try
            If Not _GridViewMoviments.IsFindPanelVisible Then
                _GridViewMoviments.ShowFindPanel()
            Else
                _GridViewMoviments.HideFindPanel()
            End If
        Catch ex As Exception
            MessageBox.Show("Error al mostrar panel de busqueda: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any export error goes to a message box; Finally restores the status text, the flag and the
    ''' cursor whether or not the export worked, and the rows stay checked.
    ''' </summary>
    Private Sub BtnGeneraXML(sender As Object, e As ItemClickEventArgs)
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            SetProgramMessage("Generando archivo XML relacionados...")
            oInvoices.ExportXML(oCheckMarks)
        Catch ex As Exception
            MessageBox.Show($"Error al generar el archivo XML: {ex.Message}")
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Same guard-and-restore pattern as the XML export, passing the checked rows to ExportPDF.
    ''' </summary>
    Private Sub BtnGeneraPdf(sender As Object, e As ItemClickEventArgs)
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            SetProgramMessage("Generando archivo PDF relacionados...")
            oInvoices.ExportPDF(oCheckMarks)
        Catch ex As Exception
            MessageBox.Show($"Error al generar el archivo PDF: {ex.Message}")
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sends the checked invoices through PrintPDF under the same guard as the exports.
    ''' </summary>
    Private Sub BtnEnviaFacturas(sender As Object, e As ItemClickEventArgs)
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            SetProgramMessage("Enviando facturas...")
            oInvoices.PrintPDF(oCheckMarks)
        Catch ex As Exception
            MessageBox.Show($"Error al enviar las facturas: {ex.Message}")
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            ' Unlike the export handlers, the selection is cleared even when sending fails, so the
            ' user must check the rows again to retry.
            oCheckMarks.ClearSelection()
        End Try
    End Sub
    ''' <summary>
    ''' Same guard-and-restore pattern, passing the checked rows to ExportWord.
    ''' </summary>
    Private Sub BtnGeneraWord(sender As Object, e As ItemClickEventArgs)
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try

            SetProgramMessage("Generando archivosWORD relacionados...")
            oInvoices.ExportWord(oCheckMarks)
        Catch ex As Exception
            MessageBox.Show($"Error al generar el archivo WORD:{ex.Message}")
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds one operation per checked row and stops at the first row that fails a check, so
    ''' nothing is generated for a partly valid selection. It then runs the payment generator and,
    ''' on success, refreshes the grid and reports the new receivable folio.
    ''' </summary>
    Private Sub BtnGeneraPolizaVenta(sender As Object, e As ItemClickEventArgs)
        If bEnableEvents Then
            ' The menu shortcut delegates to CreaPolizaVenta and returns before the flag is
            ' cleared, so none of the cleanup in Finally runs for it.
            If SeLlamaDesdeMenuPrincipal Then
                CreaPolizaVenta()
                Exit Sub
            End If

            bEnableEvents = False
            Try
                If Not Me.MainSplashScreenManager.IsSplashFormVisible Then Me.MainSplashScreenManager.ShowWaitForm()
                Me.MainSplashScreenManager.SetWaitFormDescription("Generando comprobante para cuenta por cobrar...")
                ' The general configuration is loaded once and kept in MOD_General; if loading
                ' still yields Nothing, the Throw below is caught and shown as a message.
                If MOD_General.gGeneralConfig Is Nothing Then
                    MOD_General.gGeneralConfig = New BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
                End If
                If MOD_General.gGeneralConfig IsNot Nothing Then
                    ' The connection string is fetched only while it is empty; CLS_PolizaBAL uses
                    ' it below to read each invoice balance.
                    If String.IsNullOrEmpty(MOD_General.gSinfConnectionString) Then
                        MOD_Funciones.GetSinfConnectionString()
                    End If
                Else
                    Throw New Exception("No hay configuración general válida !!!")
                End If

                Me.MainSplashScreenManager.SetWaitFormDescription("Generando el comprobante a la cuenta por cobrar...")

                Dim xReciboPagoInfo As New CLS_RecepcionPagos With {.SplashScreenManager1 = MainSplashScreenManager, .ProgramMessageBarStaticItem = ProgramMessageBarStaticItem}

                ' The list is built in the order of the checked rows, so index i here matches
                ' oCheckMarks.GetSelectedRow(i) below; reordering either side sends the grid email to
                ' the wrong receiver.
                Dim xListOperaciones As List(Of CLS_OperacionInfo) = Me.GetOperaciones()
                Dim xOperacionPago As CLS_OperacionInfo = Nothing
                Dim xClientBAL As New CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
                For i As Integer = 0 To xListOperaciones.Count - 1
                    '' para obtener el correo seleccionado desde el grid de datos
                    Dim xData As New CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
                    ' An IDCliente of 0 means the client is looked up by RFC alone; otherwise the
                    ' id narrows the lookup.
                    If xListOperaciones(i).IDCliente = 0 Then
                        xData = xClientBAL.GetClient(xListOperaciones(i).Receptor.Rfc)
                    Else
                        xData = xClientBAL.GetClient(xListOperaciones(i).Receptor.Rfc, xListOperaciones(i).IDCliente)
                    End If

                    ' Each check in this loop throws, which jumps to the Catch, so the first bad
                    ' row cancels the whole batch before any generator call.
                    If xData Is Nothing OrElse String.IsNullOrEmpty(xData.CveCtaContable) Then
                        Throw New Exception(String.Format("No se tiene capturada la cuenta contable para el EMISOR '{0}', verifique¡¡¡", xListOperaciones(i).Receptor.Rfc))
                    End If

                    Dim xBal As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}
                    ' The balance is read before the folio check, so a failing balance query is
                    ' reported even for a row whose policy folio is invalid.
                    Dim dblSaldoP As Double = Convert.ToDouble(xBal.GetSaldoFactura(xData.CveCtaContable, xListOperaciones(i).FolioNumber))
                    ' A missing policy folio, or the marker saying it was never generated, blocks
                    ' the complement for that operation.
                    If String.IsNullOrEmpty(xListOperaciones(i).cxcFolioPoliza) OrElse xListOperaciones(i).cxcFolioPoliza = "PENDIENTE_NO_GENERADA_EN_SISTEMA" Then
                        Throw New Exception(String.Format("La operación No. ""{0}"" no tiene un número de póliza válido, generación de complemento cancelado, verifique poliza", xListOperaciones(i).FolioNumber))
                    End If
                    ' Only a positive balance passes: 0.00 or -5.00 is rejected, while 0.01
                    ' continues.
                    If dblSaldoP <= 0.0 Then
                        Throw New Exception("El saldo de la factura es 0.00 por lo cual no se puede generar complemento por el total")
                    End If

                    ' The e-mail on the grid row overrides the client's only when it is non-empty;
                    ' an empty or DBNull cell turns into an empty string and keeps the stored
                    ' address.
                    If TryCast(oCheckMarks.GetSelectedRow(i), DataRowView)("Email").ToString <> String.Empty Then
                        xListOperaciones(i).Receptor.Email = TryCast(oCheckMarks.GetSelectedRow(i), DataRowView)("Email").ToString
                    End If
                Next

                ' With no checked rows the list is empty, so nothing is generated and no message
                ' appears.
                If xListOperaciones IsNot Nothing AndAlso xListOperaciones.Count > 0 Then
                    Dim xIsOK As Boolean = False

                    ' Unknown payment types fall back to the same call as eVALRIZA.
                    Select Case gGeneralConfig.TipoPagoClientes
                        Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.eVALRIZA
                            xIsOK = xReciboPagoInfo.GenerarPago(xListOperaciones, xOperacionPago, False, Nothing, gGeneralConfig.SeEnviaAlGenerar, String.Empty)

                        Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.eOASIS
                            xIsOK = xReciboPagoInfo.GenerarPagoOASIS(xListOperaciones, xOperacionPago, False, Nothing)

                        Case CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.eGENERIC
                            xIsOK = xReciboPagoInfo.GenerarPagoHotelGenerico(xListOperaciones, xOperacionPago, False, Nothing, False)

                        Case Else

                            xIsOK = xReciboPagoInfo.GenerarPago(xListOperaciones, xOperacionPago, False, Nothing, gGeneralConfig.SeEnviaAlGenerar, String.Empty)

                    End Select

                    ' When the generator returns False, the grid is not refreshed and no
                    ' confirmation is shown.
                    If xIsOK Then

                        '' para que despliegue el comp de CxC al ejecutarse el menú
                        bEnableEvents = True
                        Me.BarBtnRefresh.PerformClick()
                        If Me.MainSplashScreenManager.IsSplashFormVisible Then
                            Me.MainSplashScreenManager.CloseWaitForm()
                        End If
                        Dim xFolioCxC As String = String.Empty

                        ' The confirmation appears only when xOperacionPago is not Nothing after
                        ' generation; it starts as Nothing above.
                        If xOperacionPago IsNot Nothing Then

                            ' For example, a FolioSerie of "A" and a FolioNumber of 15 give
                            ' "A|15".
                            xFolioCxC = $"{xOperacionPago.FolioSerie}|{xOperacionPago.FolioNumber}"
                            MessageBox.Show($"La poliza '{xOperacionPago.cxcFolioPoliza}' con folio CxC: " & xFolioCxC & " se generó existosamente.", $"Aviso sobre Generación de Pólizas", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    End If

                End If

            Catch ex As Exception

                MessageBox.Show(ex.Message)
            Finally
                ' Cleanup runs on success and on error alike, so the wait form never stays open
                ' and the flag is always restored.
                SetProgramMessage(String.Empty)

                If Me.MainSplashScreenManager.IsSplashFormVisible Then Me.MainSplashScreenManager.CloseWaitForm()

                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns one operation per checked row, in selection order. Each row's id and
    ''' ComprobanteBookId load its voucher, and its Serie loads the series; together they locate the
    ''' operation.
    ''' </summary>
    Private Function GetOperaciones() As List(Of CLS_OperacionInfo)

        Dim xOperacionNeg As New CLS_OperacionBAL
        Dim xComprobanteBAL As New BusinessLayer.CLS_ComprobanteBAL
        Dim xSerieBAL As New BusinessLayer.CLS_SerieBAL
        Dim xSerieInfo As CLS_SerieInfo
        Dim xComprobanteInfo As CLS_ComprobanteInfo
        Dim xList As New List(Of CLS_OperacionInfo)
        ' The wait form is left open here; the caller closes it in its Finally.
        If Not Me.MainSplashScreenManager.IsSplashFormVisible Then Me.MainSplashScreenManager.ShowWaitForm()
        Me.MainSplashScreenManager.SetWaitFormDescription("Obteniendo comprobantes y operaciones relacionadas a los faltates...")
        For j As Integer = 0 To oCheckMarks.SelectedCount - 1
            ' CInt on a DBNull cell throws, and in the policy handler that aborts the whole batch
            ' through its Catch.
            Dim xId As Integer = CInt(TryCast(oCheckMarks.GetSelectedRow(j), DataRowView)("id"))
            Dim xBookId As Integer = CInt(TryCast(oCheckMarks.GetSelectedRow(j), DataRowView)("ComprobanteBookId"))
            Dim xSerie As String = TryCast(oCheckMarks.GetSelectedRow(j), DataRowView)("Serie").ToString
            xSerieInfo = New CLS_SerieInfo
            xComprobanteInfo = New CLS_ComprobanteInfo
            xSerieInfo = xSerieBAL.GetSeriesBySerie(xSerie)
            xComprobanteInfo.Id = xId
            xComprobanteInfo.ComprobanteBookId = xBookId
            xComprobanteInfo = xComprobanteBAL.GetComprobante(xComprobanteInfo)
            ' The operation is found from the voucher's OperationBookId and OperationId together
            ' with the row's series.
            xList.Add(xOperacionNeg.GetOperacionByComprobante(xSerieInfo, xComprobanteInfo.OperationBookId, xComprobanteInfo.OperationId))
        Next
        Return xList
    End Function

    ''' <summary>
    ''' "SINF_CUSTOM" returns only the matching project's database name, while "GUARDATA_CUSTOM"
    ''' returns a full connection string built from its server, user, password and database. Any
    ''' other value, or an empty or Nothing list, gives Nothing.
    ''' </summary>
    Function FindProjectSinfGuardata(ByVal Proyecto As String) As String
        Dim xSinfGuardata As String = Nothing
        Try
            Dim ListProjects As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo) = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().DeserializeProjects()

            Dim eProject As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo

            If ListProjects IsNot Nothing Then
                If ListProjects.Count > 0 Then

                    Select Case Proyecto
                        Case "SINF_CUSTOM"
                            For Each Item As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo In ListProjects
                                ' A configured project id of 0 means the global ProjectCode is
                                ' matched instead. The loop never breaks, so if ids repeat, the
                                ' last matching project wins.
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    If Item.Id = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode Then
                                        xSinfGuardata = Item.EbookDatabase
                                    End If
                                Else
                                    If Item.Id = gGeneralConfig.IdSINFProject Then
                                        xSinfGuardata = Item.EbookDatabase
                                    End If
                                End If
                            Next
                        Case "GUARDATA_CUSTOM"
                            For Each eProject In ListProjects
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If eProject.Id = LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode Then
                                        ' This branch builds a connection string, unlike the SINF
                                        ' branch, which returns only the database name.
                                        xSinfGuardata = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(eProject.EbookServer, eProject.EbookUser, eProject.EbookPassword, eProject.EbookDatabase)
                                    End If
                                Else
                                    If eProject.Id = gGeneralConfig.IdGuardataProject Then
                                        xSinfGuardata = LORVAVEX.PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(eProject.EbookServer, eProject.EbookUser, eProject.EbookPassword, eProject.EbookDatabase)
                                    End If
                                End If
                            Next

                    End Select

                End If
            End If
        Catch : End Try
        ' Any exception is swallowed, including one from a missing gGeneralConfig, so callers see
        ' Nothing rather than an error.
        Return xSinfGuardata
    End Function

    ''' <summary>
    ''' Opens the DevExpress print preview of the GridSuccessfulOrders grid as it is currently
    ''' displayed.
    ''' </summary>
    Private Sub BtnPrintPreview_ItemClick(sender As Object, e As ItemClickEventArgs)
        GridSuccessfulOrders.ShowPrintPreview()
    End Sub
End Class
