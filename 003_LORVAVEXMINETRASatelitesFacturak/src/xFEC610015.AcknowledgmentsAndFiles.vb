' Drives a CFDI import console: XML files are gathered from a directory into ImportCFDXMLTable,
' each grid row is validated and imported with an acknowledgment, and supplier acknowledgments can
' be sent. EnviaAcuseAFacturas walks the grid's visible rows from first to last. It imports each
' row, can hand it to a project database and cancel it there, and then runs internal validation,
' RFC-list, SAT and initial-status updates. After each row, UpdateDuplicateTransaction copies the
' row's resulting fields to every table row that has the same path. The form fields below are
' shared state that these methods read, and gGeneralConfig is loaded on first use when still
' Nothing.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Enumeradores
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.GLOBAL.User
Imports LORVAVEX.PROCNASA.BusinessLayer.Base
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.Mail
Imports LORVAVEX.MINETRA.CoreFoundation.Extensions.Mail
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Guardata
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business.Guardata

Partial Public Class xFEC610015
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Candidate files, one row per ComprobantePath: LoadFilesFromDirectory adds rows only for
    ''' paths not yet present, and UpdateDuplicateTransaction looks rows up by that path.
    ''' </summary>
    Dim ImportCFDXMLTable As DataTable
    ''' <summary>
    ''' When True, every row of the grid's table is counted and imported even if IsValidForImport
    ''' rejects it.
    ''' </summary>
    Dim IsImportacionPorUsuario As Boolean
    ''' <summary>
    ''' Decides the branch in the Select Case blocks of EnviaAcuseAFacturas; only Recibido also sets
    ''' the IsInGuardata flag.
    ''' </summary>
    Dim CFDImportDirection As CLS_ComprobanteInfo.eCFDDirection
    ''' <summary>
    ''' When True, EnviaAcuseAProveedores skips the confirmation prompt, so nothing is sent unless
    ''' rows are checked.
    ''' </summary>
    Dim IsSistem As Boolean

    ''' <summary>
    ''' Procesa los comprobantes de la consola de importación y envía el acuse correspondiente.
    ''' </summary>
    Private Sub EnviaAcuseAFacturas()
        Try
            ' Processing starts on the first grid row; the loop then relies on MoveNext and
            ' IsLastVisibleRow, so focus must not be moved elsewhere while it runs.
            ValidateFilesGridView.MoveFirst()
            ' gGeneralConfig is read again later in the loop (IdGuardataProject,
            ' IsAutomaticSending2Guardata, ValInterna), so it must be loaded before anything below
            ' runs.
            If gGeneralConfig Is Nothing Then 'Se agregó la configuración general (Consola General), para traer el Acuse de Proveedores a la Consola de Importación.
                Dim _GeneralConfigBAL As New CLS_GeneralConfigBAL
                gGeneralConfig = _GeneralConfigBAL.LoadGeneralConfiguracion()
            End If

            Dim _LicenseServiceProxy As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            _LicenseServiceProxy.LicenseServiceActive()

            Dim _Projectinfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo = Nothing
            ' With no project id (0 or less), _Projectinfo stays Nothing and _CuentaDirected stays
            ' an empty string, which is still passed to the later constructors and calls.
            If gGeneralConfig.IdGuardataProject > 0 Then
                _Projectinfo = _LicenseServiceProxy.GetProject(gGeneralConfig.IdGuardataProject)
            End If

            Dim _CuentaDirected As String = String.Empty
            If Not _Projectinfo Is Nothing Then
                ' The connection string is assembled from the project's server, user, password and
                ' database, and is reused for every row's import, cancellation and lookup.
                _CuentaDirected = SqlHelper.BuildSQLConnectionString(_Projectinfo.EbookServer, _Projectinfo.EbookUser, _Projectinfo.EbookPassword, _Projectinfo.EbookDatabase)
            End If

            Dim flgError As Boolean = False
            Dim _RowIndex As Integer = 1
            Dim _DataRow As DataRow
            Dim _cls_gMaestraInfo As CLS_gMaestraInfo
            Dim _ComprobantePath As String
            Dim _Result As String
            Dim _UUID As String

            ' The grid must be bound to a DataView; any other source makes this cast throw, and
            ' the outer Catch then ends the whole run silently.
            Dim _dv As DataView = DirectCast(ValidateFilesGridView.DataSource, DataView)
            Dim _k As Integer = 0
            ' _k is used only for the progress caption. For a user import it counts all rows of
            ' the underlying table; otherwise it counts only rows whose IsChecked column is true.
            If IsImportacionPorUsuario Then
                _k = _dv.Table.Rows.Count
            Else
                _k = _dv.Table.Select(Campos.IsChecked & " = true ").Length

            End If

            ShowWaitForm()

            ' Supplier data is loaded once before the loop, not once per row.
            ImportCFDBAL.LoadSupplierInfo()
            ' The loop ends when the Finally block finds that the row just processed was the last
            ' visible one. With 3 visible rows, rows 1 and 2 leave flgError False, and row 3 sets
            ' it True.
            Do While Not flgError
                _DataRow = ValidateFilesGridView.GetFocusedDataRow

                ' _RowIndex grows only for rows that pass the import check, so a rejected row
                ' makes the next row repeat the same number in the caption.
                SetWaitFormCaption(String.Format("Procesando CFDI {0} de {1}", _RowIndex, _k))
                SetWaitFormDescription("Obteniendo Acuse de Proveedores...")

                _ComprobantePath = _DataRow.Item(Campos.ComprobantePath).ToString.Trim

                Dim _RFC As String = _DataRow.Item(Campos.cRFC).ToString.Trim

                Dim _Folioinvoice As Integer = 0
                Try
                    ' VB Or does not short-circuit, so IsValidForImport (and LoadComprobante)
                    ' always run, even when IsImportacionPorUsuario alone would admit the row.
                    If ImportCFDBAL.IsValidForImport(ImportCFDBAL.LoadComprobante(_ComprobantePath, _RFC), _DataRow, _Folioinvoice, IsImportacionPorUsuario, False, Nothing) Or IsImportacionPorUsuario Then
                        Try
                            ' If the file is missing, it is recreated from the row's Xmlstr text
                            ' as UTF-8 bytes, so ComprobantePath points to an existing file before
                            ' ImportCFD and the later Start calls use it.
                            If Not File.Exists(_ComprobantePath) Then
                                CLS_FileAccess.WriteFile(_ComprobantePath, New System.Text.UTF8Encoding().GetBytes(CStr(_DataRow(Campos.Xmlstr))))
                            End If
                            If ImportCFDBAL.ImportCFD(CStr(_DataRow(Campos.cUUID)), _RFC, _DataRow, TipoProcesoCreacion.cSENDACUSE, False, Nothing) Then
                                ' The row is marked as completed only when ImportCFD returns True;
                                ' a False result leaves its status unchanged.
                                ImportCFDBAL.SetVerificationStatus(_DataRow, 7, True, "COMPLETADO")
                                ' Hand-off to the project database happens only when a project is
                                ' configured and automatic sending is enabled.
                                If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                                    _UUID = CStr(_DataRow(Campos.cUUID))
                                    Dim _FechaEmision As Date = CDate(_DataRow(Campos.VFechaEmision))
                                    Dim _ImportationBAL As New Business.Guardata.CLS_ImportationBAL(_CuentaDirected)
                                    _Result = String.Empty
                                    ' All three directions call Start with the same path. Only
                                    ' Recibido marks the comprobante as IsInGuardata, and only
                                    ' when Start returns an empty result. Any other direction
                                    ' leaves _Result empty.
                                    Select Case CFDImportDirection
                                        Case CLS_ComprobanteInfo.eCFDDirection.Emitido
                                            _Result = _ImportationBAL.Start(_DataRow(Campos.ComprobantePath).ToString.Trim)
                                        Case CLS_ComprobanteInfo.eCFDDirection.Recibido
                                            _Result = _ImportationBAL.Start(_DataRow(Campos.ComprobantePath).ToString.Trim)
                                            If String.IsNullOrEmpty(_Result) Then
                                                SetIsInGuardata(CStr(_DataRow(Campos.cUUID)))
                                            End If
                                        Case CLS_ComprobanteInfo.eCFDDirection.Retenciones
                                            _Result = _ImportationBAL.Start(_DataRow(Campos.ComprobantePath).ToString.Trim)
                                    End Select

                                    ' The Start result is appended to VCancelada after a comma, so
                                    ' "X" with an empty result becomes "X,".
                                    _DataRow(Campos.VCancelada) = _DataRow(Campos.VCancelada) & "," & _Result

                                    ' The cancellation path runs only when the accumulated
                                    ' VCancelada text, trimmed and upper-cased, contains
                                    ' CONST_MSGCANCELED.
                                    If _DataRow(Campos.VCancelada).ToString.Trim.ToUpper.Contains(CLS_ImportCFDBAL.CONST_MSGCANCELED) Then
                                        Dim _MFact As New CLS_Invoices
                                        'EBOOK-18409: Refrescar el objeto para ver si se cancelo.
                                        _MFact.CancelarFacturaImportada(_UUID, _FechaEmision)
                                        ' StartCancelacion runs only if GetSeCancelo reports that
                                        ' the cancellation above took effect.
                                        If _MFact.GetSeCancelo Then
                                            Dim _CLS_Interface2Guardata As New CLS_Interface2Guardata
                                            Select Case CFDImportDirection
                                                Case CLS_ComprobanteInfo.eCFDDirection.Emitido
                                                    _CLS_Interface2Guardata.StartCancelacion(_UUID, _CuentaDirected, Me.MainSplashScreenManager, LORVAVEX.PROCNASA.CONST_MSG_CONFIRMA_CONEXION, 1)
                                                Case CLS_ComprobanteInfo.eCFDDirection.Recibido
                                                    _CLS_Interface2Guardata.StartCancelacion(_UUID, _CuentaDirected, Me.MainSplashScreenManager, LORVAVEX.PROCNASA.CONST_MSG_CONFIRMA_CONEXION, 1)
                                                Case CLS_ComprobanteInfo.eCFDDirection.Retenciones
                                                    _CLS_Interface2Guardata.StartCancelacion(_UUID, _CuentaDirected, Me.MainSplashScreenManager, LORVAVEX.PROCNASA.CONST_MSG_CONFIRMA_CONEXION, 1)
                                            End Select

                                            Dim _cls_gMaestraBAL As New CLS_gMaestraBAL

                                            'EBOOK-9717: Se obtiene el documento de gMaestra.
                                            _cls_gMaestraInfo = New CLS_gMaestraInfo
                                            _cls_gMaestraInfo = _cls_gMaestraBAL.GetEntityObjectsByUUID(CStr(_DataRow(Campos.cUUID)), _CuentaDirected)

                                            ' An ID above 0 means a record was found for the UUID.
                                            ' It is then flagged as cancelled, saved through the
                                            ' project connection and logged to the bitacora.
                                            If _cls_gMaestraInfo IsNot Nothing AndAlso _cls_gMaestraInfo.ID > 0 Then
                                                _cls_gMaestraInfo.Cancelado = True
                                                _cls_gMaestraInfo.Informacion = "Cancelado"

                                                'EBOOK-9717: Se guarda en gMaestra y se registra en la bitacora.
                                                _cls_gMaestraBAL.Save(_cls_gMaestraInfo, Nothing, Nothing, _CuentaDirected)
                                                CLS_BitacoraBAL.PushBitacora(TipoBitacora.cHistorialEBOOK, String.Format("Transacción aún no comprobada en el SAT. Serie: {0}, Folio: {1}", _cls_gMaestraInfo.Serie, _cls_gMaestraInfo.Folio), String.Empty, 0, MODULE_NAME, _cls_gMaestraInfo.Origen, String.Empty)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        ' A failure in the import block above is discarded by its empty Catch, so
                        ' this and the following steps still run for the row.
                        Try 'Se Manda la Validación Interna contra la Consola de Importacion
                            ' ValInterna is used as a 1-based number into the TYPEVAL list. For
                            ' example, "2" selects talist(1) and runs "SP_VALINTERNA" plus that
                            ' entry's Name. A non-numeric value throws in Convert and is ignored
                            ' by the Catch.
                            If gGeneralConfig.ValInterna IsNot Nothing AndAlso gGeneralConfig.ValInterna <> "No" AndAlso gGeneralConfig.ValInterna <> "Manual" AndAlso gGeneralConfig.ValInterna <> "" Then
                                Dim talist As New List(Of CLS_ProceduresDbInfo)
                                talist = New CLS_ProceduresDbBAL().GetEntityLists("TYPEVAL")
                                Dim key As New Hashtable, val As New Hashtable
                                ' key carries the input @idbox64 and val carries the output
                                ' @valresult, preset to 0. A DBNull result is stored as "No".
                                key.Add("@idbox64", _DataRow.Item(Campos.IDBox64)) : val.Add("@valresult", 0)
                                SqlHelper.ExecuteStoredProcedure("SP_VALINTERNA" & talist(Convert.ToInt32(gGeneralConfig.ValInterna) - 1).Name, key, val, CONFIG.SystemConnectionString, 0)
                                ImportCFDBAL.ValInterna(CStr(IIf(IsDBNull(val("@valresult")), "No", val("@valresult"))), CLng(_DataRow.Item(Campos.IDBox64)))
                            End If
                        Catch ex As Exception
                        End Try

                        Try
                            ' The result is late-bound and must expose Count and enumerate
                            ' integers. For example, ids 3, 7 and 12 become "3,7,12" for
                            ' UpdInLista.
                            Dim _vcon As Object = ImportCFDBAL.ListasRFC(CStr(_DataRow.Item(Campos.cRFCCliente)))
                            If Not _vcon Is Nothing AndAlso _vcon.Count > 0 Then

                                Dim _strin As String = String.Empty
                                For Each val As Integer In _vcon
                                    _strin += IIf(_strin.Length = 0, String.Empty, ",") + val.ToString
                                Next
                                Try
                                    ImportCFDBAL.UpdInLista(_strin, CLng(_DataRow.Item(Campos.IDBox64)))
                                Catch ex As Exception
                                End Try

                            End If
                        Catch ex As Exception
                        End Try
                        ' Runs the SAT check through the variant that shows no message, so a batch
                        ' is not stopped by dialogs.
                        Try 'EBOOK-14722 Valida si esta cancelable o no el documento en el SAT Sin mostrar el mensaje al importar.
                            Dim _clsM As New CLS_Invoices
                            _clsM.ValidarContraElSATSinMsj(CStr(_DataRow.Item(Campos.IDBox64)))
                        Catch ex As Exception
                        End Try

                        ' Each follow-up step has its own Try, so one failing step does not stop
                        ' the next one or the next row.
                        Try
                            Dim _clscbal As New CLS_ComprobanteBAL
                            _clscbal.SetEstatusIni(Convert.ToInt32(_DataRow.Item(Campos.IDBox64)))
                        Catch ex As Exception
                        End Try

                        _RowIndex += 1
                    End If
                Catch ex As Exception
                    ' Any exception outside the inner Try blocks, including one from loading or
                    ' validating the comprobante, marks the row as failed with the exception text,
                    ' and the loop goes on.
                    ImportCFDBAL.SetVerificationStatus(_DataRow, 7, False, String.Format("Error: {0}", ex.Message))
                Finally
                    ' The last-row check is read before MoveNext, because MoveNext on the last row
                    ' leaves focus there and the check would not tell the end apart.
                    flgError = ValidateFilesGridView.IsLastVisibleRow

                    ValidateFilesGridView.MoveNext()

                    ' DoEvents lets the wait form and grid repaint between rows. CopyToDataTable
                    ' then wraps the processed row in a one-row table for
                    ' UpdateDuplicateTransaction.
                    Application.DoEvents()

                    ' Every row of ImportCFDXMLTable with this path gets the fields of the processed row.
                    UpdateDuplicateTransaction(New DataRow() {_DataRow}.CopyToDataTable(), _ComprobantePath)
                End Try
            Loop

        Catch ex As Exception
        End Try

        ' The wait form is closed even after the outer Catch has ended processing early.
        Try
            CloseWaitForm()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Marca el comprobante como resguardado en Guardata.
    ''' </summary>
    Private Sub SetIsInGuardata(ByVal UUID As String)
        ' Looks the comprobante up by its UUID and saves it back with IsInGuardata set. A missing
        ' comprobante is left alone.
        Try
            Dim _ComprobanteBAL As New CLS_ComprobanteBAL
            Dim _Comprobante As CLS_ComprobanteInfo = _ComprobanteBAL.GetComprobante(UUID, "UUID")
            If _Comprobante IsNot Nothing Then
                _Comprobante.IsInGuardata = True
                _ComprobanteBAL.Save(_Comprobante, "UUID")
            End If
        Catch ex As Exception
            ' The error is rethrown with the original message wrapped, so the caller's Try skips
            ' the rest of that row's cancellation checks.
            Throw New Exception(String.Format("Error al actualizar el comprobante en Guardata ({0})", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Actualiza el estatus de la transacción cuando se trata de importar un comprobante duplicado
    ''' </summary>
    Private Sub UpdateDuplicateTransaction(ByVal pDataSource As DataTable, ByVal PathDuplicated As String)
        ' Only the first row of pDataSource is read, and all 24 listed columns are copied onto
        ' every matching row of ImportCFDXMLTable.
        If pDataSource IsNot Nothing Then
            ' Single quotes in the path are doubled for the Select filter, and a Nothing path
            ' becomes empty. For example, C:\x\O'Neil.xml is matched as 'C:\x\O''Neil.xml'.
            Dim _Rows() As DataRow = ImportCFDXMLTable.Select(String.Format(Campos.ComprobantePath & " = '{0}'", If(PathDuplicated, String.Empty).Replace("'", "''")))
            For Each _Row As DataRow In _Rows
                _Row.Item(Campos.pFechaTimbrado) = pDataSource.Rows(0).Item(Campos.pFechaTimbrado)
                _Row.Item(Campos.IDComprobante) = pDataSource.Rows(0).Item(Campos.IDComprobante)
                _Row.Item(Campos.Idseriefolio) = pDataSource.Rows(0).Item(Campos.Idseriefolio)
                _Row.Item(Campos.VResultadoSAT) = pDataSource.Rows(0).Item(Campos.VResultadoSAT)
                _Row.Item(Campos.vSerie) = pDataSource.Rows(0).Item(Campos.vSerie)
                _Row.Item(Campos.vFolio) = pDataSource.Rows(0).Item(Campos.vFolio)
                _Row.Item(Campos.VMessageSat) = pDataSource.Rows(0).Item(Campos.VMessageSat)
                _Row.Item(Campos.VCancelada) = pDataSource.Rows(0).Item(Campos.VCancelada)
                _Row.Item(Campos.cRFC) = pDataSource.Rows(0).Item(Campos.cRFC)
                _Row.Item(Campos.VFormaPago) = pDataSource.Rows(0).Item(Campos.VFormaPago)
                _Row.Item(Campos.VFechaEmision) = pDataSource.Rows(0).Item(Campos.VFechaEmision)
                _Row.Item(Campos.cRFCCliente) = pDataSource.Rows(0).Item(Campos.cRFCCliente)
                _Row.Item(Campos.VMetodoPago) = pDataSource.Rows(0).Item(Campos.VMetodoPago)
                _Row.Item(Campos.VTipoCambio) = pDataSource.Rows(0).Item(Campos.VTipoCambio)
                _Row.Item(Campos.VMoneda) = pDataSource.Rows(0).Item(Campos.VMoneda)
                _Row.Item(Campos.NumRegidTrib) = pDataSource.Rows(0).Item(Campos.NumRegidTrib)
                _Row.Item(Campos.VTotal) = pDataSource.Rows(0).Item(Campos.VTotal)
                _Row.Item(Campos.TotalimpuestosTrasladados) = pDataSource.Rows(0).Item(Campos.TotalimpuestosTrasladados)
                _Row.Item(Campos.cUUID) = pDataSource.Rows(0).Item(Campos.cUUID)
                _Row.Item(Campos.TotalImpuestosRetenidos) = pDataSource.Rows(0).Item(Campos.TotalImpuestosRetenidos)
                _Row.Item(Campos.VRFC) = pDataSource.Rows(0).Item(Campos.VRFC)
                _Row.Item(Campos.VReceptorNombre) = pDataSource.Rows(0).Item(Campos.VReceptorNombre)
                _Row.Item(Campos.VEmisorNombre) = pDataSource.Rows(0).Item(Campos.VEmisorNombre)
                _Row.Item(Campos.VClvUsoCFDI) = pDataSource.Rows(0).Item(Campos.VClvUsoCFDI)
            Next
        End If
    End Sub

    Private Function NoSir(ByVal x As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True on success and otherwise throws, so callers never see False. Only *.xml files
    ''' directly in the directory are read, not subdirectories.
    ''' </summary>
    Public Function LoadFilesFromDirectory(ByVal InputDirectory As String) As Boolean
        Try
            If Not String.IsNullOrEmpty(InputDirectory) AndAlso Directory.Exists(InputDirectory) Then
                Dim Files() As String = Directory.GetFiles(InputDirectory, "*.xml")

                If Not Files Is Nothing AndAlso Files.Length > 0 Then
                    ' The wait form is shown only when files were found, which is why the Finally
                    ' block closes it only if it is visible.
                    ShowWaitForm()
                    Dim index As Integer = 1
                    For Each FloatFormFile As String In Files
                        SetWaitFormCaption(String.Format("Procesando archivo {0} de {1}", index, Files.Length))
                        SetWaitFormDescription(FloatFormFile & "...")

                        Dim FilterString = $"{Campos.ComprobantePath} = '{FloatFormFile.Replace("'", "''")}'"
                        Dim FoundRows() As DataRow = ImportCFDXMLTable.Select(FilterString)

                        ' A path already in the table is skipped, so loading the same directory
                        ' twice adds no duplicate rows.
                        If Not FoundRows Is Nothing AndAlso FoundRows.Length = 0 Then
                            Dim FileInfo As New FileInfo(FloatFormFile)
                            If FileInfo.Exists Then
                                Dim CFDRow As DataRow = ImportCFDXMLTable.NewRow

                                CFDRow.Item(Campos.ComprobantePath) = FloatFormFile
                                ' NombreArchivoCFDI is filled only when the table has that column,
                                ' so tables without it still load.
                                If ImportCFDXMLTable.Columns.Contains(Campos.NombreArchivoCFDI) Then CFDRow.Item(Campos.NombreArchivoCFDI) = FileInfo.Name
                                CFDRow.Item(Campos.Xmlstr) = CLS_ImportCFDBAL.ReadTextFile(FileInfo.FullName, Nothing)

                                ImportCFDXMLTable.Rows.Add(CFDRow)
                            End If

                        End If

                        index += 1

                    Next
                End If
            Else
                ' This message is wrapped by the Catch below, giving "Error al cargar los CFD a
                ' Importar (El directorio ...)".
                Throw New Exception("El directorio donde se resguardaron los CFD no fue especificado o no existe.")
            End If
            LoadFilesFromDirectory = True
        Catch ex As Exception
            Dim ErrMessage As String = $"Error al cargar los CFD a Importar ({ex.Message})"
            Console.WriteLine(ErrMessage)
            Throw New Exception(ErrMessage)
        Finally
            If IsSplashFormVisible Then
                CloseWaitForm()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies FileName into TargetDirectory under the same file name, creating the directory if
    ''' needed. An empty target or a missing source does nothing, and errors are rethrown with a
    ''' wrapped message.
    ''' </summary>
    Public Sub CopyFileToDirectory(ByVal FileName As String, ByVal TargetDirectory As String)
        Try
            If Not String.IsNullOrEmpty(TargetDirectory) And File.Exists(FileName) Then
                Dim FileInfo As New System.IO.FileInfo(FileName)

                If Not Directory.Exists(TargetDirectory) Then
                    Directory.CreateDirectory(TargetDirectory)
                End If

                Dim TargetFileName As String = IO.Path.Combine(TargetDirectory, FileInfo.Name)

                ' The case-insensitive comparison stops the code from copying a file onto itself.
                ' Without it, C:\In\a.xml copied to c:\in would be deleted by the next line before
                ' the copy.
                If String.Compare(FileName, TargetFileName, True) <> 0 Then
                    ' An existing target is deleted first, because File.Copy without the overwrite
                    ' flag throws when the target exists.
                    If File.Exists(TargetFileName) Then File.Delete(TargetFileName)

                    File.Copy(FileName, TargetFileName)
                End If

            End If
        Catch ex As Exception
            Dim ErrMessage As String = $"Error al copiar el CFD a Importar ({ex.Message})"
            Console.WriteLine(ErrMessage)
            Throw New Exception(ErrMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Sends supplier acknowledgments through ImportCFDBAL. It sends when at least one row in
    ''' ImportCFDBAL's own table is checked, or when the user confirms sending the pending ones.
    ''' Exceptions are discarded.
    ''' </summary>
    Private Sub EnviaAcuseAProveedores()
        Dim _ListOfprocessRows As DataRow() = Nothing
        Dim _SendAcuse As Boolean

        Try
            '**********CFDI ACUSE**********
            SetProgramMessage("Envío de Acuses a Proveedores...")
            ' Only current rows (not deleted ones) whose IsChecked column is true are counted.
            _ListOfprocessRows = ImportCFDBAL.ImportCFDXMLTable.Select(Campos.IsChecked & " = true", String.Empty, DataViewRowState.CurrentRows)
            If Not _ListOfprocessRows Is Nothing AndAlso _ListOfprocessRows.Length > 0 Then
                _SendAcuse = True
            Else
                ' With nothing checked and IsSistem False, the user chooses whether pending
                ' acknowledgments are still sent. With IsSistem True, nothing is sent.
                If Not IsSistem AndAlso MessageBox.Show("No hay comprobantes seleccionados para importar. ¿Desea enviar los Acuses a proveedores pendientes?", "Confirmación de envío", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then _SendAcuse = True
            End If

            ' Because _SendAcuse is already True whenever rows exist, this test reduces to
            ' _SendAcuse.
            If (Not _ListOfprocessRows Is Nothing AndAlso _ListOfprocessRows.Length > 0) OrElse _SendAcuse Then
                ImportCFDBAL.EnviaAcuseAProveedores()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
