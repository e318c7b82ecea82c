' Imports the fiscal documents listed in a grid, one row at a time, and then runs a chain of
' follow-up updates for each row. ImportData walks the grid's focused row from the first row to
' the last visible one. For each row it loads the files through m_CLS_ImportCFDBALVilla, checks
' them with IsValidForImport and imports them, then may post accounting entries and send the
' document to an external project database. Each row's final state is copied into m_dtGrid by
' UpdaterdtGridData, which matches rows on FISFILE. A wait form reports progress from
' m_CurrentRecord and m_TotalRecords and is closed after the loop, whether it finished or aborted.
Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business.Guardata

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Partial Public Class xFEC610114
    Inherits eBookGeneralRibbonForm
    Implements IShowOrHideSplashScreenManager

#Region " Declaraciones "
    ''' <summary>
    ''' Grid control whose ValidateFilesGridView drives the loop: the focused row is the record
    ''' being processed, and MoveNext advances to the next one.
    ''' </summary>
    Private mUCImportCFDGrid As XtraImportCFDGrid
    ''' <summary>
    ''' Loads, validates and imports each row's files, and writes verification status back into the
    ''' row; LoadSupplierInfo is called on it once before the loop.
    ''' </summary>
    Private m_CLS_ImportCFDBALVilla As CLS_ImportCFDBALVilla
    ''' <summary>
    ''' Shadow table updated by UpdaterdtGridData; its rows are located by the FISFILE column.
    ''' </summary>
    Private m_dtGrid As DataTable
    ''' <summary>
    ''' When True, every row is counted in the total and imported even if IsValidForImport returns
    ''' False.
    ''' </summary>
    Private m_IsForceFullImport As Boolean
    ''' <summary>
    ''' Shown in the wait form caption; it starts at 1 and only advances for rows that enter the
    ''' import branch.
    ''' </summary>
    Private m_CurrentRecord As Integer
    Private m_TotalRecords As Integer
    ''' <summary>
    ''' Selects which send and cancellation branch runs for the external project.
    ''' </summary>
    Private m_CFDDirection As CLS_ComprobanteInfo.eCFDDirection
    ''' <summary>
    ''' When True, the information boxes shown after automatic accounting are skipped.
    ''' </summary>
    Private m_HideConfirmMessages As Boolean

#End Region

#Region " Métodos "
    Private Sub ImportData()
        Try
            ' The loop reads GetFocusedDataRow on every pass, so the focus must start on the first
            ' row or earlier rows would be skipped.
            mUCImportCFDGrid.ValidateFilesGridView.MoveFirst() 'Movemos el foco al primer registro

            ' Configuration is loaded only if not already present; later steps read
            ' CxCContabilizaAutomatica, IdGuardataProject, IsAutomaticSending2Guardata and
            ' ValInterna from it.
            If gGeneralConfig Is Nothing Then gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            Dim SerieBAL As New CLS_SerieBAL
            Dim operacionBAL As New CLS_OperacionBAL
            ' Always True here; it is passed unchanged to IsValidForImport and ImportCFD.
            Dim IsInstalledNewHash As Boolean = True
            Dim licenceChkNet As New CLS_LicenseServiceProxy
            licenceChkNet.LicenseServiceActive()
            Dim projectE As CLS_ProjectInfo = Nothing
            ' Any failure in the project lookup leaves projectE as Nothing, so the destination
            ' connection string below stays empty.
            Try
                If gGeneralConfig.IdGuardataProject > 0 Then

                    projectE = licenceChkNet.GetProject(gGeneralConfig.IdGuardataProject)

                End If
            Catch ex As Exception
                projectE = Nothing
            End Try

            ' Used by the send, cancellation and gMaestra steps; it stays empty when no project
            ' was found.
            Dim DestinationConnectionString As String = String.Empty

            If projectE IsNot Nothing Then
                DestinationConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(projectE.EbookServer, projectE.EbookUser, projectE.EbookPassword, projectE.EbookDatabase)
            End If
            Dim pacWarnings As String
            Dim fileName As String
            Dim oOperation As CLS_OperacionInfo
            Dim dsData As DataSet
            Dim serieInfo As CLS_SerieInfo
            Dim contabiliza As Procesos.CLS_ContabilizaBAL
            Dim bookId As Integer
            Dim description As String
            Dim outputMsg As String

            m_CurrentRecord = 1

            Dim dv As DataView = mUCImportCFDGrid.ValidateFilesGridView.DataSource
            m_TotalRecords = 0

            ' Example: 10 rows, 3 of them with ACTIC=1, give a total of 10 when forcing and 7
            ' otherwise, because rows with a null or zero ACTIC are counted.
            If m_IsForceFullImport Then
                m_TotalRecords = dv.Table.Rows.Count
            Else
                m_TotalRecords = dv.Table.Select("ACTIC IS NULL OR ACTIC=0").Length
            End If

            ShowWaitForm()

            Call m_CLS_ImportCFDBALVilla.LoadSupplierInfo()

            Dim continuar As Boolean = False

            ' continuar is set in the Finally block below, so the loop can end after a failed row
            ' as well as a successful one.
            While Not continuar

                Dim oDRF As DataRow = mUCImportCFDGrid.ValidateFilesGridView.GetFocusedDataRow
                SetWaitFormCaption(String.Format(My.Resources.message, m_CurrentRecord, m_TotalRecords))
                SetWaitFormDescription(My.Resources.message17)
                ' FISFILE is the main file path and ARTIC the companion file; both go to
                ' LoadComprobante and ImportCFD.
                fileName = oDRF("FISFILE").ToString().Trim()
                Dim fileName2 = oDRF("ARTIC").ToString().Trim()
                Dim countError As Integer = 0

                Try


                    Dim i As Integer
                    dsData = Nothing

                    ' Up to two load attempts. If the first throws and the row has ERRin text,
                    ' that text is cleaned and written to fileName before the retry. If both
                    ' attempts fail, dsData stays Nothing.
                    For i = 0 To 1
                        Try
                            dsData = m_CLS_ImportCFDBALVilla.LoadComprobante(fileName, fileName2)
                            Exit For
                        Catch
                            If Not (oDRF Is Nothing) AndAlso Not String.IsNullOrEmpty(oDRF("ERRin").ToString()) Then
                                PROCNASA.BusinessLayer.CLS_FileAccess.WriteTextFile(fileName, m_CLS_ImportCFDBALVilla.EliminaCaracteresEspeciales(oDRF("ERRin")))
                            End If
                        End Try
                    Next

                    ' Or, not OrElse, so IsValidForImport is always evaluated, even when
                    ' m_IsForceFullImport makes the result True anyway.
                    If m_CLS_ImportCFDBALVilla.IsValidForImport(dsData, oDRF, countError, m_IsForceFullImport, IsInstalledNewHash, Me) _
                        Or m_IsForceFullImport Then

                        Try

                            Dim oCia As New CLS_CompaniaBAL
                            Call oCia.GetCompaniaInfo()

                            ' Ensures a file exists at fileName before ImportCFD runs; its content
                            ' is the path itself as UTF-8 bytes.
                            If Not File.Exists(fileName) Then
                                PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(fileName, (New UTF8Encoding()).GetBytes(fileName))
                            End If
                            If m_CLS_ImportCFDBALVilla.ImportCFD(fileName, fileName2, oDRF, "M", IsInstalledNewHash, Me) Then

                                ' The serie is looked up by ACNUM; ACCOUNT supplies the folio used
                                ' for the operation and the accounting document.
                                serieInfo = SerieBAL.GetSeriesBySerie(oDRF("ACNUM").ToString().Trim)
                                Try

                                    ' Automatic accounting runs only when configured and only for
                                    ' emitted documents. The comprobante type then picks the
                                    ' Ingreso policy for a Factura or the NotaCredito policy for a
                                    ' credit note.
                                    If gGeneralConfig.CxCContabilizaAutomatica _
                                        AndAlso CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido Then
                                        outputMsg = String.Empty
                                        contabiliza = New Procesos.CLS_ContabilizaBAL()
                                        oOperation = operacionBAL.GetOperacionByFolioNumber(serieInfo, oDRF("ACCOUNT").ToString().Trim)
                                        bookId = serieInfo.BookId
                                        description = oDRF("ACCOUNT").ToString().Trim
                                        Dim oBookDoc As CoreFoundation.eBook.BusinessLayer.CLS_Book_Document = contabiliza.ObtenInfoFACTURA(serieInfo.Serie, description)

                                        If (New CLS_TipoComprobanteBAL().GetTipoComprobante(serieInfo.OperationType).TipoCfd = TypeCFD.Factura) Then
                                            'Proceso de Contabilizacion de Factura
                                            outputMsg = contabiliza.ContabilizaFactura(IdTipoPoliza.Ingreso, oBookDoc)

                                            If Not m_HideConfirmMessages Then
                                                MessageBox.Show(String.Concat(My.Resources.MESSAGE7, outputMsg), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            End If
                                        End If
                                        If (New CLS_TipoComprobanteBAL().GetTipoComprobante(serieInfo.OperationType).TipoCfd = TypeCFD.Nota_de_Credito) Then

                                            'Proceso de Contabilizacion de NC
                                            outputMsg = contabiliza.ContabilizaNotaDeCredito(IdTipoPoliza.NotaCredito, oBookDoc, Nothing, String.Empty)

                                            If Not m_HideConfirmMessages Then
                                                MessageBox.Show(String.Concat(My.Resources.MESSAGE8, outputMsg), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            End If

                                        End If
                                    End If
                                Catch ex As Exception
                                    ' Any accounting error is replaced by a fixed message. It then
                                    ' passes through the outer handler and marks the row as
                                    ' failed.
                                    Throw New Exception(My.Resources.message26)
                                End Try


                                ' The row is marked as imported before the optional send to the
                                ' project, so a later send failure overwrites this status through
                                ' the failure handler.
                                Call m_CLS_ImportCFDBALVilla.SetVerificationStatus(oDRF, eFacturas.Validacion.EstatusValidacion.Importado, True, My.Resources.message16)

                                ' Sending happens only when a project id is configured and
                                ' automatic sending is enabled.
                                If Not gGeneralConfig Is Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                                    Dim uuid As String = oDRF("UUID")
                                    Dim fecha As Date = oDRF("FECHA_EMISION")
                                    Dim oImportation As New CLS_ImportationBAL(DestinationConnectionString)
                                    pacWarnings = String.Empty
                                    Select Case m_CFDDirection
                                        Case CLS_ComprobanteInfo.eCFDDirection.Emitido
                                            pacWarnings = oImportation.Start(oDRF("FISFILE").ToString().Trim())
                                        Case CLS_ComprobanteInfo.eCFDDirection.Recibido
                                            pacWarnings = oImportation.Start(oDRF("FISFILE").ToString().Trim())
                                            ' For received documents, the local comprobante is
                                            ' flagged as present in the project only when the send
                                            ' returned no warnings.
                                            If String.IsNullOrEmpty(pacWarnings) Then
                                                SearchRecvInProject(oDRF("UUID"))
                                            End If
                                        Case CLS_ComprobanteInfo.eCFDDirection.Recibido_DBFiscal
                                            pacWarnings = oImportation.Start(oDRF("FISFILE").ToString().Trim())
                                    End Select

                                    ' The PAC status is appended to ACMEMO, and the cancellation
                                    ' check that follows searches this combined text
                                    ' case-insensitively.
                                    oDRF("ACMEMO") = oDRF("ACMEMO") & "Estado pac: " & pacWarnings

                                    If oDRF("ACMEMO").ToString().Trim().ToUpper().Contains("COMPROBANTE CANCELADO") Then


                                        ' The local invoice is cancelled by UUID and issue date.
                                        ' Only if GetSeCancelo reports success is the document
                                        ' cancelled in the project, its gMaestra record marked
                                        ' Cancelado and saved, and a log entry written.
                                        Dim oInvoice As New CLS_Invoices()
                                        oInvoice.CancelarFacturaImportada(uuid, fecha)

                                        If oInvoice.GetSeCancelo() Then

                                            Dim imp As New CLS_Interface2Guardata()
                                            Select Case m_CFDDirection
                                                Case CLS_ComprobanteInfo.eCFDDirection.Emitido
                                                    imp.StartCancelacion(uuid, DestinationConnectionString, mGridSplashScreenManager, "FACTURAS EMITIDAS - Receptor: ", 1)
                                                    Exit Select
                                                Case CLS_ComprobanteInfo.eCFDDirection.Recibido
                                                    imp.StartCancelacion(uuid, DestinationConnectionString, mGridSplashScreenManager, "FACTURAS RECIBIDAS - Emisor: ", 1)
                                                    Exit Select
                                                Case CLS_ComprobanteInfo.eCFDDirection.Recibido_DBFiscal
                                                    imp.StartCancelacion(uuid, DestinationConnectionString, mGridSplashScreenManager, "FACTURAS RECIBIDAS DB Fiscal - Emisor: ", 1)
                                                    Exit Select
                                            End Select

                                            Dim gMaestraBAL As New Business.CLS_gMaestraBAL()
                                            Dim gMaestraInfo As New Facturak.Entity.CLS_gMaestraInfo()
                                            gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(oDRF("UUID"), DestinationConnectionString)
                                            If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                                                gMaestraInfo.Cancelado = True
                                                gMaestraInfo.Informacion = "Archivo importado posteriormente cancelado en eFacturas"
                                                gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing, DestinationConnectionString)
                                                Call Business.CLS_BitacoraBAL.PushBitacora("CANCELACION DE COMPROBANTE", String.Format("Se cancelo el comprobante [{0}-{1}], ya que esta cancelado en el SAT.", gMaestraInfo.Serie, gMaestraInfo.Folio), String.Empty, 0, "FACTURACION FEC", gMaestraInfo.Origen, String.Empty)
                                            End If

                                        End If
                                    End If

                                End If
                            End If
                        Catch ex As Exception
                            ' Rethrown as a new exception that carries only the message; the
                            ' handler at the bottom of the loop turns it into a failed status on
                            ' the row.
                            Throw New Exception(ex.Message)
                        End Try

                        Try

                            ' A non-empty ValInterna other than the two sentinel texts is taken as
                            ' a 1-based index into the company list. For example, "2" picks item
                            ' 1, and that item's Name is appended to the procedure name. A null
                            ' output parameter is passed on as "No hay valor".
                            If gGeneralConfig.ValInterna Is Nothing Then
                            ElseIf gGeneralConfig.ValInterna <> "No hay valor" AndAlso gGeneralConfig.ValInterna <> "Salir" AndAlso gGeneralConfig.ValInterna <> String.Empty Then
                                'Lista de Empresas para el Filtro del Store
                                Dim ListaEmpresa As New List(Of CLS_ProceduresDbInfo)
                                ListaEmpresa = New CLS_ProceduresDbBAL().GetEntityLists("SELECNOMBRE")

                                Dim NameParams As New Hashtable
                                Dim ValueParams As New Hashtable

                                NameParams.Add("@RFCin", oDRF("ACTCR"))
                                ValueParams.Add("@Resultadoout", 0)
                                PROCNASA.DataAccess.SqlHelper.ExecuteStoredProcedure("SELECtNMBRE" + ListaEmpresa.Item(Convert.ToInt32(gGeneralConfig.ValInterna) - 1).Name, NameParams, ValueParams, PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 0)
                                m_CLS_ImportCFDBALVilla.ValInterna(If(IsDBNull(ValueParams("@Resultadoout")), "No hay valor", ValueParams("@Resultadoout")), oDRF("ACTCR"))

                            End If
                        Catch

                        End Try

                        ' Each remaining follow-up step has its own empty handler, so a failure in
                        ' one neither stops the others nor marks the row as failed.
                        Try
                            m_CLS_ImportCFDBALVilla.ValInternaNH(oDRF)
                        Catch

                        End Try

                        Try

                            ' The list entries are joined with commas; for example, entries 4 and
                            ' 7 become "4,7".
                            Dim ListasRFC2 As Object = m_CLS_ImportCFDBALVilla.ListasRFC(oDRF("ARPRC"))
                            If Not ListasRFC2 Is Nothing AndAlso ListasRFC2.Count > 0 Then
                                Dim StringListasRFC2 As String = String.Empty
                                For Each i In ListasRFC2
                                    StringListasRFC2 += IIf(StringListasRFC2.Length = 0, String.Empty, ",") + i.ToString
                                Next
                                Try

                                    m_CLS_ImportCFDBALVilla.UpdInLista(StringListasRFC2, oDRF("ACTCR"))
                                Catch

                                End Try
                            End If
                        Catch

                        End Try

                        Try
                            Dim oInvoice2 As New CLS_Invoices
                            oInvoice2.ValidarContraElSATSinMsj(oDRF("ACTCR"), oDRF("ACMEMO"))
                        Catch
                        End Try

                        Try
                            Dim oCompBAL As New CLS_ComprobanteBAL
                            ' ACTCR must convert to an integer; a non-numeric value throws and the
                            ' error is ignored.
                            oCompBAL.SetEstatusIni(Convert.ToInt32(oDRF("ACTCR")))
                        Catch

                        End Try

                        ' Only rows that reach this point advance the counter, so skipped or
                        ' failed rows leave the progress caption unchanged.
                        m_CurrentRecord += 1
                    End If

                Catch ex As Exception
                    ' The row keeps the Importado status with a False result and the error text
                    ' formatted into FAIL_IMPORT.
                    m_CLS_ImportCFDBALVilla.SetVerificationStatus(oDRF, eFacturas.Validacion.EstatusValidacion.Importado, False, String.Format(My.Resources.FAIL_IMPORT, ex.Message))
                Finally
                    ' IsLastVisibleRow is read before MoveNext, so the row just processed decides
                    ' whether the loop stops. DoEvents lets the wait form and grid repaint between
                    ' rows.
                    continuar = mUCImportCFDGrid.ValidateFilesGridView.IsLastVisibleRow
                    mUCImportCFDGrid.ValidateFilesGridView.MoveNext() 'Movemos al siguiente registro
                    Application.DoEvents()
                    ' The processed row is copied into a one-row table so its values can be
                    ' applied to m_dtGrid.
                    Call UpdaterdtGridData(New DataRow() {oDRF}.CopyToDataTable(), fileName)
                End Try
            End While

        Catch
        End Try
        ' Runs in its own handler after the outer one has absorbed any loop error, so the wait
        ' form is closed in either case.
        Try
            CloseWaitForm()

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Loads the comprobante by UUID, sets IsInGuardata and saves it; nothing happens if none is
    ''' found. Errors are rewrapped with FAIL_UPDATE_RCV, and because the caller is inside the
    ''' import block, they fail the row.
    ''' </summary>
    Private Sub SearchRecvInProject(UUID As String)
        Try
            Dim cBal As New CLS_ComprobanteBAL
            Dim oComp As CLS_ComprobanteInfo = cBal.GetComprobante(UUID, My.Resources.MESSAGE18)
            If oComp IsNot Nothing Then
                oComp.IsInGuardata = True
                cBal.Save(oComp, My.Resources.MESSAGE18)
            End If

        Catch ex As Exception
            Throw New Exception(String.Format(My.Resources.FAIL_UPDATE_RCV, ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Copies the first row of source into every m_dtGrid row with the same FISFILE, so duplicate
    ''' paths are all updated; a Nothing source does nothing.
    ''' </summary>
    Private Sub UpdaterdtGridData(ByVal source As DataTable, ByVal fileName As String)
        If source Is Nothing Then Return
        ' Single quotes are doubled for the filter syntax; for example, O'Brien.xml becomes
        ' 'O''Brien.xml'.
        Dim Rows() As DataRow = m_dtGrid.Select(String.Format("FISFILE='{0}'", Replace(fileName, "'", "''")))
        For Each row As DataRow In Rows
            row("TIPO") = source.Rows(0)("TIPO")
            row("SERIE") = source.Rows(0)("SERIE")
            row("FOLIO") = source.Rows(0)("FOLIO")
            row("TOTAL") = source.Rows(0)("TOTAL")
            row("REFERENCIA") = source.Rows(0)("REFERENCIA")
            row("MONEDA") = source.Rows(0)("MONEDA")
            row("NO_CERTIFICADO") = source.Rows(0)("NO_CERTIFICADO")
            row("ACMEMO") = source.Rows(0)("ACMEMO")
            row("ARTIC") = source.Rows(0)("ARTIC")
            row("ERROR_VALIDACION") = source.Rows(0)("ERROR_VALIDACION")
            row("FECHA_EMISION") = source.Rows(0)("FECHA_EMISION")
            row("ARPRC") = source.Rows(0)("ARPRC")
            row("RFC") = source.Rows(0)("RFC")
            row("RAZON_SOCIAL") = source.Rows(0)("RAZON_SOCIAL")
            row("MSG_VALIDACION") = source.Rows(0)("MSG_VALIDACION")
            row("FILE") = source.Rows(0)("FILE")
            row("ACNUM") = source.Rows(0)("ACNUM")
            row("ACCOUNT") = source.Rows(0)("ACCOUNT")
            row("UUID") = source.Rows(0)("UUID")
            row("ERROR_IMPORTACION") = source.Rows(0)("ERROR_IMPORTACION")
            row("ZGUARDATA") = source.Rows(0)("ZGUARDATA")
            row("FechaFactura") = source.Rows(0)("FechaFactura")
            row("FECHA_VALIDACION") = source.Rows(0)("FECHA_VALIDACION")
            row("ESTADO") = source.Rows(0)("ESTADO")
            ' IDValInterna is optional in the source and is copied only when the column exists.
            If source.Columns.Contains("IDValInterna") Then
                row("IDValInterna") = source.Rows(0)("IDValInterna")
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Returns Nothing for any input and does not read value.
    ''' </summary>
    Private Function [abstract](ByVal value As String) As String
        Return Nothing
    End Function
End Class
