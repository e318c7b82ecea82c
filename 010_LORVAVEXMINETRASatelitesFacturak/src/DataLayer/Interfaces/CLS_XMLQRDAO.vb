' Imports invoice files from the configured input directory and records each document through the
' inherited Insert. The XML importer loads each file into a DataSet and fills one operation per
' file. It takes fixed tables from the file and default values from the header table of the
' BookName book, and filters charge lines against the eProduct catalog. The text importer reads
' pipe-delimited lines, where field 0 picks the record kind, and inserts an operation each time a
' totals record arrives. Both expect gSystemConfig to be set, move each processed file to a
' year-month folder beside the input directory, and log per-file failures while they go on to the
' next file.
Imports LORVAVEX.MINETRA.CoreFoundation.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Exceptions
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK

Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.Funciones
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.Text

Namespace DataLayer.Interfaces

    ''' <summary>
    ''' Importer for XML documents. Values the file does not carry (serie, payment terms, tax rates,
    ''' branch) come from the first usable row of the BookName header table.
    ''' </summary>
    Public Class CLS_XMLQRDAO : Inherits CLS_GenericSQLInterfaseDAO

        ''' <summary>
        ''' Passed to GetHeaderTableName by both ImportDocuments and GetDocumentId, so the same
        ''' header table supplies the import defaults and the document id.
        ''' </summary>
        Public Const BookName = "XMLQRCfg"


        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The CLS_MAESTRA lookups below use the inherited ConnectionString, while the SQL queries
        ''' themselves run against CONFIG.SystemConnectionString.
        ''' </summary>
        Sub New(ByVal SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub

        ''' <summary>
        ''' Walks the input directory and turns each XML file into one operation. Errors in a single
        ''' file are caught inside the loop, so the other files are still processed. Missing
        ''' configuration, or a failure outside the loop, is rethrown as a plain Exception prefixed
        ''' with the class and method name.
        ''' </summary>
        Public Sub ImportDocuments()
            Try
                If gSystemConfig IsNot Nothing Then
                    If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                        Dim mMoveToDirectory As String = ""
                        ' No search pattern is given, so every file is listed. Non-XML files are
                        ' skipped by the extension test below and stay in the input directory.
                        Dim mFiles() As String = System.IO.Directory.GetFiles(gSystemConfig.InputDirectory)
                        Dim mProductTable As DataTable
                        Dim mProductRow As DataRow


                        ' The product catalog is loaded once per run, only when there is at least
                        ' one file. It is then reused by GetProductRow for every charge line of
                        ' every file.
                        If mFiles IsNot Nothing AndAlso mFiles.Length > 0 Then
                            mProductTable = GetProductTable()
                            For Each mFileName In mFiles
                                ' Reset for each file, so the error handler passes an empty
                                ' destination when the failure happens before the destination
                                ' folder is computed.
                                mMoveToDirectory = ""
                                Dim mFile As New System.IO.FileInfo(mFileName)
                                Try
                                    If String.Compare(mFile.Extension, ".xml", True) = 0 Then
                                        Dim mFileToImport As New DataSet()
                                        ' ReadXml builds one DataTable per repeating element. The
                                        ' named tables used below (document_info, general,
                                        ' guest_info, total_info, PAYEE, positive_charge) are
                                        ' looked up by those element names.
                                        mFileToImport.ReadXml(mFileName)

                                        If mFileToImport IsNot Nothing AndAlso mFileToImport.Tables.Count > 0 Then

                                            ' The header table name is resolved again for every
                                            ' file, so each file costs one lookup plus one
                                            ' defaults query.
                                            Dim mBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                                            Dim mTableName = mBook.GetHeaderTableName(BookName)

                                            If Not String.IsNullOrEmpty(mTableName) Then
                                                ' The defaults row is the first row with num_doc >
                                                ' 0. With no ORDER BY, the row picked among several
                                                ' is not fixed. When no such row exists, nothing is
                                                ' thrown and the file is neither imported nor moved,
                                                ' so it stays in the input directory for the next
                                                ' run.
                                                Dim mDatosPredeterminados = SqlHelper.ExecuteDatatable(String.Format("select top 1 * from {0} where num_doc > 0;", mTableName), CONFIG.SystemConnectionString)
                                                If mDatosPredeterminados IsNot Nothing AndAlso mDatosPredeterminados.Rows.Count > 0 Then
                                                    ' BILLNUMBER is the only required field. When it is
                                                    ' absent, the throw below lands in the per-file
                                                    ' catch, which logs the file and moves on.
                                                    If mFileToImport.Tables.Contains("Document_Info") AndAlso Not IsDBNull(mFileToImport.Tables("document_info").Rows(0)("BILLNUMBER")) Then
                                                        Dim mFolio = mFileToImport.Tables("document_info").Rows(0)("BILLNUMBER").ToString.Trim
                                                        Dim mFolioSerie = mDatosPredeterminados.Rows(0)("Serie").ToString.Trim
                                                        ' An existing operation with the same folio and
                                                        ' serie is reused and its fields are overwritten.
                                                        ' Otherwise a new one is created. Insert is called
                                                        ' in both cases.
                                                        Dim mDocumento = GetGenericSQLOperation(mFolio, mFolioSerie)

                                                        If mDocumento Is Nothing Then
                                                            mDocumento = New CLS_InterfaseGenericOperationInfo
                                                        End If

                                                        With mDocumento
                                                            ' Both dates are the moment of import, not dates
                                                            ' read from the file.
                                                            .FechaFactura = Now
                                                            .InvoiceDate = Now
                                                            .CondicionesPago = mDatosPredeterminados.Rows(0)("CondicionesPago").ToString.Trim
                                                            .FolioSerie = mFolioSerie
                                                            .FormaPago = mDatosPredeterminados.Rows(0)("FormaPago").ToString.Trim
                                                            .MetodoPago = mDatosPredeterminados.Rows(0)("MetodoPago")
                                                            ' Currency is always MXN with an exchange rate of 1
                                                            ' (set just below), whatever the file contains.
                                                            .Moneda = "MXN"
                                                            .NumeroControl = mFolio

                                                            ' Stay dates are stored as the raw text of
                                                            ' ARRIVALDATE and DEPARTUREDATE, with no date
                                                            ' parsing, so any format in the file passes through
                                                            ' unchanged.
                                                            If mFileToImport.Tables.Contains("general") AndAlso mFileToImport.Tables("general").Rows.Count > 0 Then
                                                                .Observaciones1 = mFileToImport.Tables("general").Rows(0)("ARRIVALDATE").ToString.Trim
                                                            End If

                                                            If mFileToImport.Tables.Contains("general") AndAlso mFileToImport.Tables("general").Rows.Count > 0 Then
                                                                .Observaciones2 = mFileToImport.Tables("general").Rows(0)("DEPARTUREDATE").ToString.Trim
                                                            End If

                                                            If mFileToImport.Tables.Contains("guest_info") AndAlso mFileToImport.Tables("guest_info").Rows.Count > 0 Then
                                                                ' The guest name is FIRSTNAME and LASTNAME joined by
                                                                ' one space. A missing first name leaves a leading
                                                                ' space.
                                                                .Observaciones3 = mFileToImport.Tables("guest_info").Rows(0)("FIRSTNAME").ToString.Trim & " " & mFileToImport.Tables("guest_info").Rows(0)("LASTNAME").ToString.Trim
                                                            End If

                                                            If mFileToImport.Tables.Contains("general") AndAlso mFileToImport.Tables("general").Rows.Count > 0 Then
                                                                ' Val reads the leading numeric part and does not
                                                                ' throw. For example, "305A" gives 305, "" gives 0,
                                                                ' and "12.5" gives 12.5 whatever the machine culture
                                                                ' is.
                                                                .ExtraNumerico1 = Val(mFileToImport.Tables("general").Rows(0)("ROOMNUMBER").ToString.Trim)
                                                            End If


                                                            .Paridad = 1
                                                            ' When total_info is absent, Subtotal, TotalImporte
                                                            ' and TotalIva keep their previous values: the
                                                            ' defaults of a new operation, or the stored values
                                                            ' of a reused one.
                                                            If mFileToImport.Tables.Contains("total_info") AndAlso mFileToImport.Tables("total_info").Rows.Count > 0 Then
                                                                .Subtotal = Val(mFileToImport.Tables("total_info").Rows(0)("TOTALNETAMOUNT").ToString.Trim)
                                                            End If

                                                            If mFileToImport.Tables.Contains("total_info") AndAlso mFileToImport.Tables("total_info").Rows.Count > 0 Then
                                                                .TotalImporte = Val(mFileToImport.Tables("total_info").Rows(0)("TOTALGROSSAMOUNT").ToString.Trim)
                                                            End If

                                                            ' The VAT rate comes from the defaults row, not the
                                                            ' file. A null value leaves TasaIva unchanged.
                                                            If Not IsDBNull(mDatosPredeterminados.Rows(0)("IVAPorciento")) Then
                                                                .TasaIva = CDec(mDatosPredeterminados.Rows(0)("IVAPorciento"))
                                                            End If

                                                            If mFileToImport.Tables.Contains("total_info") AndAlso mFileToImport.Tables("total_info").Rows.Count > 0 Then
                                                                .TotalIva = Val(mFileToImport.Tables("total_info").Rows(0)("TAX1AMOUNT").ToString.Trim)
                                                            End If

                                                            ' The voucher type is looked up by the key "F", and
                                                            ' its Descripcion is then forced to "F" on the
                                                            ' returned object.
                                                            .TipoComprobante = New CLS_TipoComprobanteBAL().GetTipoComprobanteByClave("F")
                                                            .TipoComprobante.Descripcion = "F"
                                                            ' The branch comes from SucursalId in the defaults
                                                            ' row. ExpedidoEn is later set to this same object.
                                                            .Sucursal = New CLS_SucursalBAL().GetSucursal(mDatosPredeterminados.Rows(0)("SucursalId"))
                                                            ' The serie entity is resolved from the defaults
                                                            ' row's Serie, which is also the folio serie used
                                                            ' for the duplicate lookup and the destination
                                                            ' folder.
                                                            .Serie = New CLS_SerieBAL().GetSeriesBySerie(.FolioSerie)


                                                            If mFileToImport.Tables.Contains("PAYEE") AndAlso mFileToImport.Tables("PAYEE").Rows.Count > 0 Then
                                                                ' Only the RFC of the receiver is taken from PAYEE.
                                                                ' No other receiver data is set by this importer.
                                                                .Receptor.Rfc = mFileToImport.Tables("PAYEE").Rows(0)("TAX1NUMBER").ToString.Trim
                                                            End If

                                                            .ExpedidoEn = .Sucursal
                                                            ' Records the source file name on the operation, so
                                                            ' the stored document can be traced back to the
                                                            ' file.
                                                            .FacturakFileNameTXT = mFile.Name

                                                            ' Cleared first, so a reused operation gets the
                                                            ' lines of the current file instead of having them
                                                            ' appended to old ones.
                                                            .Detalle.Clear()
                                                            If mFileToImport.Tables.Contains("positive_charge") AndAlso mFileToImport.Tables("positive_charge").Rows.Count > 0 Then

                                                                For Each mDetailRow As DataRow In mFileToImport.Tables("positive_charge").Rows
                                                                    ' The catalog row is looked up for every charge, by
                                                                    ' CODE trimmed. It is Nothing when the code is blank
                                                                    ' or not in the catalog.
                                                                    mProductRow = GetProductRow(mProductTable, mDetailRow("CODE").ToString.Trim)

                                                                    ' Charges with code 1006 never become detail lines.
                                                                    ' Their NETAMOUNT is added to ISHImporte, so charges
                                                                    ' of 50 and 30 add 80, and ISHPorciento is read from
                                                                    ' the defaults row on each such charge.
                                                                    If String.Compare(mDetailRow("CODE").ToString.Trim, "1006", True) = 0 Then
                                                                        .ISHImporte += Val(mDetailRow("NETAMOUNT").ToString.Trim)
                                                                        .ISHPorciento = Val(mDatosPredeterminados.Rows(0)("ISHPorciento").ToString.Trim)

                                                                    Else
                                                                        ' A line is kept when its code is not in the product
                                                                        ' catalog, when ExcluirDelCFD is null, or when it
                                                                        ' is not 1. An ExcluirDelCFD value of 1 drops the
                                                                        ' line.
                                                                        If mProductRow Is Nothing OrElse IsDBNull(mProductRow("ExcluirDelCFD")) OrElse mProductRow("ExcluirDelCFD") <> 1 Then
                                                                            ' A detail line keeps the file's own NETAMOUNT as
                                                                            ' Importe. It is not recomputed from QUANTITY times
                                                                            ' UNITPRICE.
                                                                            Dim mDetail As New CLS_OperacionDetalleInfo
                                                                            mDetail.Identificacion = mDetailRow("CODE").ToString.Trim
                                                                            mDetail.Cantidad = Val(mDetailRow("QUANTITY").ToString.Trim)
                                                                            mDetail.Descripcion = mDetailRow("DESCRIPTION").ToString.Trim
                                                                            mDetail.Importe = Val(mDetailRow("NETAMOUNT").ToString.Trim)
                                                                            mDetail.ValorUnitario = Val(mDetailRow("UNITPRICE").ToString.Trim)

                                                                            .Detalle.Add(mDetail)
                                                                        End If
                                                                    End If

                                                                Next
                                                            End If


                                                            ' The destination is the value mod_path_ returns for
                                                            ' the input directory, with the current year and
                                                            ' month appended as "_yyyyMM", then a subfolder
                                                            ' named after the folio serie.
                                                            mMoveToDirectory = IO.Path.Combine(mod_path_(gSystemConfig.InputDirectory) & Format(DateAndTime.Now, "_yyyyMM"), mFolioSerie) & IO.Path.DirectorySeparatorChar

                                                            If Not IO.Directory.Exists(mMoveToDirectory) Then System.IO.Directory.CreateDirectory(mMoveToDirectory)
                                                            Dim mNewFile As String = IO.Path.Combine(mMoveToDirectory, mFile.Name)
                                                            ' A same-named file already in the destination is
                                                            ' deleted, so the move does not collide. A file
                                                            ' imported again in the same month replaces the
                                                            ' earlier copy.
                                                            If IO.File.Exists(mNewFile) Then IO.File.Delete(mNewFile)

                                                            'Mover el archivo a otro directorio distinto del de Entrada
                                                            IO.File.Move(mFileName, String.Format("{0}{1}", mod_path_(mMoveToDirectory), mFile.Name))

                                                            'Mover el documento a la bitácora de transacciones
                                                            Insert(mDocumento)

                                                        End With

                                                    Else
                                                        ' Caught by the per-file handler below, so this file
                                                        ' is reported and the loop continues with the next
                                                        ' one.
                                                        Throw New Exception("No fue posible extraer el campo BILLNUMBER")
                                                    End If
                                                End If
                                            Else
                                                ' Also handled per file, so a missing header table
                                                ' is reported once for every XML file in the
                                                ' directory.
                                                Throw New Exception(String.Format("No fue posible encontrar la tabla de encabezado del book {0}", BookName))
                                            End If

                                        End If
                                    End If

                                Catch ex As Exception
                                    ' Per-file failure path. It calls the error-move helper with
                                    ' the file name and the destination (empty if not yet
                                    ' computed), sends an error mail and stores the message
                                    ' through SetNewMensaje. It does not rethrow.
                                    Dim mLogMessage = "ErrorImportacion:" & mFile.Name & ":" & ex.Message
                                    ex = New CoreException(ex.Message, mLogMessage)
                                    CoreException.CoreException_MoverArchivosImportacion_AError(mFile.Name, mMoveToDirectory)
                                    CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & mFile.Name, "")
                                    SetNewMensaje(mLogMessage)
                                End Try

                            Next
                        End If
                    Else
                        ' Thrown inside the outer Try, so it reaches the caller with the method
                        ' prefix added below.
                        Throw New Exception("Debe indicar el directorio de entrada de la interface.")
                    End If
                Else
                    Throw New Exception("Debe completar la configuración de la interface.")
                End If
            Catch ex As Exception
                ' Every error that reaches here is written to the console and rethrown as a plain
                ' Exception carrying only the prefixed message.
                Dim mLogMessage = String.Format("CLS_XMLQRDAO.ImportDocuments: {0}", ex.Message)
                Console.WriteLine(mLogMessage)
                Throw New Exception(mLogMessage)
            End Try
        End Sub


        ''' <summary>
        ''' Returns num_doc of the first header row with num_doc &gt; 0, or 0 when there is none.
        ''' The scalar is converted implicitly to Integer.
        ''' </summary>
        Function GetDocumentId() As Integer
            Try
                Dim mBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                Dim mTableName = mBook.GetHeaderTableName(BookName)

                If Not String.IsNullOrEmpty(mTableName) Then

                    Dim mSqlStr As New StringBuilder

                    ' The if-exists batch always yields exactly one value. Callers therefore never
                    ' see an empty result, and 0 means that no qualifying row exists.
                    mSqlStr.AppendLine(String.Format("if exists(select top 1 num_doc from {0} where num_Doc > 0)", mTableName))
                    mSqlStr.AppendLine(String.Format("select top 1 num_doc from {0} where num_Doc > 0;", mTableName))
                    mSqlStr.AppendLine("else")
                    mSqlStr.AppendLine("select 0;")

                    Return SqlHelper.ExecuteScalar(mSqlStr.ToString, CONFIG.SystemConnectionString)
                Else
                    ' A missing header table becomes an exception, which the catch below rewraps
                    ' with a method prefix.
                    Throw New Exception(String.Format("No pude encontrar la tabla de encabezado del book {0}", BookName))
                End If

            Catch ex As Exception
                Dim mLogMessage = String.Format("CLS_XMLBrisavanMeridaDAO.GetDocumentId: {0}", ex.Message)
                Console.WriteLine(mLogMessage)
                Throw New Exception(mLogMessage)
            End Try
        End Function

        ''' <summary>
        ''' Loads every row with num_doc &gt; 0 from the header table of the eProduct book.
        ''' GetProductRow later searches this table in memory by Clave.
        ''' </summary>
        Function GetProductTable() As DataTable
            Try
                Dim mBook As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                Dim mTableName = mBook.GetHeaderTableName("eProduct")

                Return SqlHelper.ExecuteDatatable(String.Format("select * from {0} where num_doc > 0", mTableName), CONFIG.SystemConnectionString)

            Catch ex As Exception
                Dim mLogMessage = String.Format("CLS_XMLQRDAO.GetProductTable: {0}", ex.Message)
                Console.WriteLine(mLogMessage)
                Throw New Exception(mLogMessage)
            End Try
        End Function

        ''' <summary>
        ''' Returns the first catalog row whose Clave equals DesiredCode. It returns Nothing when
        ''' the table is Nothing, the code is null or empty, or no row matches.
        ''' </summary>
        Function GetProductRow(ProductTable As DataTable, DesiredCode As String) As DataRow
            Dim mDesiredRow As DataRow = Nothing
            Try
                If ProductTable IsNot Nothing AndAlso Not String.IsNullOrEmpty(DesiredCode) Then

                    ' Single quotes are doubled for the filter syntax, so the code O'B becomes
                    ' Clave = 'O''B'. Text matching follows the table's CaseSensitive setting,
                    ' which is off by default. CurrentRows leaves out deleted rows.
                    Dim mFoundRows = ProductTable.Select(String.Format("Clave = '{0}'", DesiredCode.Replace("'", "''")), "", DataViewRowState.CurrentRows)

                    If mFoundRows IsNot Nothing AndAlso mFoundRows.Length > 0 Then
                        mDesiredRow = mFoundRows(0)
                    End If
                End If

            Catch ex As Exception
                Dim mLogMessage = String.Format("CLS_XMLQRDAO.GetProductRow: {0}", ex.Message)
                Console.WriteLine(mLogMessage)
                Throw New Exception(mLogMessage)
            End Try
            Return mDesiredRow
        End Function


    End Class

    ''' <summary>
    ''' Importer for pipe-delimited text files. One file may hold several documents, each closed by
    ''' a totals record.
    ''' </summary>
    Public Class CLS_JaltaNorDAO : Inherits CLS_GenericSQLInterfaseDAO

        Sub New()
            MyBase.New()
        End Sub

        Sub New(ByVal SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub

        ''' <summary>
        ''' Reads each text file line by line into a working operation and inserts it whenever a T
        ''' record arrives. It then moves the file to a monthly "A" folder. Failures are handled per
        ''' file, as in the XML importer.
        ''' </summary>
        Public Sub ImportDocuments()
            Try
                If gSystemConfig IsNot Nothing Then
                    If Not String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then
                        Dim mMoveToDirectory As String = ""
                        ' The "*.txt" pattern can also match longer extensions that start with
                        ' txt. The exact extension test inside the loop excludes them.
                        Dim mFiles() As String = System.IO.Directory.GetFiles(gSystemConfig.InputDirectory, "*.txt")


                        If mFiles IsNot Nothing AndAlso mFiles.Length > 0 Then

                            For Each mFileName In mFiles
                                mMoveToDirectory = ""
                                Dim mFile As New System.IO.FileInfo(mFileName)
                                ' Declared outside the Try, so the catch can close a reader that
                                ' is still open and the file is released.
                                Dim mFileReader As IO.StreamReader = Nothing
                                Try
                                    If String.Compare(mFile.Extension, ".txt", True) = 0 Then

                                        Dim mFileToImportFullname = mFile.FullName

                                        ' Covers a file removed between the directory listing and
                                        ' its processing. That case is reported through the
                                        ' per-file handler.
                                        If IO.File.Exists(mFileToImportFullname) Then

                                            mFileReader = New IO.StreamReader(mFileToImportFullname, Encoding.UTF8)

                                            If mFileReader IsNot Nothing Then
                                                Dim mStringBuffer As String = ""
                                                Dim mFields() As String
                                                Dim mOperacion As New CLS_InterfaseGenericOperationInfo
                                                Dim mTransactionType As String


                                                While Not mFileReader.EndOfStream
                                                    mStringBuffer = mFileReader.ReadLine
                                                    ' Field 0 of each line is the record type, and the
                                                    ' remaining fields are read by position.
                                                    mFields = mStringBuffer.Split("|")

                                                    If mStringBuffer IsNot Nothing Then
                                                        mTransactionType = GetStringValue(mFields, 0)
                                                        ' C opens a document header, R sets the receiver,
                                                        ' ENC the delivery address, P adds a line and T
                                                        ' closes and inserts the document. E and Y are
                                                        ' accepted without effect, and any other type is
                                                        ' ignored.
                                                        Select Case mTransactionType
                                                            Case "C"
                                                                'Encabezado
                                                                mOperacion.Sucursal.Id = 1    'Colocado quemado
                                                                ' A field 3 equal to "INGRESO" gives serie "A" and
                                                                ' type description "F". Any other value, empty
                                                                ' included, gives "NC" and "CR".
                                                                mOperacion.FolioSerie = IIf(GetStringValue(mFields, 3) = "INGRESO", "A", "NC")
                                                                mOperacion.FormaPago = GetStringValue(mFields, 2)
                                                                mOperacion.TipoComprobante.Descripcion = IIf(GetStringValue(mFields, 3) = "INGRESO", "F", "CR")
                                                                mOperacion.NumeroControl = GetStringValue(mFields, 4)

                                                                ' Observaciones1 from field 5 is replaced by field
                                                                ' 10 of the T record when that record arrives for
                                                                ' the same document.
                                                                mOperacion.Observaciones1 = GetStringValue(mFields, 5)
                                                                mOperacion.Observaciones2 = GetStringValue(mFields, 6)

                                                            Case "R"
                                                                'Cliente:
                                                                mOperacion.Receptor.NombreComercial = GetStringValue(mFields, 1)
                                                                mOperacion.Receptor.RazonSocial = GetStringValue(mFields, 1)

                                                                mOperacion.Receptor.DomicilioFical.Calle = GetStringValue(mFields, 2)
                                                                mOperacion.Receptor.DomicilioFical.noExterior = GetStringValue(mFields, 3)
                                                                mOperacion.Receptor.DomicilioFical.noInterior = GetStringValue(mFields, 4)
                                                                mOperacion.Receptor.DomicilioFical.Colonia = GetStringValue(mFields, 5)
                                                                mOperacion.Receptor.DomicilioFical.Municipio = GetStringValue(mFields, 6)
                                                                mOperacion.Receptor.DomicilioFical.Estado = GetStringValue(mFields, 7)
                                                                mOperacion.Receptor.DomicilioFical.Pais = GetStringValue(mFields, 8)
                                                                mOperacion.Receptor.DomicilioFical.CodigoPostal = GetStringValue(mFields, 9)

                                                                mOperacion.Receptor.Rfc = GetStringValue(mFields, 10)
                                                                mOperacion.Receptor.ClaveCliente = GetStringValue(mFields, 11)

                                                            Case "ENC" 'Entregar A
                                                                'Cliente:
                                                                mOperacion.EntregarA.NombreComercial = GetStringValue(mFields, 1)
                                                                mOperacion.EntregarA.RazonSocial = GetStringValue(mFields, 1)

                                                                mOperacion.EntregarA.DomicilioFical.Calle = GetStringValue(mFields, 2)
                                                                mOperacion.EntregarA.DomicilioFical.noExterior = GetStringValue(mFields, 3)
                                                                mOperacion.EntregarA.DomicilioFical.noInterior = GetStringValue(mFields, 4)
                                                                mOperacion.EntregarA.DomicilioFical.Colonia = GetStringValue(mFields, 5)
                                                                mOperacion.EntregarA.DomicilioFical.Municipio = GetStringValue(mFields, 6)
                                                                mOperacion.EntregarA.DomicilioFical.Estado = GetStringValue(mFields, 7)
                                                                mOperacion.EntregarA.DomicilioFical.Pais = GetStringValue(mFields, 8)
                                                                mOperacion.EntregarA.DomicilioFical.CodigoPostal = GetStringValue(mFields, 9)
                                                                mOperacion.EntregarA.DomicilioFical.Referencia = GetStringValue(mFields, 10)

                                                            Case "P"
                                                                ' Each P record appends one line to the current
                                                                ' document. Amounts are taken as given in the file,
                                                                ' and nothing is recomputed here.
                                                                Dim mOperacionDetalle As New CLS_OperacionDetalleInfo
                                                                mOperacionDetalle.Cantidad = GetDecimalValue(mFields, 1)
                                                                mOperacionDetalle.Descripcion = GetStringValue(mFields, 2)
                                                                mOperacionDetalle.Observaciones = GetStringValue(mFields, 3)
                                                                mOperacionDetalle.ValorUnitario = GetDecimalValue(mFields, 4)
                                                                mOperacionDetalle.DescuentoImporte = GetDecimalValue(mFields, 5)
                                                                mOperacionDetalle.DescuentoPorciento = GetDecimalValue(mFields, 6)
                                                                mOperacionDetalle.ValorUnitario = GetDecimalValue(mFields, 7)
                                                                mOperacionDetalle.Importe = GetDecimalValue(mFields, 8)
                                                                mOperacion.Detalle.Add(mOperacionDetalle)

                                                            ' Closing record. For example, C,R,P,P,T,C,R,P,T
                                                            ' inserts two documents. Lines after the last T with
                                                            ' no closing T are read but never inserted.
                                                            Case "T" 'Totales
                                                                mOperacion.Subtotal = GetDecimalValue(mFields, 1)
                                                                mOperacion.TasaIva = GetDecimalValue(mFields, 3)
                                                                mOperacion.TotalIva = GetDecimalValue(mFields, 4)
                                                                mOperacion.DescuentoImporte = GetDecimalValue(mFields, 5)
                                                                mOperacion.TotalImporte = GetDecimalValue(mFields, 6)
                                                                ' The exchange rate comes from field 8. Moneda stays
                                                                ' "MXN" only for that exact text, and any other
                                                                ' value, empty included, becomes "USD".
                                                                mOperacion.Paridad = GetDecimalValue(mFields, 8)
                                                                mOperacion.Moneda = IIf(GetStringValue(mFields, 9) = "MXN", "MXN", "USD")

                                                                mOperacion.Observaciones1 = GetStringValue(mFields, 10)
                                                                mOperacion.esEditable = False

                                                                mOperacion.FacturakFileNameTXT = mFile.Name
                                                                Insert(mOperacion)
                                                                ' A fresh operation is started, so the next document
                                                                ' in the same file does not inherit header, receiver
                                                                ' or lines from this one.
                                                                mOperacion = New CLS_InterfaseGenericOperationInfo

                                                            Case "E"

                                                            Case "Y"

                                                        End Select
                                                    End If
                                                End While
                                                ' Closed before the move, because the open read
                                                ' handle would keep the file locked.
                                                mFileReader.Close()
                                                mFileReader.Dispose()

                                                ' Unlike the XML importer, the subfolder is always
                                                ' "A", even for documents whose serie is "NC".
                                                mMoveToDirectory = IO.Path.Combine(mod_path_(gSystemConfig.InputDirectory) & Format(DateAndTime.Now, "_yyyyMM"), "A")

                                                If Not IO.Directory.Exists(mMoveToDirectory) Then System.IO.Directory.CreateDirectory(mMoveToDirectory)
                                                Dim mNewFile As String = IO.Path.Combine(mMoveToDirectory, mFile.Name)
                                                If IO.File.Exists(mNewFile) Then IO.File.Delete(mNewFile)

                                                'Mover el archivo a otro directorio distinto del de Entrada
                                                IO.File.Move(mFileToImportFullname, mNewFile)
                                            End If
                                        Else
                                            Throw New System.Exception("No encontré la tabla de detalle.")
                                        End If

                                    End If
                                Catch ex As Exception
                                    ' The reader may already be closed when the failure came after
                                    ' reading. Closing and disposing a StreamReader again has no
                                    ' effect.
                                    If mFileReader IsNot Nothing Then
                                        mFileReader.Close()
                                        mFileReader.Dispose()
                                    End If
                                    Dim mLogMessage = "ErrorImportacion:" & mFile.Name & ":" & ex.Message
                                    ex = New CoreException(ex.Message, mLogMessage)
                                    ' mMoveToDirectory is non-empty only when the failure happened
                                    ' after the destination folder was computed.
                                    CoreException.CoreException_MoverArchivosImportacion_AError(mFile.Name, mMoveToDirectory)
                                    CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & mFile.Name, "")
                                    SetNewMensaje(mLogMessage)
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
                ' Configuration errors and unexpected failures outside the per-file handler end
                ' the run here, with the message printed and rethrown.
                Dim mLogMessage = String.Format("CLS_FilesGenericDAO.ImportDocuments: {0}", ex.Message)
                Console.WriteLine(mLogMessage)
                Throw New Exception(mLogMessage)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the rest of the stream and splits it only on "|", so line breaks stay inside
        ''' fields. For example, "C|A" + newline + "R|B" gives "C", "A" + newline + "R", "B". It
        ''' returns Nothing for a Nothing reader.
        ''' </summary>
        Private Function SplitDataIntoStrings(mFile As IO.StreamReader) As String()
            Dim mDataString As String
            Dim mFields() As String = Nothing

            If mFile IsNot Nothing Then
                mDataString = mFile.ReadToEnd

                If mDataString IsNot Nothing Then
                    mFields = mDataString.Split("|")
                End If
            End If

            Return mFields

        End Function


    End Class

End Namespace
