' Turns pairs of fixed-width text files, a .dig header and a .cpo detail file with the same name,
' into stored operations and sealed CFD documents that are mailed or printed, in an endless
' polling loop. LoadFilesToFilesProcessed registers each matching pair as a pending record.
' ProcessFacturas then takes the pending records and moves one CLS_FileInfo per record through
' GetInfoFromFile (header, then details, then addenda), SetFolioNumber and SetValuesToOperation,
' in that order, before the operation is saved and the document is built. Fields are cut with
' 1-based Mid, and amounts carry two implied decimals, so each is divided by 100. Every file ends
' in either a month-and-series folder or the error folder.
Option Explicit On
Imports System.io
Imports System.Windows.Forms
Imports System.Data

Imports LORVAVEX.DATA
Imports LORVAVEX.BL
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL

Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.CFD.VIEW
Imports System.Globalization

Namespace BusinessLayer.Soldenia

''' <summary>
''' Implements the file-processing interface. Apart from the DAO field it keeps no data between
''' files, so each file's data lives in the CLS_FileInfo that is passed from method to method.
''' </summary>
Public Class CLS_SoldeniaInterfaseBAL
    Implements IFacturakFilesInterfase

    ''' <summary>
    ''' Separator placed between successive messages that accumulate in a record's ErrorMessage.
    ''' </summary>
    Const Enter = vbCrLf
    ''' <summary>
    ''' Set by ProcessFacturas and replaced on every GetInfoFromFile call. SetFolioNumber uses it to
    ''' save the folio, so it relies on one of those two having set it first.
    ''' </summary>
    Dim m_InterfaseDAO As CLS_InterfaseDAO

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each pass fetches the records still to process, handles them one by one, waits five seconds
    ''' and jumps back to Processing. A failure inside one file is caught for that row only, so the
    ''' next row still runs. Errors outside the row loop, such as a failed query, reach the outer
    ''' handler, which logs them, shows a message box and returns, and that ends the polling.
    ''' </summary>
    Public Sub ProcessFacturas() Implements IFacturakFilesInterfase.ProcessFacturas
        Try

            Dim index As Integer
            Dim i As Integer

            Dim mFilesInfo As DataTable
            Dim mDataRow As DataRow
            Dim mFileInfo As CLS_FileInfo = Nothing
            Dim mSerie As CLS_SerieInfo
            Dim mOperacionInfo As CLS_OperacionInfo
            Dim mCFDInfo As CLS_ComprobanteInfo
            Dim mAddenda As CLS_AddendaInfo

            Dim mOperacionBAL As CLS_SoldeniaOperacionBAL
            Dim mCFDBAL As CLS_ComprobanteBAL
            Dim mClienteBAL As CLS_ClienteBAL
            Dim mProductoBAL As CLS_ProductoBAL

            CLS_EventLog.WriteToEventLog("1: Iniciando proceso de Facturacion", "InterfaseAlpha", EventLogEntryType.Information, "Application")

            ' Setting es-MX on the worker thread makes culture-sensitive calls such as IsNumeric
            ' and Format follow Mexican Spanish rules for the rest of the loop. Val ignores the
            ' culture, and the fixed-width amounts have no decimal separator anyway.
            System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")

            ' The business objects are built once and reused for every file in every pass.
            mOperacionBAL = New CLS_SoldeniaOperacionBAL
            ' SaveOperacion below needs this connection string.
            mOperacionBAL.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString

            mCFDBAL = New CLS_ComprobanteBAL

            m_InterfaseDAO = New CLS_InterfaseDAO
            mClienteBAL = New CLS_ClienteBAL
            mProductoBAL = New CLS_ProductoBAL

' Each pass starts here with a fresh query of the records to process.
Processing:
            mFilesInfo = m_InterfaseDAO.GetFilesToProcesses
            For Each mDataRow In mFilesInfo.Rows
                Try
                    'Obtenemos la informacion del archivo y su localizacion.
                    mFileInfo = New CLS_FileInfo
                    mOperacionInfo = New CLS_OperacionInfo
                    mCFDInfo = New CLS_ComprobanteInfo
                    With mFileInfo
                        ' Only the name comes from this row, and a DBNull name becomes an empty
                        ' string. GetInfoFromFile reloads the full record by this name.
                        .FileName = IIf(Not IsDBNull(mDataRow("FileName")), mDataRow("FileName"), "")
                    End With

                    SetNewMensaje(mFileInfo, 0, False, "Procesando archivo (0).")
                    CLS_EventLog.WriteToEventLog("Procesando archivo (0).", "InterfaseAlpha", EventLogEntryType.Information, "Application")
                    'Obtenemos la informacion del archivo y su localizacion.

                    SetNewMensaje(mFileInfo, 888, True, "Obteniendo información de archivo (1).")
                    ' Returns 1 when the record was found and 0 otherwise. Header, details and
                    ' addenda are read inside it, so TypeOperacion, Receptor, Detalle and
                    ' FolioNumber are set for the steps that follow.
                    index = GetInfoFromFile(mFileInfo)

                    SetNewMensaje(mFileInfo, 888, True, "Obteniendo informacion de folios (2)")
                    'Le asignamos su serie y folio para finalizar la facturacion.
                    SetFolioNumber(mFileInfo)

                    ' SetFolioNumber leaves the chosen series on the file info. It is kept apart
                    ' here because SaveOperacion takes the series as a separate argument.
                    mSerie = mFileInfo.Serie

                    SetNewMensaje(mFileInfo, 1, False, "Guardando información de documento (3)")
                    CLS_EventLog.WriteToEventLog("Guardando información de documento (3)", "InterfaseAlpha", EventLogEntryType.Information, "Application")
                    SetValuesToOperation(mFileInfo, mOperacionInfo)
                    ' The operation is stored before the CFD is built. The id returned here is
                    ' copied back, together with the series, so that the CFD step and the final
                    ' record update refer to the stored row.
                    i = mOperacionBAL.SaveOperacion(mSerie, mOperacionInfo)
                    mOperacionInfo.Id = i
                    mOperacionInfo.Serie = mSerie
                    SetNewMensaje(mFileInfo, 1, True, "")

                    'Incorporamos el rfc del cliente.
                    If gSystemConfig.AutoSaveClients Then
                        ' Optional catalog fill, turned on by configuration and keyed on the
                        ' client clave read from characters 1–6 of the header.
                        mClienteBAL.SaveToFillCatalogByClave(mOperacionInfo.Receptor)
                    End If
                    'Incorporamos los productos.
                    If gSystemConfig.AutoSaveProducts Then
                        ' Passes the whole parsed detail list, lot and excluded rows included,
                        ' when configured.
                        mProductoBAL.SaveToFillCatalog(mOperacionInfo.Detalle)
                    End If


                    SetNewMensaje(mFileInfo, 2, False, "Generando sello digital CFD (4)")
                    CLS_EventLog.WriteToEventLog("Generando sello digital CFD (4)", "InterfaseAlpha", EventLogEntryType.Information, "Application")

                    ' The addenda is looked up by receptor RFC. Nothing means the CFD is built
                    ' without one.
                    mAddenda = GetAddendaToOperacion(mOperacionInfo)
                    ' Returns the comprobante whose OperationType chooses the sending branch and
                    ' whose Id goes into the file record.
                    mCFDInfo = mOperacionBAL.CreateCfdWithLorvavexLibrary2(mOperacionInfo, mAddenda, True, True, True, True)
                    SetNewMensaje(mFileInfo, 2, True, "")

                    SetNewMensaje(mFileInfo, 3, False, "Imprimiendo comprobante (5)")
                    CLS_EventLog.WriteToEventLog("Imprimiendo comprobante (5)", "InterfaseAlpha", EventLogEntryType.Information, "Application")
                    ' The comprobante type decides which configuration flags and printer names
                    ' apply. Ingreso uses the factura settings, Egreso uses the nota settings, and
                    ' any other type gets the literal values of the last branch.
                    Select Case New CLS_TipoComprobanteBAL().GetTipoComprobante(mCFDInfo.OperationType).TipoCfd
                        Case TypeCFD.Ingreso
                            mCFDBAL.SendByMail3(mCFDInfo, mOperacionInfo, gSystemConfig.AutomaticSendToMailFactura, gSystemConfig.AutomaticSendToPrinterFactura, gSystemConfig.PrinterNameFacturas, gSystemConfig.PrinterNameFacturasAux, "", "")
                        Case TypeCFD.Egreso
                            mCFDBAL.SendByMail3(mCFDInfo, mOperacionInfo, gSystemConfig.AutomaticSendToMailNota, gSystemConfig.AutomaticSendToPrinterNota, gSystemConfig.PrinterNameNotas, "", "", "")
                        Case Else
                            mCFDBAL.SendByMail3(mCFDInfo, mOperacionInfo, True, True, gSystemConfig.AutomaticSendToPrinterFactura, "", "", "")
                    End Select
                    SetNewMensaje(mFileInfo, 3, True, "")

                    'Mover los archivos a la carpeta AAAA_MM.
                    RelocateSourceFilesTo(mFileInfo)

                    'Marcamos el archivo como procesado y sin error.
                    mFileInfo.OperationID = mOperacionInfo.Id
                    ' These ids and flags are set only after the CFD was created and sent. An
                    ' error in those steps goes to the catch instead, so the record is never
                    ' marked processed without a document.
                    mFileInfo.ComprobanteID = mCFDInfo.Id
                    mFileInfo.IsProcessed = True
                    mFileInfo.IsError = False
                    ' By now the file info holds the relocated paths set by RelocateSourceFilesTo,
                    ' and it is passed whole to Update.
                    m_InterfaseDAO.Update(mFileInfo)
                    SetNewMensaje(mFileInfo, 888, False, "Procesado ...OK.")
                    CLS_EventLog.WriteToEventLog("Procesado ...OK.", "InterfaseAlpha", EventLogEntryType.Information, "Application")
                Catch ex As Exception
                    ' IsError can already be True when GetInfoFromFile loaded a record that was
                    ' flagged as an error. In that case the files are not moved again and only the
                    ' message is appended. Otherwise the pair goes to the error folder first.
                    If Not mFileInfo.IsError Then
                        ex = New CoreException(ex.Message)
                        RelocateErrorFilesTo(mFileInfo)
                    End If
                    mFileInfo.IsError = True
                    ' Messages accumulate across attempts, each preceded by CR LF. For example, an
                    ' empty ErrorMessage plus "X" becomes CR LF followed by "X".
                    mFileInfo.ErrorMessage = mFileInfo.ErrorMessage & Enter & ex.Message
                    m_InterfaseDAO.Update(mFileInfo)
                    SetNewMensaje(mFileInfo, 999, True, ex.Message)
                End Try
            Next
            ' The pause happens after every pass, even one with no rows, before control jumps back
            ' to Processing.
            System.Threading.Thread.Sleep(5000)
            GoTo Processing
        Catch ex As Exception
            ' Only errors from outside the per-row handler land here. Logging, showing the box and
            ' returning ends the polling loop.
            CLS_EventLog.WriteToEventLog(ex.Message, "Interfase Alpha", EventLogEntryType.Error, "Application")
            MessageBox.Show("SoldeniaInterfaseBAL.ProcessFacturas: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Cuts Length characters starting at the 1-based InitialPosition and returns their Val. Text
    ''' that is Nothing, too short or not numeric gives the Decimal default 0, because the function
    ''' then ends without a Return. Example: if positions 112–118 hold "0001250", the result is
    ''' 1250, which the caller divides by 100 to get 12.50; a 110-character line gives 0.
    ''' </summary>
    Public Function GetDecimalValue(LineChain As String, InitialPosition As Integer, Length As Integer, FieldName As String) As Decimal
        Try
            ' Only the start position is checked against the length. A line that ends inside the
            ' field still passes, and Mid returns the shorter tail; a 115-character line read at
            ' 112 for 7 gives 4 characters.
            If LineChain IsNot Nothing AndAlso LineChain.Length > InitialPosition AndAlso IsNumeric(Mid(LineChain, InitialPosition, Length)) Then
                Return Val(Mid(LineChain, InitialPosition, Length))
            End If
        Catch ex As Exception
            ' The error is raised again with the field name, so a bad line points to the column
            ' that failed.
            Dim myMessage As String
            myMessage = String.Format("GetDecimalValue: En el campo [{0}]: {1}", FieldName, ex.Message)
            Console.WriteLine(myMessage)
            Throw New Exception(myMessage)
        End Try

    End Function

    ''' <summary>
    ''' Registers every .dig file in the input directory that has a .CPO twin as an unprocessed
    ''' record. The record holds the paths to both files, zero ids and the current time. Nothing is
    ''' parsed or moved here. Missing configuration, or a missing input directory, raises an error
    ''' prefixed with the method name.
    ''' </summary>
    Private Sub LoadFilesToFilesProcessed()
        Try
            If gSystemConfig IsNot Nothing Then
                If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                    Dim mFile_Error As String = ""
                    ' A three-letter pattern in GetFiles also returns longer extensions such as
                    ' .digx. The case-insensitive extension check below filters those out.
                    Dim mFiles As String() = Directory.GetFiles(gSystemConfig.InputDirectory, "*.dig")
                    If mFiles IsNot Nothing AndAlso mFiles.Length > 0 Then
                        For Each mFile_DIG As String In mFiles
                            Dim mFileInfo As New IO.FileInfo(mFile_DIG)
                            Dim objStreamReader As StreamReader = Nothing
                            Dim myStreamReader As StreamReader = Nothing
                            Try
                                Dim mFile_CPO As String
                                If String.Compare(mFileInfo.Extension, ".dig", True) = 0 Then
                                    'Verificar la coincidencia del archivo .cpo
                                    mFile_DIG = mFileInfo.FullName
                                    ' The twin path swaps the extension text for ".CPO". For
                                    ' example, "A001.dig" pairs with "A001.CPO".
                                    mFile_CPO = Replace(mFileInfo.FullName, mFileInfo.Extension, ".CPO")

                                    ' When either file is missing nothing is saved, and the .dig
                                    ' is looked at again on the next call.
                                    If (File.Exists(mFile_DIG) AndAlso File.Exists(mFile_CPO)) Then
                                        Dim mFile As New CLS_FileInfo
                                        With mFile
                                            ' The stored name has no extension. The relocation
                                            ' methods later add ".dig" and ".cpo" back to this
                                            ' name.
                                            .FileName = mFileInfo.Name.Replace(mFileInfo.Extension, "")
                                            .FileEncabezado = mFile_DIG
                                            .FileDetalle = mFile_CPO
                                            .IsProcessed = False
                                            .OperationID = 0
                                            .ComprobanteID = 0
                                            .Fecha = DateTime.Now
                                        End With
                                        Dim BAL As New CLS_FileInfoBAL
                                        BAL.Save(mFile)
                                    End If
                                End If
                            Catch ex As Exception
                                If objStreamReader IsNot Nothing Then objStreamReader.Close() : objStreamReader.Dispose()
                                If myStreamReader IsNot Nothing Then myStreamReader.Close() : myStreamReader.Dispose()
                                ' A failure on one file is reported and that file goes to the
                                ' error handling. The loop then continues with the next file.
                                Dim mMessage As String = String.Format("ErrorImportacion:{0}:{1}", mFileInfo.Name, ex.Message)
                                ex = New CoreException(ex.Message, mMessage)
                                ' Mover el archivo al directorio de errores
                                CoreException.CoreException_MoverArchivosImportacion_AError(mFileInfo.Name, mFile_Error)
                                CoreException.CoreException_EnviarCorreoError(String.Format("ErrorImportacion:{0}", mFileInfo.Name), "")
                                SetNewMensaje(mMessage)
                            End Try
                        Next
                    End If
                Else
                    Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                End If
            Else
                Throw New Exception("Debe completar la configuración de la interface.")
            End If
        Catch ex As Exception
            ' Errors from the configuration checks or the directory listing are raised again with
            ' the method name added.
            Dim mMessage As String
            mMessage = String.Format("CLS_SoldeniaInterfaseBAL.LoadFilesToFilesProcessed(): {0}", ex.Message)
            Console.WriteLine(mMessage)
            Throw New Exception(mMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the stored record by FileName, then parses the header, detail and addenda files it
    ''' points to. Returns 1 when a record was found. Returns 0 when none was found, and in that
    ''' case FileInfo is left as it was. DBNull flags and ids fall back to 0.
    ''' </summary>
    Public Function GetInfoFromFile(FileInfo As CLS_FileInfo) As Integer Implements IFacturakFilesInterfase.GetInfoFromFile
        Try
            m_InterfaseDAO = New CLS_InterfaseDAO
            Dim mInfo = m_InterfaseDAO.GetFileInfoByName(FileInfo)
            If mInfo IsNot Nothing AndAlso mInfo.Rows.Count > 0 Then
                Dim DataRow As DataRow = mInfo.Rows(0)
                FileInfo.ID = DataRow("ID")
                FileInfo.FileName = DataRow("fileName").ToString
                FileInfo.FileEncabezado = DataRow("fileNameEnc").ToString
                FileInfo.FileDetalle = DataRow("fileNameDet").ToString
                FileInfo.IsProcessed = IIf(Not IsDBNull(DataRow("isProcessed")), DataRow("isProcessed"), 0)
                FileInfo.OperationID = IIf(Not IsDBNull(DataRow("ID_Operation")), DataRow("ID_Operation"), 0)
                FileInfo.ComprobanteID = IIf(Not IsDBNull(DataRow("ID_Comprobante")), DataRow("ID_Comprobante"), 0)
                FileInfo.IsError = IIf(Not IsDBNull(DataRow("error")), DataRow("error"), 0)
                FileInfo.FolioSerie = DataRow("FolioSerie").ToString
                FileInfo.FolioNumber = Val(DataRow("FolioNumber").ToString)
                ' The header must be read first, because the detail parser branches on
                ' TypeOperacion and checks Observaciones4 for "&", and the header sets both. The
                ' addenda step runs last and can overwrite Observaciones4 for some receptors,
                ' after the details have already used it.
                Me.GetInfoHeaderFromFile(FileInfo)
                Me.GetInfoDetailsFromFile(FileInfo)
                Me.GetInfoAddendaFromFile(FileInfo)
                ' The stored folio is replaced by Observaciones1, which the header fills from
                ' characters 7–12 of its first line; "000123" becomes folio 123. When this comes
                ' out as 0, SetFolioNumber draws a new folio from the series.
                FileInfo.FolioNumber = FileInfo.Observaciones1
                Return 1
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return 0
    End Function
    Public Sub GetInfoHeaderFromFile(FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoHeaderFromFile
        Dim myStreamReader As StreamReader = Nothing
        Dim Fields As String()
        ' These "." defaults matter only for K1 and K2, which keep them when Fields is too short
        ' to reach those lines.
        Dim Encabezado As String = "."
        Dim Detalle As String = "."
        Dim CED As String = "."
        Dim CCE As String = "."
        Dim J3 As String = "."
        Dim J4 As String = "."
        Dim J5 As String = "."
        Dim K1 As String = "."
        Dim K2 As String = "."
        Dim K3 As String = "."
        Dim mCopyRight As String = ""
        Dim CopiasFactura As Integer = 0
        Dim UltimaFresh As DateTime = #5/6/2009#
        Try
            myStreamReader = File.OpenText(FileInfo.FileEncabezado)
            Dim CreationTime As DateTime = IO.File.GetCreationTime(FileInfo.FileEncabezado)
            Dim CreationTimeString As String
            Dim TimeString As String
            CreationTimeString = Format(CreationTime, "HH:mm:ss")
            Dim sucursalesCollectiopn As CLS_SucursalBAL
            sucursalesCollectiopn = New CLS_SucursalBAL
            Dim Sucursal As CLS_SurcursalInfo

            With FileInfo
                ' Fields has one more slot than the number of lines read (see
                ' SplitFileIntoStrings). So Fields.Length >= 8 means at least seven lines, and
                ' Fields(7) can still be Nothing.
                Fields = SplitFileIntoStrings(myStreamReader)
                Encabezado = Fields(0)
                CED = Fields(2)
                J3 = Fields(4)
                J4 = Fields(5)
                If Fields.Length >= 8 Then K1 = Fields(7)
                If Fields.Length >= 9 Then K2 = Fields(8)

                Dim mOpCuentaNum As String = Mid(Encabezado, 178, 24)
                TimeString = Mid(CED, 1, 8)
                .Hora = IIf(gfncIsTimeValid(TimeString, True), TimeString, CreationTimeString)

                ' Fecha is the processing time, not a date taken from the file.
                ' RelocateSourceFilesTo builds its folder from this value.
                .Fecha = DateTime.Now

                .NumeroControl = Mid(Encabezado, 7, 6)
                .CondicionesPago = Mid(Encabezado, 202, 17)
                .Descuento = Val(Mid(J3, 86, 10)) / 100
                .FormaPago = "PAGO EN UNA SOLA EXHIBICIÓN"
                ' The motive is decided now, from the discount at 86–95, before either branch
                ' reads Descuento again.
                .MotivoDescuento = IIf(.Descuento > 0, "PRONTO PAGO", "")
                .Moneda = "MXN"
                .Ruta = Mid(Encabezado, 219, 6)
                .AgenteClave = Mid(Encabezado, 225, 2)
                .AgenteNombre = Mid(Encabezado, 227, 30)
                If Encabezado.Length > 662 Then .MetodoPago = Mid(Encabezado, 662, 30)
                If String.Equals(.MetodoPago.Trim, String.Empty) = True Or String.Equals(.MetodoPago.Trim, "0") = True Then .MetodoPago = "NA"
                If Encabezado.Length > 632 Then .Observaciones5 = Mid(Encabezado, 632, 30).Trim
                If Encabezado.Length > 692 Then .NumCtaPago = Mid(Encabezado, 692, 4).Trim

                ' The issuing branch is always branch 1, copied field by field into the file
                ' info's Sucursal.
                Sucursal = sucursalesCollectiopn.GetSucursal(1)
                With .Sucursal
                    .Nombre = Sucursal.Nombre
                    .Calle = Sucursal.Calle
                    .CodigoPostal = Sucursal.CodigoPostal
                    .Colonia = Sucursal.Colonia
                    .Estado = Sucursal.Estado
                    .Localidad = Sucursal.Localidad
                    .Municipio = Sucursal.Municipio
                    .NoExterior = Sucursal.NoExterior
                    .NoInterior = Sucursal.NoInterior
                    .Pais = Sucursal.Pais
                    .Referencia = Sucursal.Referencia
                End With

                With .Receptor
                    .ClaveCliente = Mid(Encabezado, 1, 6)
                    .Rfc = Mid(Encabezado, 163, 15).Trim
                    ' Joins characters 13–42 untrimmed with 602–631 trimmed. A short first part
                    ' therefore keeps its padding spaces before the continuation.
                    .RazonSocial = Mid(Encabezado, 13, 30) & Mid(Encabezado, 602, 30).Trim
                    .NombreComercial = Mid(Encabezado, 43, 30).Trim
                    .DomicilioFical.Calle = Mid(Encabezado, 73, 30).Trim
                    .DomicilioFical.CodigoPostal = Mid(Encabezado, 592, 10).Trim
                    .DomicilioFical.Colonia = Mid(Encabezado, 103, 30).Trim
                    .DomicilioFical.Estado = Mid(Encabezado, 562, 30).Trim
                    .DomicilioFical.Municipio = Mid(Encabezado, 133, 30).Trim
                    .DomicilioFical.Localidad = ""

                    ' The exterior and interior numbers and the country are fixed values, not read
                    ' from the file.
                    .DomicilioFical.noExterior = "0"
                    .DomicilioFical.noInterior = "0"

                    .DomicilioFical.Pais = "México"
                End With

                'Cargamos los datos faltantes desde la configuracion de factak
                Dim ClienteBAL As New CLS_ClienteBAL
                Dim mClienteInfo As CLS_ClienteInfo
                ' Looks the client up by the clave from characters 1–6. When found, the client's
                ' e-mail and supplier key complete the receptor.
                mClienteInfo = ClienteBAL.GetClienteByClave(FileInfo.Receptor.ClaveCliente)
                If mClienteInfo IsNot Nothing Then
                    FileInfo.Receptor.Email = gSystemConfig.DefaultMail
                    ' This overrides the line above. A client with an e-mail gets that address,
                    ' then ";", then the default address; a client without one gets an empty
                    ' string.
                    FileInfo.Receptor.Email = IIf(mClienteInfo.Email <> String.Empty, mClienteInfo.Email & ";" & gSystemConfig.DefaultMail, "")
                    FileInfo.Receptor.ClaveProveedor = mClienteInfo.ClaveProveedor
                End If

                .EntregarNombre = "."
                .EntregarRazonSocial = "."
                .EntregarColonia = "."
                .EntregarEstado = "."

                Dim mNumeroCuenta As String = Trim(Mid(Encabezado, 264, 24))
                If mNumeroCuenta.ToUpper.Trim = "CUENTA DE CREDITO" Or mNumeroCuenta.ToUpper.Trim = "CUENTA DE CONTADO" Then
                    .TypeOperacion = TypeCFD.Egreso
                    ' Egreso documents always get the configured nota copies, whether or not the
                    ' client was found.
                    .Impresiones = gSystemConfig.NumberOfCopiesNotas
                    If mClienteInfo IsNot Nothing Then
                        .Impresiones = gSystemConfig.NumberOfCopiesNotas
                    End If

                    .FalsoManejoPorciento = Math.Abs(Val(Mid(J3, 1, 6)) / 100)
                    .SumaHoja = Math.Abs(Val(Mid(J3, 7, 10)) / 100)
                    .FalsoManejo = Math.Abs(Val(Mid(J3, 17, 10)) / 100)
                    .CastigoPorciento = Math.Abs(Val(Mid(J3, 27, 6)) / 100)
                    .Castigo = Math.Abs(Val(Mid(J3, 33, 10)) / 100)
                    .Subtotal = Math.Abs(Val(Mid(J3, 43, 10)) / 100)
                    .DescuentoEspecial = Math.Abs(Val(Mid(J3, 53, 10)) / 100)
                    .Descuento = Math.Abs(Val(Mid(J3, 63, 10)) / 100)
                    ' TotalIva and TotalIva15 come from the same slice, 83–92.
                    .TotalIva = Math.Abs(Val(Mid(J3, 83, 10)) / 100)
                    .TotalIva15 = Math.Abs(Val(Mid(J3, 83, 10)) / 100)
                    .Total = Math.Abs(Val(Mid(J3, 93, 10)) / 100)
                    .TotalGravable15 = Math.Abs(Val(Mid(J3, 115, 10)) / 100)
                    .TotalGravable00 = Math.Abs(Val(Mid(J3, 125, 10)) / 100)
                    .ExtraNumerico2 = Math.Abs(Val(Mid(J3, 135, 10)) / 100)
                    .ExtraNumerico3 = Math.Abs(Val(Mid(J3, 145, 10)) / 100)
                    ' SetValuesToOperation uses this value as the order number for Egreso
                    ' documents.
                    .NumeroSolicitud = Mid(Encabezado, 258, 6)

                    ' Characters 7–12, the same slice as NumeroControl, later become the folio in
                    ' GetInfoFromFile.
                    .Observaciones1 = Mid(Encabezado, 7, 6)
                    .Observaciones2 = Mid(Encabezado, 264, 24)
                    .Observaciones3 = Mid(Encabezado, 288, 30)
                    .Observaciones4 = Mid(J4, 1, 30)

                    .EntregarEstado = Mid(J4, 1, 30)
                Else
                    .TypeOperacion = TypeCFD.Ingreso
                    .Impresiones = gSystemConfig.NumberOfCopiesFactura
                    If mClienteInfo IsNot Nothing Then
                        ' The client's copy count is used when it is positive, and the configured
                        ' count otherwise. A client with 3 gets 3; a client with 0 gets the
                        ' configured number.
                        .Impresiones = IIf(mClienteInfo.CopiasFactura > 0, mClienteInfo.CopiasFactura, gSystemConfig.NumberOfCopiesFactura)
                    End If


                    .TotalGravable00 = Val(Mid(J3, 6, 10)) / 100
                    .TotalIva10 = Val(Mid(J3, 16, 10)) / 100
                    .TotalGravable10 = Val(Mid(J3, 26, 10)) / 100
                    .TotalIva15 = Val(Mid(J3, 36, 10)) / 100
                    .TotalGravable15 = Val(Mid(J3, 46, 10)) / 100
                    .Subtotal = Val(Mid(J3, 56, 10)) / 100
                    .TotalIva = Val(Mid(J3, 66, 10)) / 100
                    ' The IVA percent is 16 whenever any IVA total is present, and 0 otherwise.
                    .IvaPorciento = IIf(.TotalIva > 0, 16, 0)
                    .GranTotal = Val(Mid(J3, 76, 10)) / 100
                    .Descuento = Val(Mid(J3, 86, 10)) / 100
                    .Total = Val(Mid(J3, 96, 10)) / 100

                    .SumaOfertas = Val(Mid(J3, 106, 10)) / 100
                    .IEPS = Val(Mid(J3, 116, 10)) / 100

                    ' A zero total falls back to the gran total at 76–85.
                    .Total = IIf(.Total = 0, .GranTotal, .Total)

                    .Observaciones1 = Mid(Encabezado, 7, 6)
                    ' When the file has fewer lines, K1 can be Nothing, and VB's string comparison
                    ' treats Nothing as equal to String.Empty, so "." is used.
                    .Observaciones2 = IIf(K1 = String.Empty, ".", K1)
                    .Observaciones3 = IIf(MOD_General.gSystemConfig.MessageToClient.Trim() = String.Empty, ".", MOD_General.gSystemConfig.MessageToClient.Trim)
                    .Observaciones4 = IIf(K1 = String.Empty, ".", Mid(K1, 71, 71))
                    .Observaciones4 = IIf(.Observaciones4.Trim = String.Empty, ".", .Observaciones4)

                    If .Observaciones4 = "@" Then
                        'Es un caso especial 
                        .Subtotal = Val(Mid(K2, 1, 10)) / 100
                        .SumaOfertas = Val(Mid(K2, 11, 10)) / 100
                        .Descuento = Val(Mid(K2, 21, 10)) / 100
                        .TotalIva = Val(Mid(K2, 31, 10)) / 100
                        .Total = Val(Mid(K2, 61, 10)) / 100
                    End If
                    If .Observaciones4 = "&" Then
                        .SumaHoja = Val(Mid(K2, 1, 10)) / 100
                        .SumaOfertas = Val(Mid(K2, 11, 10)) / 100
                        .Descuento = 0.0
                        .DescuentoEspecial = Val(Mid(K2, 21, 10)) / 100
                        .Subtotal = Val(Mid(K2, 31, 10)) / 100
                        .TotalIva = Val(Mid(K2, 41, 10)) / 100
                        .Total = Val(Mid(K2, 51, 10)) / 100
                    End If

                    .EntregarNombre = IIf(Trim(Mid(Encabezado, 258, 60)) <> String.Empty, Trim(Mid(Encabezado, 258, 60)), ".")
                    .EntregarRazonSocial = IIf(Trim(Mid(Encabezado, 318, 30)) <> String.Empty, Trim(Mid(Encabezado, 318, 30)), ".")
                    .EntregarColonia = IIf(Trim(Mid(Encabezado, 348, 30)) <> String.Empty, Trim(Mid(Encabezado, 348, 30)), ".")
                    .EntregarEstado = IIf(Trim(Mid(Encabezado, 378, 30)) <> String.Empty, Trim(Mid(Encabezado, 378, 30)), ".")
                End If

                ' The second Close in Finally has no further effect. Finally is what closes the
                ' reader on the error path.
                myStreamReader.Close()
            End With
        Catch ex As Exception
            Throw ex
        Finally
            'Clean End of the Stream
            If myStreamReader IsNot Nothing Then myStreamReader.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds FileInfo.Detalle from the detail file, one item per line, using a parser chosen by
    ''' the header's TypeOperacion. Marker lines switch modes that last until the end of the file.
    ''' For Ingreso, "5FALTAN" flags every later item as missing, and "6LOTES" sends every later
    ''' line to the lot parser. For Egreso, "5RECHAZO" relabels later items. Lines starting with
    ''' "=======" are skipped.
    ''' </summary>
    Public Sub GetInfoDetailsFromFile(FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoDetailsFromFile
        Dim myStreamReader As StreamReader
        Dim myLine As String
        Dim IsFaltante As Boolean = False
        Dim IsLote As Boolean = False
        Dim mDetail As CLS_OperacionDetalleInfo
        Dim Grupo As String = ""
        Try
            myStreamReader = File.OpenText(FileInfo.FileDetalle)
            ' Clearing first means a repeated read replaces the items instead of duplicating them.
            FileInfo.Detalle.Clear()
            While (myStreamReader.EndOfStream = False)
                myLine = myStreamReader.ReadLine
                If FileInfo.TypeOperacion = TypeCFD.Ingreso Then
                    ' Ingreso groups are the first 7 characters. They are trimmed for the marker
                    ' test but passed to the parsers untrimmed.
                    Grupo = Mid(myLine, 1, 7)
                    If Not String.Equals(Grupo.Trim, "5FALTAN") = True AndAlso _
                       Not String.Equals(Grupo.Trim, "6LOTES") = True AndAlso _
                       Not String.Equals(Grupo.Trim, "=======") = True Then
                        ' Once IsLote is set it stays set, so lot mode takes precedence over
                        ' faltante mode for the rest of the file.
                        If Not IsLote Then
                            SetDetailInfo(FileInfo, myLine, Grupo, IsFaltante)
                        Else
                            SetDetailLote(FileInfo, myLine, Grupo, IsFaltante)
                        End If
                    Else
                        Select Case Grupo.Trim
                            Case "5FALTAN"
                                IsFaltante = True
                            Case "6LOTES"
                                IsLote = True
                        End Select
                    End If
                Else
                    Grupo = Mid(myLine, 1, 20)
                    ' Egreso groups are 20 characters, not trimmed. "5RECHAZO" therefore matches
                    ' only when nothing follows those eight characters on the line.
                    If Not String.Equals(Grupo, "5RECHAZO") AndAlso _
                       Not String.Equals(Mid(Grupo, 1, 7), "=======") Then

                        mDetail = New CLS_OperacionDetalleInfo
                        ' Egreso item positions: quantity 45–49, description 55–84, IVA 85–86, lab
                        ' 87–94, unit value 95–101 and importe 102–111. The money fields have two
                        ' implied decimals, so "0001500" at 95 gives 15.00.
                        mDetail.Cantidad = Val(Mid(myLine, 45, 5))

                        mDetail.Descripcion = Mid(myLine, 55, 30)
                        mDetail.Importe = Val(Mid(myLine, 102, 10)) / 100
                        mDetail.Identificacion = "0000000000000"
                        mDetail.Unidades = "Pieza"
                        mDetail.ValorUnitario = Val(Mid(myLine, 95, 7)) / 100
                        ' After "5RECHAZO", items are labelled "5FALTAN", but they are excluded
                        ' from the CFD only when their quantity is 0.
                        mDetail.ClaveGrupo = IIf(Not IsFaltante, Grupo, "5FALTAN")
                        mDetail.Codigo = Mid(myLine, 21, 6).Trim

                        mDetail.PrecioPublico = 0.0
                        mDetail.MargenFarmacia = Val(Mid(myLine, 34, 5)) / 100
                        mDetail.Ubicacion = Mid(myLine, 27, 6)

                        mDetail.Obsequio = Mid(myLine, 50, 5)
                        mDetail.IvaPorciento = Val(Mid(myLine, 85, 2))
                        mDetail.Laboratorio = Mid(myLine, 87, 8)

                        mDetail.ExcluirDelCFD = IIf(mDetail.Cantidad = 0, True, False)

                        FileInfo.Detalle.Add(mDetail)
                    Else
                        If String.Equals(Grupo, "5RECHAZO") Then
                            IsFaltante = True
                        End If

                    End If
                End If
            End While
            myStreamReader.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Parses one Ingreso item line into a detail that is appended to FileInfo.Detalle. It always
    ''' returns Nothing, so the list is its only output. Positions are 1-based: code 8–20,
    ''' identification 21–26, public price 27–33, margin 34–38, location 39–44, quantity 45–49, gift
    ''' 50–54, description 55–84, IVA 85–86, lab 87–94, unit value 95–101, importe 102–111, offer
    ''' 112–118, discount price 119–125, IEPS 138–139 and note 141–156.
    ''' </summary>
    Private Function SetDetailInfo(FileInfo As CLS_FileInfo, Line As String, Grupo As String, IsFaltante As Boolean) As CLS_OperacionDetalleInfo
        Try
            Dim mDetail As CLS_OperacionDetalleInfo
            Dim myLine As String = Line
            mDetail = New CLS_OperacionDetalleInfo
            mDetail.Cantidad = Val(Mid(myLine, 45, 5))

            mDetail.Descripcion = Mid(myLine, 55, 30)
            mDetail.Importe = Val(Mid(myLine, 102, 10)) / 100
            mDetail.Identificacion = Mid(myLine, 21, 6).Trim
            mDetail.Unidades = "Pieza"
            mDetail.ValorUnitario = Val(Mid(myLine, 95, 7)) / 100
            mDetail.ClaveGrupo = IIf(Not IsFaltante, Grupo, "5FALTAN")
            mDetail.Codigo = Mid(myLine, 8, 13).Trim

            mDetail.PrecioPublico = Val(Mid(myLine, 27, 7)) / 100
            mDetail.MargenFarmacia = Val(Mid(myLine, 34, 5)) / 100
            mDetail.Ubicacion = Mid(myLine, 39, 6)

            mDetail.Obsequio = Mid(myLine, 50, 5)
            mDetail.IvaPorciento = Val(Mid(myLine, 85, 2))
            mDetail.Laboratorio = Mid(myLine, 87, 8)
            mDetail.Observaciones10 = Mid(myLine, 141, 16)

            ' These two go through GetDecimalValue, so a short or non-numeric field gives 0
            ' instead of the partial number Val would read from text such as "12ab".
            mDetail.PrecioOferta = GetDecimalValue(myLine, 112, 7, "PrecioOferta") / 100
            mDetail.PrecioDescuento = GetDecimalValue(myLine, 119, 7, "PrecioDescuento") / 100

            ' An item is excluded when its quantity is 0 or when it follows the "5FALTAN" marker.
            mDetail.ExcluirDelCFD = IIf(mDetail.Cantidad = 0 Or IsFaltante = True, True, False)
            ' For documents marked "&", the item is billed at the discount price from 119–125.
            If FileInfo.Observaciones4 = "&" Then
                mDetail.ValorUnitario = mDetail.PrecioDescuento
            End If


            ' The long description starts at 212 and is read only when the line is longer than 212
            ' characters.
            If myLine.Length > 212 Then
                mDetail.DescripcionLarga = Mid(myLine, 212, 100)
            End If
            ' The IVA percent is read again with GetDecimalValue and replaces the Val value above,
            ' so a non-numeric field now gives 0. IvaImporte is Importe × percent / 100; for
            ' example, 250.00 at 16 gives 40.00.
            mDetail.IvaPorciento = GetDecimalValue(myLine, 85, 2, "IvaPorcentaje")
            mDetail.IvaImporte = mDetail.Importe * (mDetail.IvaPorciento / 100)
            ' IEPS is worked out the same way from 138–139; for example, 100.00 at 8 gives 8.00.
            mDetail.IepsPorcentaje = GetDecimalValue(myLine, 138, 2, "IepsPorcentaje")
            mDetail.IepsImporte = mDetail.Importe * (mDetail.IepsPorcentaje / 100)

            If FileInfo.Observaciones4 = "&" Then
                'Son facturas especiales, y hay que cambiar los valores 
                mDetail.ValorUnitario = GetDecimalValue(myLine, 119, 7, "PrecioDescuento") / 100
                ' For "&" documents the margin takes the 95–101 slice, which is the unit-value
                ' slice for other documents.
                mDetail.MargenFarmacia = GetDecimalValue(myLine, 95, 7, "PrecioFarmacia") / 100
            End If

            ' ExtraNumerico1 is unit value × quantity; 15.00 × 4 gives 60.00. ExtraNumerico2 is
            ' the importe plus IVA and IEPS, minus the detail's DescuentoImporte.
            mDetail.ExtraNumerico1 = mDetail.ValorUnitario * mDetail.Cantidad
            mDetail.ExtraNumerico2 = mDetail.Importe + mDetail.IvaImporte + mDetail.IepsImporte - mDetail.DescuentoImporte

            FileInfo.Detalle.Add(mDetail)

            ' IsEspecial is combined with Or across lines. One description containing "*G2*" or
            ' "*G3*" marks the whole file, and later lines cannot clear the flag.
            FileInfo.IsEspecial = FileInfo.IsEspecial Or IIf(InStr(mDetail.Descripcion.Trim, "*G2*") <> 0, True, False)
            FileInfo.IsEspecial = FileInfo.IsEspecial Or IIf(InStr(mDetail.Descripcion.Trim, "*G3*") <> 0, True, False)
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Turns a line that follows the "6LOTES" marker into a lot detail with no amounts: code and
    ''' description 8–22, quantity 45–49, identification 55–70, and location and note 75–84. Lot
    ''' rows are always excluded from the CFD and grouped as "6LOTES", so they carry lot data
    ''' without changing any totals.
    ''' </summary>
    Private Function SetDetailLote(FileInfo As CLS_FileInfo, Line As String, Grupo As String, IsFaltante As Boolean) As CLS_OperacionDetalleInfo
        Try
            Dim mDetail As CLS_OperacionDetalleInfo
            Dim myLine As String = Line
            mDetail = New CLS_OperacionDetalleInfo
            mDetail.Cantidad = Val(Mid(myLine, 45, 5))

            mDetail.Descripcion = Mid(myLine, 8, 15)
            mDetail.Importe = 0.0
            mDetail.Identificacion = Mid(myLine, 55, 16).Trim
            mDetail.Unidades = "NO APLICA"
            mDetail.ValorUnitario = 0.0
            mDetail.ClaveGrupo = "6LOTES"
            mDetail.Codigo = Mid(myLine, 8, 15).Trim

            mDetail.PrecioPublico = 0.0
            mDetail.MargenFarmacia = 0.0
            mDetail.Ubicacion = ""

            mDetail.Obsequio = ""
            mDetail.IvaPorciento = 0.0
            mDetail.Ubicacion = Mid(myLine, 75, 10)
            mDetail.Observaciones = Mid(myLine, 75, 10)

            mDetail.PrecioOferta = 0.0
            mDetail.PrecioDescuento = 0.0

            mDetail.ExcluirDelCFD = True

            FileInfo.Detalle.Add(mDetail)
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Reopens the header file and, for two specific receptor RFCs that have an addenda configured
    ''' with TipoComprobante 1, copies values from further header lines into the file info. Any
    ''' other RFC, or a missing addenda, leaves the file info as it was. Returns True whenever no
    ''' error is raised.
    ''' </summary>
    Private Function GetInfoAddendaFromFile(FileInfo As CLS_FileInfo) As Boolean
        Dim mAddendaBAL As CLS_AddendaBAL
        Dim mAddendaInfo As CLS_AddendaInfo
        Dim myStreamReader As StreamReader = Nothing

        Dim mFields As String()
        Try
            myStreamReader = File.OpenText(FileInfo.FileEncabezado)
            mFields = SplitFileIntoStrings(myStreamReader)

            Dim IDReceptor As String = Mid(mFields(0), 163, 15).Trim
            mAddendaBAL = New CLS_AddendaBAL
            Select Case IDReceptor
                Case "SIH9511279T7"
                    mAddendaInfo = mAddendaBAL.GetAddenda(New CLS_AddendaInfo With {.Rfc = "SIH9511279T7", .TipoComprobante = 1})
                    If mAddendaInfo IsNot Nothing Then
                        If FileInfo.TypeOperacion = TypeCFD.Ingreso Then
                            If mFields.Length >= 13 Then FileInfo.NumeroRemision = mFields(11).Trim
                            If mFields.Length >= 9 Then FileInfo.Observaciones4 = mFields(8).Trim
                            If mFields.Length >= 11 Then FileInfo.Observaciones6 = mFields(10).Trim
                            If mFields.Length >= 12 Then FileInfo.ExtraNumerico1 = Convert.ToInt32(mFields(11))
                            If mFields.Length >= 13 Then FileInfo.Observaciones7 = mFields(12).Trim
                            If mFields.Length >= 14 Then FileInfo.Observaciones9 = mFields(13).Trim
                            If mFields.Length >= 15 Then FileInfo.Observaciones8 = mFields(14).Trim

                            ' The six characters are reordered as "20", then characters 5–6, then
                            ' 3–4, then 1–2, so "abcdef" becomes "20ef-cd-ab". Substring needs at
                            ' least six characters in both values, and shorter text raises an
                            ' error that ProcessFacturas records.
                            FileInfo.Observaciones4 = String.Format("20{0}-{1}-{2}", _
                                                                    FileInfo.Observaciones4.Substring(4, 2), _
                                                                    FileInfo.Observaciones4.Substring(2, 2), _
                                                                    FileInfo.Observaciones4.Substring(0, 2))

                            FileInfo.Observaciones6 = String.Format("20{0}-{1}-{2}", _
                                                                    FileInfo.Observaciones6.Substring(4, 2), _
                                                                    FileInfo.Observaciones6.Substring(2, 2), _
                                                                    FileInfo.Observaciones6.Substring(0, 2))

                        End If
                    End If

                ' For this RFC only the remision number is copied, for any document type.
                Case "FBE9110215Z3"
                    mAddendaInfo = mAddendaBAL.GetAddenda(New CLS_AddendaInfo With {.Rfc = "FBE9110215Z3", .TipoComprobante = 1})
                    If mAddendaInfo IsNot Nothing Then
                        If mFields.Length >= 13 Then FileInfo.NumeroRemision = mFields(11).Trim
                    End If
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed on both the normal path and the error path.
            If myStreamReader IsNot Nothing Then myStreamReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Moves the header and detail files into an "error" folder under the input directory, named
    ''' FileName plus ".dig" and ".cpo". The path is built by plain concatenation, so InputDirectory
    ''' has to end with a separator: "in\" gives "in\error\". Errors are stored in a local variable
    ''' and not raised, so the caller continues as if the move succeeded.
    ''' </summary>
    Public Sub RelocateErrorFilesTo(FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.RelocateErrorFilesTo
        Dim mSourceFile_DIG As String
        Dim mDestinoFile_DIG As String
        Dim mSourceFile_CPO As String
        Dim mDestinoFile_CPO As String
        Dim mDir As String

        Dim mBK1 As String
        Dim mBK2 As String

        Try
            mDir = gSystemConfig.InputDirectory

            mDir = mDir & "error" & IO.Path.DirectorySeparatorChar

            If Not Directory.Exists(mDir) Then Directory.CreateDirectory(mDir)

            mSourceFile_DIG = FileInfo.FileEncabezado
            mDestinoFile_DIG = mDir & FileInfo.FileName & ".dig"
            mBK1 = mDir & FileInfo.FileName & ".bk1"
            ' If the target exists at a different path, File.Replace overwrites it and keeps the
            ' old target as the target name plus "_". If source and target are the same path,
            ' nothing happens.
            If File.Exists(mSourceFile_DIG) Then
                If Not File.Exists(mDestinoFile_DIG) Then
                    File.Move(mSourceFile_DIG, mDestinoFile_DIG)
                Else
                    If String.Compare(mSourceFile_DIG.Trim, mDestinoFile_DIG.Trim) <> 0 Then
                        File.Replace(mSourceFile_DIG, mDestinoFile_DIG, mDestinoFile_DIG & "_", True)
                    End If
                End If
            End If


            mSourceFile_CPO = FileInfo.FileDetalle
            mDestinoFile_CPO = mDir & FileInfo.FileName & ".cpo"
            mBK2 = mDir & FileInfo.FileName & ".bk2"
            ' Same handling for the detail file, but the old target is kept with a ".bk2"
            ' extension.
            If File.Exists(mSourceFile_CPO) Then
                If Not File.Exists(mDestinoFile_CPO) Then
                    File.Move(mSourceFile_CPO, mDestinoFile_CPO)
                Else
                    If String.Compare(mSourceFile_CPO.Trim, mDestinoFile_CPO.Trim) <> 0 Then
                        File.Replace(mSourceFile_CPO, mDestinoFile_CPO, mBK2)
                    End If
                End If
            End If

            ' The file info is pointed at the new paths even when a source file did not exist.
            FileInfo.FileEncabezado = mDestinoFile_DIG
            FileInfo.FileDetalle = mDestinoFile_CPO
        Catch ex As Exception
            ex = New CoreException("[" & FileInfo.FileName & "]" & ex.Message, "RelocateErrorFilesTo")
        End Try
    End Sub
    ''' <summary>
    ''' Files a processed pair under "_YYYYMM\_series\" inside the input directory. The year and
    ''' month come from FileInfo.Fecha, padded to four and two digits, so month 3 is written "03"
    ''' and series "A" gives "_YYYY03\_A\". As in RelocateErrorFilesTo, an existing target at a
    ''' different path is replaced with a backup (".bk1" for the header, ".bk2" for the detail), and
    ''' errors are not raised to the caller.
    ''' </summary>
    Public Sub RelocateSourceFilesTo(FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.RelocateSourceFilesTo
        Dim mSourceFile_DIG As String
        Dim mDestinoFile_DIG As String
        Dim mSourceFile_CPO As String
        Dim mDestinoFile_CPO As String
        Dim mDir As String

        Dim mBK1 As String
        Dim mBK2 As String
        Try
            mDir = gSystemConfig.InputDirectory

            'Ensure sub_directory
            mDir = mDir & "_" & Format(Year(FileInfo.Fecha), "00##") & Format(Month(FileInfo.Fecha), "0#")
            mDir = mDir & IO.Path.DirectorySeparatorChar & "_" & FileInfo.FolioSerie
            mDir = mDir & IO.Path.DirectorySeparatorChar

            If Not Directory.Exists(mDir) Then Directory.CreateDirectory(mDir)

            mSourceFile_DIG = FileInfo.FileEncabezado
            mDestinoFile_DIG = mDir & FileInfo.FileName & ".dig"
            mBK1 = mDir & FileInfo.FileName & ".bk1"
            If File.Exists(mSourceFile_DIG) Then
                If Not File.Exists(mDestinoFile_DIG) Then
                    File.Move(mSourceFile_DIG, mDestinoFile_DIG)
                Else
                    If String.Compare(mSourceFile_DIG.Trim, mDestinoFile_DIG.Trim) <> 0 Then
                        File.Replace(mSourceFile_DIG, mDestinoFile_DIG, mBK1)
                    End If
                End If
            End If


            mSourceFile_CPO = FileInfo.FileDetalle
            mDestinoFile_CPO = mDir & FileInfo.FileName & ".cpo"
            mBK2 = mDir & FileInfo.FileName & ".bk2"
            If File.Exists(mSourceFile_CPO) Then
                If Not File.Exists(mDestinoFile_CPO) Then
                    File.Move(mSourceFile_CPO, mDestinoFile_CPO)
                Else
                    If String.Compare(mSourceFile_CPO.Trim, mDestinoFile_CPO.Trim) <> 0 Then
                        File.Replace(mSourceFile_CPO, mDestinoFile_CPO, mBK2)
                    End If
                End If
            End If

            ' These new paths are what ProcessFacturas then passes to the record update.
            FileInfo.FileEncabezado = mDestinoFile_DIG
            FileInfo.FileDetalle = mDestinoFile_CPO
        Catch ex As Exception
            ex = New CoreException("[" & FileInfo.FileName & "]" & ex.Message, "RelocateErrorFilesTo")
        End Try
    End Sub

    Public Sub GetInfoCCEFromFile(FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoCCEFromFile
    End Sub
    ''' <summary>
    ''' Reads every remaining line of the reader into an array. The buffer has 31 slots (0 to 30),
    ''' so a 32nd line raises an index error. The result has Count+1 elements, and the last one is
    ''' Nothing: a 9-line header gives Length 10 with indices 0–8 filled. A Nothing reader gives a
    ''' one-element array holding Nothing.
    ''' </summary>
    Private Function SplitFileIntoStrings(ByVal mFile As StreamReader) As String()
        Dim Count As Integer = 0
        Dim In_Buffer As String = ""
        Dim Chain_Buffer(30) As String

        If Not mFile Is Nothing Then
            In_Buffer = mFile.ReadLine
            While (In_Buffer IsNot Nothing)
                Chain_Buffer(Count) = In_Buffer
                In_Buffer = mFile.ReadLine
                Count = Count + 1
            End While
        End If
        Dim Chain_Fields(Count) As String
        For i As Integer = 0 To Count - 1
            Chain_Fields(i) = Chain_Buffer(i)
        Next
        Return Chain_Fields
    End Function
    ''' <summary>
    ''' Finds the series for the client, document type and current folio. A file with no folio yet
    ''' (0) takes the series and its next folio. The record is saved with that folio first, and the
    ''' series counter advances only when the save changed at least one row. A file that already has
    ''' a folio keeps it and only takes the series.
    ''' </summary>
    Private Sub SetFolioNumber(FileInfo As CLS_FileInfo)
        Try
            Dim mSerieBAL As New CLS_SerieBAL
            Dim mSerieInfo As CLS_SerieInfo
            Dim rc As Integer
            'Obtenemos la serie seleccionada para la facturacion de la operacion.
            mSerieInfo = mSerieBAL.GetSerieByCodeClient(FileInfo.Receptor.ClaveCliente, FileInfo.TypeOperacion, FileInfo.FolioNumber)
            If FileInfo.FolioNumber = 0 Then
                If mSerieInfo IsNot Nothing Then
                    'Asignamos los datos de la serie a la operacion.
                    FileInfo.FolioSerie = mSerieInfo.Serie
                    FileInfo.FolioNumber = mSerieInfo.NextFolio
                    FileInfo.Serie = mSerieInfo

                    rc = Me.m_InterfaseDAO.Update(FileInfo)
                    If rc > 0 Then mSerieBAL.SetNextFolio(mSerieInfo) 'Rehuso de Folio.
                End If
            End If

            ' A series must have been found. When none matches, these lines raise an error and
            ' ProcessFacturas sends the file to the error path.
            FileInfo.FolioSerie = mSerieInfo.Serie
            FileInfo.FolioNumber = FileInfo.FolioNumber
            FileInfo.Serie = mSerieInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Copies the parsed file info into the operation that SaveOperacion stores, then sets the tax
    ''' rows and totals by document type. It needs SetFolioNumber to have run first, because it
    ''' reads FileInfo.Serie.BookId. Both branches always add two tax rows, rate 11 with TotalIva10
    ''' and rate 16 with TotalIva15, even when an amount is 0.
    ''' </summary>
    Private Sub SetValuesToOperation(FileInfo As CLS_FileInfo, OperationInfo As CLS_OperacionInfo)

        OperationInfo.FechaFactura = FileInfo.Fecha
        OperationInfo.InvoiceDate = FileInfo.Fecha
        OperationInfo.CondicionesPago = FileInfo.CondicionesPago
        OperationInfo.DescuentoImporte = FileInfo.Descuento
        OperationInfo.DescuentoPorciento = FileInfo.DescuentoPorciento
        OperationInfo.DescuentoEspecialImporte = FileInfo.DescuentoEspecial
        OperationInfo.FormaPago = FileInfo.FormaPago
        OperationInfo.MetodoPago = FileInfo.MetodoPago
        OperationInfo.MotivoDescuento = FileInfo.MotivoDescuento
        OperationInfo.NumeroControl = FileInfo.NumeroControl

        'Caso Especial, cuentas de credito, observaciones1 tiene el numero de orden(solicitud)
        OperationInfo.NumeroOrden = IIf(FileInfo.TypeOperacion = TypeCFD.Ingreso, FileInfo.Observaciones1, FileInfo.NumeroSolicitud)

        OperationInfo.NumeroRemision = FileInfo.NumeroRemision
        OperationInfo.Ruta = FileInfo.Ruta
        OperationInfo.Moneda = FileInfo.Moneda
        OperationInfo.Paridad = FileInfo.Paridad
        OperationInfo.AgenteClave = FileInfo.AgenteClave
        OperationInfo.AgenteNombre = FileInfo.AgenteNombre

        OperationInfo.Observaciones1 = FileInfo.Observaciones1
        OperationInfo.Observaciones2 = FileInfo.Observaciones2
        OperationInfo.Observaciones3 = FileInfo.Observaciones3
        OperationInfo.Observaciones4 = FileInfo.Observaciones4
        OperationInfo.Observaciones5 = FileInfo.Observaciones5
        OperationInfo.Observaciones6 = FileInfo.Observaciones6
        OperationInfo.Observaciones7 = FileInfo.Observaciones7
        OperationInfo.Observaciones8 = FileInfo.Observaciones8
        OperationInfo.Observaciones9 = FileInfo.Observaciones9
        OperationInfo.Observaciones10 = FileInfo.Observaciones10

        OperationInfo.ExtraNumerico1 = FileInfo.ExtraNumerico1
        OperationInfo.ExtraNumerico2 = FileInfo.ExtraNumerico2
        OperationInfo.ExtraNumerico3 = FileInfo.ExtraNumerico3
        OperationInfo.ExtraNumerico4 = FileInfo.ExtraNumerico4
        OperationInfo.ExtraNumerico5 = FileInfo.ExtraNumerico5
        OperationInfo.ExtraNumerico6 = FileInfo.ExtraNumerico6
        OperationInfo.ExtraNumerico7 = FileInfo.ExtraNumerico7
        OperationInfo.ExtraNumerico8 = FileInfo.ExtraNumerico8
        OperationInfo.ExtraNumerico9 = FileInfo.ExtraNumerico9
        OperationInfo.ExtraNumerico10 = FileInfo.ExtraNumerico10

        OperationInfo.NumCtaPago = FileInfo.NumCtaPago

        OperationInfo.SumaOfertas = FileInfo.SumaOfertas
        OperationInfo.SumaHoja = FileInfo.SumaHoja
        OperationInfo.IsEspecial = FileInfo.IsEspecial
        OperationInfo.ExpedidoEn = FileInfo.Sucursal
        OperationInfo.Receptor = FileInfo.Receptor
        OperationInfo.EntregarA.NombreComercial = FileInfo.EntregarNombre
        OperationInfo.EntregarA.RazonSocial = FileInfo.EntregarRazonSocial
        OperationInfo.EntregarA.DomicilioFical.Colonia = FileInfo.EntregarColonia
        OperationInfo.EntregarA.DomicilioFical.Estado = FileInfo.EntregarEstado
        OperationInfo.Impresiones = FileInfo.Impresiones
        OperationInfo.Detalle = FileInfo.Detalle

        'Get Tipo Comprobante
        Dim mTipoComprobanteInfo As CLS_TipoComprobanteInfo
        Dim mTipoComprobanteBAL As New CLS_TipoComprobanteBAL
        ' The comprobante type for TypeOperacion is looked up and attached to the operation.
        mTipoComprobanteInfo = mTipoComprobanteBAL.GetTipoComprobante(FileInfo.TypeOperacion)
        OperationInfo.TipoComprobante = mTipoComprobanteInfo

        If FileInfo.TypeOperacion = TypeCFD.Ingreso Then
            OperationInfo.Subtotal = FileInfo.Subtotal
            OperationInfo.TotalImporte = FileInfo.Total


            OperationInfo.TotalGravado0 = FileInfo.TotalGravable00
            OperationInfo.TotalGravado10 = FileInfo.TotalGravable10
            OperationInfo.TotalGravado15 = FileInfo.TotalGravable15


            OperationInfo.TasaIva = FileInfo.IvaPorciento
            OperationInfo.TotalIva10 = FileInfo.TotalIva10
            OperationInfo.TotalIva15 = FileInfo.TotalIva15
            OperationInfo.TotalIva = FileInfo.TotalIva

            OperationInfo.IepsImporte = FileInfo.IEPS

            OperationInfo.DescuentoPorciento = FileInfo.DescuentoPorciento
            OperationInfo.DescuentoImporte = FileInfo.Descuento

            OperationInfo.DescuentoEspecialPorciento = FileInfo.DescuentoEspecialPorciento
            OperationInfo.CastigoImporte = FileInfo.Castigo
            OperationInfo.CastigoPorciento = FileInfo.CastigoPorciento

            OperationInfo.FalsoManejoImporte = FileInfo.FalsoManejo
            OperationInfo.FalsoManejoPorciento = FileInfo.FalsoManejoPorciento

            Dim mImpuesto As CLS_ImpuestoInfo
            mImpuesto = New CLS_ImpuestoInfo
            mImpuesto.Tasa = 11
            mImpuesto.Importe = FileInfo.TotalIva10
            OperationInfo.Impuestos.Add(mImpuesto)

            mImpuesto = New CLS_ImpuestoInfo
            mImpuesto.Tasa = 16
            mImpuesto.Importe = FileInfo.TotalIva15
            OperationInfo.Impuestos.Add(mImpuesto)


            ' IepsPorciento ends up as the percent of the last detail line with a positive IEPS;
            ' lines with 8, 0 and 6 give 6.
            For Each Detail As CLS_OperacionDetalleInfo In OperationInfo.Detalle
                If Detail.IepsPorcentaje > 0 Then OperationInfo.IepsPorciento = Detail.IepsPorcentaje
            Next

        Else
            OperationInfo.Subtotal = FileInfo.Subtotal
            OperationInfo.TotalImporte = FileInfo.Total

            'Agregado a partir de la migracion a .NET
            OperationInfo.TotalGravado0 = FileInfo.TotalGravable00
            OperationInfo.TotalGravado10 = FileInfo.TotalGravable10
            OperationInfo.TotalGravado15 = FileInfo.TotalGravable15

            OperationInfo.TotalIva10 = FileInfo.TotalIva10
            OperationInfo.TotalIva15 = FileInfo.TotalIva15
            ' For Egreso the IVA total is rebuilt from its two parts instead of copied, and no IVA
            ' rate or IEPS is set.
            OperationInfo.TotalIva = FileInfo.TotalIva10 + FileInfo.TotalIva15

            OperationInfo.DescuentoPorciento = FileInfo.DescuentoPorciento
            OperationInfo.DescuentoImporte = FileInfo.Descuento

            OperationInfo.DescuentoEspecialPorciento = FileInfo.DescuentoEspecialPorciento
            OperationInfo.CastigoImporte = FileInfo.Castigo
            OperationInfo.CastigoPorciento = FileInfo.CastigoPorciento

            OperationInfo.FalsoManejoImporte = FileInfo.FalsoManejo
            OperationInfo.FalsoManejoPorciento = FileInfo.FalsoManejoPorciento

            Dim mImpuesto As CLS_ImpuestoInfo
            mImpuesto = New CLS_ImpuestoInfo
            mImpuesto.Tasa = 11
            mImpuesto.Importe = FileInfo.TotalIva10
            OperationInfo.Impuestos.Add(mImpuesto)

            mImpuesto = New CLS_ImpuestoInfo
            mImpuesto.Tasa = 16
            mImpuesto.Importe = FileInfo.TotalIva15
            OperationInfo.Impuestos.Add(mImpuesto)

        End If

        'Actualizamos le clave de la serie y folio.

        OperationInfo.BookId = FileInfo.Serie.BookId
        OperationInfo.FolioSerie = FileInfo.FolioSerie
        OperationInfo.FolioNumber = FileInfo.FolioNumber

    End Sub
    'La recalculacion se deshabilita 
    Private Sub CalculaTotalOperacion(OperacionInfo As CLS_OperacionInfo)
        ' Rebuilds totals from the detail lines. Each importe goes into a base by its IVA percent
        ' (0, 10, 11, 15 or 16; any other percent counts as 0). IVA is base × rate, and the bases
        ' are merged in pairs, 10 with 11 and 15 with 16. For example, 100.00 at 16% and 50.00 at
        ' 0% give TotalGravado15 100.00, TotalGravado0 50.00, Subtotal 150.00 and, with no offers,
        ' TotalIva15 16.00.
        Dim RowImpuesto As CLS_ImpuestoInfo


        Dim ImporteIva0 As Decimal

        Dim ImporteIva10 As Decimal
        Dim BaseIva10 As Decimal

        Dim ImporteIva11 As Decimal
        Dim BaseIva11 As Decimal

        Dim ImporteIva15 As Decimal
        Dim BaseIva15 As Decimal

        Dim ImporteIva16 As Decimal
        Dim BaseIva16 As Decimal

        Dim TasaIva As Double

        Dim TotalFiscal As Decimal
        Dim myDetail As CLS_OperacionDetalleInfo

        ImporteIva0 = New Decimal(0)

        BaseIva10 = New Decimal(0)
        ImporteIva10 = New Decimal(0)

        BaseIva11 = New Decimal(0)
        ImporteIva11 = New Decimal(0)

        BaseIva15 = New Decimal(0)
        ImporteIva15 = New Decimal(0)

        BaseIva16 = New Decimal(0)
        ImporteIva16 = New Decimal(0)

        TotalFiscal = New Decimal(0)

        Dim mIepsImporte As Decimal = New Decimal(0)
        Dim mIepsPorcentaje As Decimal = New Decimal(0)

        TasaIva = 0

        For Each myDetail In OperacionInfo.Detalle
            TasaIva = myDetail.IvaPorciento
            Select Case TasaIva
                Case 0 : ImporteIva0 += myDetail.Importe
                Case 10 : BaseIva10 += myDetail.Importe
                Case 11 : BaseIva11 += myDetail.Importe
                Case 15 : BaseIva15 += myDetail.Importe
                Case 16 : BaseIva16 += myDetail.Importe
                Case Else : ImporteIva0 += myDetail.Importe
            End Select
            TotalFiscal += myDetail.Importe

            mIepsPorcentaje = IIf(myDetail.IepsPorcentaje > 0, myDetail.IepsPorcentaje, mIepsPorcentaje)
            mIepsImporte += myDetail.IepsImporte
        Next
        With OperacionInfo
            ImporteIva10 = BaseIva10 * 0.1
            ImporteIva11 = BaseIva11 * 0.11
            ImporteIva15 = BaseIva15 * 0.15
            ImporteIva16 = BaseIva16 * 0.16


            .TotalGravado0 = ImporteIva0
            .TotalGravado10 = BaseIva10 + BaseIva11
            .TotalGravado15 = BaseIva15 + BaseIva16

            .IepsPorciento = mIepsPorcentaje
            .IepsImporte = mIepsImporte


            Dim SumaHoja As Decimal
            ' With no offers, or with the "@" marker, the IVA totals are replaced by the computed
            ' ones. Otherwise the IVA already on the operation stays, and SumaOfertas is added to
            ' the discount.
            If .SumaOfertas = 0 Or .Observaciones4.Trim = "@" Then
                .TotalIva10 = ImporteIva10 + ImporteIva11
                .TotalIva15 = ImporteIva15 + ImporteIva16
                SumaHoja = 0
            Else
                SumaHoja = .SumaOfertas
            End If

            ' For the "PSU" prefix, all IVA is reported as one 16% row equal to the existing
            ' TotalIva, and no IEPS row is added.
            If gSystemConfig.SucursalPrefix.Trim = "PSU" Then
                'Si el contribuyente es Puebla, hay que ponerle todo al 15
                .TotalIva10 = 0
                .TotalIva15 = .TotalIva
                RowImpuesto = New CLS_ImpuestoInfo
                RowImpuesto.Impuesto = "IVA"
                RowImpuesto.Tasa = 16
                RowImpuesto.Importe = .TotalIva
                .Impuestos.Add(RowImpuesto)
            Else

                ' Otherwise there is one row for each nonzero IVA part, 11% for TotalIva10 and 16%
                ' for TotalIva15, plus an IEPS row when any line had IEPS.
                If .TotalIva10 <> 0 Then
                    RowImpuesto = New CLS_ImpuestoInfo
                    RowImpuesto.Impuesto = "IVA"
                    RowImpuesto.Tasa = 11
                    RowImpuesto.Importe = .TotalIva10
                    .Impuestos.Add(RowImpuesto)
                End If
                If .TotalIva15 <> 0 Then
                    RowImpuesto = New CLS_ImpuestoInfo
                    RowImpuesto.Impuesto = "IVA"
                    RowImpuesto.Tasa = 16
                    RowImpuesto.Importe = .TotalIva15
                    .Impuestos.Add(RowImpuesto)
                End If

                If mIepsImporte > 0 Then
                    RowImpuesto = New CLS_ImpuestoInfo
                    RowImpuesto.Impuesto = "IEPS"
                    RowImpuesto.Tasa = .IepsPorciento
                    RowImpuesto.Importe = .IepsImporte
                    .Impuestos.Add(RowImpuesto)
                End If
            End If

            .Subtotal = .TotalGravado0 + .TotalGravado10 + .TotalGravado15
            ' The discount adds DescuentoImporte, DescuentoEspecialImporte, SumaHoja,
            ' FalsoManejoImporte and CastigoImporte, each as an absolute value, so a negative sign
            ' in any of them cannot reduce it.
            .DescuentoImporte = Math.Abs(.DescuentoImporte) + Math.Abs(.DescuentoEspecialImporte) + Math.Abs(SumaHoja) + Math.Abs(.FalsoManejoImporte) + Math.Abs(.CastigoImporte)

            ' The rate is 16 if there is any TotalIva15, else 11 if there is any TotalIva10, else
            ' 0.
            .TasaIva = IIf(.TotalIva15 <> 0, 16, IIf(.TotalIva10 <> 0, 11, 0))
            .TotalIva = .TotalIva10 + .TotalIva15
            ' Subtotal minus discount, plus IVA, plus IEPS; for example, 150.00 − 10.00 + 16.00 +
            ' 0 gives 156.00.
            .TotalImporte = .Subtotal - Math.Abs(.DescuentoImporte) + .TotalIva + .IepsImporte

            .SumaOfertas = .SumaOfertas
        End With

    End Sub
    ''' <summary>
    ''' Searches addendas by the receptor RFC and returns the first match. With no match, or a
    ''' Nothing result, it returns Nothing and the CFD is built without an addenda.
    ''' </summary>
    Protected Function GetAddendaToOperacion(OperacionInfo As CLS_OperacionInfo) As CLS_AddendaInfo
        Dim mAddendaCollection As List(Of CLS_AddendaInfo)
        Dim mAddendaInfo As New CLS_AddendaInfo With {.Rfc = OperacionInfo.Receptor.Rfc}
        Dim mAddendaBAL As New CLS_AddendaBAL
        mAddendaCollection = mAddendaBAL.FindBy(mAddendaInfo)
        If mAddendaCollection IsNot Nothing AndAlso mAddendaCollection.Count >= 1 Then
            Return mAddendaCollection(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Sums the detail lines by IVA percent (16, 11 and 0) and fills each header total only when it
    ''' is 0, so amounts read from the file take precedence over computed ones. Lines at any other
    ''' percent count only toward TotalIva.
    ''' </summary>
    Private Sub CalculoImportesToFactura(ByRef FileInfo As CLS_FileInfo)
        Dim TotalIva As Decimal = New Decimal(0)
        Dim ImporteIva0 As Decimal = New Decimal(0)
        Dim ImporteIva10 As Decimal = New Decimal(0)
        Dim ImporteIva15 As Decimal = New Decimal(0)
        Dim BaseIva00 As Decimal = New Decimal(0)
        Dim BaseIva10 As Decimal = New Decimal(0)
        Dim BaseIva15 As Decimal = New Decimal(0)
        Dim IsIva15 As Boolean = False
        Dim IsIva10 As Boolean = False

        For Each mDetail As CLS_OperacionDetalleInfo In FileInfo.Detalle
            If mDetail.IvaPorciento = 16 Then
                IsIva15 = True
                ImporteIva15 += mDetail.IvaImporte
                BaseIva15 += mDetail.Importe
            End If
            If mDetail.IvaPorciento = 11 Then
                IsIva10 = True
                ImporteIva15 += mDetail.IvaImporte
                BaseIva10 += mDetail.Importe
            End If
            If mDetail.IvaPorciento = 0 Then
                ImporteIva15 += mDetail.IvaImporte
                BaseIva00 += mDetail.Importe
            End If
            TotalIva += mDetail.IvaImporte
        Next

        If IsDBNull(FileInfo.TotalIva) Or FileInfo.TotalIva = 0 Then FileInfo.TotalIva = TotalIva
        If IsDBNull(FileInfo.TotalIva10) Or FileInfo.TotalIva10 = 0 Then FileInfo.TotalIva10 = ImporteIva10
        If IsDBNull(FileInfo.TotalIva15) Or FileInfo.TotalIva15 = 0 Then FileInfo.TotalIva15 = ImporteIva15
        If IsDBNull(FileInfo.TotalGravable00) Or FileInfo.TotalGravable00 = 0 Then FileInfo.TotalGravable00 = BaseIva00
        If IsDBNull(FileInfo.TotalGravable10) Or FileInfo.TotalGravable10 = 0 Then FileInfo.TotalGravable10 = BaseIva10
        If IsDBNull(FileInfo.TotalGravable15) Or FileInfo.TotalGravable15 = 0 Then FileInfo.TotalGravable15 = BaseIva15

        ' The rate prefers 16, then 11: a single 16% line among many 11% lines gives 16.
        If IsIva15 Then FileInfo.IvaPorciento = 16 Else If IsIva10 Then FileInfo.IvaPorciento = 11 Else FileInfo.IvaPorciento = 0

    End Sub

End Class

End Namespace
