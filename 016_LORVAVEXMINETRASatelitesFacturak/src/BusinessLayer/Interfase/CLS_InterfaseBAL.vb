' Polls a file table without end and turns each pending pair of pipe-delimited header and detail
' files into a saved operation. Unless the header marks the document editable, it also produces a
' new or cancelled comprobante that is then mailed or printed. ProcessFacturas drives each row in
' a fixed order: GetInfoFromFile loads the table row and parses the header and then the detail
' into a CLS_FileInfo, SetFolioNumber resolves the series, and SetValuesToOperation copies
' everything onto a CLS_OperacionInfo for the operation and comprobante layers. Afterwards the
' source files move to a month-and-series folder on success or to an error folder on failure, and
' the row status is written back through the shared DAO field. Amounts in any currency other than
' PESOS or MXN are multiplied by the parity while they are parsed.
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccessLayer.Interfase
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.IO
Imports System.Threading
Imports System.Globalization

Namespace BusinessLayer.Interfase
    ''' <summary>
    ''' Implements IFacturakFilesInterfase, and every public member here is one of its members;
    ''' ProcessFacturas is the entry point and calls most of the other methods in a fixed order for
    ''' each file.
    ''' </summary>
    Public Class CLS_InterfaseBAL
        Implements IFacturakFilesInterfase

        ''' <summary>
        ''' Shared data access object. ProcessFacturas creates it, GetInfoFromFile replaces it with
        ''' a fresh instance on every call, and SetFolioNumber uses it without creating one, so
        ''' SetFolioNumber depends on one of the other two having run first.
        ''' </summary>
        Private m_InterfaseDAO As CLS_InterfaseDAO

        ''' <summary>
        ''' Never returns normally. Each pass fetches the pending file rows and handles each row
        ''' inside its own Try, so one bad file does not stop the rest. It writes each row's status
        ''' back and sleeps five seconds before polling again. Only an exception outside the per-row
        ''' handling, such as one from GetFilesToProcesses, ends the loop, and it is rethrown to the
        ''' caller.
        ''' </summary>
        Public Sub ProcessFacturas() Implements IFacturakFilesInterfase.ProcessFacturas

            Try
                ' Fixes the culture for this thread so culture-sensitive formatting and Convert
                ' calls behave the same whatever the host's regional settings are; Val, used for
                ' most numbers below, ignores culture and always expects a period as decimal
                ' separator.
                Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-MX")

                ' These business objects are created once and reused for every file across all
                ' polling passes.
                Dim operationBAL As New CLS_OperacionBAL
                Dim cfdiBAL As New CLS_ComprobanteBAL
                Dim lResult As Integer
                Dim lOperationId As Integer

                Dim mFileInfo As CLS_FileInfo = Nothing
                Dim mSerieInfo As CLS_SerieInfo
                Dim mOperationInfo As CLS_OperacionInfo
                Dim mComprobanteInfo As CLS_ComprobanteInfo

                m_InterfaseDAO = New CLS_InterfaseDAO

                'Repetir...
                While True
                    'Buscar archivos a procesar
                    Dim dtFiles As DataTable = m_InterfaseDAO.GetFilesToProcesses

                    For Each row As DataRow In dtFiles.Rows
                        Try
                            ' Fresh objects for each row, so no parsed data, ids or flags carry
                            ' over from the previous file into this one.
                            mFileInfo = New CLS_FileInfo
                            mOperationInfo = New CLS_OperacionInfo
                            mComprobanteInfo = New CLS_ComprobanteInfo

                            ' Only the name is taken from the listing; GetInfoFromFile looks the
                            ' full row up again by this name. A DBNull name becomes an empty
                            ' string.
                            mFileInfo.FileName = IIf(Not IsDBNull(row("FileName")), row("FileName"), "")

                            SetNewMensaje(mFileInfo, 0, False, "Procesando archivo (0).")
                            ' Step 1 loads the table row and parses the header and then the detail
                            ' file; GetInfoFromFile returns 1 when a row with this name exists and
                            ' 0 otherwise.
                            SetNewMensaje(mFileInfo, 888, True, "Obteniendo información de archivo (1).")
                            'Obtener información desde archivos
                            lResult = GetInfoFromFile(mFileInfo)

                            SetNewMensaje(mFileInfo, 888, True, "Obteniendo informacion de folios (2)")
                            ' Must run after GetInfoFromFile: it needs FolioSerie and FolioNumber
                            ' from the header and the DAO field that GetInfoFromFile just
                            ' recreated. It fills FileInfo.Serie, which the next line and the
                            ' operation save depend on.
                            SetFolioNumber(mFileInfo)
                            mSerieInfo = mFileInfo.Serie

                            SetNewMensaje(mFileInfo, 1, False, "Guardando información de documento (3)")
                            ' Copies the parsed header, branch, receptor, totals and detail onto
                            ' the operation object before it is saved.
                            SetValuesToOperation(mFileInfo, mOperationInfo)
                            ' Save returns the new operation id. It is written back onto the
                            ' operation, together with the series, so the printing and CFD steps
                            ' below can refer to it.
                            lOperationId = operationBAL.Save(mSerieInfo, mOperationInfo)
                            mOperationInfo.Id = lOperationId
                            mOperationInfo.Serie = mFileInfo.Serie
                            SetNewMensaje(mFileInfo, 1, True, "Información almacenada correctamente(3)")

                            ' Editable documents stop once the operation is saved: the row is
                            ' marked processed and persisted here, and a pre-invoice is printed.
                            ' Continue For skips the CFD step, the file relocation and the status
                            ' update after the inner Try, which is why Update is called here
                            ' before printing.
                            If mFileInfo.EsEditable = True Then
                                mFileInfo.IsError = False
                                mFileInfo.IsProcessed = True
                                m_InterfaseDAO.Update(mFileInfo)

                                SetNewMensaje(mFileInfo, 1, True, "Imprimiendo una prefactura...(4)")
                                operationBAL.PrintPrefactura(mOperationInfo)
                                SetNewMensaje(mFileInfo, 888, False, "Procesado ...OK.")
                                Continue For
                            End If

                            SetNewMensaje(mFileInfo, 2, False, "Generando sello digital CFD (4)")
                            ' Status C in the header (column 42) means no new document is
                            ' generated. Instead, the comprobante already stored for this series
                            ' and operation id is fetched and passed to CancelaComprobante. Any
                            ' other status creates a new CFD from the operation.
                            If mFileInfo.Estatus <> "C" Then
                                mComprobanteInfo = operationBAL.CreateCfdWithLorvavexLibrary2(mOperationInfo)
                            Else
                                mComprobanteInfo = cfdiBAL.GetComprobante(mSerieInfo.Serie, lOperationId)
                                cfdiBAL.CancelaComprobante(mComprobanteInfo, False)
                            End If

                            ' The ids and folio are taken from the comprobante, so the
                            ' comprobante's folio replaces the one parsed from the file before the
                            ' row is persisted.
                            mFileInfo.OperationID = mOperationInfo.Id
                            mFileInfo.ComprobanteID = mComprobanteInfo.Id
                            mFileInfo.FolioNumber = mComprobanteInfo.FolioNumber
                            mFileInfo.IsGenerated = True
                            SetNewMensaje(mFileInfo, 2, True, "Sello generado correctamente(4)")

                            SetNewMensaje(mFileInfo, 3, False, "Imprimiendo comprobante (5)")
                            Dim cfdtBAL As New CLS_TipoComprobanteBAL
                            ' The delivery settings are chosen by the type looked up from the
                            ' comprobante's operation type, not by the type parsed from the
                            ' header.
                            Dim cfdtInfo As CLS_TipoComprobanteInfo = cfdtBAL.GetTipoComprobante(mComprobanteInfo.OperationType)
                            Select Case cfdtInfo.TipoCfd
                                ' Ingreso uses the invoice mail and print switches plus a main and
                                ' an auxiliary printer name.
                                Case TypeCFD.Ingreso
                                    cfdiBAL.SendByMail3(mComprobanteInfo, mOperationInfo, _
                                                        gSystemConfig.AutomaticSendToMailFactura, _
                                                        gSystemConfig.AutomaticSendToPrinterFactura, _
                                                        gSystemConfig.PrinterNameFacturas, gSystemConfig.PrinterNameFacturasAux, _
                                                        String.Empty, String.Empty)

                                ' Egreso uses the credit-note mail and print switches and a single
                                ' printer name.
                                Case TypeCFD.Egreso
                                    cfdiBAL.SendByMail3(mComprobanteInfo, mOperationInfo, _
                                                   gSystemConfig.AutomaticSendToMailNota, _
                                                   gSystemConfig.AutomaticSendToPrinterNota, _
                                                   gSystemConfig.PrinterNameNotas, String.Empty, _
                                                   String.Empty, String.Empty)

                                ' Any other type forces both the mail switch and the print switch
                                ' to True.
                                Case Else
                                    cfdiBAL.SendByMail3(mComprobanteInfo, mOperationInfo, _
                                                   True, _
                                                   True, _
                                                   gSystemConfig.AutomaticSendToPrinterFactura, String.Empty, _
                                                   String.Empty, String.Empty)
                            End Select
                            ' Next, only after generation and delivery succeeded,
                            ' RelocateSourceFilesTo moves the files into the month-and-series
                            ' folder and rewrites the paths on mFileInfo, which the status update
                            ' below then persists; an exception from it still reaches the catch
                            ' below.
                            SetNewMensaje(mFileInfo, 3, True, "Impresión/Envio de forma correcta(5)")

                            'Si la operación termina de forma correcta:
                            'Mover archivos de Origen a Destino (Asignar PATH..)
                            RelocateSourceFilesTo(mFileInfo)

                            mFileInfo.IsProcessed = True
                            mFileInfo.IsError = False
                            SetNewMensaje(mFileInfo, 888, False, "Procesado ...OK.")

                        Catch ex As Exception
                            ' If IsError is already True here, it came from the error column read
                            ' by GetInfoFromFile. In that case the files stay where they are and
                            ' the raw message is logged. Otherwise the message is wrapped in a
                            ' CoreException and the files are moved to the error folder before the
                            ' flag is set.
                            Dim auxEx As Exception = ex
                            If Not mFileInfo.IsError Then
                                auxEx = New CoreException(auxEx.Message)
                                'Si sucede un error al procesar la facturación, mover archivos a error
                                RelocateErrorFilesTo(mFileInfo)
                            End If
                            mFileInfo.IsError = True
                            SetNewMensaje(mFileInfo, 999, True, auxEx.Message)
                        End Try

                        'Actualizar estatus de archivo (Operación en tabla TMP_FACTU_ARCHIVOS)
                        Try
                            ' Runs for every row that did not take the editable path, whether it
                            ' succeeded or failed, and persists flags, ids and relocated paths.
                            ' Its exceptions are caught here so one row cannot end the polling
                            ' loop.
                            m_InterfaseDAO.Update(mFileInfo)
                        Catch ex2 As Exception
                            Dim ex2Aux As Exception = ex2
                            'Opción de desbordar....
                        End Try
                    Next

                    ' Five-second pause between polling passes; a pass that found no rows comes
                    ' straight here.
                    Thread.Sleep(5000)
                End While

            Catch ex As Exception
                ' Throw without an argument keeps the original stack trace for the caller.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Fills FileInfo from the table row matching its name, then parses the header file and the
        ''' detail file named in that row. The header must be parsed first because the detail parser
        ''' uses the currency and parity it sets. Returns 1 when a row was found and 0 when none
        ''' was, in which case FileInfo is left as it was.
        ''' </summary>
        Public Function GetInfoFromFile(ByVal FileInfo As CLS_FileInfo) As Integer Implements IFacturakFilesInterfase.GetInfoFromFile
            Try
                m_InterfaseDAO = New CLS_InterfaseDAO
                Dim dt As DataTable = m_InterfaseDAO.GetFileInfoByName(FileInfo)

                ' Only the first matching row is used if the name appears more than once.
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    FileInfo.ID = CInt(dt.Rows(0).Item("ID"))
                    FileInfo.FileName = dt.Rows(0).Item("fileName").ToString
                    FileInfo.FileEncabezado = dt.Rows(0).Item("fileNameEnc").ToString
                    FileInfo.FileDetalle = dt.Rows(0).Item("fileNameDet").ToString
                    ' DBNull flags and ids default to 0, and the IIf result is converted
                    ' implicitly to each property's type. Because IsError is read here, a row
                    ' already flagged as an error arrives at ProcessFacturas with the flag set.
                    FileInfo.IsProcessed = IIf(Not IsDBNull(dt.Rows(0).Item("isProcessed")), dt.Rows(0).Item("isProcessed"), 0)
                    FileInfo.OperationID = IIf(Not IsDBNull(dt.Rows(0).Item("ID_Operation")), dt.Rows(0).Item("ID_Operation"), 0)
                    FileInfo.ComprobanteID = IIf(Not IsDBNull(dt.Rows(0).Item("ID_Comprobante")), dt.Rows(0).Item("ID_Comprobante"), 0)
                    FileInfo.IsError = IIf(Not IsDBNull(dt.Rows(0).Item("error")), dt.Rows(0).Item("error"), 0)
                    FileInfo.FolioSerie = dt.Rows(0).Item("FolioSerie").ToString
                    ' Val of an empty or non-numeric text gives 0, which later lets the header
                    ' file supply the folio number.
                    FileInfo.FolioNumber = Val(dt.Rows(0).Item("FolioNumber").ToString)

                    'Obtener informacion de Encabezado 
                    GetInfoHeaderFromFile(FileInfo)

                    'Obtener información de Detalle
                    GetInfoDetailsFromFile(FileInfo)

                    Return 1
                End If
                Return 0

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Sub GetInfoHeaderFromFile(ByVal FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoHeaderFromFile
            Dim mStreamReader As StreamReader = Nothing
            Try
                ' Encoding.Default is the platform's default encoding, so header files have to be
                ' written in it for accented text to read correctly.
                mStreamReader = New StreamReader(FileInfo.FileEncabezado, System.Text.Encoding.Default)
                Dim aData() As String
                Dim lSucursalId As String
                Dim lSerie As String
                Dim mError As String
                Dim adt As DateTime = IO.File.GetCreationTime(FileInfo.FileEncabezado)
                Dim mnow As String = Format(adt, "HH:mm:ss")

                'Obtener primer objeto y evaluar propiedades y encabezado
                aData = SplitDataIntoStrings(mStreamReader)
                ' The whole header file is one record: SplitDataIntoStrings reads it to the end
                ' and splits on every pipe, so line breaks do not separate records. With a leading
                ' pipe, index 0 is the empty text before it. An empty file yields one empty
                ' element and fails this 46-field check.
                If aData.Length < 46 Then
                    mError = String.Format("Encabezado contiene {0} col, se requiere {1} col.", aData.Length, 46)
                    Throw New Exception(mError)
                End If

                'Cargar información a comprobante de estructura de datos
                Dim cBAL As New CLS_SucursalBAL
                ' Column 1 is the key for the comprobante type looked up near the end of this
                ' method; it is not the folio series.
                If Not aData Is Nothing AndAlso aData.Length > 0 Then
                    Console.WriteLine("=======We tube aki====")
                    'Si el código de Sucursal es Nulo, 1 se asigna a Primer Sucursal en lista....
                    lSerie = aData(1).Trim

                    ' A folio number already stored in the table wins, and only 0 falls back to
                    ' column 2. Example: table 0 and column 2 "1234" gives 1234, while table 57
                    ' keeps 57.
                    FileInfo.FolioNumber = IIf(FileInfo.FolioNumber = 0, Val(aData(2)), FileInfo.FolioNumber)
                    ' The series falls back twice: the table value first, then column 3, then the
                    ' configured branch prefix when both are blank.
                    FileInfo.FolioSerie = IIf(FileInfo.FolioSerie.Trim = String.Empty, aData(3).Trim, FileInfo.FolioSerie)
                    FileInfo.FolioSerie = IIf(FileInfo.FolioSerie.Trim = String.Empty, gSystemConfig.SucursalPrefix, FileInfo.FolioSerie)

                    ' A blank or zero branch code selects branch 1; otherwise the column text goes
                    ' through CInt below.
                    lSucursalId = IIf(aData(4).Trim = "0" Or aData(4).Trim = "", 1, aData(4).Trim)
                    ' The document date is the processing time, not a value from the file;
                    ' RelocateSourceFilesTo builds its target folder from it.
                    FileInfo.Fecha = Date.Now()
                    FileInfo.FormaPago = aData(6).Trim
                    FileInfo.CondicionesPago = aData(7).Trim
                    FileInfo.MetodoPago = aData(8).Trim
                    FileInfo.MotivoDescuento = aData(9).Trim
                    FileInfo.Moneda = aData(10).Trim
                    ' Parity goes through Val, so it must use a period as decimal separator. A
                    ' value of 0 or a missing value becomes 1, so the currency conversion below
                    ' leaves the amounts unchanged.
                    FileInfo.Paridad = Convert.ToDecimal(Val(aData(11).Trim))
                    FileInfo.Paridad = IIf(FileInfo.Paridad = 0, 1, FileInfo.Paridad)
                    FileInfo.NumeroControl = aData(12).Trim
                    FileInfo.NumeroOrden = aData(13).Trim
                    FileInfo.NumeroRemision = aData(14).Trim

                    'SucursalId
                    Dim sInfo As CLS_SurcursalInfo = cBAL.GetSucursal(CInt(lSucursalId))

                    ' Only the name and address fields of the looked-up branch are copied onto the
                    ' existing Sucursal object.
                    FileInfo.Sucursal.Nombre = sInfo.Nombre
                    FileInfo.Sucursal.Calle = sInfo.Calle
                    FileInfo.Sucursal.CodigoPostal = sInfo.CodigoPostal
                    FileInfo.Sucursal.Colonia = sInfo.Colonia
                    FileInfo.Sucursal.Estado = sInfo.Estado
                    FileInfo.Sucursal.Localidad = sInfo.Localidad
                    FileInfo.Sucursal.Municipio = sInfo.Municipio
                    FileInfo.Sucursal.NoExterior = sInfo.NoExterior
                    FileInfo.Sucursal.NoInterior = sInfo.NoInterior
                    FileInfo.Sucursal.Pais = sInfo.Pais
                    FileInfo.Sucursal.Referencia = sInfo.Referencia

                    FileInfo.Receptor.ClaveCliente = aData(15).Trim
                    FileInfo.Receptor.Rfc = aData(16).Trim
                    FileInfo.Receptor.NombreComercial = aData(17).Trim
                    FileInfo.Receptor.RazonSocial = aData(18).Trim
                    FileInfo.Receptor.DomicilioFical.Calle = aData(19).Trim
                    FileInfo.Receptor.DomicilioFical.noExterior = aData(20).Trim
                    FileInfo.Receptor.DomicilioFical.noInterior = aData(21).Trim
                    FileInfo.Receptor.DomicilioFical.Referencia = aData(22).Trim
                    FileInfo.Receptor.DomicilioFical.Colonia = aData(23).Trim
                    FileInfo.Receptor.DomicilioFical.Localidad = aData(24).Trim
                    FileInfo.Receptor.DomicilioFical.Municipio = aData(25).Trim
                    FileInfo.Receptor.DomicilioFical.Estado = aData(26).Trim
                    FileInfo.Receptor.DomicilioFical.Pais = aData(27).Trim
                    FileInfo.Receptor.DomicilioFical.CodigoPostal = aData(28).Trim
                    FileInfo.Receptor.Email = aData(29).Trim

                    'Datos ENTREGAR A
                    FileInfo.EntregarA.NombreComercial = aData(30).Trim
                    ' Only the names, colonia and estado are read for the delivery address; its
                    ' other address fields are left as they were.
                    FileInfo.EntregarA.RazonSocial = aData(31).Trim
                    FileInfo.EntregarA.DomicilioFical.Colonia = aData(32).Trim
                    FileInfo.EntregarA.DomicilioFical.Estado = aData(33).Trim

                    ' Amounts and rates in columns 34 to 41 are read with Val, so malformed text
                    ' becomes 0 instead of raising an error.
                    FileInfo.Subtotal = Convert.ToDecimal(Val(aData(34)))
                    FileInfo.DescuentoPorciento = Convert.ToDecimal(Val(aData(35)))
                    FileInfo.Descuento = Convert.ToDecimal(Val(aData(36)))
                    FileInfo.IvaRetenido = Convert.ToDecimal(Val(aData(37)))
                    FileInfo.IsrRetenido = Convert.ToDecimal(Val(aData(38)))

                    FileInfo.IvaPorciento = Convert.ToDecimal(Val(aData(39)))
                    FileInfo.TotalIva = Convert.ToDecimal(Val(aData(40)))
                    FileInfo.Total = Convert.ToDecimal(Val(aData(41)))

                    'Recalcular si es moneda <> mx
                    If String.Compare(FileInfo.Moneda.Trim, "PESOS", True) <> 0 AndAlso String.Compare(FileInfo.Moneda.Trim, "MXN", True) <> 0 Then
                        ' Runs for any currency other than PESOS or MXN, compared ignoring case.
                        ' The amounts are converted by parity while the percentage fields stay as
                        ' read. Example: Moneda USD, Paridad 19.5 and Subtotal 100 give a Subtotal
                        ' of 1950.
                        FileInfo.Subtotal = FileInfo.Subtotal * FileInfo.Paridad
                        FileInfo.Descuento = FileInfo.Descuento * FileInfo.Paridad
                        FileInfo.IvaRetenido = FileInfo.IvaRetenido * FileInfo.Paridad
                        FileInfo.IsrRetenido = FileInfo.IsrRetenido * FileInfo.Paridad
                        FileInfo.TotalIva = FileInfo.TotalIva * FileInfo.Paridad
                        FileInfo.Total = FileInfo.Total * FileInfo.Paridad
                    End If

                    ' Column 42 is the status checked by ProcessFacturas, where C leads to
                    ' cancellation instead of generation.
                    FileInfo.Estatus = aData(42).Trim
                    FileInfo.Observaciones1 = aData(43).Trim
                    FileInfo.Observaciones2 = aData(44).Trim
                    FileInfo.Observaciones3 = aData(45).Trim
                    FileInfo.Observaciones4 = aData(46).Trim
                    FileInfo.Observaciones5 = aData(47).Trim
                    FileInfo.ExtraNumerico1 = Val(aData(48))
                    FileInfo.ExtraNumerico2 = Val(aData(49))
                    FileInfo.ExtraNumerico3 = Val(aData(50))
                    FileInfo.ExtraNumerico4 = Val(aData(51))
                    FileInfo.ExtraNumerico5 = Val(aData(52))

                    Dim cBALTypeComprobante As New CLS_TipoComprobanteBAL
                    ' The comprobante type is looked up by the column 1 key read above.
                    Dim cTypeComprobante As CLS_TipoComprobanteInfo = cBALTypeComprobante.GetTipoComprobanteByClave(lSerie)
                    FileInfo.TipoComprobante = cTypeComprobante

                    ' The copy count is set only for Egreso and Ingreso; any other type leaves
                    ' Impresiones at whatever FileInfo already held.
                    Select Case FileInfo.TipoComprobante.TipoCfd
                        Case TypeCFD.Egreso
                            FileInfo.Impresiones = gSystemConfig.NumberOfCopiesNotas
                        Case TypeCFD.Ingreso
                            FileInfo.Impresiones = gSystemConfig.NumberOfCopiesFactura
                    End Select

                    ' Column 53 is optional. Only a numeric value equal to 1 marks the document
                    ' editable, which makes ProcessFacturas save it and print a pre-invoice
                    ' without generating a CFD.
                    If aData.Length > 53 Then
                        If IsNumeric(aData(53).ToString.Trim) Then
                            If CInt(aData(53).ToString.Trim) = 1 Then
                                FileInfo.EsEditable = True
                            End If
                        End If
                    End If
                End If
                mStreamReader.Close()
            Catch ex As Exception
                Throw ex
            Finally
                ' The Finally closes the reader on both success and failure, so the file is no
                ' longer held open when the relocation methods move it.
                If Not mStreamReader Is Nothing Then mStreamReader.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds FileInfo.Detalle from the detail file, one item per line, and relies on Moneda
        ''' and Paridad already set by GetInfoHeaderFromFile.
        ''' </summary>
        Public Sub GetInfoDetailsFromFile(ByVal FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoDetailsFromFile
            Dim mStreamReader As StreamReader
            Dim item As String
            Dim aData() As String
            Dim lReturnValue As Boolean = False

            Try
                mStreamReader = New StreamReader(FileInfo.FileDetalle, System.Text.Encoding.Default)
                ' Cleared first so parsing the same FileInfo again does not duplicate items.
                FileInfo.Detalle.Clear()

                'Validar los datos de todo el archivo de Detalle
                While Not mStreamReader.EndOfStream
                    ' Leer el contenido del archivo y asignar a ITEM
                    item = mStreamReader.ReadLine
                    aData = item.Split("|")

                    If Not aData Is Nothing Then
                        'Validar si va un espacio en blanco al final.....
                        If item.Trim <> String.Empty Then
                            ' Blank lines and lines that do not begin with a pipe are skipped. A
                            ' pipe-led line needs at least 14 fields, or the exception below
                            ' rejects the whole file.
                            If item.Substring(0, 1) = "|" Then
                                If aData.Length > 13 Then
                                    Dim lDet As New CLS_OperacionDetalleInfo
                                    With lDet
                                        ' Index 0 is the empty text before the leading pipe and
                                        ' index 1 is not read, so item data runs from index 2 to
                                        ' 13. Numbers go through Val, so a malformed quantity or
                                        ' amount becomes 0.
                                        .Cantidad = Val(aData(2))
                                        .Unidades = aData(3).Trim
                                        .Identificacion = aData(4).Trim
                                        .Codigo = aData(5).Trim
                                        .Descripcion = aData(6).Trim
                                        .ValorUnitario = Val(aData(7))
                                        .DescuentoPorciento = Val(aData(8))
                                        .DescuentoImporte = Val(aData(9))
                                        .IvaPorciento = Val(aData(10))
                                        .IvaImporte = Val(aData(11))
                                        .Importe = Val(aData(12))
                                        .Observaciones = aData(13).Trim
                                        'Recalcular si es moneda <> mx
                                        If String.Compare(FileInfo.Moneda.Trim, "PESOS", True) <> 0 AndAlso String.Compare(FileInfo.Moneda.Trim, "MXN", True) <> 0 Then
                                            ' Same currency rule as the header: the unit value and
                                            ' the amounts are multiplied by parity and the
                                            ' percentages are not. Example: ValorUnitario 10 with
                                            ' Paridad 20 becomes 200.
                                            .ValorUnitario = .ValorUnitario * FileInfo.Paridad
                                            .DescuentoImporte = .DescuentoImporte * FileInfo.Paridad
                                            .IvaImporte = .IvaImporte * FileInfo.Paridad
                                            .Importe = .Importe * FileInfo.Paridad
                                        End If
                                    End With
                                    FileInfo.Detalle.Add(lDet)
                                Else
                                    Throw New Exception("Registros de detalle no tienen la cantidad de pipes [|] suficientes")
                                End If
                            End If
                        End If
                    End If
                End While
                mStreamReader.Close()

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Reads the whole file as one pipe-delimited foreign-trade record and, after clearing
        ''' FileInfo.CCE, appends a single CLS_ComercioExteriorInfo built from it. Nothing is added
        ''' when the file is blank or does not start with a pipe. Fields 1 to 28 hold the fixed
        ''' header, the emisor and receptor data, and the destinatario with its address.
        ''' </summary>
        Public Sub GetInfoCCEFromFile(ByVal FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.GetInfoCCEFromFile
            Dim mStreamReader As StreamReader
            Dim item As String
            Dim aData() As String
            Dim lReturnValue As Boolean = False

            Try
                mStreamReader = New StreamReader(FileInfo.FileCCE, System.Text.Encoding.Default)
                FileInfo.CCE.Clear()

                'Validar los datos de todo el archivo de Detalle
                item = mStreamReader.ReadToEnd
                aData = item.Split("|")

                If Not aData Is Nothing Then
                    'Validar si va un espacio en blanco al final.....
                    If item.Trim <> String.Empty Then
                        If item.Substring(0, 1) = "|" Then
                            Dim cce As New CLS_ComercioExteriorInfo
                            With cce
                                .Version = aData(1).Trim
                                .TipoOperacion = aData(2).Trim
                                .ClaveDePedimento = aData(3).Trim
                                ' The origin certificate and the subdivision are set only when
                                ' present, and they must then be whole numbers or Convert.ToInt32
                                ' throws.
                                If Not String.IsNullOrEmpty(aData(4).Trim) Then
                                    .CertificadoOrigen = Convert.ToInt32(aData(4).Trim)
                                End If
                                .NumCertificadoOrigen = aData(5).Trim
                                .NumeroExportadorConfiable = aData(6).Trim
                                .Incoterm = aData(7).Trim
                                If Not String.IsNullOrEmpty(aData(8).Trim) Then
                                    .Subdivision = Convert.ToInt32(aData(8).Trim)
                                End If
                                .Observaciones = aData(9).Trim
                                .TipoCambioUSD = IIf(Not String.IsNullOrEmpty(aData(10).Trim), Convert.ToDecimal(aData(10).Trim), 0)
                                .TotalUSD = IIf(Not String.IsNullOrEmpty(aData(11).Trim), Convert.ToDecimal(aData(11).Trim), 0)

                                'Datos del emisor
                                .Emisor = New CLS_Emisor
                                .Emisor.Curp = aData(12).Trim

                                'Datos de receptor
                                .Receptor = New CLS_Receptor
                                .Receptor.Curp = aData(13).Trim
                                .Receptor.NumRegIdTrib = aData(14).Trim

                                'Destinatario
                                .Destinatario = New CLS_Destinatario
                                .Destinatario.NumRegIdTrib = aData(15).Trim
                                .Destinatario.Rfc = aData(16).Trim
                                .Destinatario.Curp = aData(17).Trim
                                .Destinatario.Nombre = aData(18).Trim

                                'Domicilio 
                                .Destinatario.Domicilio = New CLS_Domicilio
                                .Destinatario.Domicilio.Calle = aData(19).Trim
                                .Destinatario.Domicilio.NumeroExterior = aData(20).Trim
                                .Destinatario.Domicilio.NumeroInterior = aData(21).Trim
                                .Destinatario.Domicilio.Colonia = aData(22).Trim
                                .Destinatario.Domicilio.Localidad = aData(23).Trim
                                .Destinatario.Domicilio.Referencia = aData(24).Trim
                                .Destinatario.Domicilio.Municipio = aData(25).Trim
                                .Destinatario.Domicilio.Estado = aData(26).Trim
                                .Destinatario.Domicilio.Pais = aData(27).Trim
                                .Destinatario.Domicilio.CodigoPostal = aData(28).Trim

                                'Mercancias 
                                .Mercancias = New List(Of CLS_Mercancia)
                                ' Goods start at index 31, since indexes 29 and 30 are not read,
                                ' and repeat in blocks of 12 of which the first 10 fields are
                                ' used. The loop stops when no field exists at a block's start.
                                ' Example: 55 fields give blocks at 31 and 43 and stop at 55,
                                ' because the array ends at index 54.
                                Dim iPosition As Integer = 31 'Posición en el arreglo de la primera mercancia
                                Do
                                    If aData.Count < iPosition + 1 Then
                                        Exit Do
                                    End If
                                    Dim mercancia As New CLS_Mercancia
                                    mercancia.NoIdentificacion = aData(iPosition).Trim
                                    mercancia.FraccionArancelaria = aData(iPosition + 1).Trim
                                    mercancia.CantidadAduana = IIf(Not String.IsNullOrEmpty(aData(iPosition + 2).Trim), aData(iPosition + 2).Trim, 0)
                                    mercancia.UnidadAduana = aData(iPosition + 3).Trim
                                    mercancia.ValorUnitarioAduana = IIf(Not String.IsNullOrEmpty(aData(iPosition + 4).Trim), aData(iPosition + 4).Trim, 0)
                                    mercancia.ValorDolares = IIf(Not String.IsNullOrEmpty(aData(iPosition + 5).Trim), aData(iPosition + 5).Trim, 0)
                                    mercancia.DescripcionesEspecificas = New List(Of CLS_DescripcionEspecifica)
                                    ' Each good gets exactly one specific description, built from
                                    ' the block's brand, model, submodel and serial fields.
                                    Dim descripcionEspecifica As New CLS_DescripcionEspecifica
                                    descripcionEspecifica.Marca = aData(iPosition + 6).Trim
                                    descripcionEspecifica.Modelo = aData(iPosition + 7).Trim
                                    descripcionEspecifica.SubModelo = aData(iPosition + 8).Trim
                                    descripcionEspecifica.NumeroSerie = aData(iPosition + 9).Trim
                                    mercancia.DescripcionesEspecificas.Add(descripcionEspecifica)
                                    .Mercancias.Add(mercancia)
                                    iPosition += 12
                                Loop

                            End With

                            FileInfo.CCE.Add(cce)

                        End If
                    End If
                End If

                mStreamReader.Close()

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Moves the header, detail and CCE files into an error subfolder of the input directory,
        ''' renaming them to the file name with .dig, .cpo and .com. The paths on FileInfo are then
        ''' pointed at those targets.
        ''' </summary>
        Public Sub RelocateErrorFilesTo(ByVal FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.RelocateErrorFilesTo
            Try
                Dim sSourceFileName, sTargetFileName, sSourceDetFileName, sTargetDetFileName, sSourceCCEFileName, sTargetCCEFileName As String
                Dim sBackUpFileName As String
                Dim sTargetPath As String

                sTargetPath = gSystemConfig.InputDirectory
                ' The folder name is appended directly to InputDirectory, so InputDirectory has to
                ' end with a separator for error to be a child folder rather than a sibling.
                sTargetPath = sTargetPath & "error" & IO.Path.DirectorySeparatorChar
                If Not System.IO.Directory.Exists(sTargetPath) Then System.IO.Directory.CreateDirectory(sTargetPath)

                'Mover archivos encabezado
                sSourceFileName = FileInfo.FileEncabezado
                sTargetFileName = sTargetPath & FileInfo.FileName & ".dig"
                sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk1"
                ' Each of the three files follows the same rules. A missing source is ignored, and
                ' a free target gets a plain move. An existing target at a different path is
                ' overwritten with File.Replace, which keeps the old target as a .bk1, .bk2 or
                ' .bk3 backup. When source and target are the same path, nothing happens.
                If System.IO.File.Exists(sSourceFileName) Then
                    If Not System.IO.File.Exists(sTargetFileName) Then
                        System.IO.File.Move(sSourceFileName, sTargetFileName)
                    Else
                        If sSourceFileName.Trim <> sTargetFileName.Trim Then
                            System.IO.File.Replace(sSourceFileName, sTargetFileName, sBackUpFileName)
                        End If
                    End If
                End If

                'Mover archivos Detalle
                sSourceDetFileName = FileInfo.FileDetalle
                sTargetDetFileName = FileInfo.FileName & ".cpo"
                sTargetDetFileName = sTargetPath & sTargetDetFileName
                sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk2"
                If System.IO.File.Exists(sSourceDetFileName) Then
                    If Not System.IO.File.Exists(sTargetDetFileName) Then
                        System.IO.File.Move(sSourceDetFileName, sTargetDetFileName)
                    Else
                        If sSourceDetFileName.Trim <> sTargetDetFileName.Trim Then
                            System.IO.File.Replace(sSourceDetFileName, sTargetDetFileName, sBackUpFileName)
                        End If
                    End If
                End If

                'Mover archivos CCE
                sSourceCCEFileName = FileInfo.FileCCE
                sTargetCCEFileName = FileInfo.FileName & ".com"
                sTargetCCEFileName = sTargetPath & sTargetCCEFileName
                sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk3"
                If System.IO.File.Exists(sSourceCCEFileName) Then
                    If Not System.IO.File.Exists(sTargetCCEFileName) Then
                        System.IO.File.Move(sSourceCCEFileName, sTargetCCEFileName)
                    Else
                        If sSourceCCEFileName.Trim <> sTargetCCEFileName.Trim Then
                            System.IO.File.Replace(sSourceCCEFileName, sTargetCCEFileName, sBackUpFileName)
                        End If
                    End If
                End If

                ' Set even when a source file did not exist, so afterwards these paths always
                ' point into the error folder.
                FileInfo.FileEncabezado = sTargetFileName
                FileInfo.FileDetalle = sTargetDetFileName
                FileInfo.FileCCE = sTargetCCEFileName

            Catch ex As Exception
                ex = New CoreException("[" + FileInfo.FileName + "]" + ex.Message, "RelocateErrorFilesTo")
            End Try
        End Sub

        ''' <summary>
        ''' Moves the same three files into a folder named after the document's year, month and
        ''' series, using the same move, replace or skip rules as RelocateErrorFilesTo. It has no
        ''' handler, so any exception reaches ProcessFacturas, whose catch then sends the files to
        ''' the error folder.
        ''' </summary>
        Public Sub RelocateSourceFilesTo(ByVal FileInfo As CLS_FileInfo) Implements IFacturakFilesInterfase.RelocateSourceFilesTo
            Dim sSourceFileName, sTargetFileName, sSourceDetFileName, sTargetDetFileName, sSourceCCEFileName, sTargetCCEFileName As String
            Dim sBackUpFileName As String
            Dim sTargetPath As String

            sTargetPath = gSystemConfig.InputDirectory
            ' Format pads the year to four digits and the month to two, so month 3 appears as 03.
            ' The result is InputDirectory, an underscore, that year-and-month text, a separator,
            ' FolioSerie and a closing separator. Because Fecha is the processing time, files land
            ' under the processing month.
            sTargetPath = sTargetPath & "_" & Format(Year(FileInfo.Fecha), "00##") & Format(Month(FileInfo.Fecha), "0#") & IO.Path.DirectorySeparatorChar & FileInfo.FolioSerie & IO.Path.DirectorySeparatorChar
            If Not System.IO.Directory.Exists(sTargetPath) Then System.IO.Directory.CreateDirectory(sTargetPath)

            'Mover archivos encabezado
            sSourceFileName = FileInfo.FileEncabezado
            sTargetFileName = sTargetPath & FileInfo.FileName & ".dig"
            sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk1"
            If System.IO.File.Exists(sSourceFileName) Then
                If Not System.IO.File.Exists(sTargetFileName) Then
                    System.IO.File.Move(sSourceFileName, sTargetFileName)
                Else
                    If sSourceFileName.Trim <> sTargetFileName.Trim Then
                        ' For the header, the displaced target is kept under the target name plus
                        ' an underscore and metadata errors during the replace are ignored; the
                        ' detail and CCE files use .bk2 and .bk3 backups instead.
                        System.IO.File.Replace(sSourceFileName, sTargetFileName, sTargetFileName & "_", True)
                    End If
                End If
            End If

            'Mover archivos Detalle
            sSourceDetFileName = FileInfo.FileDetalle
            sTargetDetFileName = FileInfo.FileName & ".cpo"
            sTargetDetFileName = sTargetPath & sTargetDetFileName
            sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk2"
            If System.IO.File.Exists(sSourceDetFileName) Then
                If Not System.IO.File.Exists(sTargetDetFileName) Then
                    System.IO.File.Move(sSourceDetFileName, sTargetDetFileName)
                Else
                    If sSourceDetFileName.Trim <> sTargetDetFileName.Trim Then
                        System.IO.File.Replace(sSourceDetFileName, sTargetDetFileName, sBackUpFileName)
                    End If
                End If
            End If

            'Mover archivos com
            sSourceCCEFileName = FileInfo.FileCCE
            sTargetCCEFileName = FileInfo.FileName & ".com"
            sTargetCCEFileName = sTargetPath & sTargetCCEFileName
            sBackUpFileName = sTargetPath & FileInfo.FileName & ".bk3"
            If System.IO.File.Exists(sSourceCCEFileName) Then
                If Not System.IO.File.Exists(sTargetCCEFileName) Then
                    System.IO.File.Move(sSourceCCEFileName, sTargetCCEFileName)
                Else
                    If sSourceCCEFileName.Trim <> sTargetCCEFileName.Trim Then
                        System.IO.File.Replace(sSourceCCEFileName, sTargetCCEFileName, sBackUpFileName)
                    End If
                End If
            End If

            FileInfo.FileEncabezado = sTargetFileName
            FileInfo.FileDetalle = sTargetDetFileName
            FileInfo.FileCCE = sTargetCCEFileName
        End Sub

        ''' <summary>
        ''' Returns Nothing only when no reader is passed. Otherwise it returns the rest of the
        ''' content split on pipes, so an empty file gives a one-element array holding an empty
        ''' text.
        ''' </summary>
        Private Function SplitDataIntoStrings(ByVal mFile As StreamReader) As String()
            Dim aReturn() As String = Nothing
            If Not mFile Is Nothing Then
                Dim item As String
                item = mFile.ReadToEnd()
                If Not item Is Nothing Then
                    aReturn = item.Split("|")
                End If
            End If
            Return aReturn
        End Function

        ''' <summary>
        ''' Resolves FileInfo.FolioSerie against the series catalogue and throws when the series is
        ''' unknown. A found series replaces FolioSerie with the catalogue's spelling and is stored
        ''' in FileInfo.Serie. ProcessFacturas passes that series to the operation save, and
        ''' SetValuesToOperation reads its BookId.
        ''' </summary>
        Private Sub SetFolioNumber(ByVal FileInfo As CLS_FileInfo)
            Try
                Dim cBal As New CLS_SerieBAL
                Dim lResult As Integer
                Dim sInfo As CLS_SerieInfo = cBal.GetSeriesBySerie(FileInfo.FolioSerie.Trim)

                If Not sInfo Is Nothing Then
                    ' Only when neither the table nor the header supplied a folio number is the
                    ' file row updated at once through the shared DAO, which GetInfoFromFile must
                    ' already have created.
                    If FileInfo.FolioNumber = 0 Then
                        If sInfo IsNot Nothing Then
                            FileInfo.FolioSerie = sInfo.Serie
                            FileInfo.Serie = sInfo
                            lResult = m_InterfaseDAO.Update(FileInfo)
                            If lResult > 0 Then
                                'Mensaje actualización exitosa....
                            End If
                        End If
                    Else
                        FileInfo.FolioSerie = sInfo.Serie
                        FileInfo.Serie = sInfo
                    End If
                Else
                    Throw New Exception(String.Format("No fue posible encontrar la serie [{0}]", FileInfo.FolioSerie))
                End If

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Copies header totals, addresses, extra fields and detail from the parsed file onto the
        ''' operation that ProcessFacturas saves. It must run after SetFolioNumber, because it reads
        ''' FileInfo.Serie.BookId.
        ''' </summary>
        Private Sub SetValuesToOperation(ByVal FileInfo As CLS_FileInfo, ByVal OperationInfo As CLS_OperacionInfo)
            OperationInfo.FolioSerie = FileInfo.FolioSerie
            OperationInfo.FolioNumber = FileInfo.FolioNumber
            OperationInfo.InvoiceDate = FileInfo.Fecha
            OperationInfo.FechaFactura = FileInfo.Fecha
            OperationInfo.FormaPago = FileInfo.FormaPago
            OperationInfo.CondicionesPago = FileInfo.CondicionesPago
            OperationInfo.MetodoPago = FileInfo.MetodoPago
            OperationInfo.MotivoDescuento = FileInfo.MotivoDescuento
            OperationInfo.Moneda = FileInfo.Moneda
            OperationInfo.Paridad = FileInfo.Paridad
            OperationInfo.NumeroOrden = FileInfo.NumeroOrden
            OperationInfo.NumeroControl = FileInfo.NumeroControl
            OperationInfo.NumeroRemision = FileInfo.NumeroRemision

            OperationInfo.ExpedidoEn = FileInfo.Sucursal
            OperationInfo.Receptor = FileInfo.Receptor
            OperationInfo.EntregarA = FileInfo.EntregarA
            OperationInfo.Impresiones = FileInfo.Impresiones

            OperationInfo.Subtotal = FileInfo.Subtotal
            OperationInfo.DescuentoPorciento = FileInfo.DescuentoPorciento
            OperationInfo.DescuentoImporte = FileInfo.Descuento
            OperationInfo.IvaRetenido = FileInfo.IvaRetenido
            OperationInfo.IsrRetenido = FileInfo.IsrRetenido
            OperationInfo.TasaIva = FileInfo.IvaPorciento
            OperationInfo.TotalIva = FileInfo.TotalIva

            OperationInfo.TotalImporte = FileInfo.Total

            OperationInfo.Observaciones1 = FileInfo.Observaciones1
            OperationInfo.Observaciones2 = FileInfo.Observaciones2
            OperationInfo.Observaciones3 = FileInfo.Observaciones3
            OperationInfo.Observaciones4 = FileInfo.Observaciones4
            OperationInfo.Observaciones5 = FileInfo.Observaciones5
            OperationInfo.ExtraNumerico1 = FileInfo.ExtraNumerico1
            OperationInfo.ExtraNumerico2 = FileInfo.ExtraNumerico2
            OperationInfo.ExtraNumerico3 = FileInfo.ExtraNumerico3
            OperationInfo.ExtraNumerico4 = FileInfo.ExtraNumerico4
            OperationInfo.ExtraNumerico5 = FileInfo.ExtraNumerico5

            OperationInfo.Detalle = FileInfo.Detalle

            ' When the configured license code is 161, the rate copied from the header above is
            ' replaced by one taken from the detail lines. A non-numeric license code makes CInt
            ' throw, which fails the file.
            If Not String.IsNullOrEmpty(CONFIG.LicenseCode) AndAlso CInt(CONFIG.LicenseCode.Trim) = 161 Then
                CalculateIvaImporteYTasa(OperationInfo)
            End If
            OperationInfo.TipoComprobante = FileInfo.TipoComprobante


            ' One tax entry is added from the header's rate and IVA total, even when TasaIva above
            ' was recalculated from the detail.
            Dim impuesto As New CLS_ImpuestoInfo
            impuesto.Tasa = FileInfo.IvaPorciento
            impuesto.Importe = FileInfo.TotalIva
            OperationInfo.Impuestos.Add(impuesto)
            OperationInfo.BookId = FileInfo.Serie.BookId
            ' The configured default mail is always added to the recipients: on its own when the
            ' file gave none, and otherwise after a semicolon. Example: an email X becomes X, a
            ' semicolon, and then the default.
            If String.IsNullOrEmpty(OperationInfo.Receptor.Email) Then
                OperationInfo.Receptor.Email = gSystemConfig.DefaultMail
            Else
                OperationInfo.Receptor.Email = String.Format("{0};{1}", OperationInfo.Receptor.Email, gSystemConfig.DefaultMail)
            End If
        End Sub

        ''' <summary>
        ''' Sets TasaIva from the first detail line, in order, whose IVA percent is exactly 11 or
        ''' 16; if no line matches, the rate is 0. Example: lines with 0, 16 and 11 give 16, and
        ''' lines with 0 and 8 give 0.
        ''' </summary>
        Private Sub CalculateIvaImporteYTasa(ByVal OperacionInfo As CLS_OperacionInfo)
            Try
                Dim Tasa As Double
                For Each item As CLS_OperacionDetalleInfo In OperacionInfo.Detalle
                    Select Case item.IvaPorciento
                        Case 11
                            Tasa = 11
                            Exit For
                        Case 16
                            Tasa = 16
                            Exit For
                        Case Else
                            Tasa = 0
                    End Select
                Next

                OperacionInfo.TasaIva = Tasa

            Catch ex As Exception
                Throw ex
            End Try
        End Sub


    End Class
End Namespace
